' Stand-in for the Modbus RTU slave device that Form1 polls on COM0: slave address 1, speaking RTU on its
' standard input and output, behind socat (see stubs/run.sh). Its argument gives its discrete inputs, input
' 0 first ("10110010": eight inputs, 0, 2, 3 and 6 on); it has as many coils, all off at the start. It
' answers function 1 (read coils), 2 (read discrete inputs) and 5 (write single coil), with exception code
' 2 where a request reaches past its points and 1 for any other function; a request with a wrong CRC or for
' another slave gets no answer. It writes one line per request to standard error.

Module ModbusSlave

    Sub Main(args As String())
        Dim inputs As Boolean() = args(0).Select(Function(c) c = "1"c).ToArray()
        Dim coils(inputs.Length - 1) As Boolean
        Dim input As IO.Stream = Console.OpenStandardInput()
        Dim output As IO.Stream = Console.OpenStandardOutput()
        Console.Error.WriteLine("Modbus RTU slave 1: inputs " & args(0))

        Do
            ' Each request of functions 1 to 6 is eight bytes long.
            Dim request(7) As Byte
            Dim received As Integer = 0
            While received < 8
                Dim count As Integer = input.Read(request, received, 8 - received)
                If count = 0 Then Return
                received += count
            End While

            Dim functionCode As Byte = request(1)
            Dim address As Integer = request(2) * 256 + request(3)
            Dim value As Integer = request(4) * 256 + request(5)
            Dim reply As New List(Of Byte) From {1, functionCode}
            Dim crc As Byte() = ModbusUtility.CalculateCrc(request.Take(6).ToArray())

            If crc(0) <> request(6) OrElse crc(1) <> request(7) OrElse request(0) <> 1 Then
                reply = Nothing
            ElseIf functionCode = 1 OrElse functionCode = 2 Then
                Dim points As Boolean() = If(functionCode = 1, coils, inputs)
                If address + value > points.Length Then
                    reply = ExceptionReply(functionCode, 2)
                Else
                    Dim bytes((value + 7) \ 8 - 1) As Byte
                    For i As Integer = 0 To value - 1
                        If points(address + i) Then bytes(i \ 8) = bytes(i \ 8) Or CByte(1 << (i Mod 8))
                    Next
                    reply.Add(CByte(bytes.Length))
                    reply.AddRange(bytes)
                End If
            ElseIf functionCode = 5 Then
                If address >= coils.Length Then
                    reply = ExceptionReply(functionCode, 2)
                Else
                    coils(address) = value = &HFF00
                    reply = request.Take(6).ToList()
                End If
            Else
                reply = ExceptionReply(functionCode, 1)
            End If

            Console.Error.WriteLine("request " & BitConverter.ToString(request) & ": " &
                                    If(reply Is Nothing, "no answer", "answer " & BitConverter.ToString(reply.ToArray())))
            If reply IsNot Nothing Then
                reply.AddRange(ModbusUtility.CalculateCrc(reply.ToArray()))
                output.Write(reply.ToArray(), 0, reply.Count)
                output.Flush()
            End If
        Loop
    End Sub

    Private Function ExceptionReply(functionCode As Byte, exceptionCode As Byte) As List(Of Byte)
        Return New List(Of Byte) From {1, functionCode Or &H80, exceptionCode}
    End Function

End Module
