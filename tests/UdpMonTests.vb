''' <summary>UdpMon's jobs other than its settings (those are in StartTests), each through Form1 between a master and a slave socket of the test's.</summary>
Public Class UdpMonTests
    Implements IDisposable

    ''' <summary>
    ''' The test plays both ends: master sends to the form's listen port, and slave is where the
    ''' form forwards to. Each has a system-chosen loopback port.
    ''' </summary>
    Private ReadOnly f As New UdpMon.Form1()
    Private ReadOnly master As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
    Private ReadOnly slave As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
    ''' <summary>
    ''' A port that was free a moment ago, for the form to listen on.
    ''' </summary>
    Private ReadOnly listenPort As Integer = FreePort()
    ''' <summary>
    ''' Set through ByRef by ReceiveFrom to the endpoint the last datagram came from; Reply and the
    ''' port checks rely on these.
    ''' </summary>
    Private toSlave, toMaster As IPEndPoint

    ''' <summary>
    ''' The slave-side port fix is turned off, so the form sends to the slave from a system-chosen
    ''' port unless a test sets one.
    ''' </summary>
    Public Sub New()
        f.Show()
        f.ComboBox_LocalIpAddress.Text = "127.0.0.1"
        f.TextBox_ListenPort.Text = listenPort
        f.TextBox_SlaveIp.Text = "127.0.0.1"
        f.TextBox_SlavePort.Text = PortOf(slave.Client)
        f.CheckBox_SlaveComPort.Checked = False
        f.CheckBox2.Checked = True
        f.CheckBox_Ascii.Checked = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Close()
        master.Close()
        slave.Close()
    End Sub

    Private Sub Connect()
        f.Button1.PerformClick()
        Assert.Equal("Disconnect", f.Button1.Text)
    End Sub

    ''' <summary>The master sends the request; returns what reaches the slave.</summary>
    Private Function Request(ByVal text As String) As String
        ' text.Length is also the byte count, because ASCII gives one byte per character.
        master.Send(Bytes(text), text.Length, "127.0.0.1", listenPort)
        Return ReceiveFrom(slave, toSlave)
    End Function

    ''' <summary>The slave answers the last request; returns what reaches the master.</summary>
    Private Function Reply(ByVal text As String) As String
        ' Answers to toSlave, the endpoint the form forwarded from, so a Request must come first;
        ' waits only 1 s for the relay back.
        slave.Send(Bytes(text), text.Length, toSlave)
        Return ReceiveFrom(master, toMaster, 1000)
    End Function

    <Fact>
    Public Sub ConnectOpensBothSidesAndDisconnectClosesThem()
        Dim ownPort As Integer = FreePort()
        ' With the port fix on, the form's slave side is bound to ownPort, which is the source
        ' port the slave sees.
        f.CheckBox_SlaveComPort.Checked = True
        f.TextBox_SlaveComPort.Text = ownPort
        Connect()
        Assert.Equal("68 69", Request("hi"))
        Assert.Equal(ownPort, toSlave.Port)
        Assert.Equal(Color.White, f.RichTextBox1.BackColor)

        f.Button1.PerformClick()
        Assert.Equal("Connect", f.Button1.Text)
        ' After the disconnect, nothing sent to the listen port reaches the slave within 3 s.
        Assert.Null(Request("hi"))
    End Sub

    <Fact>
    Public Sub AListenPortInUseShowsTheErrorAndStaysDisconnected()
        Using taken As New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
            ' With address reuse off, the form's bind to the same port fails while this socket
            ' holds it; the click happens inside the Using block for that reason.
            taken.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, False)
            taken.Bind(New IPEndPoint(IPAddress.Loopback, listenPort))
            f.Button1.PerformClick()
        End Using
        Assert.Equal("Connect", f.Button1.Text)
        Assert.Contains("(ConnectToMaster)", f.RichTextBox_Msg.Text)
    End Sub

    <Fact>
    Public Sub RelaysEachRequestOfAMasterOnOnePortAndEachReplyBack()
        Connect()
        Assert.Equal("68 65 6C 6C 6F", Request("hello"))
        Assert.Equal("52 31", Reply("R1"))
        ' Replies come from listenPort, so the master sees the same endpoint for its requests and
        ' for the answers.
        Assert.Equal(listenPort, toMaster.Port)
        Assert.Equal("61 62 63", Request("abc"))
        Assert.Equal("52 32", Reply("R2"))
        Assert.Equal(listenPort, toMaster.Port)

        ' Each pair advances the count, so the second pair is numbered 000001. Views 1 and 4 hold
        ' requests and views 2 and 3 hold replies, here shown in hex.
        Assert.True(PumpUntil(Function() f.RichTextBox2.Text.Contains("000001: 52 32")))
        Assert.Contains("000000: 68 65 6C 6C 6F", f.RichTextBox1.Text)
        Assert.Contains("000001: 61 62 63", f.RichTextBox4.Text)
        Assert.Contains("000001: 52 32", f.RichTextBox3.Text)
    End Sub

    <Fact>
    Public Sub OptionsShapeTheRelay()
        ' With ASCII on, views 3 and 4 show text ("OK", "hi"). With CheckBox1 off, views 1 and 2
        ' stay empty.
        f.CheckBox_Ascii.Checked = True
        f.CheckBox1.Checked = False
        f.ComboBox_SendToSlaveDelay.Text = "300"
        f.ComboBox_Timer1Interval.Text = "0"
        Connect()
        Dim sent As DateTime = Now
        Assert.Equal("68 69", Request("hi"))
        ' The 300 ms send delay has to show in the time before the request reaches the slave; 10
        ' ms of slack is allowed for clock granularity.
        Assert.True((Now - sent).TotalMilliseconds >= 290)
        Assert.Equal("4F 4B", Reply("OK"))
        Assert.True(PumpUntil(Function() f.RichTextBox3.Text.Contains("000000: OK")))
        Assert.Contains("000000: hi", f.RichTextBox4.Text)
        Assert.Equal("", f.RichTextBox1.Text & f.RichTextBox2.Text)

        f.CheckBox_NoReply.Checked = True
        Request("hi")
        ' With no-reply on, the slave's answer is not forwarded, and Reply gives Nothing after 1
        ' s.
        Assert.Null(Reply("OK"))
    End Sub

    <Fact>
    Public Sub WriteHexGoesToTheSlaveAndToTheLastMaster()
        Connect()
        ' The comment is cut before sending, while the history keeps the full line.
        f.ComboBox_WriteToSlave.Text = "43 44 /*c"
        f.Button_WriteToSlave.PerformClick()
        Assert.Equal("43 44", ReceiveFrom(slave, toSlave))
        Assert.Equal("43 44 /*c", f.ComboBox_WriteToSlave.Items(0))
        ' The request tells the form which master was last, and the write to the master goes there
        ' from the listen port; commas also separate bytes.
        Request("hi")
        f.ComboBox_WriteToMaster.Text = "41,42"
        f.Button_WriteToMaster.PerformClick()
        Assert.Equal("41 42", ReceiveFrom(master, toMaster))
        Assert.Equal(listenPort, toMaster.Port)

        ' "4G" is not hex and "100" does not fit a byte, so neither line sends anything and each
        ' failure is logged.
        f.ComboBox_WriteToSlave.Text = "43 4G"
        f.Button_WriteToSlave.PerformClick()
        f.ComboBox_WriteToMaster.Text = "41 100"
        f.Button_WriteToMaster.PerformClick()
        Assert.Null(ReceiveFrom(slave, toSlave, 300))
        Assert.Null(ReceiveFrom(master, toMaster, 300))
        Assert.Contains("(WriteToSlave)", f.RichTextBox_Msg.Text)
        Assert.Contains("(WriteToMaster)", f.RichTextBox_Msg.Text)

        f.ComboBox_WriteToSlave.Text = "43 44"
        f.ComboBox_WriteToMaster.Text = "41,42"
        ' Once disconnected, both write buttons send nothing.
        f.Button1.PerformClick()
        f.Button_WriteToSlave.PerformClick()
        f.Button_WriteToMaster.PerformClick()
        Assert.Null(ReceiveFrom(slave, toSlave, 300))
        Assert.Null(ReceiveFrom(master, toMaster, 300))
    End Sub

    <Fact>
    Public Sub DetectListsThisHostsIPv4Addresses()
        ' Only IPv4 addresses are expected, in the order DNS returns them, and they must be the
        ' combo box's whole item list.
        Dim expected As New List(Of String)
        For Each address As IPAddress In Dns.GetHostAddresses(Dns.GetHostName())
            If address.AddressFamily = AddressFamily.InterNetwork Then expected.Add(address.ToString)
        Next
        f.Button2.PerformClick()
        Assert.Equal(expected, f.ComboBox_LocalIpAddress.Items.Cast(Of String)())
        Assert.Contains("Detected Network Interface", f.RichTextBox_Msg.Text)
    End Sub

    <Fact>
    Public Sub SmallControls()
        Connect()
        Request("a")
        Reply("b")
        ' 300 ms without traffic lets the maximum idle time grow to at least 290 ms.
        Pump(300)
        Assert.True(CInt(f.Label_maxidletime.Text) >= 290)
        Request("a")
        Reply("b")
        ' After Button6, the shown value falls back below 290 within the pump time, so the measure
        ' starts again.
        f.Button6.PerformClick()
        Assert.True(PumpUntil(Function() CInt(f.Label_maxidletime.Text) < 290))

        ' After the counter reset, the next request is numbered 000000 again.
        f.Button_CounterReset.PerformClick()
        Request("c")
        Assert.True(PumpUntil(Function() f.RichTextBox1.Text.Contains("000000: 63")))
        ' Button4 clears views 1 and 2, and Button5 clears views 3 and 4.
        f.Button4.PerformClick()
        Assert.Equal("", f.RichTextBox1.Text & f.RichTextBox2.Text)
        f.Button5.PerformClick()
        Assert.Equal("", f.RichTextBox3.Text & f.RichTextBox4.Text)
    End Sub

End Class
