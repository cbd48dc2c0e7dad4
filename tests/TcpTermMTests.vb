''' <summary>TcpTermM's jobs other than its settings (those are in StartTests), each through Form1 against a TCP listener of the test's.</summary>
Public Class TcpTermMTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own form and listener, and Dispose closes both.
    ''' </summary>
    Private ReadOnly f As New TcpTermM.Form1()
    ''' <summary>
    ''' Port 0 lets the system choose a free port; PortOf reads the chosen port back for the form.
    ''' </summary>
    Private ReadOnly slave As New TcpListener(IPAddress.Loopback, 0)

    ''' <summary>
    ''' The listener is started before the form is pointed at it. Client mode and reconnect-wait are
    ''' turned off, so a dropped link is not reopened unless a test asks for that.
    ''' </summary>
    Public Sub New()
        slave.Start()
        f.Show()
        f.TextBox_SlaveIp.Text = "127.0.0.1"
        f.TextBox_SlavePort.Text = PortOf(slave.Server)
        f.CheckBox_MpcClient.Checked = False
        f.CheckBox_MasterReconnectWait.Checked = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Close()
        slave.Stop()
    End Sub

    ''' <summary>
    ''' The caption is checked right after the click, so the form must finish connecting inside the
    ''' click; the connection then waits in the backlog until AcceptTcpClient takes it. The 3 s
    ''' receive timeout keeps a blocking Read from hanging the test.
    ''' </summary>
    Private Function Connect() As TcpClient
        f.Button1.PerformClick()
        Assert.Equal("Disconnect", f.Button1.Text)
        Dim link As TcpClient = slave.AcceptTcpClient()
        link.ReceiveTimeout = 3000
        Return link
    End Function

    ''' <summary>What the link has received once it holds at least the given number of bytes.</summary>
    Private Function Received(ByVal link As TcpClient, Optional ByVal count As Integer = 1) As String
        ' Gives up and returns Nothing after 2 s, pumping meanwhile so the form's timers and
        ' handlers can run and send.
        If Not PumpUntil(Function() link.Available >= count, 2000) Then Return Nothing
        ' Reads everything available, which can be more than count bytes.
        Dim data(link.Available - 1) As Byte
        link.GetStream().Read(data, 0, data.Length)
        Return HexOf(data)
    End Function

    <Fact>
    Public Sub ConnectBindsTheOwnPortAndDisconnectClosesTheLink()
        Dim ownPort As Integer = FreePort()
        ' With the port fix on, the form binds its own end to ownPort, which shows up as the
        ' remote port of the accepted link.
        f.CheckBox_PortFix.Checked = True
        f.TextBox_FixOwnPort.Text = ownPort
        Dim link As TcpClient = Connect()
        Assert.Equal(ownPort, CType(link.Client.RemoteEndPoint, IPEndPoint).Port)
        Assert.Equal(Color.White, f.ComboBox_WriteText.BackColor)
        f.Button1.PerformClick()
        Assert.Equal("Connect", f.Button1.Text)
        ' A Read that returns 0 means the form closed the link in an orderly way.
        Assert.Equal(0, link.GetStream().Read(New Byte(9) {}, 0, 10))

        f.CheckBox_PortFix.Checked = False
        f.CheckBox_PortClose.Checked = True
        link = Connect()
        f.Button1.PerformClick()
        Assert.Equal("Connect", f.Button1.Text)
        ' Poll for 0.3 s (300000 µs) returns True on data or on a close, so False means the link
        ' stayed open after the disconnect.
        Assert.False(link.Client.Poll(300000, SelectMode.SelectRead))
    End Sub

    <Fact>
    Public Sub ConnectThatTimesOutComesBackToConnect()
        ' The listener's backlog is full, so the attempts go unanswered and are retried each second.
        Using silent As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp), waiting As New TcpClient()
            silent.Bind(New IPEndPoint(IPAddress.Loopback, 0))
            silent.Listen(0)
            ' This connection fills the single backlog slot, so the form's own attempt is never
            ' accepted.
            waiting.Connect(CType(silent.LocalEndPoint, IPEndPoint))
            f.TextBox_SlavePort.Text = PortOf(silent)
            f.TextBox_ConnectSlaveTimeout.Text = "2"
            ' The click returns only after the form has given up, which is why the assertions
            ' below can follow without pumping.
            f.Button1.PerformClick()
        End Using
        Assert.Equal("Connect", f.Button1.Text)
        Assert.Contains("Slaveと接続できませんでした Timeout", f.RichTextBox_Msg.Text)
    End Sub

    <Fact>
    Public Sub WriteAsciiSendsTheTextUpToTheComment()
        Dim link As TcpClient = Connect()
        f.ComboBox_WriteText.Text = "ABC~0D/*x"
        f.Button5.PerformClick()
        Assert.Equal("41 42 43 0D", Received(link))
        Assert.Contains("000000: 41 42 43 0D", f.RichTextBox3.Text)
        ' The history keeps the whole line, comment included, as its first item.
        Assert.Equal("ABC~0D/*x", f.ComboBox_WriteText.Items(0))
    End Sub

    <Fact>
    Public Sub WriteHexSendsTheTokensAndNothingForABadOneOrADownLink()
        Dim link As TcpClient = Connect()
        f.ComboBox_WriteBinary.Text = "41 42/*x"
        f.Button6.PerformClick()
        Assert.Equal("41 42", Received(link))

        ' "100" does not fit in one byte, so the whole line is rejected and not even the 41 goes
        ' out.
        f.ComboBox_WriteBinary.Text = "41 100"
        f.Button6.PerformClick()
        Assert.Null(Received(link))
        Assert.Contains("(WriteToSlave)", f.RichTextBox_Msg.Text)

        ' With port-close on, the disconnect closes the link; the later write must then send
        ' nothing rather than reconnect.
        f.CheckBox_PortClose.Checked = True
        f.Button1.PerformClick()
        f.ComboBox_WriteBinary.Text = "41"
        f.Button6.PerformClick()
        Assert.Null(Received(link))
    End Sub

    <Fact>
    Public Sub ReceiveShowsWhatTheSlaveSends()
        Dim link As TcpClient = Connect()
        link.GetStream().Write(Bytes("Hi"), 0, 2)
        Assert.True(PumpUntil(Function() f.RichTextBox2.Text.Contains("000000: Hi")))
        Assert.Contains("000000: 48 69", f.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub ASlaveThatClosesTheLinkIsReconnected()
        ' A 1 ms read timeout together with reconnect-wait makes the form notice the closed link
        ' quickly. The test's closing of its end shows up as a new pending connection on the
        ' listener.
        f.CheckBox_MpcClient.Checked = True
        f.CheckBox_MasterReconnectWait.Checked = True
        f.TextBox_ReadTmoutMsec.Text = "1"
        Connect().Close()
        Assert.True(PumpUntil(Function() slave.Pending()))
        Assert.Contains("Slave切断 (ReadFromSlave)", f.RichTextBox_Msg.Text)
        Dim link As TcpClient = slave.AcceptTcpClient()
        ' The combo box turns white once the new link is up, and only then is the write expected
        ' to arrive on it.
        Assert.True(PumpUntil(Function() f.ComboBox_WriteText.BackColor = Color.White))
        f.ComboBox_WriteText.Text = "A"
        f.Button5.PerformClick()
        Assert.Equal("41", Received(link))
    End Sub

    <Fact>
    Public Sub RepeatSendsEachIntervalOnlyWhileConnected()
        ' Repeat refuses to start while disconnected: the check box clears itself.
        f.CheckBox2.Checked = True
        Assert.False(f.CheckBox2.Checked)

        Dim link As TcpClient = Connect()
        ' An interval of 0 is refused the same way, and the refusal is logged.
        f.ComboBox_TestLoopInterval.Text = "0"
        f.CheckBox2.Checked = True
        Assert.False(f.CheckBox2.Checked)
        Assert.Contains("(Repeat)", f.RichTextBox_Msg.Text)

        f.ComboBox_WriteText.Text = "R"
        f.ComboBox_TestLoopInterval.Text = "50"
        f.CheckBox2.Checked = True
        ' Waits for at least two bytes. At 50 ms per send, two "R" (52) sends arrive; only the
        ' first five characters are compared because more may have come in by then.
        Assert.Equal("52 52", Received(link, 2).Substring(0, 5))
    End Sub

    <Fact>
    Public Sub SmallControls()
        Dim link As TcpClient = Connect()
        link.GetStream().Write(Bytes("a"), 0, 1)
        Assert.True(PumpUntil(Function() f.RichTextBox1.Text.Contains("000000: 61")))
        f.Button8.PerformClick()
        Assert.Contains("Counter Reset", f.RichTextBox_Msg.Text)
        f.Button4.PerformClick()
        ' Button4 empties all four views. The next byte is still numbered 000000 because Button8
        ' reset the counter; without that reset it would be 000001.
        Assert.Equal("", f.RichTextBox1.Text & f.RichTextBox2.Text & f.RichTextBox3.Text & f.RichTextBox4.Text)
        link.GetStream().Write(Bytes("b"), 0, 1)
        Assert.True(PumpUntil(Function() f.RichTextBox1.Text.Contains("000000: 62")))

        ' Panel1 starts beyond the form's right edge; Button7 is clicked before the panel's
        ' Button2 is used.
        Assert.True(f.Panel1.Left >= f.Width)
        f.Button7.PerformClick()
        f.TextBox_ListenerIp.Text = ""
        f.Button2.PerformClick()
        ' Button2 fills the listener address with the last address that DNS returns for this host,
        ' whatever its family.
        Assert.Equal(Dns.GetHostAddresses(Dns.GetHostName()).Last.ToString, f.TextBox_ListenerIp.Text)
    End Sub

End Class
