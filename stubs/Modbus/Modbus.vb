' Stand-in for the NModbus library, which no registry here serves: only the members that the program
' calls, doing Modbus RTU over the serial port that it is given.

Namespace Modbus.Device

    Public Class ModbusSerialMaster
        Public ReadOnly Property Transport As ModbusSerialTransport

        Private Sub New(serialPort As SerialPort)
            Transport = New ModbusSerialTransport(serialPort)
        End Sub

        Public Shared Function CreateRtu(serialPort As SerialPort) As ModbusSerialMaster
            Return New ModbusSerialMaster(serialPort)
        End Function

        Public Function ReadCoils(slaveAddress As Byte, startAddress As UShort, numberOfPoints As UShort) As Boolean()
            Return ReadBits(slaveAddress, 1, startAddress, numberOfPoints)
        End Function

        Public Function ReadInputs(slaveAddress As Byte, startAddress As UShort, numberOfPoints As UShort) As Boolean()
            Return ReadBits(slaveAddress, 2, startAddress, numberOfPoints)
        End Function

        Public Sub WriteSingleCoil(slaveAddress As Byte, coilAddress As UShort, value As Boolean)
            Transport.Request(slaveAddress, 5, coilAddress, If(value, &HFF00US, 0US))
        End Sub

        ' The reply holds the bits after its byte count, the first point in the lowest bit.
        Private Function ReadBits(slaveAddress As Byte, functionCode As Byte, startAddress As UShort, numberOfPoints As UShort) As Boolean()
            Dim reply As Byte() = Transport.Request(slaveAddress, functionCode, startAddress, numberOfPoints)
            Dim bits(numberOfPoints - 1) As Boolean
            For i As Integer = 0 To numberOfPoints - 1
                bits(i) = ((reply(3 + i \ 8) >> (i Mod 8)) And 1) = 1
            Next
            Return bits
        End Function
    End Class

    Public Class ModbusSerialTransport
        Private ReadOnly port As SerialPort

        Friend Sub New(serialPort As SerialPort)
            port = serialPort
        End Sub

        ' Milliseconds to wait for a reply; the serial port's read timeout.
        Public Property ReadTimeout As Integer
            Get
                Return port.ReadTimeout
            End Get
            Set(value As Integer)
                port.ReadTimeout = value
            End Set
        End Property

        ' Sends slave address, function code and two 16-bit words with their CRC, and returns the reply.
        Friend Function Request(slaveAddress As Byte, functionCode As Byte, first As UShort, second As UShort) As Byte()
            Dim frame As New List(Of Byte) From {slaveAddress, functionCode, CByte(first >> 8), CByte(first And &HFF), CByte(second >> 8), CByte(second And &HFF)}
            frame.AddRange(Utility.ModbusUtility.CalculateCrc(frame.ToArray()))
            port.Write(frame.ToArray(), 0, frame.Count)

            Dim reply As New List(Of Byte)(Receive(3))
            Dim isException As Boolean = (reply(1) And &H80) <> 0
            If isException Then
                reply.AddRange(Receive(2))
            ElseIf functionCode = 5 Then
                reply.AddRange(Receive(5))
            Else
                reply.AddRange(Receive(reply(2) + 2))
            End If

            Dim crc As Byte() = Utility.ModbusUtility.CalculateCrc(reply.GetRange(0, reply.Count - 2).ToArray())
            If crc(0) <> reply(reply.Count - 2) OrElse crc(1) <> reply(reply.Count - 1) Then
                Throw New IO.IOException("Checksum of the reply failed.")
            End If
            If isException Then
                Throw New SlaveException(reply(1), reply(2))
            End If
            Return reply.ToArray()
        End Function

        ' A read that doesn't complete within ReadTimeout throws the port's TimeoutException.
        Private Function Receive(count As Integer) As Byte()
            Dim buffer(count - 1) As Byte
            Dim received As Integer = 0
            While received < count
                received += port.Read(buffer, received, count - received)
            End While
            Return buffer
        End Function
    End Class

End Namespace

Namespace Modbus

    ' An exception reply of the slave. Its message: a first line, then "Function Code: " and the reply's
    ' function code in decimal, then "Exception Code: ", the code, " - " and a description.
    Public Class SlaveException
        Inherits Exception

        Private Shared ReadOnly Descriptions As String() = {"Unknown exception code.", "The function code is not allowed.",
            "The data address is not allowed.", "The data value is not allowed.", "The slave failed to perform the action."}

        Public Sub New(functionCode As Byte, exceptionCode As Byte)
            MyBase.New("The Modbus slave answered with an exception." & vbNewLine &
                       "Function Code: " & functionCode & vbNewLine &
                       "Exception Code: " & exceptionCode & " - " & Descriptions(If(exceptionCode <= 4, exceptionCode, 0)))
        End Sub
    End Class

End Namespace

Namespace Modbus.Utility

    Public Class ModbusUtility
        ' The CRC-16 of a Modbus RTU frame (polynomial A001), low byte first.
        Public Shared Function CalculateCrc(data As Byte()) As Byte()
            Dim crc As UShort = &HFFFF
            For Each b As Byte In data
                crc = crc Xor b
                For bit As Integer = 1 To 8
                    If (crc And 1) <> 0 Then
                        crc = (crc >> 1) Xor &HA001US
                    Else
                        crc >>= 1
                    End If
                Next
            Next
            Return {CByte(crc And &HFF), CByte(crc >> 8)}
        End Function
    End Class

End Namespace
