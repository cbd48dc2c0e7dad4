''' <summary>UdpTermM's jobs other than its settings (those are in StartTests), each through Form1 against a UDP socket of the test's.</summary>
Public Class UdpTermMTests
    Implements IDisposable

    Private ReadOnly f As New UdpTermM.Form1()
    Private ReadOnly slave As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
    ''' <summary>
    ''' Filled through ByRef by each ReceiveFrom with the form's sending endpoint.
    ''' </summary>
    Private from As IPEndPoint

    ''' <summary>
    ''' The port fix and reconnect-wait are off, so the form sends from a system-chosen port and a
    ''' silent slave does not trigger a reconnect.
    ''' </summary>
    Public Sub New()
        f.Show()
        f.TextBox_SlaveIp.Text = "127.0.0.1"
        f.TextBox_SlavePort.Text = PortOf(slave.Client)
        f.CheckBox_SlaveComPort.Checked = False
        f.CheckBox_MasterReconnectWait.Checked = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Close()
        slave.Close()
    End Sub

    ''' <summary>Connects, sends "x" and returns the endpoint the form sends from.</summary>
    Private Function Connect() As IPEndPoint
        ' UDP has no accept to wait on, so the sent "x" confirms the link and reveals the form's
        ' endpoint. It also takes sent number 000000, so the next send in a test is 000001.
        f.Button1.PerformClick()
        f.ComboBox_WriteText.Text = "x"
        f.Button5.PerformClick()
        Assert.Equal("78", ReceiveFrom(slave, from))
        Return from
    End Function

    <Fact>
    Public Sub ConnectOpensTheLinkAndDisconnectClosesIt()
        Dim ownPort As Integer = FreePort()
        ' The port written after the colon is the one that is used: the datagram reaches the
        ' slave's port, not port 1.
        f.TextBox_SlaveIp.Text = "127.0.0.1:" & PortOf(slave.Client)
        f.TextBox_SlavePort.Text = "1"
        f.CheckBox_SlaveComPort.Checked = True
        f.TextBox_SlaveComPort.Text = ownPort
        ' With the port fix on, ownPort is the source port of the datagram.
        Assert.Equal(ownPort, Connect().Port)
        Assert.Equal("Disconnect", f.Button1.Text)
        Assert.Equal(Color.White, f.RichTextBox1.BackColor)

        f.Button1.PerformClick()
        Assert.Equal("Connect", f.Button1.Text)
        ' The receive view turns light gray when disconnected and white when connected.
        Assert.Equal(Color.LightGray, f.RichTextBox1.BackColor)
        f.Button5.PerformClick()
        Assert.Null(ReceiveFrom(slave, from, 300))
    End Sub

    <Fact>
    Public Sub SendAsciiTurnsEscapesIntoBytesAndCutsTheComment()
        Connect()
        Dim line As String = "A~01~02~03~06~15~1BZ~0D~0A /* note"
        f.ComboBox_WriteText.Text = line
        f.Button5.PerformClick()
        Assert.Equal("41 01 02 03 06 15 1B 5A 0D 0A", ReceiveFrom(slave, from))
        Assert.Contains("000001: 41 01 02 03 06 15 1B 5A 0D 0A", f.RichTextBox3.Text)
        Assert.Equal(line, f.ComboBox_WriteText.Items(0))
    End Sub

    <Fact>
    Public Sub SendHexSendsTheTokensAndNothingForABadOne()
        Connect()
        ' Spaces and commas both separate the bytes, and the comment is not sent.
        f.ComboBox_WriteBinary.Text = "41 42,0D /*c"
        f.Button6.PerformClick()
        Assert.Equal("41 42 0D", ReceiveFrom(slave, from))
        Assert.Contains("41 42 0D", f.RichTextBox3.Text)

        ' One bad token ("4G") stops the whole line, including the valid 41.
        f.ComboBox_WriteBinary.Text = "41 4G"
        f.Button6.PerformClick()
        Assert.Null(ReceiveFrom(slave, from, 300))
        Assert.Contains("(WriteToSlave)", f.RichTextBox_Msg.Text)
    End Sub

    <Fact>
    Public Sub ReceiveShowsEachDatagramInHexAndAsText()
        ' The endpoint the form sends from, which is also where it receives.
        Dim form As IPEndPoint = Connect()
        slave.Send(Bytes("Hi"), 2, form)
        slave.Send(Bytes("Yo"), 2, form)
        ' Each datagram gets its own numbered line: "Hi" is 000000 and "Yo" is 000001, in both the
        ' hex and the text view.
        Assert.True(PumpUntil(Function() f.RichTextBox2.Text.Contains("000001: Yo")))
        Assert.Contains("000000: 48 69", f.RichTextBox1.Text)
        Assert.Contains("000001: 59 6F", f.RichTextBox1.Text)
        Assert.Contains("000000: Hi", f.RichTextBox2.Text)
    End Sub

    <Fact>
    Public Sub ReconnectionReopensTheLinkToASilentSlave()
        ' A 1 ms read timeout with reconnect-wait on makes the silent slave count as a disconnect.
        ' The form logs the disconnect and then the reconnect, and the view turns white again
        ' before the next send.
        f.CheckBox_MasterReconnectWait.Checked = True
        f.TextBox_ReadTmoutMsec.Text = "1"
        Connect()
        Assert.True(PumpUntil(Function() f.RichTextBox_Msg.Text.Contains("Slaveと再接続")))
        Assert.Contains("Slave切断 (ReadFromSlave)", f.RichTextBox_Msg.Text)
        Assert.True(PumpUntil(Function() f.RichTextBox1.BackColor = Color.White))
        f.ComboBox_WriteText.Text = "again"
        f.Button5.PerformClick()
        Assert.Equal("61 67 61 69 6E", ReceiveFrom(slave, from))
    End Sub

    <Fact>
    Public Sub RepeatSendsEachIntervalOnlyWhileConnected()
        ' Repeat refuses to start while disconnected, and refuses an interval of 0 while
        ' connected.
        f.CheckBox2.Checked = True
        Assert.False(f.CheckBox2.Checked)

        Connect()
        f.ComboBox_TestLoopInterval.Text = "0"
        f.CheckBox2.Checked = True
        Assert.False(f.CheckBox2.Checked)
        Assert.Contains("(Repeat)", f.RichTextBox_Msg.Text)

        ' With binary selected, repeat sends the hex box. Two datagrams 50 ms apart arrive, and
        ' the disconnect clears the repeat box.
        f.RadioButton_Binary.Checked = True
        f.ComboBox_WriteBinary.Text = "41 42"
        f.ComboBox_TestLoopInterval.Text = "50"
        f.CheckBox2.Checked = True
        Assert.Equal("41 42", ReceiveFrom(slave, from))
        Assert.Equal("41 42", ReceiveFrom(slave, from))
        f.Button1.PerformClick()
        Assert.False(f.CheckBox2.Checked)
    End Sub

    <Fact>
    Public Sub SmallControls()
        Dim form As IPEndPoint = Connect()
        slave.Send(Bytes("a"), 1, form)
        Assert.True(PumpUntil(Function() f.RichTextBox1.Text.Contains("000000: 61")))
        f.Button8.PerformClick()
        Assert.Contains("Counter Reset", f.RichTextBox_Msg.Text)
        ' Button4 empties all four views. The next datagram is still numbered 000000 because
        ' Button8 reset the counter.
        f.Button4.PerformClick()
        Assert.Equal("", f.RichTextBox1.Text & f.RichTextBox2.Text & f.RichTextBox3.Text & f.RichTextBox4.Text)
        slave.Send(Bytes("b"), 1, form)
        Assert.True(PumpUntil(Function() f.RichTextBox1.Text.Contains("000000: 62")))

        ' Label14 has no PerformClick, so the click goes through OnClick; each click toggles
        ' Panel1.
        ClickOn(f.Label14)
        Assert.True(f.Panel1.Visible)
        f.TextBox_ListenerIp.Text = ""
        f.Button2.PerformClick()
        ' Button2 fills the listener address with the last address DNS returns for this host.
        Assert.Equal(Dns.GetHostAddresses(Dns.GetHostName()).Last.ToString, f.TextBox_ListenerIp.Text)
        ClickOn(f.Label14)
        Assert.False(f.Panel1.Visible)
    End Sub

End Class
