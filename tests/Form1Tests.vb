' Form1's jobs, run through Form1 as the program creates it, with socat and the Modbus RTU slave stand-in
' (stubs/ModbusSlave) behind the pseudo-terminal COM0. Handlers that a test can't click are run by
' reflection; the poll runs one timer tick at a time.
Imports System.IO
Imports System.Reflection
Imports XV107_Modbus_RTU_Master_VB_demo

''' <summary>
''' xUnit creates a new instance for each test, so every test gets its own shown Form1, and Dispose
''' closes its port and stops the device the test started.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New Form1
    Private device As Process

    Public Sub New()
        form.Show()
    End Sub

    ' Starts socat with COM0 in the working folder and the slave with these inputs behind it, or, with
    ' none, a device that never answers.
    Private Sub StartDevice(Optional inputs As String = Nothing)
        ' The slave executable sits next to the test assembly and is run under mono as socat's
        ' child.
        Dim slave As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ModbusSlave.exe")
        ' COM0 is deleted first, so the wait loop below sees only the link that this socat
        ' creates.
        File.Delete("COM0")
        device = Process.Start(New ProcessStartInfo("socat", "pty,link=COM0,raw,echo=0 ""EXEC:" &
            If(inputs Is Nothing, "sleep 60", "mono " & slave & " " & inputs) & """") With {.UseShellExecute = False, .RedirectStandardError = True})
        ' When the slave is started, the loop reads its standard error until its start line, so it
        ' is running before the form opens the port. With "sleep 60" nothing is printed and
        ' nothing is read.
        If inputs IsNot Nothing Then
            Do
            Loop Until device.StandardError.ReadLine().StartsWith("Modbus RTU slave 1")
        End If
        ' socat creates the COM0 link after it starts, so the test polls until the link exists.
        While Not File.Exists("COM0")
            Threading.Thread.Sleep(50)
        End While
    End Sub

    Private Function Member(name As String) As Object
        ' Reads a private instance field of Form1 by name, so the name must match a field that
        ' Form1 declares.
        Return GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function

    Private Function Find(Of T As Control)(name As String) As T
        ' The string indexer of Controls searches only the form's direct children.
        Return CType(form.Controls(name), T)
    End Function

    Private Sub Handle(handler As String, Optional sender As Object = Nothing)
        ' Calls a private event handler the way an event would, with the given sender and
        ' EventArgs.Empty.
        GetType(Form1).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {sender, EventArgs.Empty})
    End Sub

    Private Function Tiles(list As String) As Color()
        ' Returns the BackColor of each tile in list order, so index i shows point i.
        Return CType(Member(list), List(Of PictureBox)).Select(Function(tile) tile.BackColor).ToArray()
    End Function

    ' True when the line is a time, a space and the text, as Form1 writes its title and time-outs.
    Private Shared Function Stamped(line As String, text As String) As Boolean
        ' For example, with a line of 26 characters and the 17-character text "=>Disconnect COM0",
        ' Substring(0, 8) takes the time before the space, and TryParse must accept it.
        Return line.EndsWith(" " & text) AndAlso DateTime.TryParse(line.Substring(0, line.Length - text.Length - 1), Nothing)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The port is closed before socat is stopped and COM0 is removed.
        CType(Member("serialPort"), Ports.SerialPort).Close()
        form.Dispose()
        If device IsNot Nothing Then
            ' socat passes the TERM signal on to the device and removes COM0.
            Process.Start("kill", device.Id.ToString()).WaitForExit()
            ' Waiting for the exit means this socat is gone before the next test starts its own.
            device.WaitForExit()
        End If
    End Sub

    <Fact>
    Public Sub StartShowsTheSettingsAndIdleTiles()
        Assert.Equal({"COM0", "115200", "8", "None", "1"}, {"comcmb", "baudcmb", "dbcmb", "ptycmb", "sbcmb"}.Select(Function(name) Find(Of ComboBox)(name).Text))
        Assert.All(Tiles("listDI"), Sub(color) Assert.Equal(Color.Navy, color))
        Assert.All(Tiles("listDO"), Sub(color) Assert.Equal(Color.DarkRed, color))
        Assert.True(Find(Of Button)("openbtn").Enabled)
        Assert.False(Find(Of Button)("closebtn").Enabled)
    End Sub

    <Fact>
    Public Sub OpenComOpensThePortWithTheChosenSettings()
        StartDevice("10110010")
        Find(Of ComboBox)("ptycmb").SelectedItem = "Even"
        Find(Of ComboBox)("sbcmb").SelectedItem = "2"
        Find(Of Button)("openbtn").PerformClick()

        Dim port As Ports.SerialPort = CType(Member("serialPort"), Ports.SerialPort)
        Assert.True(Stamped(form.Text, "=>Open COM0 sucessfully!"), form.Text)
        Assert.True(port.IsOpen)
        ' The expected values are the chosen Even parity and two stop bits, the default baud rate
        ' and data bits, and Form1's read timeout.
        Assert.Equal({Ports.Parity.Even, 115200, 8, Ports.StopBits.Two, 300}, New Object() {port.Parity, port.BaudRate, port.DataBits, port.StopBits, port.ReadTimeout})
        Assert.False(Find(Of Button)("openbtn").Enabled)
        Assert.True(Find(Of Button)("closebtn").Enabled)
        Assert.True(CType(Member("_timer1"), Timer).Enabled)
    End Sub

    <Fact>
    Public Sub PollShowsTheInputsAndCoilsAndAClickSwitchesACoil()
        StartDevice("10110010")
        ' With the port closed, a click writes nothing.
        Handle("DO_click", CType(Member("listDO"), List(Of PictureBox))(1))
        Find(Of Button)("openbtn").PerformClick()
        ' One tick reads the inputs and coils. "10110010" turns on inputs 0, 2, 3 and 6, which
        ' become DodgerBlue; the other inputs stay Navy.
        Handle("timer1_Tick")
        Dim dodger As Color = Color.DodgerBlue, navy As Color = Color.Navy
        Assert.Equal({dodger, navy, dodger, dodger, navy, navy, dodger, navy}, Tiles("listDI"))
        Assert.All(Tiles("listDO"), Sub(color) Assert.Equal(Color.DarkRed, color))

        Dim tile As PictureBox = CType(Member("listDO"), List(Of PictureBox))(2)
        ' Each click toggles a coil: the first sets coil 2 and the next tick paints it Red, and
        ' the second click clears it again.
        Handle("DO_click", tile)
        Handle("timer1_Tick")
        Assert.Equal({Color.DarkRed, Color.DarkRed, Color.Red, Color.DarkRed}, Tiles("listDO").Take(4))
        Handle("DO_click", tile)
        Handle("timer1_Tick")
        Assert.Equal(Color.DarkRed, tile.BackColor)
    End Sub

    <Fact>
    Public Sub CloseComStopsThePollAndClosesThePort()
        StartDevice("10110010")
        Find(Of Button)("openbtn").PerformClick()
        Find(Of Button)("closebtn").PerformClick()

        Assert.False(CType(Member("_timer1"), Timer).Enabled)
        Assert.False(CType(Member("serialPort"), Ports.SerialPort).IsOpen)
        Assert.True(Stamped(form.Text, "=>Disconnect COM0"), form.Text)
        Assert.True(Find(Of Button)("openbtn").Enabled)
        Assert.False(Find(Of Button)("closebtn").Enabled)
    End Sub

    <Theory>
    <InlineData("timer1_Tick", "1011", "Function Code: 82" & vbLf & "Exception Code: 2----> Illegal data address!")>
    <InlineData("timer1_Tick", Nothing, "The operation has timed out.")>
    <InlineData("DO_click", Nothing, "The operation has timed out.")>
    Public Sub PollAndClickErrorsGoToTheConsole(handler As String, inputs As String, expected As String)
        ' The "1011" slave has four inputs and four coils, so the poll's read reaches past them
        ' and gets exception code 2. With no inputs the device never answers and the read times
        ' out.
        StartDevice(inputs)
        Find(Of Button)("openbtn").PerformClick()
        ' NewLine is vbLf so the printed lines match the expected text, which is joined with vbLf.
        Dim console As New StringWriter With {.NewLine = vbLf}
        Dim standardOutput As TextWriter = System.Console.Out
        System.Console.SetOut(console)
        Try
            Handle(handler, CType(Member("listDO"), List(Of PictureBox))(0))
        Finally
            ' Console output is restored in Finally, so a throwing handler still leaves it as it
            ' was.
            System.Console.SetOut(standardOutput)
        End Try

        Dim printed As String = console.ToString().TrimEnd()
        ' Only time-outs are printed with a time stamp; the exception text is checked by its
        ' ending alone.
        If inputs Is Nothing Then
            Assert.True(Stamped(printed, expected), printed)
        End If
        Assert.EndsWith(expected, printed)
    End Sub

End Class
