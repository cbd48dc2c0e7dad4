' Relays UDP datagrams between a master and a slave and shows each one as a hex or text dump.
' Connect binds the master-side socket and opens the slave-side socket, then starts Timer1. Each
' tick polls the master, forwards what arrived to the slave, polls the slave, and sends the
' slave's reply back through a reply socket connected to the last master. BytesFromTP and
' BytesFromMPC carry each datagram from its read method to its write method. RunAble is checked
' after every DoEvents so that Disconnect can stop a pass partway through. Settings and send
' histories are loaded in Form1_Load and saved in FormClosing.
Option Explicit On


Imports System.Text.RegularExpressions
Imports System.Net
Imports System.Net.Sockets
Imports System.Net.NetworkInformation


Public Class Form1

    ''' <summary>
    ''' Counts master datagrams read during a pass. It is the six-digit prefix on master-side dumps,
    ''' and Connect and the counter reset request set it back to zero.
    ''' </summary>
    Private MasterJobCount As Integer = 0
    ''' <summary>
    ''' Counts slave replies that were sent on to the master. It prefixes the slave-side dumps and
    ''' the master-bound dump.
    ''' </summary>
    Private SlaveJobCount As Integer = 0
    ''' <summary>
    ''' These are copies of CheckBox1 and CheckBox2, taken at the start of every tick. A toggle
    ''' therefore takes effect on the next pass, and it stays fixed for the rest of the current
    ''' pass.
    ''' </summary>
    Private MasterMonitorFlg As Boolean = True
    Private SlaveMonitorFlg As Boolean = True
    ''' <summary>
    ''' Set by the reset button and applied at the next tick. Both counters are zeroed at the start
    ''' of a pass, not while a pass is running.
    ''' </summary>
    Private CounterResetFlg As Boolean = False
    ''' <summary>
    ''' Time of the last master datagram, or of Connect if none has arrived yet. The tick measures
    ''' the idle time from it.
    ''' </summary>
    Private IdleTime As DateTime
    ''' <summary>
    ''' Largest idle gap seen so far, in milliseconds. It is updated only after the first full round
    ''' trip, and Button6 sets it back to zero.
    ''' </summary>
    Private maxidltime As Integer = 0
    Private WriteremoteEP As IPEndPoint = Nothing

    ''' <summary>
    ''' While True, every read and send also logs its local and remote endpoints to the message
    ''' pane. It is cleared after the first complete master to slave to master exchange, and every
    ''' Connect or Disconnect click sets it again.
    ''' </summary>
    Dim firstconnect = True
    Dim slaveconnect As Boolean = False
    Private ConnectCancel As Boolean
    ''' <summary>
    ''' Gate for the relay loop. The tick stops after any DoEvents that finds it False and does not
    ''' enable Timer1 again, so clearing it is how a pass is stopped.
    ''' </summary>
    Private RunAble As Boolean = False
    Dim FormClose As Boolean = False

    Private ns As NetworkStream
    Private listener As TcpListener
    Public client As New TcpClient
    ''' <summary>
    ''' Bound to the listen IP and port by ConnectToMaster. ReadFromMaster takes a master's first
    ''' datagram from this socket.
    ''' </summary>
    Private master_udp As New UdpClient
    ''' <summary>
    ''' Sends to the slave endpoint set by Connect, and receives the slave's replies.
    ''' </summary>
    Private slave_udp As New UdpClient
    ''' <summary>
    ''' Reply socket connected to the master that sent the most recent datagram. It stays Nothing
    ''' until a first master datagram arrives, and both paths that send to the master refuse to send
    ''' while it is Nothing.
    ''' </summary>
    Private master_trx_udp As UdpClient = Nothing
    Private Master_remoteEP As IPEndPoint = Nothing


    Private MpcSck As New TcpClient
    Private MpcStm As NetworkStream

    ''' <summary>
    ''' Last datagram read from the master, passed from ReadFromMaster to WriteToSlave. It keeps its
    ''' value after the send.
    ''' </summary>
    Dim BytesFromTP() As Byte
    ''' <summary>
    ''' Last datagram read from the slave, passed from ReadFromSlave to WriteToMaster. It keeps its
    ''' value after the send.
    ''' </summary>
    Dim BytesFromMPC() As Byte
    ''' <summary>
    ''' Cleared on Connect and incremented with SlaveJobCount. It also forms the prefix of
    ''' WriteToSlave error messages.
    ''' </summary>
    Private JobCount As Integer = 0

    ''' <summary>
    ''' Address and port that ConnectionReturned passes through the async state when it starts
    ''' another connect attempt.
    ''' </summary>
    Public Structure clientSocketParameters
        Dim addrs As String
        Dim prt As Integer
    End Structure

    Public clntSockParams As clientSocketParameters
    ''' <summary>
    ''' A System.Timers.Timer, so Elapsed runs on a thread-pool thread and not on the UI thread.
    ''' Form1_Load attaches the handler.
    ''' </summary>
    Public UserTimeoutTime As New System.Timers.Timer
    Public clientSocket As TcpClient
    ' Timer Elapsed Event handler
    Sub UserTimeoutTime_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        If UserTimeoutTime.Enabled = True Then
            Try
                clientSocket.Close()
            Catch ex As Exception
            End Try
            clientSocket = Nothing
            UserTimeoutTime.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Callback for BeginConnect. While the timeout timer runs, a connected socket stops the timer,
    ''' and an unconnected one starts another attempt. If Elapsed dropped the socket first, a new
    ''' TcpClient is created so the retry has a socket to use.
    ''' </summary>
    Sub ConnectionReturned(ByVal ar As IAsyncResult)
        If UserTimeoutTime.Enabled = True Then
            If clientSocket Is Nothing Then clientSocket = New TcpClient()
            ' Did this callback get called because of timeout or completion?
            If clientSocket.Connected Then
                UserTimeoutTime.Stop()
            Else
                Dim prms As clientSocketParameters = ar.AsyncState
                clientSocket.BeginConnect(prms.addrs, prms.prt, AddressOf ConnectionReturned, clntSockParams)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the column rulers, styles the dump panes, restores the saved settings and send
    ''' histories, and centres the form in the working area.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim LabelStr As String = ""
        Dim ComboStr As String
        Dim AreaHeight As Integer
        Dim AreaWidth As Integer
        Dim I As Integer
        Dim FormWidth As Integer
        Dim FormHeight As Integer

        ' The "00 " format gives two digits and a space per step, so the ruler reads "00 01 02 …
        ' 99 " at 300 characters. That lines up with the three-character "XX " hex cells of the
        ' dumps.
        For I = 0 To 99
            LabelStr = LabelStr & I.ToString("00 ")
        Next

        Label1.Text = LabelStr
        Label2.Text = LabelStr
        Label3.Text = LabelStr
        Label4.Text = LabelStr
        Label_ClientReadLen.Text = ""
        Label_ClientWriteLen.Text = ""
        Label_SlaveReadLen.Text = ""
        Label_SlaveWriteLen.Text = ""

        ' UIFonts stops the rich text boxes from switching fonts on their own, so the dump columns
        ' keep their widths.
        RichTextBox1.LanguageOption = RichTextBoxLanguageOptions.UIFonts
        RichTextBox2.LanguageOption = RichTextBoxLanguageOptions.UIFonts
        RichTextBox3.LanguageOption = RichTextBoxLanguageOptions.UIFonts
        RichTextBox4.LanguageOption = RichTextBoxLanguageOptions.UIFonts
        RichTextBox_Msg.LanguageOption = RichTextBoxLanguageOptions.UIFonts

        RichTextBox1.ScrollBars = RichTextBoxScrollBars.ForcedVertical
        RichTextBox2.ScrollBars = RichTextBoxScrollBars.ForcedVertical
        RichTextBox3.ScrollBars = RichTextBoxScrollBars.ForcedVertical
        RichTextBox4.ScrollBars = RichTextBoxScrollBars.ForcedVertical
        RichTextBox_Msg.ScrollBars = RichTextBoxScrollBars.ForcedVertical

        RichTextBox1.BackColor = Color.LightGray
        RichTextBox2.BackColor = Color.LightGray
        RichTextBox3.BackColor = Color.LightGray
        RichTextBox4.BackColor = Color.LightGray

        ' Values are assigned through implicit conversion between the text and check controls and
        ' the setting types. FormClosing writes them back in the same pairs.
        ComboBox_LocalIpAddress.Text = My.Settings.ListenerIP
        TextBox_ListenPort.Text = My.Settings.ListenPort
        TextBox_TelnetPort.Text = My.Settings.TelnetPort
        TextBox_SlaveIp.Text = My.Settings.SlaveIp
        TextBox_SlavePort.Text = My.Settings.SlavePort
        TextBox_ConnectClientTimeout.Text = My.Settings.ClientConnectTimout
        TextBox_ConnectSlaveTimeout.Text = My.Settings.SlaveConnectTimout
        TextBox_ReadTmoutMsec.Text = My.Settings.ReadTimeOut
        CheckBox_Telnet.Checked = My.Settings.MpcTelnet
        CheckBox_MpcClient.Checked = My.Settings.MpcClient
        CheckBox_MasterReconnectWait.Checked = My.Settings.MasterReconnectWait
        TextBox_ReconnectSec.Text = My.Settings.ReconnectTime
        TextBox_MasterIP.Text = My.Settings.MasterIP
        TextBox_MasterPort.Text = My.Settings.MasterComPort
        TextBox_SlaveComPort.Text = My.Settings.SlaveComPort
        CheckBox_SlaveComPort.Checked = My.Settings.FixedSlaveComPort
        CheckBox_Ascii.Checked = My.Settings.SlaveAsciiDisp
        CheckBox2.Checked = My.Settings.SlaveMonitor

        ' Ten fixed setting slots hold the send history. Blank slots are skipped, so the saved
        ' order is kept and gaps close up in the list.
        ComboStr = My.Settings.WriteToSlave0.Trim()
        If ComboStr <> "" Then ComboBox_WriteToSlave.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToSlave1.Trim()
        If ComboStr <> "" Then ComboBox_WriteToSlave.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToSlave2.Trim()
        If ComboStr <> "" Then ComboBox_WriteToSlave.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToSlave3.Trim()
        If ComboStr <> "" Then ComboBox_WriteToSlave.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToSlave4.Trim()
        If ComboStr <> "" Then ComboBox_WriteToSlave.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToSlave5.Trim()
        If ComboStr <> "" Then ComboBox_WriteToSlave.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToSlave6.Trim()
        If ComboStr <> "" Then ComboBox_WriteToSlave.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToSlave7.Trim()
        If ComboStr <> "" Then ComboBox_WriteToSlave.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToSlave8.Trim()
        If ComboStr <> "" Then ComboBox_WriteToSlave.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToSlave9.Trim()
        If ComboStr <> "" Then ComboBox_WriteToSlave.Items.Add(ComboStr)

        ComboStr = My.Settings.WriteToMaster0.Trim()
        If ComboStr <> "" Then ComboBox_WriteToMaster.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToMaster1.Trim()
        If ComboStr <> "" Then ComboBox_WriteToMaster.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToMaster2.Trim()
        If ComboStr <> "" Then ComboBox_WriteToMaster.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToMaster3.Trim()
        If ComboStr <> "" Then ComboBox_WriteToMaster.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToMaster4.Trim()
        If ComboStr <> "" Then ComboBox_WriteToMaster.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToMaster5.Trim()
        If ComboStr <> "" Then ComboBox_WriteToMaster.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToMaster6.Trim()
        If ComboStr <> "" Then ComboBox_WriteToMaster.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToMaster7.Trim()
        If ComboStr <> "" Then ComboBox_WriteToMaster.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToMaster8.Trim()
        If ComboStr <> "" Then ComboBox_WriteToMaster.Items.Add(ComboStr)
        ComboStr = My.Settings.WriteToMaster9.Trim()
        If ComboStr <> "" Then ComboBox_WriteToMaster.Items.Add(ComboStr)

        ' Default scan interval in milliseconds, read by Timer1_Tick on each pass.
        ComboBox_Timer1Interval.Text = 1

        AutoSize = True
        AreaHeight = System.Windows.Forms.Screen.GetWorkingArea(Me).Height
        AreaWidth = System.Windows.Forms.Screen.GetWorkingArea(Me).Width
        FormHeight = Me.Size.Height
        FormWidth = Me.Size.Width
        ' The "/" here is floating division, converted to Integer when passed. For example, a 1920
        ' wide area and a 1001 wide form gives 459.5, which rounds to 460 (to the even number).
        Me.SetDesktopLocation((AreaWidth - FormWidth) / 2, (AreaHeight - FormHeight) / 2)

        ' The handler is attached once here. ConnectionReturned relies on the timer being enabled
        ' elsewhere.
        AddHandler UserTimeoutTime.Elapsed, AddressOf UserTimeoutTime_Elapsed

    End Sub

    ''' <summary>
    ''' Sets FormClose and ConnectCancel, saves every field that Load restores, and then closes the
    ''' UDP sockets.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FormClose = True
        ConnectCancel = True
        My.Settings.ListenerIP = ComboBox_LocalIpAddress.Text
        My.Settings.ListenPort = TextBox_ListenPort.Text
        My.Settings.TelnetPort = TextBox_TelnetPort.Text
        My.Settings.SlaveIp = TextBox_SlaveIp.Text
        My.Settings.SlavePort = TextBox_SlavePort.Text
        My.Settings.ClientConnectTimout = TextBox_ConnectClientTimeout.Text
        My.Settings.SlaveConnectTimout = TextBox_ConnectSlaveTimeout.Text
        My.Settings.ReadTimeOut = TextBox_ReadTmoutMsec.Text
        My.Settings.MpcTelnet = CheckBox_Telnet.Checked
        My.Settings.MpcClient = CheckBox_MpcClient.Checked
        My.Settings.MasterReconnectWait = CheckBox_MasterReconnectWait.Checked
        My.Settings.ReconnectTime = TextBox_ReconnectSec.Text
        My.Settings.MasterIP = TextBox_MasterIP.Text
        My.Settings.MasterComPort = TextBox_MasterPort.Text
        My.Settings.SlaveComPort = TextBox_SlaveComPort.Text
        My.Settings.FixedSlaveComPort = CheckBox_SlaveComPort.Checked
        My.Settings.SlaveAsciiDisp = CheckBox_Ascii.Checked
        My.Settings.SlaveMonitor = CheckBox2.Checked

        ' The loop body runs once and leaves at the first slot that has no item. For example, with
        ' 3 items it writes slots 0 to 2 and exits, so slots 3 to 9 keep what they held before.
        ' Only the first ten items are stored.
        Dim ComboStr As String = ""
        Dim I As Integer = 0
        While True
            If ComboBox_WriteToSlave.Items.Count = 0 Then Exit While
            ComboStr = ComboBox_WriteToSlave.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToSlave0 = ComboStr
            If ComboBox_WriteToSlave.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToSlave.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToSlave1 = ComboStr
            If ComboBox_WriteToSlave.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToSlave.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToSlave2 = ComboStr
            If ComboBox_WriteToSlave.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToSlave.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToSlave3 = ComboStr
            If ComboBox_WriteToSlave.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToSlave.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToSlave4 = ComboStr
            If ComboBox_WriteToSlave.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToSlave.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToSlave5 = ComboStr
            If ComboBox_WriteToSlave.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToSlave.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToSlave6 = ComboStr
            If ComboBox_WriteToSlave.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToSlave.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToSlave7 = ComboStr
            If ComboBox_WriteToSlave.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToSlave.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToSlave8 = ComboStr
            If ComboBox_WriteToSlave.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToSlave.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToSlave9 = ComboStr
            Exit While
        End While

        ' Same slot walk for the master history.
        I = 0
        While True
            If ComboBox_WriteToMaster.Items.Count = 0 Then Exit While
            ComboStr = ComboBox_WriteToMaster.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToMaster0 = ComboStr
            If ComboBox_WriteToMaster.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToMaster.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToMaster1 = ComboStr
            If ComboBox_WriteToMaster.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToMaster.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToMaster2 = ComboStr
            If ComboBox_WriteToMaster.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToMaster.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToMaster3 = ComboStr
            If ComboBox_WriteToMaster.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToMaster.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToMaster4 = ComboStr
            If ComboBox_WriteToMaster.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToMaster.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToMaster5 = ComboStr
            If ComboBox_WriteToMaster.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToMaster.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToMaster6 = ComboStr
            If ComboBox_WriteToMaster.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToMaster.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToMaster7 = ComboStr
            If ComboBox_WriteToMaster.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToMaster.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToMaster8 = ComboStr
            If ComboBox_WriteToMaster.Items.Count = I Then Exit While
            ComboStr = ComboBox_WriteToMaster.Items(I).ToString.Trim()
            I += 1
            My.Settings.WriteToMaster9 = ComboStr
            Exit While
        End While
        ' Runs after the settings are saved, so a socket error cannot stop them from being
        ' written.
        SocketClose()
    End Sub

    ''' <summary>
    ''' Closes all three UDP sockets and ignores errors. Only master_trx_udp is set to Nothing here.
    ''' master_udp and slave_udp keep their closed objects until ConnectToMaster and ConnectToSlave
    ''' replace them.
    ''' </summary>
    Private Sub SocketClose()
        Try
            If master_udp IsNot Nothing Then
                master_udp.Close()

            End If
            If slave_udp IsNot Nothing Then
                slave_udp.Close()
            End If
            If master_trx_udp IsNot Nothing Then
                master_trx_udp.Close()
                master_trx_udp = Nothing
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The button caption is the connection state: "Connect" means idle and "Disconnect" means
    ''' relaying. Either click sets firstconnect again, so the next round trip logs its endpoints.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            firstconnect = True
            If CheckBox_Telnet.Checked Then
                Label3.Visible = False
                Label4.Visible = False
            Else
                Label3.Visible = True
                Label4.Visible = True
            End If

            If Button1.Text = "Connect" Then
                ConnectCancel = False
                JobCount = 0
                MsgDisp("Connecting")

                ' サーバに接続
                If ConnectToMaster(0) <> 1 Then
                    ' If either side fails to open, every socket is closed and the caption stays
                    ' "Connect". That way a half-open state never starts the timer.
                    SocketClose()
                    Exit Sub
                End If
                ' Lets the form repaint and show the master message before the slave side opens.
                Application.DoEvents()
                If ConnectToSlave(0) <> 1 Then
                    SocketClose()
                    Exit Sub
                End If

                ' A white background marks the connected state. The manual send buttons refuse to
                ' send while their pane is gray.
                RichTextBox1.BackColor = Color.White
                RichTextBox2.BackColor = Color.White
                RichTextBox3.BackColor = Color.White
                RichTextBox4.BackColor = Color.White
                Button1.Text = "Disconnect"
                Application.DoEvents()
                MasterJobCount = 0
                SlaveJobCount = 0
                IdleTime = Now
                maxidltime = 0
                Label_maxidletime.Text = "-"
                ' The first tick fires after 1 ms. After that, Timer1_Tick sets the interval from
                ' ComboBox_Timer1Interval.
                Timer1.Interval = 1
                Timer1.Enabled = True
                RunAble = True
            Else
                ' The relay timer is not stopped directly here. Disconnect clears RunAble, and the
                ' tick then does not enable itself again.
                ConnectCancel = True
                Disconnect()
                Application.DoEvents()
            End If
        Catch Exc As Exception
            MsgDisp(Exc.Message + "(Connect)")
        Finally
            Button1.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' RunAble is cleared before the sockets close. The DoEvents lets a tick that is waiting in its
    ''' own DoEvents see the flag and leave before it touches a closed socket.
    ''' </summary>
    Private Sub Disconnect()
        RunAble = False
        Application.DoEvents()

        SocketClose()

        MsgDisp("切断しました")
        Button1.Text = "Connect"
        RichTextBox1.BackColor = Color.LightGray
        RichTextBox2.BackColor = Color.LightGray
        RichTextBox3.BackColor = Color.LightGray
        RichTextBox4.BackColor = Color.LightGray
    End Sub

    ''' <summary>
    ''' Closes any previous master socket and binds a new one to the address from
    ''' ComboBox_LocalIpAddress and the listen port. It returns 1 on success and 0 on failure.
    ''' </summary>
    Private Function ConnectToMaster(ByVal tmout As Double) As Integer
        Try
            master_udp.Close()
            Dim addr As String = ComboBox_LocalIpAddress.Text
            Dim listenip As IPAddress = IPAddress.Parse(addr)
            ' The text is converted to Integer implicitly. Non-numeric text, or an address
            ' IPAddress.Parse rejects, throws into the Catch, which reports the error and returns
            ' 0.
            Dim listenport As Integer = TextBox_ListenPort.Text
            Dim localEP = New IPEndPoint(listenip, listenport)
            master_udp = New UdpClient(localEP)
            MsgDisp("Opened the master side. ")
            Return 1
        Catch e As Exception
            MsgDisp(e.Message + "(ConnectToMaster)")
            master_udp.Close()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' If "fixed port" is checked, the local port comes from TextBox_SlaveComPort. Otherwise the
    ''' system picks the local port. It returns 1 on success and 0 on failure.
    ''' </summary>
    Private Function ConnectToSlave(ByVal tmout As Integer) As Integer

        Try
            slave_udp.Close()
            If CheckBox_SlaveComPort.Checked = True Then
                slave_udp = New UdpClient(CInt(TextBox_SlaveComPort.Text))
            Else
                slave_udp = New UdpClient()
            End If

            ' Connect sets the default remote endpoint, so Send with no endpoint in WriteToSlave
            ' and Button_WriteToSlave_Click goes to the slave.
            slave_udp.Connect(TextBox_SlaveIp.Text, CInt(TextBox_SlavePort.Text))

            MsgDisp("Opened the slave side. ")
            Return 1
        Catch e As Exception
            MsgDisp(e.Message + "(ConnectToSlave)")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns 2 when no datagram is waiting, 1 when one was read into BytesFromTP, and 0 on error.
    ''' Timer1_Tick forwards the data only on 1.
    ''' </summary>
    Private Function ReadFromMaster()
        ' Static, so it keeps the endpoint of the master served last across calls and across
        ' reconnects. A new sender is compared with it.
        Static _remoteEP As IPEndPoint = Nothing
        Dim i As Integer

        Try
            ' Available is polled so that Receive is only called when data is queued. Otherwise
            ' Receive would block the UI thread. A master's later datagrams queue on the reply
            ' socket connected to it, so they are taken from there.
            Dim rcvudp As UdpClient = master_udp
            If master_trx_udp IsNot Nothing AndAlso master_trx_udp.Available > 0 Then rcvudp = master_trx_udp
            If rcvudp.Available = 0 Then
                ReadFromMaster = 2
                Exit Function
            End If

            Dim remoteEP As IPEndPoint = Nothing
            ' Receive fills remoteEP with the sender's address and port, which the reply socket
            ' needs.
            Dim rcvdata As Byte() = rcvudp.Receive(remoteEP)

            ' On the first datagram _remoteEP is Nothing, so no comparison is made and a reply
            ' socket is created below.
            If _remoteEP IsNot Nothing Then
                ' Address and port are compared, so a datagram from another master gets a new
                ' reply socket.
                If Not _remoteEP.Equals(remoteEP) Then
                    If master_trx_udp IsNot Nothing Then master_trx_udp.Close()
                    master_trx_udp = Nothing
                End If
            End If


            If master_trx_udp Is Nothing Then
                master_trx_udp = New UdpClient(CInt(TextBox_ListenPort.Text))
                master_trx_udp.Connect(remoteEP.Address.ToString, remoteEP.Port)
                _remoteEP = remoteEP
            End If
            If firstconnect = True Then
                RichTextBox_Msg.AppendText("Receive " + master_udp.Client.LocalEndPoint.ToString _
                                & "<-" + remoteEP.Address.ToString + ":" + remoteEP.Port.ToString + vbCrLf)
                RichTextBox_Msg.ScrollToCaret()
            End If

            ' WriteremoteEP and BytesFromTP are overwritten on every read, so only the newest
            ' master datagram waits to be forwarded.
            WriteremoteEP = remoteEP
            BytesFromTP = rcvdata


            ' Dump lines hold 50 bytes, each line starting with the counter. For example, 120
            ' bytes at count 7 give three lines starting "000007: ", holding 50, 50 and 20 bytes.
            If MasterMonitorFlg Then
                Label_ClientReadLen.Text = CStr(rcvdata.Length)
                i = 0
                Dim tpdata As String = ""
                For Each b As Byte In BytesFromTP
                    If i Mod 50 = 0 Then
                        If i <> 0 Then
                            tpdata = tpdata & vbCrLf
                        End If
                        tpdata = tpdata & String.Format("{0:D6}: ", MasterJobCount)
                    End If
                    tpdata = tpdata & b.ToString("X2") & " "
                    i += 1
                Next
                RichTextBox1.AppendText(tpdata & vbCrLf)
                RichTextBox1.ScrollToCaret()
                RichTextBox1.ScrollToCaret()
            End If
            Return 1
        Catch ex As System.ObjectDisposedException
            MsgDisp(String.Format("{0:D6}: ", MasterJobCount) + ex.Message + " (ReadFromMaster)")
            Return 0
        Catch Exc As Exception
            MsgDisp(String.Format("{0:D6}: ", MasterJobCount) + Exc.Message + " (ReadFromMaster)")
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Sends the last slave datagram to the connected master. It returns 0 when there is nothing to
    ''' send, when no master has been seen yet, or on error, and 1 after a send.
    ''' </summary>
    Private Function WriteToMaster() As Integer
        Dim i As Integer
        Try
            If BytesFromMPC Is Nothing Then
                Return 0
            End If
            If BytesFromMPC.Length = 0 Then
                Return 0
            End If
            If master_trx_udp Is Nothing Then
                ' Shows a message box naming this method and sends nothing until a master datagram
                ' has created the reply socket.
                MessageBox.Show(Me, "ご主人さま～ どこですか～?" + vbCrLf + "(Master Endpoint is Nothing @ WriteToMaster)", "UDP Mon")
                WriteToMaster = 0
                Exit Function
            End If

            ' The delay is in milliseconds and runs on the UI thread, so the form stops responding
            ' for its length. Non-numeric text throws into the Catch and skips the send.
            If ComboBox_SendToMasterDelay.Text.Trim <> "" Then
                System.Threading.Thread.Sleep(CInt(ComboBox_SendToMasterDelay.Text))
            End If

            ' Send needs no endpoint, because master_trx_udp was connected to the master in
            ' ReadFromMaster.
            master_trx_udp.Send(BytesFromMPC, BytesFromMPC.GetLength(0))

            If firstconnect = True Then
                RichTextBox_Msg.AppendText("Send    " + master_trx_udp.Client.LocalEndPoint.ToString _
                                  & "->" + master_trx_udp.Client.RemoteEndPoint.ToString + vbCrLf)
                RichTextBox_Msg.ScrollToCaret()

            End If
            ' The dump prefix is SlaveJobCount, which is not yet incremented, so this line carries
            ' the same number as the slave read it answers.
            If MasterMonitorFlg Then
                Label_ClientWriteLen.Text = CStr(BytesFromMPC.Length)

                i = 0
                Dim tpdata As String = ""
                For Each b As Byte In BytesFromMPC
                    If i Mod 50 = 0 Then
                        If i <> 0 Then
                            tpdata = tpdata & vbCrLf
                        End If
                        tpdata = tpdata & String.Format("{0:D6}: ", SlaveJobCount)
                    End If
                    tpdata = tpdata & b.ToString("X2") & " "
                    i += 1
                Next
                RichTextBox2.AppendText(tpdata & vbCrLf)
                RichTextBox2.ScrollToCaret()
                RichTextBox2.ScrollToCaret()
            End If
            Return 1
        Catch Exc As Exception
            MsgDisp(String.Format("{0:D6}: ", SlaveJobCount) + Exc.Message + " (WriteToMaster)")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Dumps and then forwards the last master datagram to the slave. It returns 0 when there is no
    ''' data or on error, and 1 after a send. The dump is written before the delay and send, so it
    ''' appears even if the send fails.
    ''' </summary>
    Private Function WriteToSlave() As Integer
        Try
            If BytesFromTP Is Nothing Then
                Return 0
            End If
            If BytesFromTP.Length = 0 Then
                Return 0
            End If
            If SlaveMonitorFlg Then
                Label_SlaveWriteLen.Text = CStr(BytesFromTP.Length)

                Dim tpdata = ""
                ' Hex mode uses the 50-byte layout of ReadFromMaster. ASCII mode writes the whole
                ' datagram on one line.
                If CheckBox_Ascii.Checked = False Then
                    Dim i As Integer = 0
                    For Each b As Byte In BytesFromTP
                        If i Mod 50 = 0 Then
                            If i <> 0 Then
                                tpdata = tpdata & vbCrLf
                            End If
                            tpdata = tpdata & String.Format("{0:D6}: ", MasterJobCount)
                        End If
                        tpdata = tpdata & b.ToString("X2") & " "
                        i += 1
                    Next
                    RichTextBox4.AppendText(tpdata & vbCrLf)
                    RichTextBox4.ScrollToCaret()
                    RichTextBox4.ScrollToCaret()
                Else
                    ' ASCII mode decodes with the system default encoding, drops LF and turns CR
                    ' into ".". For example, "AB\r\n" shows as "000003: AB.".
                    tpdata = String.Format("{0:D6}: ", MasterJobCount)
                    Dim data As String = System.Text.Encoding.Default.GetString(BytesFromTP, 0, BytesFromTP.Length)
                    data = data.Replace(vbLf, "")
                    data = data.Replace(vbCr, ".")
                    RichTextBox4.AppendText(tpdata & data & vbCrLf)
                    RichTextBox4.ScrollToCaret()
                    RichTextBox4.ScrollToCaret()
                End If

            End If


            ' The delay is in milliseconds on the UI thread. Non-numeric text throws, so nothing
            ' is sent and the method returns 0.
            If ComboBox_SendToSlaveDelay.Text.Trim <> "" Then
                System.Threading.Thread.Sleep(CInt(ComboBox_SendToSlaveDelay.Text))
            End If

            slave_udp.Send(BytesFromTP, BytesFromTP.Length)

            If firstconnect = True Then
                RichTextBox_Msg.AppendText("Send    " + slave_udp.Client.LocalEndPoint.ToString _
                                  & "->" + slave_udp.Client.RemoteEndPoint.ToString + vbCrLf)
                RichTextBox_Msg.ScrollToCaret()
            End If
            Return 1

        Catch Exc As Exception
            MsgDisp(String.Format("{0:D6}: ", JobCount) + Exc.Message + "(WriteToSlave)")
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Same return codes as ReadFromMaster: 2 when nothing is waiting, 1 when a datagram was read
    ''' into BytesFromMPC, and 0 on error.
    ''' </summary>
    Private Function ReadFromSlave() As Integer

        Dim i As Integer
        Try

            If slave_udp.Available = 0 Then
                ReadFromSlave = 2
                Exit Function
            End If

            ' The any-address endpoint is only a container, and Receive replaces it with the
            ' sender.
            Dim remoteEP As IPEndPoint = New IPEndPoint(IPAddress.Any, 0)
            Dim rcvdata As Byte() = slave_udp.Receive(remoteEP)
            If firstconnect = True Then
                RichTextBox_Msg.AppendText("Receive " + slave_udp.Client.LocalEndPoint.ToString _
                            & "<-" + remoteEP.Address.ToString + ":" + remoteEP.Port.ToString + vbCrLf)
                RichTextBox_Msg.ScrollToCaret()
            End If
            ' Overwritten on each read. If CheckBox_NoReply is set, the datagram is only dumped
            ' and is never sent.
            BytesFromMPC = rcvdata

            If SlaveMonitorFlg Then
                Label_SlaveReadLen.Text = CStr(rcvdata.Length)
                Dim tpdata As String = ""
                If CheckBox_Ascii.Checked = False Then
                    i = 0
                    For Each b As Byte In BytesFromMPC
                        If i Mod 50 = 0 Then
                            If i <> 0 Then
                                tpdata = tpdata & vbCrLf
                            End If
                            tpdata = tpdata & String.Format("{0:D6}: ", SlaveJobCount)
                        End If
                        tpdata = tpdata & b.ToString("X2") & " "
                        i += 1
                    Next
                    RichTextBox3.AppendText(tpdata & vbCrLf)
                    RichTextBox3.ScrollToCaret()
                    RichTextBox3.ScrollToCaret()
                Else
                    tpdata = String.Format("{0:D6}: ", SlaveJobCount)
                    Dim data As String = System.Text.Encoding.Default.GetString(BytesFromMPC, 0, BytesFromMPC.Length)
                    ' Unlike the slave-bound dump, both LF and CR become ".". So "OK\r\n" shows as
                    ' "OK..".
                    data = data.Replace(vbLf, ".")
                    data = data.Replace(vbCr, ".")
                    RichTextBox3.AppendText(tpdata & data & vbCrLf)
                    RichTextBox3.ScrollToCaret()
                    RichTextBox3.ScrollToCaret()
                End If
            End If
            Return 1

        Catch Exc As Exception
            MsgDisp(String.Format("{0:D6}: ", SlaveJobCount) + Exc.Message + "(RaedFromSlave)")
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' One relay pass: read from the master, forward to the slave, read from the slave, and reply
    ''' to the master. It then updates the idle times and sets the timer again. Each stage turns its
    ''' label red and calls DoEvents, and RunAble is checked after each one.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim Result As Integer
        Dim tmnow, sttm As DateTime
        Try
            ' The timer is disabled first, so the DoEvents calls below cannot start a second pass
            ' inside this one. The end of the method turns it back on.
            Timer1.Enabled = False
            sttm = Now
            MasterMonitorFlg = CheckBox1.Checked
            SlaveMonitorFlg = CheckBox2.Checked
            If CounterResetFlg Then
                MasterJobCount = 0
                SlaveJobCount = 0
                CounterResetFlg = False
            End If
            ' Label_Pro1 to Label_Pro4 work as a stage indicator. Only the label of the stage now
            ' running is red.
            Label_Pro1.ForeColor = Color.Red
            Label_Pro4.ForeColor = Color.Black
            Label_Pro3.ForeColor = Color.Black
            Label_Pro2.ForeColor = Color.Black
            Application.DoEvents()
            ' Returning here skips the re-enable at the end, so the relay stops once Disconnect
            ' has cleared RunAble.
            If Not RunAble Then
                Exit Sub
            End If

            ' A read error (0) ends the pass early but still reaches the re-enable. "Nothing
            ' waiting" (2) goes on to the slave read.
            Result = ReadFromMaster()
            If Result = 0 Then
                Exit Try
            ElseIf Result = 2 Then

            Else
                IdleTime = Now
                Label_Pro1.ForeColor = Color.Black
                Label_Pro4.ForeColor = Color.Red
                Label_Pro3.ForeColor = Color.Black
                Label_Pro2.ForeColor = Color.Black
                Application.DoEvents()
                If RunAble = False Then
                    Exit Sub
                End If
                ' The result is not checked, so the counter below advances for every master
                ' datagram read, whether or not forwarding succeeded.
                Result = WriteToSlave()
                If Result = 0 Then
                End If
                MasterJobCount += 1
                If CheckBox1.Checked = True Then
                    RichTextBox1.ScrollToCaret()
                    RichTextBox1.ScrollToCaret()
                    RichTextBox2.ScrollToCaret()
                    RichTextBox2.ScrollToCaret()
                End If
            End If
            Label_Pro1.ForeColor = Color.Black
            Label_Pro4.ForeColor = Color.Black
            Label_Pro3.ForeColor = Color.Red
            Label_Pro2.ForeColor = Color.Black
            Application.DoEvents()
            If RunAble = False Then
                Exit Sub
            End If
            Result = ReadFromSlave()


            If Result = 0 Then
                Exit Try
            ElseIf Result = 2 Then

            Else
                Label_Pro1.ForeColor = Color.Black
                Label_Pro4.ForeColor = Color.Black
                Label_Pro3.ForeColor = Color.Black
                Label_Pro2.ForeColor = Color.Red
                Application.DoEvents()
                If RunAble = False Then
                    Exit Sub
                End If

                ' With "no reply" checked, the master-bound pane turns gray, and Result 0 ends the
                ' pass before the counters advance.
                If CheckBox_NoReply.Checked = False Then
                    RichTextBox2.BackColor = Color.White
                    Result = WriteToMaster()
                Else
                    RichTextBox2.BackColor = Color.LightGray
                    Result = 0
                End If
                ' A failed or suppressed reply leaves firstconnect set and skips the round-trip
                ' time, so endpoint logging goes on until a reply reaches the master.
                If Result = 0 Then
                    Exit Try
                End If

                SlaveJobCount += 1
                JobCount += 1
                firstconnect = False
                ' Ticks are 100 ns each, so integer division by 10000 gives milliseconds. For
                ' example, 25,000,000 ticks show as 2500.
                Label5.Text = CStr((Now.Ticks - sttm.Ticks) \ 10000)

            End If
            tmnow = Now
            ' Idle time is measured from the last master datagram. It is shown in milliseconds,
            ' and from 60000 on (one minute) the label shows "---".
            Dim idltime As Integer = CInt((tmnow.Ticks - IdleTime.Ticks) \ 10000)
            ' The maximum is tracked only after the first round trip. That keeps the gap between
            ' Connect and the first exchange out of the maximum.
            If firstconnect = False Then
                If idltime > maxidltime Then
                    maxidltime = idltime
                    If maxidltime < 60000 Then
                        Label_maxidletime.Text = maxidltime
                    Else
                        Label_maxidletime.Text = "---"
                    End If
                End If
            End If
            If idltime < 60000 Then
                Label_idoltime.Text = CStr(idltime)
            Else
                Label_idoltime.Text = "---"
            End If

        Catch ex As Exception
        Finally
        End Try
        ' The caption check keeps a pass that finishes after Disconnect from turning the timer
        ' back on.
        If Button1.Text <> "Connect" Then
            ' The scan interval is read on every pass, and non-numeric text or a value below 1 keeps
            ' the previous interval. Connect starts it at 1 ms.
            If IsNumeric(ComboBox_Timer1Interval.Text) AndAlso CInt(ComboBox_Timer1Interval.Text) > 0 Then Timer1.Interval = CInt(ComboBox_Timer1Interval.Text)
            ' Timer1 runs again only while RunAble is True.
            Timer1.Enabled = RunAble
        End If
    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        Dim linecnt As Integer = 50
        If RichTextBox1.Lines.Length > linecnt Then
            RichTextBox1.Select(0, RichTextBox1.GetFirstCharIndexFromLine(RichTextBox1.Lines.Length - linecnt))
            RichTextBox1.SelectedText = ""
            RichTextBox1.SelectionStart = RichTextBox1.TextLength
        End If
    End Sub
    Private Sub RichTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox2.TextChanged
        Dim linecnt As Integer = 50
        If RichTextBox2.Lines.Length > linecnt Then
            RichTextBox2.Select(0, RichTextBox2.GetFirstCharIndexFromLine(RichTextBox2.Lines.Length - linecnt))
            RichTextBox2.SelectedText = ""
            RichTextBox2.SelectionStart = RichTextBox2.TextLength
        End If
    End Sub
    Private Sub RichTextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox3.TextChanged
        Dim linecnt As Integer = 50
        If RichTextBox3.Lines.Length > linecnt Then
            RichTextBox3.Select(0, RichTextBox3.GetFirstCharIndexFromLine(RichTextBox3.Lines.Length - linecnt))
            RichTextBox3.SelectedText = ""
            RichTextBox3.SelectionStart = RichTextBox3.TextLength
        End If
    End Sub
    Private Sub RichTextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox4.TextChanged
        Dim linecnt As Integer = 50
        If RichTextBox4.Lines.Length > linecnt Then
            RichTextBox4.Select(0, RichTextBox4.GetFirstCharIndexFromLine(RichTextBox4.Lines.Length - linecnt))
            RichTextBox4.SelectedText = ""
            RichTextBox4.SelectionStart = RichTextBox4.TextLength
        End If
    End Sub
    Private Sub RichTextBox_Msg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox_Msg.TextChanged
        Dim linecnt As Integer = 50
        If RichTextBox_Msg.Lines.Length > linecnt Then
            RichTextBox_Msg.Select(0, RichTextBox_Msg.GetFirstCharIndexFromLine(RichTextBox_Msg.Lines.Length - linecnt))
            RichTextBox_Msg.SelectedText = ""
            RichTextBox_Msg.SelectionStart = RichTextBox_Msg.TextLength
        End If
    End Sub

    Private Sub MsgDisp(ByVal msgstr As String)
        Try
            ' Messages end with CR only. The 50-line trim of RichTextBox_Msg counts them as
            ' separate lines.
            RichTextBox_Msg.AppendText(msgstr + vbCr)
            RichTextBox_Msg.ScrollToCaret()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the listener address list with this host's addresses. Any address containing ":"
    ''' (IPv6) is left out. One address is selected directly, and more than one opens the drop-down.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ComboBox_LocalIpAddress.Items.Clear()
        Dim Host As String = System.Net.Dns.GetHostName()
        Dim ips As System.Net.IPAddress() = System.Net.Dns.GetHostAddresses(Host)
        Dim ip As System.Net.IPAddress

        For Each ip In ips
            If ip.ToString.IndexOf(":") < 0 Then ComboBox_LocalIpAddress.Items.Add(ip.ToString)
        Next

        If ComboBox_LocalIpAddress.Items.Count = 1 Then
            ComboBox_LocalIpAddress.Text = ComboBox_LocalIpAddress.Items.Item(0)
        End If
        If ComboBox_LocalIpAddress.Items.Count > 1 Then
            ComboBox_LocalIpAddress.DroppedDown = True
        End If

        ' Names the adapters that own the listed addresses in the message pane. If the list is
        ' empty, nothing is printed.
        RetrieveNetworkAddresses()

    End Sub

    Private Sub RetrieveNetworkAddresses()
        If ComboBox_LocalIpAddress.Items.Count = 0 Then
            Exit Sub
        End If
        MsgDisp("Detected Network Interface")
        Dim nics As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()

        For Each adapter As NetworkInterface In nics
            Dim properties As IPInterfaceProperties = adapter.GetIPProperties()
            For Each uni As IPAddressInformation In properties.UnicastAddresses
                ' Only non-loopback IPv4 addresses are compared. The inner loop prints the adapter
                ' once for each listed address it matches.
                If (Not IPAddress.IsLoopback(uni.Address)) And (Not uni.Address.AddressFamily = AddressFamily.InterNetworkV6) Then
                    For II As Integer = 0 To ComboBox_LocalIpAddress.Items.Count - 1
                        If uni.Address.ToString = ComboBox_LocalIpAddress.Items.Item(II) Then
                            MsgDisp("  " + adapter.Name)
                            MsgDisp("    " + uni.Address.ToString)
                        End If

                    Next
                End If
            Next
        Next
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Close()
    End Sub

    ''' <summary>
    ''' The check box only switches which port fields can be edited. The connect code shown here
    ''' does not read TextBox_TelnetPort.
    ''' </summary>
    Private Sub CheckBox_Telnet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Telnet.CheckedChanged
        If CheckBox_Telnet.Checked Then
            TextBox_ListenPort.Enabled = False
            TextBox_SlavePort.Enabled = False
            TextBox_TelnetPort.Enabled = True
        Else
            TextBox_ListenPort.Enabled = True
            TextBox_SlavePort.Enabled = True
            TextBox_TelnetPort.Enabled = False
        End If
    End Sub

    Private Sub Form1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    End Sub

    Private Sub Form1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Marks Space as handled in the form's KeyDown.
        If e.KeyCode = Keys.Space Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Clears the master-side panes. The counters are kept.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        RichTextBox1.Clear()
        RichTextBox2.Clear()
    End Sub

    ''' <summary>
    ''' Applies the same 50-line trim as the TextChanged handlers to all four dump panes at once.
    ''' </summary>
    Private Sub RichTextBox_UpperCut()
        Dim linecnt As Integer = 50
        Dim rawcnt As Integer = 50

        If RichTextBox1.Lines.Length > linecnt Then
            RichTextBox1.Select(0, RichTextBox1.GetFirstCharIndexFromLine(RichTextBox1.Lines.Length - linecnt))
            RichTextBox1.SelectedText = ""
            RichTextBox1.SelectionStart = RichTextBox1.TextLength
        End If
        If RichTextBox2.Lines.Length > linecnt Then
            RichTextBox2.Select(0, RichTextBox2.GetFirstCharIndexFromLine(RichTextBox2.Lines.Length - linecnt))
            RichTextBox2.SelectedText = ""
            RichTextBox2.SelectionStart = RichTextBox2.TextLength
        End If
        If RichTextBox3.Lines.Length > rawcnt Then
            RichTextBox3.Select(0, RichTextBox3.GetFirstCharIndexFromLine(RichTextBox3.Lines.Length - rawcnt))
            RichTextBox3.SelectedText = ""
            RichTextBox3.SelectionStart = RichTextBox3.TextLength
        End If
        If RichTextBox4.Lines.Length > rawcnt Then
            RichTextBox4.Select(0, RichTextBox4.GetFirstCharIndexFromLine(RichTextBox4.Lines.Length - rawcnt))
            RichTextBox4.SelectedText = ""
            RichTextBox4.SelectionStart = RichTextBox4.TextLength
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        RichTextBox3.Clear()
        RichTextBox4.Clear()
    End Sub

    ''' <summary>
    ''' The reset takes effect at the start of the next tick.
    ''' </summary>
    Private Sub Button_CounterReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_CounterReset.Click
        CounterResetFlg = True
    End Sub

    ''' <summary>
    ''' The next idle gap measured becomes the new maximum. Its label changes only when that
    ''' happens.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        maxidltime = 0
    End Sub

    ''' <summary>
    ''' Parses the combo text as hex bytes and sends them through the reply socket. It does nothing
    ''' while disconnected (gray pane), when the text is blank, or before any master has been seen.
    ''' </summary>
    Private Sub Button_WriteToMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_WriteToMaster.Click

        If RichTextBox1.BackColor = Color.LightGray Then
            Exit Sub
        End If

        If ComboBox_WriteToMaster.Text.Trim = "" Then
            Exit Sub
        End If

        If master_trx_udp Is Nothing Then
            MessageBox.Show(Me, "ご主人さま～ どこですか～?" + vbCrLf + "(Master Endpoint is Nothing @ Button_WriteToMaster_Click)", "UDP Mon")
            Exit Sub
        End If

        Dim hexa() As Byte
        Dim swdata() As String
        Dim data As String = ComboBox_WriteToMaster.Text.Trim

        If data.IndexOf("/*") >= 0 Then
            data = data.Substring(0, data.IndexOf("/*"))
            data = data.Trim
        End If
        ' The backreference matches only repeats of the same character. Two spaces collapse, but a
        ' space followed by a tab stays two separators and gives an empty token.
        Dim r As New Regex("(\s)\1{1,}")
        data = r.Replace(data, " ")
        data = data.Replace(", ", ",").Replace(" ", ",")

        swdata = data.Split(",")

        Dim I As Integer

        Try
            ReDim hexa(swdata.Length - 1)
            ' Each token is read as hex through CByte("&H" + token). An empty token, non-hex text
            ' or a value above FF raises an exception, which shows in the message pane, and nothing
            ' is sent.
            For I = 0 To swdata.Count - 1
                hexa(I) = CByte("&H" + swdata(I).Trim)
            Next

            master_trx_udp.Send(hexa, hexa.GetLength(0))
        Catch ex As Exception
            MsgDisp(ex.Message + "(WriteToMaster)")
            Exit Sub
        End Try
        ' A successful send moves the text to the top of the history without duplicating it. That
        ' history order is what FormClosing saves.
        Dim writedata As String = ComboBox_WriteToMaster.Text
        ComboBox_WriteToMaster.Items.Remove(writedata)
        ComboBox_WriteToMaster.Items.Insert(0, writedata)
        ComboBox_WriteToMaster.Text = writedata
    End Sub

    ''' <summary>
    ''' Same parsing and history handling as Button_WriteToMaster_Click, sent through the slave
    ''' socket to its connected endpoint. It is gated on the gray slave pane rather than on a master
    ''' having been seen.
    ''' </summary>
    Private Sub Button_WriteToSlave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_WriteToSlave.Click
        If RichTextBox3.BackColor = Color.LightGray Then
            Exit Sub
        End If

        If ComboBox_WriteToSlave.Text.Trim = "" Then
            Exit Sub
        End If
        Dim hexa() As Byte
        Dim swdata() As String
        Dim data As String = ComboBox_WriteToSlave.Text.Trim

        If data.IndexOf("/*") >= 0 Then
            data = data.Substring(0, data.IndexOf("/*"))
            data = data.Trim
        End If
        Dim r As New Regex("(\s)\1{1,}")
        data = r.Replace(data, " ")
        data = data.Replace(", ", ",").Replace(" ", ",")

        swdata = data.Split(",")

        Dim I As Integer

        Try
            ReDim hexa(swdata.Length - 1)
            For I = 0 To swdata.Count - 1
                hexa(I) = CByte("&H" + swdata(I).Trim)
            Next

            ' An empty token, non-hex text or a value above FF throws during parsing. That is
            ' reported in the message pane, nothing is sent, and the history is left unchanged.
            slave_udp.Send(hexa, hexa.Length)
        Catch ex As Exception
            MsgDisp(ex.Message + "(WriteToSlave)")
            Exit Sub
        End Try
        Dim writedata As String = ComboBox_WriteToSlave.Text
        ComboBox_WriteToSlave.Items.Remove(writedata)
        ComboBox_WriteToSlave.Items.Insert(0, writedata)
        ComboBox_WriteToSlave.Text = writedata
    End Sub

End Class
