' Configures a serial port from the combo boxes, runs a Modbus RTU master over it, and shows eight
' discrete inputs and eight coils of slave 1 as coloured tiles. openbtn_Click opens the port,
' builds the master and starts timer1. Each tick reads inputs and coils from address 0 and
' recolours the tiles. closebtn_Click stops the timer before closing the port. Clicking a coil
' tile writes the opposite of its shown state, so the tile changes only after the next poll.
Imports System.IO.Ports
Imports Modbus.Data
Imports Modbus.Device
Imports Modbus.Message

Public Partial Class Form1
    ''' <summary>
    ''' Created once and reused across every open and close; master is rebuilt on each successful
    ''' open.
    ''' </summary>
    Dim serialPort As New IO.Ports.SerialPort
    Dim master As Modbus.Device.ModbusSerialMaster
    Dim listAI As List(Of TextBox) = New List(Of TextBox)
    Dim listAO As List(Of Button) = New List(Of Button)
    ''' <summary>
    ''' Index i matches Modbus address i for both tile lists, which Form1_Load fills in order DI0 to
    ''' DI7 and DO0 to DO7.
    ''' </summary>
    Dim listDI As List(Of PictureBox) = New List(Of PictureBox)
    Dim listDO As List(Of PictureBox) = New List(Of PictureBox)

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        comcmb.Items.Add("COM0")
        ' openbtn_Click reads SelectedItem from each combo, so every combo gets a selection here.
        comcmb.SelectedIndex = 0
        baudcmb.SelectedIndex = 0
        dbcmb.SelectedIndex = 0
        ptycmb.SelectedIndex = 0
        sbcmb.SelectedIndex = 0

        listDI.Add(DI0)
        listDI.Add(DI1)
        listDI.Add(DI2)
        listDI.Add(DI3)
        listDI.Add(DI4)
        listDI.Add(DI5)
        listDI.Add(DI6)
        listDI.Add(DI7)

        listDI(0).BackColor = Color.Navy
        listDI(1).BackColor = Color.Navy
        listDI(2).BackColor = Color.Navy
        listDI(3).BackColor = Color.Navy
        listDI(4).BackColor = Color.Navy
        listDI(5).BackColor = Color.Navy
        listDI(6).BackColor = Color.Navy
        listDI(7).BackColor = Color.Navy

        listDO.Add(DO0)
        listDO.Add(DO1)
        listDO.Add(DO2)
        listDO.Add(DO3)
        listDO.Add(DO4)
        listDO.Add(DO5)
        listDO.Add(DO6)
        listDO.Add(DO7)

        ' DarkRed is the "coil off" colour that DO_click tests, so it must match the colour
        ' timer1_Tick uses for a false coil.
        listDO(0).BackColor = Color.DarkRed
        listDO(1).BackColor = Color.DarkRed
        listDO(2).BackColor = Color.DarkRed
        listDO(3).BackColor = Color.DarkRed
        listDO(4).BackColor = Color.DarkRed
        listDO(5).BackColor = Color.DarkRed
        listDO(6).BackColor = Color.DarkRed
        listDO(7).BackColor = Color.DarkRed

        openbtn.Enabled = True
        closebtn.Enabled = False
    End Sub

    Private Sub openbtn_Click(sender As Object, e As EventArgs) Handles openbtn.Click
        serialPort.PortName = comcmb.SelectedItem.ToString
        ' These parses run outside the Try, so the baud and data-bit items must be plain numeric
        ' text.
        serialPort.BaudRate = Integer.Parse(baudcmb.SelectedItem.ToString)
        serialPort.DataBits = Integer.Parse(dbcmb.SelectedItem.ToString)

        ' Parity follows item position: index 0 is None, 1 is Even and any other index is Odd, so
        ' the combo items must keep that order.
        If ptycmb.SelectedIndex = 0 Then
            serialPort.Parity = Parity.None
        ElseIf ptycmb.SelectedIndex = 1 Then
            serialPort.Parity = Parity.Even
        Else
            serialPort.Parity = Parity.Odd
        End If

        ' Index 0 gives one stop bit; every other index gives two.
        If sbcmb.SelectedIndex = 0 Then
            serialPort.StopBits = StopBits.One
        Else
            serialPort.StopBits = StopBits.Two
        End If

        Try
            serialPort.Open()
            master = ModbusSerialMaster.CreateRtu(serialPort)
            ' A device that does not answer within 300 ms raises an exception, which timer1_Tick
            ' and DO_click catch.
            master.Transport.ReadTimeout = 300

            Text = System.DateTime.Now.ToString() & " =>Open " & serialPort.PortName & " sucessfully!"

            openbtn.Enabled = False
            closebtn.Enabled = True

            ' The timer starts only after the port and master exist, so ticks never run with
            ' master unset.
            timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub closebtn_Click(sender As Object, e As EventArgs) Handles closebtn.Click
        ' The timer is stopped first so that no tick polls a port that is already closed.
        timer1.Enabled = False

        serialPort.Close()

        Text = System.DateTime.Now.ToString() & " =>Disconnect " & serialPort.PortName

        openbtn.Enabled = True
        closebtn.Enabled = False
    End Sub


    Private Sub timer1_Tick(sender As Object, e As EventArgs) Handles timer1.Tick
        Try
            Dim i As Integer
            ' Polls slave 1, addresses 0 through 7.
            Dim slaveAddress As Byte = 1
            Dim startReadAddress As UShort = 0
            Dim readLength As UShort = 8

            Dim ret_di As Boolean()

            ret_di = master.ReadInputs(slaveAddress, startReadAddress, readLength)

            ' listDI and listDO hold eight tiles each, so readLength must not exceed 8.
            For i = 0 To readLength - 1
                If ret_di(i) Then
                    listDI(i).BackColor = Color.DodgerBlue
                Else
                    listDI(i).BackColor = Color.Navy
                End If

            Next i

            Dim ret_do As Boolean()

            ' Coils use the same slave and range, so listDO(i) shows coil i.
            ret_do = master.ReadCoils(slaveAddress, startReadAddress, readLength)

            For i = 0 To readLength - 1
                If ret_do(i) Then
                    listDO(i).BackColor = Color.Red
                Else
                    listDO(i).BackColor = Color.DarkRed
                End If
            Next i


        Catch ex As Exception
            Dim exceptionNamespace As String = ex.GetType.ToString
            Dim Message As String = ex.Message

            ' Keeps the text before the first dot of the full type name, e.g.
            ' "System.TimeoutException" becomes "System".
            exceptionNamespace = exceptionNamespace.Remove(exceptionNamespace.IndexOf("."), exceptionNamespace.Length - exceptionNamespace.IndexOf("."))

            If exceptionNamespace = "System" Then
                Console.WriteLine(System.DateTime.Now.ToString() & " " & ex.Message)

            ElseIf exceptionNamespace = "Modbus" Then
                ' Drops the first line of the message and a fixed 17 more characters. The text up
                ' to the next line break is then read as the function code and printed in hex.
                Message = Message.Remove(0, Message.IndexOf(vbNewLine) + 17)
                Dim FunctionCode As Integer = Convert.ToInt16(Message.Remove(Message.IndexOf(vbNewLine), Message.Length - Message.IndexOf(vbNewLine)))

                Console.WriteLine("Function Code: " & FunctionCode.ToString("X"))
                ' Skips the same way again. The text before the first "-" is taken as the Modbus
                ' exception code.
                Message = Message.Remove(0, Message.IndexOf(vbNewLine) + 17)

                Dim ExceptionCode As String = Message.Remove(Message.IndexOf("-"), Message.Length - Message.IndexOf("-"))

                ' Only codes 1 to 4 print a description. Any other code prints nothing.
                Select Case ExceptionCode.Trim
                    Case "1"
                        Console.WriteLine("Exception Code: " & ExceptionCode.Trim & "----> Illegal function!")
                    Case "2"
                        Console.WriteLine("Exception Code: " & ExceptionCode.Trim & "----> Illegal data address!")
                    Case "3"
                        Console.WriteLine("Exception Code: " & ExceptionCode.Trim & "----> Illegal data value!")
                    Case "4"
                        Console.WriteLine("Exception Code: " & ExceptionCode.Trim & "----> Slave device failure!")
                End Select

            Else
                Console.WriteLine(ex.Message)

            End If

        End Try
    End Sub

    Private Sub DO_click(sender As Object, e As EventArgs) Handles DO0.Click, DO1.Click, DO2.Click, DO3.Click, DO4.Click, DO5.Click, DO6.Click, DO7.Click
        Dim slaveAddress As Byte = 1

        ' Guards the master use, because master stays set after the port is closed.
        If serialPort.IsOpen Then
            ' The tile's Tag holds its coil address as text; for example, Tag "3" writes coil 3.
            ' The parse is outside the Try, so every tile needs a numeric Tag.
            Dim writeAddress As UShort = UShort.Parse(CType(sender, PictureBox).Tag.ToString)

            Try
                ' DarkRed means the last poll read the coil as off, so True switches it on; Red,
                ' or any other colour, writes False.
                If CType(sender, PictureBox).BackColor = Color.DarkRed Then
                    master.WriteSingleCoil(slaveAddress, writeAddress, True)
                Else
                    master.WriteSingleCoil(slaveAddress, writeAddress, False)
                End If
            Catch ex As Exception
                Console.WriteLine(System.DateTime.Now.ToString() & " " & ex.Message)
            End Try
        End If
    End Sub

End Class
