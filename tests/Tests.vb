' The jobs through a real Form1 and its Modbus_S.Modbus, against the device stand-in on a pty (socat), in
' a folder of the test's own that holds C:\wamp/www/SIDP_MELRAVIK/RTU/. Run by tests/run.
Public Class Tests
    Implements IDisposable
    Private Const Values As String = "1.5 -2.25 100 3.75 0.5"
    ''' <summary>
    ''' Relative path, so it resolves inside the per-test folder that New makes the current
    ''' directory.
    ''' </summary>
    Private Const Export As String = "C:\wamp/www/SIDP_MELRAVIK/RTU/M2.txt"
    ''' <summary>
    ''' socat processes started by Peer; Dispose kills each one.
    ''' </summary>
    Private Peers As New List(Of Process)
    Private Form As Form1

    Public Sub New()
        ' A fresh folder for each test instance keeps exported files, frame.bin and reply.bin from
        ' leaking between tests.
        Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(Path.Combine(folder, "C:\wamp/www/SIDP_MELRAVIK/RTU"))
        Directory.SetCurrentDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disconnecting first shuts the serial port before its socat peer is killed.
        If Form IsNot Nothing Then Form.btDisconeck.PerformClick() : Form.Close()
        For Each p In Peers
            p.Kill()
        Next
    End Sub

    ' Links a pty as the port name, its other end joined to the socat address peer.
    Private Sub Peer(port As String, address As String)
        ' socat creates the link under the port name in the current directory, so Connect must
        ' wait until that file exists.
        Peers.Add(Process.Start("socat", $"pty,raw,echo=0,link={port} {address}"))
        Assert.True(Wait(Function() File.Exists(port)))
    End Sub

    Private Function StartForm() As Form1
        Dim standIn = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/bin/Debug/net48/ModbusSlave.exe")
        Peer("COM5", $"EXEC:""mono {standIn} 2 43060 {Values}""")
        Form = New Form1
        Form.Show()
        Return Form
    End Function

    ''' <summary>
    ''' Pumps the message loop while waiting, so Timer1 ticks and form events keep running; gives up
    ''' after five seconds and checks the condition once more.
    ''' </summary>
    Private Function Wait(done As Func(Of Boolean)) As Boolean
        Dim deadline = Now.AddSeconds(5)
        While Not done() AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return done()
    End Function

    Private Function Column(f As Form1, c As Integer) As String
        ' RowCount - 1 leaves the grid's last row out of the joined column.
        Return String.Join(" ", From i In Enumerable.Range(0, f.dgTags.RowCount - 1) Select f.dgTags.Rows(i).Cells(c).Value)
    End Function

    <Fact> Sub StartFillsTheGridAndConnects()
        Dim f = StartForm()
        Assert.Equal("43060 43062 43064 43066 43068", Column(f, 1))
        Assert.Equal("COM5 opened successfully", f.Label1.Text)
    End Sub

    <Fact> Sub PutusClosesAndConeckOpens()
        Dim f = StartForm()
        f.btDisconeck.PerformClick()
        Assert.Equal("COM5 closed successfully", f.Label1.Text)
        ' With the port shut, Baca and each poll give up sending at once, and the poll goes on to export.
        f.btBaca.PerformClick()
        ' Deleting only after the click means only an export written later satisfies the wait.
        File.Delete(Export)
        Assert.True(Wait(Function() File.Exists(Export)))
        f.btConeck.PerformClick()
        Assert.Equal("COM5 opened successfully", f.Label1.Text)
    End Sub

    <Fact> Sub PollingFillsTheData()
        Dim f = StartForm()
        Assert.True(Wait(Function() f.statPolling.Text = "Polling: OK"))
        Assert.Equal(Values, Column(f, 2))
    End Sub

    <Fact> Sub BacaReadsFromTheFirstRow()
        Dim f = StartForm()
        ' Stopping the timer leaves Baca's request as the only one sent.
        f.Timer1.Enabled = False
        f.btBaca.PerformClick()
        Assert.True(Wait(Function() f.statPolling.Text = "Polling: OK"))
        Assert.Equal(Values, Column(f, 2))
    End Sub

    <Fact> Sub NoReplyShowsTimeOutAndPollingGoesOn()
        Dim f = StartForm()
        Assert.True(Wait(Function() f.statPolling.Text = "Polling: OK"))
        f.ID.Text = "9"
        Assert.True(Wait(Function() f.statPolling.Text = "Time Out...."))
        f.ID.Text = "2"
        Assert.True(Wait(Function() f.statPolling.Text = "Polling: OK"))
    End Sub

    <Fact> Sub ReplyIsExported()
        Dim f = StartForm()
        Assert.True(Wait(Function() f.statPolling.Text = "Polling: OK"))
        Assert.Equal("43060,1.5" & vbLf, File.ReadAllText(Export))
    End Sub

    <Fact> Sub RequestFrameHasItsCrc()
        Peer("PORT", "SYSTEM:""cat >frame.bin""")
        Dim m As New Modbus_S.Modbus
        m.Connect("PORT", 38400, 8, 0, 1)
        Assert.True(m.SendFc3(1, 0, 10))
        ' Refused because the first reply is still awaited, and cat never answers.
        Assert.False(m.SendFc3(1, 0, 10))
        Assert.True(Wait(Function() New FileInfo("frame.bin").Length = 8))
        ' The last two bytes are the CRC, low byte first.
        Assert.Equal(New Byte() {1, 3, 0, 0, 0, 10, &HC5, &HCD}, File.ReadAllBytes("frame.bin"))
    End Sub

    <Theory>
    <InlineData(New Byte() {2, 3, 2, 0, 0, 0, 0}, "CRC error in the reply")>
    <InlineData(New Byte() {2, &H83, 2, &H30, &HF1}, "Exception reply, code 2")>
    Sub BadRepliesRaiseNothing(reply As Byte(), status As String)
        File.WriteAllBytes("reply.bin", reply)
        ' The script swallows the 8-byte request, sends the canned reply, then sleeps to keep the
        ' pty open.
        Peer("PORT", "SYSTEM:""head -c 8 >/dev/null; cat reply.bin; sleep 5""")
        Dim m As New Modbus_S.Modbus, raised As Boolean
        AddHandler m.MessageRecived, Sub(b) raised = True
        m.Connect("PORT", 38400, 8, 0, 1)
        m.SendFc3(2, 0, 1)
        ' The all-zero reply fails its CRC check; the 0x83 reply keeps the length at 5 and has a
        ' valid CRC, so it is reported as an exception.
        Assert.True(Wait(Function() m.modbusStatus = status))
        Assert.False(raised)
    End Sub

    <Fact> Sub NoPortSaysWhyAndSendsNothing()
        Dim m As New Modbus_S.Modbus
        m.Connect("NOPORT", 38400, 8, 0, 1)
        Assert.StartsWith("Error opening NOPORT: ", m.modbusStatus)
        ' Connect failed, so the port is shut and nothing is written.
        Assert.False(m.SendFc3(2, 0, 1))
    End Sub
End Class
