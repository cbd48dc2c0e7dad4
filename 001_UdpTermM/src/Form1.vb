Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.text


''' <summary>
''' Runs a Windows Forms test terminal that sends datagrams to a configured slave over UDP, polls
''' for the replies and shows every byte as hex and as text; TCP routines can also accept a master
''' connection, read from it and forward slave replies to it. Button1 opens the UDP socket through
''' ConnectToSlave and starts Timer1, whose ticks call ReadFromSlave and act on its code: 1 data, 0
''' nothing or error, 2 reconnect after the user agreed, 3 reconnect without asking, 4 disconnect.
''' Outgoing data comes from WriteToSlave, driven by Button5, Button6 or the repeat timer Timer2.
''' The flags RunAble, ConnectCancel and FormClose, the byte buffers and the counters are shared by
''' these routines, and a white data-pane background serves as the connected marker that CheckBox2
''' tests. Connection fields and up to ten text and ten binary history entries are loaded from
''' My.Settings in Form1_Load and written back in Form1_FormClosing.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Overload whose lParam is a delegate, so the marshaller passes a native function pointer; its
    ''' only call is the EM_SETWORDBREAKPROC message in Form1_Load.
    ''' </summary>
    <DllImport("user32")> _
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, _
        ByVal msgId As Integer, ByVal wParam As IntPtr, _
        ByVal lParam As EditWordBreakProc) As IntPtr
    End Function

    ''' <summary>
    ''' Signature of the native word-break callback: lpch points at the control's text, ichCurrent
    ''' is the position asked about, cch is the text length, and code selects the action requested.
    ''' </summary>
    Public Delegate Function EditWordBreakProc(ByVal lpch As IntPtr, ByVal ichCurrent As Integer, _
        ByVal cch As Integer, ByVal code As Integer) As Integer

    ''' <summary>
    ''' EM_SETWORDBREAKPROC installs a word-break procedure in an edit control; WB_ISDELIMITER is
    ''' the action code that asks whether the character at ichCurrent is a delimiter.
    ''' </summary>
    Private Const EM_SETWORDBREAKPROC As Integer = &HD0
    Private Const WB_ISDELIMITER As Integer = 2
    ''' <summary>
    ''' Keeps the delegate reachable for the life of the form, so the garbage collector cannot
    ''' reclaim it while RichTextBox2 still calls the function pointer made from it.
    ''' </summary>
    Private callback As EditWordBreakProc

    ''' <summary>
    ''' True makes the next master read or write log its local and remote endpoints; Button1_Click
    ''' and the reconnect paths of Timer1_Tick set it back to True, and each completed tick clears
    ''' it.
    ''' </summary>
    Dim firstconnect As Object = True
    Dim slaveconnect As Boolean = False
    ''' <summary>
    ''' Set by the disconnect branch of Button1_Click and polled inside ConnectToMaster's wait loop,
    ''' so a pending accept can be abandoned while that loop pumps messages.
    ''' </summary>
    Dim ConnectCancel As Boolean
    ''' <summary>
    ''' Timer1_Tick does nothing while this is False and re-arms Timer1 from its value, so
    ''' Disconnect clearing it stops the polling after the current tick.
    ''' </summary>
    Dim RunAble As Boolean = False
    ''' <summary>
    ''' Set at the start of Form1_FormClosing so ConnectToMaster's DoEvents loop returns instead of
    ''' waiting on a listener while the form is closing.
    ''' </summary>
    Dim FormClose As Boolean = False

    ''' <summary>
    ''' Master side: listener accepts the connection, client is the accepted socket and ns its
    ''' stream, used by ReadFromMaster, WriteToMaster and WriteToClient_test.
    ''' </summary>
    Dim ns As System.Net.Sockets.NetworkStream
    Dim listener As System.Net.Sockets.TcpListener
    Public client As New System.Net.Sockets.TcpClient
    ''' <summary>
    ''' Replaced with a new UdpClient by each ConnectToSlave call and closed by SocketClose.
    ''' </summary>
    Dim slave_udp As New System.Net.Sockets.UdpClient
    Dim MpcSck As New System.Net.Sockets.TcpClient
    Dim MpcStm As System.Net.Sockets.NetworkStream

    ''' <summary>
    ''' BytesFromTP holds the last bytes read from the master and is Nothing after a poll that found
    ''' no data; BytesFromMPC holds the last datagram from the slave and is the buffer WriteToMaster
    ''' sends.
    ''' </summary>
    Dim BytesFromTP() As Byte
    Dim BytesFromMPC() As Byte

    ''' <summary>
    ''' JobCount counts completed Timer1 ticks and prefixes master and error log lines; ReadCount
    ''' and WriteCount count datagrams received and sent, prefix their hex lines, and at zero make
    ''' the next receive or send log its endpoints.
    ''' </summary>
    Dim JobCount As Integer = 0
    Dim ReadCount As Integer = 0
    Dim WriteCount As Integer = 0

    ''' <summary>
    ''' Host and port handed to BeginConnect as the async state, so each retry in ConnectionReturned
    ''' knows where to connect.
    ''' </summary>
    Structure clientSocketParameters
        Dim addrs As String
        Dim prt As Integer
    End Structure

    Public clntSockParams As clientSocketParameters

    ''' <summary>
    ''' While this timer is enabled ConnectionReturned keeps retrying; its Elapsed handler stops it,
    ''' which ends the retry chain.
    ''' </summary>
    Public UserTimeoutTime As New System.Timers.Timer

    Public clientSocket As System.Net.Sockets.TcpClient

    ''' <summary>
    ''' Acts only while the timer is still enabled: any exception from Close is discarded so the
    ''' reference is always cleared and the timer always stopped, and the stopped timer makes the
    ''' next ConnectionReturned call do nothing.
    ''' </summary>
    Public Sub UserTimeoutTime_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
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
    ''' Async connect callback that loops until the socket is connected or the timer stops: when
    ''' connected it stops the timer, otherwise it issues another BeginConnect with itself as
    ''' callback. A Nothing socket, as left by the timeout handler, is replaced with a fresh
    ''' TcpClient before the check.
    ''' </summary>
    Public Sub ConnectionReturned(ByVal ar As IAsyncResult)
        Try
            If UserTimeoutTime.Enabled = True Then
                If clientSocket Is Nothing Then clientSocket = New System.Net.Sockets.TcpClient()
                If clientSocket.Connected Then
                    UserTimeoutTime.Stop()
                Else
                    ' The host and port come from the async state of the attempt that just
                    ' finished, while the field clntSockParams is passed as state for the next
                    ' one, so every retry after the first uses the field's values.
                    Dim lclntSckParams As clientSocketParameters = CType(ar.AsyncState, clientSocketParameters)
                    clientSocket.BeginConnect(lclntSckParams.addrs, lclntSckParams.prt, AddressOf ConnectionReturned, clntSockParams)
                End If
            End If
        Catch ex As Exception
            MsgDisp(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the column rulers, styles the panes, restores settings and history, centres the form
    ''' and installs the word-break procedure on RichTextBox2.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim numbering As String
        Dim nmb As Integer
        Dim wrktxt As String

        numbering = ""
        nmb = 0
        ' Builds "00 01 02 ... 99 " (300 characters): the format "00 " pads to two digits and
        ' keeps the trailing space literally, giving three characters per column to match the "X2
        ' " cells of the hex dumps.
        Do While nmb < 100
            numbering = numbering & nmb.ToString("00 ")
            nmb = nmb + 1
        Loop

        Label1.Text = numbering
        Label3.Text = numbering
        Label15.Text = numbering

        ' Both length labels start empty; they are filled only when a datagram is sent or
        ' received.
        Label_ClientReadLen.Text = ""
        Label_SlaveReadLen.Text = ""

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
        ComboBox_WriteText.BackColor = Color.LightGray
        ComboBox_WriteBinary.BackColor = Color.LightGray

        ' Restores the connection fields from My.Settings; Form1_FormClosing writes the same
        ' fields back from these controls, so each text box reopens with the text it had at the
        ' last close.
        TextBox_ListenerIp.Text = My.Settings.ListenerIP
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
        CheckBox_SlaveComPort.Checked = My.Settings.FixedSlaveComPort
        ' Rpeatmode True restores ASCII mode for the repeat sender and False binary mode;
        ' Form1_FormClosing stores RadioButton_ASCII.Checked into it.
        If My.Settings.Rpeatmode = True Then
            RadioButton_ASCII.Checked = True
        Else
            RadioButton_Binary.Checked = True
        End If

        ' WriteMsgBox1 Write ComboBox read

        wrktxt = My.Settings.WriteText0.Trim
        ' Each saved text entry is trimmed and added only when non-empty, so blank slots leave no
        ' empty items; WriteText0 is the newest entry because Button5 moves every sent text to
        ' index 0 before it is saved.
        If wrktxt <> "" Then ComboBox_WriteText.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteText1.Trim
        If wrktxt <> "" Then ComboBox_WriteText.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteText2.Trim
        If wrktxt <> "" Then ComboBox_WriteText.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteText3.Trim
        If wrktxt <> "" Then ComboBox_WriteText.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteText4.Trim
        If wrktxt <> "" Then ComboBox_WriteText.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteText5.Trim
        If wrktxt <> "" Then ComboBox_WriteText.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteText6.Trim
        If wrktxt <> "" Then ComboBox_WriteText.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteText7.Trim
        If wrktxt <> "" Then ComboBox_WriteText.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteText8.Trim
        If wrktxt <> "" Then ComboBox_WriteText.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteText9.Trim
        If wrktxt <> "" Then ComboBox_WriteText.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteText0.Trim
        ' WriteText0 is read a second time to preselect the newest entry as the current text of
        ' the box.
        If wrktxt <> "" Then ComboBox_WriteText.Text = wrktxt

        ' WriteMsgBox2 Write ComboBox read

        wrktxt = My.Settings.WriteBin0.Trim
        ' Same restore scheme for the binary history: non-empty WriteBin0..WriteBin9 in order,
        ' then WriteBin0 again as the current text.
        If wrktxt <> "" Then ComboBox_WriteBinary.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteBin1.Trim
        If wrktxt <> "" Then ComboBox_WriteBinary.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteBin2.Trim
        If wrktxt <> "" Then ComboBox_WriteBinary.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteBin3.Trim
        If wrktxt <> "" Then ComboBox_WriteBinary.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteBin4.Trim
        If wrktxt <> "" Then ComboBox_WriteBinary.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteBin5.Trim
        If wrktxt <> "" Then ComboBox_WriteBinary.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteBin6.Trim
        If wrktxt <> "" Then ComboBox_WriteBinary.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteBin7.Trim
        If wrktxt <> "" Then ComboBox_WriteBinary.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteBin8.Trim
        If wrktxt <> "" Then ComboBox_WriteBinary.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteBin9.Trim
        If wrktxt <> "" Then ComboBox_WriteBinary.Items.Add(wrktxt)

        wrktxt = My.Settings.WriteBin0.Trim
        If wrktxt <> "" Then ComboBox_WriteBinary.Text = wrktxt

        ' Timer1 starts at 1 ms and Timer2's repeat at 500 ms; the integers are converted to text,
        ' and both tick handlers read these boxes back only when they hold a positive number.
        ComboBox_Timer1Interval.Text = 1
        ComboBox_TestLoopInterval.Text = 500

        Me.AutoSize = True
        ' Get working area size.
        Dim h As Integer = Screen.GetWorkingArea(Me).Height
        ' Centres the form in the working area, e.g. width 1920 and form width 801 give x =
        ' CInt(559.5) = 560, since CInt rounds halves to even.
        Dim w As Integer = Screen.GetWorkingArea(Me).Width
        ' Get this Form's dimensions.
        Dim formHeight As Integer = Size.Height
        Dim formWidth As Integer = Size.Width
        ' Set the Location property to center the form on the screen.
        SetDesktopLocation(CInt((w - formWidth) / 2), CInt((h - formHeight) / 2))

        ' Wires the connect-timeout timer to its handler at run time; the field is declared
        ' without WithEvents, so no Handles clause can bind it.
        AddHandler UserTimeoutTime.Elapsed, AddressOf UserTimeoutTime_Elapsed

        ' For WB_ISDELIMITER the callback answers 0, so no character counts as a delimiter; for
        ' any other code it returns ichCurrent unchanged, so the control finds no word boundary on
        ' either side of a position in RichTextBox2.
        callback = _
        Function(lpch As IntPtr, ichCurrent As Integer, _
        cch As Integer, code As Integer) As Integer
            Return If(code = WB_ISDELIMITER, 0, ichCurrent)
        End Function
        SendMessage(RichTextBox2.Handle, EM_SETWORDBREAKPROC, _
        IntPtr.Zero, callback)

    End Sub

    ''' <summary>
    ''' Flags the close for ConnectToMaster, copies every setting and both history lists back into
    ''' My.Settings, then closes the UDP socket.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim num As Integer
        Dim wrktxt As String

        FormClose = True
        My.Settings.ListenerIP = TextBox_ListenerIp.Text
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
        My.Settings.FixedSlaveComPort = CheckBox_SlaveComPort.Checked
        My.Settings.Rpeatmode = RadioButton_ASCII.Checked

        ' WriteMsgBox1 Write ComboBox Save

        wrktxt = ""
        num = 0
        ' Unrolled copy of up to ten combo items into WriteText0..WriteText9: after each slot it
        ' exits once num reaches the item count, and the final Exit Do makes the Do run only once.
        ' With 3 items only slots 0 to 2 are written and slots 3 to 9 keep their earlier values;
        ' items after the tenth are not stored.
        Do
            ' An empty list writes nothing, so all ten slots keep the values they had before.
            If ComboBox_WriteText.Items.Count = 0 Then Exit Do
            wrktxt = ComboBox_WriteText.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteText0 = wrktxt
            If ComboBox_WriteText.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteText.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteText1 = wrktxt
            If ComboBox_WriteText.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteText.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteText2 = wrktxt
            If ComboBox_WriteText.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteText.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteText3 = wrktxt
            If ComboBox_WriteText.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteText.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteText4 = wrktxt
            If ComboBox_WriteText.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteText.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteText5 = wrktxt
            If ComboBox_WriteText.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteText.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteText6 = wrktxt
            If ComboBox_WriteText.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteText.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteText7 = wrktxt
            If ComboBox_WriteText.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteText.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteText8 = wrktxt
            If ComboBox_WriteText.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteText.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteText9 = wrktxt
            Exit Do
        Loop

        ' WriteMsgBox2 Write ComboBox Save

        num = 0
        ' Same unrolled scheme for the binary history into WriteBin0..WriteBin9, with the same
        ' rule that slots past the item count keep their earlier values.
        Do
            If ComboBox_WriteBinary.Items.Count = 0 Then Exit Do
            wrktxt = ComboBox_WriteBinary.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteBin0 = wrktxt
            If ComboBox_WriteBinary.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteBinary.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteBin1 = wrktxt
            If ComboBox_WriteBinary.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteBinary.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteBin2 = wrktxt
            If ComboBox_WriteBinary.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteBinary.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteBin3 = wrktxt
            If ComboBox_WriteBinary.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteBinary.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteBin4 = wrktxt
            If ComboBox_WriteBinary.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteBinary.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteBin5 = wrktxt
            If ComboBox_WriteBinary.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteBinary.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteBin6 = wrktxt
            If ComboBox_WriteBinary.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteBinary.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteBin7 = wrktxt
            If ComboBox_WriteBinary.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteBinary.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteBin8 = wrktxt
            If ComboBox_WriteBinary.Items.Count = num Then Exit Do
            wrktxt = ComboBox_WriteBinary.Items.Item(num).ToString.Trim
            num = num + 1
            My.Settings.WriteBin9 = wrktxt
            Exit Do
        Loop

        SocketClose()

    End Sub

    ''' <summary>
    ''' Closes only the UDP client; exceptions are discarded so this can run on failure paths and on
    ''' a client that was already closed.
    ''' </summary>
    Private Sub SocketClose()

        Try
            slave_udp.Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The caption decides the action: "Connect" opens the slave socket and starts polling, any
    ''' other caption disconnects.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Button1.Click

        Dim status As Integer

        Try
            ' The Label3 ruler is hidden in Telnet mode and shown otherwise.
            If CheckBox_Telnet.Checked = True Then
                Label3.Visible = False
            Else
                Label3.Visible = True
            End If

            If Button1.Text = "Connect" Then

                Button1.Text = "Disconnect"
                MsgDisp("Connecting")

                ' ConnectToSlave returns 1 only after the UDP client was created and connected;
                ' any other result closes the socket and restores the caption so the next click
                ' tries again.
                status = ConnectToSlave(0)
                If status <> 1 Then
                    SocketClose()
                    Button1.Text = "Connect"
                    Exit Sub
                End If

                ' Counters are cleared so the first send and receive of the session log their
                ' endpoints, and DoEvents lets the UI repaint before Timer1 starts polling at 1 ms
                ' with RunAble allowing its ticks to work.
                ReadCount = 0
                WriteCount = 0
                Application.DoEvents()
                Timer1.Interval = 1
                Timer1.Enabled = True
                RunAble = True

            Else

                ' ConnectCancel aborts ConnectToMaster if its accept loop is running further up
                ' the stack inside a DoEvents call.
                ConnectCancel = True
                Disconnect()
                Application.DoEvents()

            End If
        Catch ex As Exception
            MsgDisp(ex.Message & "(Connect)")
        Finally
            ' Runs on every path, so firstconnect is True and the button usable after both connect
            ' and disconnect, including after an exception.
            Button1.Enabled = True
            firstconnect = True
        End Try

    End Sub

    ''' <summary>
    ''' RunAble is cleared first so Timer1 ticks stop working, and unchecking CheckBox2 stops the
    ''' repeat sender because Timer2_Tick re-arms itself from that box.
    ''' </summary>
    Private Sub Disconnect()

        RunAble = False
        CheckBox2.Checked = False
        Timer2.Enabled = False
        ' DoEvents lets already queued messages run before the socket closes; a queued Timer1 tick
        ' returns at once because RunAble is False.
        Application.DoEvents()
        SocketClose()
        MsgDisp("切断しました")

        Button1.Text = "Connect"

        ' The grey background marks the disconnected state; CheckBox2_CheckedChanged refuses to
        ' start the repeat unless ComboBox_WriteText is white.
        RichTextBox1.BackColor = Color.LightGray
        RichTextBox2.BackColor = Color.LightGray
        RichTextBox3.BackColor = Color.LightGray
        RichTextBox4.BackColor = Color.LightGray
        ComboBox_WriteText.BackColor = Color.LightGray
        ComboBox_WriteBinary.BackColor = Color.LightGray

    End Sub

    ''' <summary>
    ''' Starts a listener and waits, pumping messages, until a connection is pending, the deadline
    ''' passes, the user cancels or the form closes; returns 1 with client and ns set, otherwise 0.
    ''' </summary>
    Private Function ConnectToMaster(ByVal tmout As Double) As Integer

        Dim ptcllstr As String
        Dim ipAdrs As System.Net.IPAddress
        Dim Prt As Integer
        Dim tout As Double
        Dim prvsec As Integer
        Dim tmnow As Date
        Dim tminer As TimeSpan

        Try
            ptcllstr = TextBox_ListenerIp.Text
            ipAdrs = System.Net.IPAddress.Parse(ptcllstr)
            Prt = TextBox_ListenPort.Text
            ' The Telnet port replaces the listen port when Telnet mode is on; both boxes are
            ' converted implicitly, so non-numeric text throws into the Catch, which returns 0.
            If CheckBox_Telnet.Checked = True Then
                Prt = TextBox_TelnetPort.Text
            End If
            listener = New System.Net.Sockets.TcpListener(ipAdrs, Prt)
            listener.Start()

            MsgDisp("Listener Start " & DirectCast(listener.LocalEndpoint, System.Net.IPEndPoint).Address.ToString & ":" & DirectCast(listener.LocalEndpoint, System.Net.IPEndPoint).Port)
            Application.DoEvents()

            ' A non-zero tmout selects the reconnect wait and zero the initial client timeout;
            ' both boxes hold seconds, e.g. "30" becomes 30000 ms.
            If tmout <> 0 Then
                tout = TextBox_ReconnectSec.Text * 1000
            Else
                tout = TextBox_ConnectClientTimeout.Text * 1000
            End If

            ' Clears any earlier cancel so a flag left from a previous disconnect does not end
            ' this wait at once.
            ConnectCancel = False

            prvsec = 0
            tmnow = Now.AddMilliseconds(tout)
            ' Busy loop that keeps the UI responsive through DoEvents, so the Disconnect button
            ' and form close can set the flags checked below; it does not sleep between checks.
            While Not listener.Pending()
                Application.DoEvents()
                If Now > tmnow Then
                    MsgDisp("Masterと接続できませんでした Timeout")
                    ' On timeout Disconnect also closes the UDP socket and greys the panes before
                    ' the function returns 0.
                    Disconnect()
                    ConnectToMaster = 0
                    Exit Function
                End If
                If ConnectCancel = True Then
                    MsgDisp("Masterとの接続をキャンセル")
                    ConnectToMaster = 0
                    Exit Function
                End If
                If FormClose = True Then
                    ConnectToMaster = 0
                    Exit Function
                End If
                ' Prints a countdown when the whole seconds left are even and differ from the last
                ' printed value: 9.7 s left gives 9 and is skipped, 8.4 s prints "0m8s to Timeout"
                ' once, and the next line appears at 6.
                tminer = tmnow - Now()
                If tminer.Seconds Mod 2 = 0 Then
                    If tminer.Seconds <> prvsec Then
                        MsgDisp(tminer.Minutes & "m" & tminer.Seconds & "s to Timeout")
                        prvsec = tminer.Seconds
                    End If
                End If
            End While

            ' Pending returned True, so the accept has a connection waiting for it.
            client = listener.AcceptTcpClient()

            MsgDisp(String.Format("{0:D6}: ", JobCount) & _
                    "Masterと接続 " & DirectCast(client.Client.RemoteEndPoint, System.Net.IPEndPoint).Address.ToString & ":" & DirectCast(client.Client.RemoteEndPoint, System.Net.IPEndPoint).Port)
            Application.DoEvents()
            ns = client.GetStream()

            ' One-second timeouts on the socket and the stream make a blocking read or write fail
            ' after 1000 ms instead of hanging the UI thread.
            client.ReceiveTimeout = 1000
            client.SendTimeout = 1000
            ns.ReadTimeout = 1000
            ns.WriteTimeout = 1000

            RichTextBox1.BackColor = Color.White
            RichTextBox2.BackColor = Color.White

            ConnectToMaster = 1

        Catch ex As Exception
            MsgDisp(ex.Message & "(ConnectToMaster)")
            ConnectToMaster = 0
        End Try

    End Function

    ''' <summary>
    ''' Recreates the UDP client and connects it to the slave address; returns 1 on success and 0
    ''' after logging any exception.
    ''' </summary>
    Private Function ConnectToSlave(ByVal tmout As Integer) As Integer

        Dim addrs As String
        Dim prt As String
        Dim pos As Integer

        Try
            ' The previous client is closed before it is replaced, which releases a fixed local
            ' port so it can be bound again below.
            slave_udp.Close()
            ' With the fixed-port box checked the socket binds the local port in
            ' TextBox_SlaveComPort; otherwise the system picks a free local port.
            If CheckBox_SlaveComPort.Checked = True Then
                slave_udp = New System.Net.Sockets.UdpClient(CInt(TextBox_SlaveComPort.Text))
            Else
                slave_udp = New System.Net.Sockets.UdpClient()
            End If
            addrs = TextBox_SlaveIp.Text
            prt = TextBox_SlavePort.Text
            ' A "host:port" entry in the IP box overrides the port box, split at the first colon,
            ' e.g. "name:5000" gives host "name" and port "5000".
            pos = addrs.IndexOf(":")
            If pos >= 0 Then
                prt = addrs.Substring(pos + 1).Trim
                addrs = addrs.Substring(0, pos).Trim
            End If
            ' Connect on a UDP socket sends nothing; it sets the default destination for Send and
            ' the peer whose datagrams the socket accepts, so success means only that the address
            ' resolved and the port was valid.
            slave_udp.Connect(addrs, prt)

            MsgDisp("Slaveと接続 ")

            ' White panes mark the connected state that CheckBox2_CheckedChanged requires before
            ' starting the repeat sender.
            RichTextBox1.BackColor = Color.White
            RichTextBox2.BackColor = Color.White
            RichTextBox3.BackColor = Color.White
            RichTextBox4.BackColor = Color.White
            ComboBox_WriteText.BackColor = Color.White
            ComboBox_WriteBinary.BackColor = Color.White

            ConnectToSlave = 1

        Catch ex As Exception
            MsgDisp(ex.Message & "(ConnectToSlave)")
            ConnectToSlave = 0
        End Try

    End Function

    ''' <summary>
    ''' Reads whatever the master has sent: 1 with data in BytesFromTP, 0 with no data or on error,
    ''' 3 after a disconnect with reconnect-wait on, and 2 or 4 from the user's Yes or No otherwise.
    ''' It has no As clause, so the result is an Object.
    ''' </summary>
    Private Function ReadFromMaster()

        Dim tbuf As Byte()
        Dim tdata As Byte

        Dim rnum As Integer = 0
        Dim msectmout As Integer
        Dim tmnow As Date
        Dim cnt As Integer
        Dim dispstr As String

        Try

            ' In MPC client mode without Telnet it waits for data first; the box is multiplied by
            ' 1000, e.g. "10" waits 10000 ms, and non-numeric text keeps the 10000 ms default.
            If CheckBox_Telnet.Checked = False And CheckBox_MpcClient.Checked = True Then
                msectmout = 10000
                If IsNumeric(TextBox_ReadTmoutMsec.Text) Then
                    msectmout = TextBox_ReadTmoutMsec.Text * 1000
                End If
                tmnow = Now.AddMilliseconds(msectmout)
                ' Polls every millisecond with Sleep and no DoEvents, so the window processes no
                ' messages during this wait.
                While client.Client.Available = 0

                    If Now > tmnow Then
                        ns.Close()
                        client.Close()
                        listener.Stop()
                        RichTextBox1.BackColor = Color.LightGray
                        RichTextBox2.BackColor = Color.LightGray

                        MsgDisp(String.Format("{0:D6}: ", JobCount) & _
                                "Master切断 (ReadFromMaster Timeout)")

                        ' With reconnect-wait on the caller gets 3 without a prompt; otherwise Yes
                        ' in the dialog returns 2 and No returns 4.
                        If CheckBox_MasterReconnectWait.Checked = True Then
                            ReadFromMaster = 3
                            Exit Function
                        End If

                        If MessageBox.Show( _
                                "Masterから切断された (ReadFromMaster Timeout)" & ControlChars.Cr & _
                                "再接続?", _
                                Application.ProductName, _
                                MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            Application.DoEvents()
                            ReadFromMaster = 2
                            Exit Function
                        End If

                        ReadFromMaster = 4
                        Exit Function
                    End If

                    Threading.Thread.Sleep(1)

                End While
            End If

            ' A socket that Poll reports readable while no bytes are available has been closed or
            ' reset by the peer; if Poll reports nothing, there is simply no data and the result
            ' is 0.
            If client.Client.Available = 0 Then

                ' Poll's timeout is in microseconds, so this waits at most 1 ms; And evaluates
                ' both sides.
                If client.Client.Poll(1000, Net.Sockets.SelectMode.SelectRead) And _
                        client.Client.Available = 0 Then

                    ns.Close()
                    client.Close()
                    listener.Stop()
                    RichTextBox1.BackColor = Color.LightGray
                    RichTextBox2.BackColor = Color.LightGray

                    MsgDisp(String.Format("{0:D6}: ", JobCount) & _
                            "Master切断 (ReadFromMaster)")

                    If CheckBox_MasterReconnectWait.Checked = True Then
                        ReadFromMaster = 3
                        Exit Function
                    End If

                    If MessageBox.Show( _
                            "Masterから切断された (ReadFromMaster)" & ControlChars.Cr & _
                            "再接続?", _
                            Application.ProductName, _
                            MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        Application.DoEvents()
                        ReadFromMaster = 2
                        Exit Function
                    End If

                    ReadFromMaster = 4
                    Exit Function

                Else

                    BytesFromTP = Nothing
                    ReadFromMaster = 0
                    Exit Function

                End If
            End If

            ' The buffer is sized to the bytes available at this moment and filled by a single
            ' Read.
            tbuf = New Byte(client.Available - 1) {}
            If firstconnect Then
                RichTextBox_Msg.AppendText( _
                     "Receive " & _
                     client.Client.LocalEndPoint.ToString & _
                     "<-" & client.Client.RemoteEndPoint.ToString & _
                     vbCrLf)
                RichTextBox_Msg.ScrollToCaret()
            End If
            rnum = ns.Read(tbuf, 0, tbuf.Length)

            BytesFromTP = tbuf

            ' Hex dump when CheckBox1 is checked: 50 bytes per line, each line prefixed with
            ' JobCount, e.g. 120 bytes give lines of 50, 50 and 20.
            If CheckBox1.Checked = True Then
                Label_ClientReadLen.Text = tbuf.Length

                cnt = 0
                dispstr = ""
                For Each tdata In BytesFromTP
                    If (cnt Mod 50) = 0 Then
                        If cnt <> 0 Then dispstr = dispstr & ControlChars.CrLf
                        dispstr = dispstr & String.Format("{0:D6}: ", JobCount)
                    End If
                    dispstr = dispstr & tdata.ToString("X2") & " "
                    cnt = cnt + 1
                Next

                RichTextBox1.AppendText(dispstr & ControlChars.CrLf)
                RichTextBox1.ScrollToCaret()
            End If

            ReadFromMaster = 1

        Catch ex As System.ObjectDisposedException
            MsgDisp(String.Format("{0:D6}: ", JobCount) & _
                    ex.Message & " (ReadFromMaster)")
            ReadFromMaster = 0
        Catch ex As Exception
            MsgDisp(String.Format("{0:D6}: ", JobCount) & _
                    ex.Message & " (ReadFromMaster)")
            ReadFromMaster = 0
        End Try

    End Function

    ''' <summary>
    ''' Sends the last slave datagram to the master after the same closed-peer check as
    ''' ReadFromMaster, with the same codes: 1 sent, 0 error, 3 reconnect-wait, 2 or 4 from the
    ''' dialog.
    ''' </summary>
    Private Function WriteToMaster() As Integer

        Dim cnt As Integer
        Dim dispstr As String
        Dim tdata As Byte

        Try

            ' The closed-peer test runs only when no bytes are waiting; if Poll reports nothing
            ' the write goes ahead.
            If client.Client.Available = 0 Then
                If client.Client.Poll(1000, Net.Sockets.SelectMode.SelectRead) And _
                        client.Client.Available = 0 Then

                    ns.Close()
                    client.Close()
                    listener.Stop()
                    RichTextBox1.BackColor = Color.LightGray
                    RichTextBox2.BackColor = Color.LightGray

                    MsgDisp(String.Format("{0:D6}: ", JobCount) & _
                            "Master切断 (WriteToMaster)")

                    If CheckBox_MasterReconnectWait.Checked = True Then
                        WriteToMaster = 3
                        Exit Function
                    End If

                    If MessageBox.Show( _
                            "Masterから切断された (WriteToMaster)" & ControlChars.Cr & _
                            "再接続?", _
                            Application.ProductName, _
                            MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        Application.DoEvents()
                        WriteToMaster = 2
                        Exit Function
                    End If

                    WriteToMaster = 4
                    Exit Function

                End If
            End If

            If firstconnect Then
                RichTextBox_Msg.AppendText( _
                     "Send    " & _
                     client.Client.LocalEndPoint.ToString & _
                     "->" & client.Client.RemoteEndPoint.ToString & _
                     vbCrLf)
                RichTextBox_Msg.ScrollToCaret()
            End If

            If CheckBox1.Checked = True Then
                cnt = 0
                dispstr = ""
                ' Before any datagram has arrived BytesFromMPC is Nothing, and the dump or the
                ' Write fails into the Catch, which returns 0.
                For Each tdata In BytesFromMPC
                    If (cnt Mod 50) = 0 Then
                        If cnt <> 0 Then dispstr = dispstr & ControlChars.CrLf
                        dispstr = dispstr & String.Format("{0:D6}: ", JobCount)
                    End If
                    dispstr = dispstr & tdata.ToString("X2") & " "
                    cnt = cnt + 1
                Next

                RichTextBox2.AppendText(dispstr & ControlChars.CrLf)
                RichTextBox2.ScrollToCaret()
            End If

            ' The whole buffer goes out in one Write, which blocks for at most the 1000 ms
            ' WriteTimeout set in ConnectToMaster.
            ns.Write(BytesFromMPC, 0, BytesFromMPC.GetLength(0))

            WriteToMaster = 1

        Catch ex As Exception
            MsgDisp(String.Format("{0:D6}: ", JobCount) & _
                    ex.Message & " (WriteToMaster)")
            WriteToMaster = 0
        End Try

    End Function

    ''' <summary>
    ''' Builds and sends a 25-byte test frame to the master, an 11-byte fixed header plus a 14-byte
    ''' payload made from a running counter.
    ''' </summary>
    Private Function WriteToClient_test() As Integer

        ' The Static counter survives between calls and starts at &HFFF0, so after 16 calls it
        ' reaches &H10000 and its higher bytes change.
        Static count As Integer = &HFFF0
        Dim wrkbyte As Byte()
        Dim header As Byte()

        Dim cnt As Integer
        Dim dispstr As String
        Dim tdata As Byte

        Try

            ' Payload: three copies of the low byte, the second byte, two zeros, the counter as
            ' four little-endian bytes, four zeros; count &HFFF0 gives F0 F0 F0 FF 00 00 F0 FF 00
            ' 00 00 00 00 00, and &H10000 gives 00 00 00 00 00 00 00 00 01 00 00 00 00 00.
            wrkbyte = New Byte() {CByte(count And &HFF), CByte(count And &HFF), _
                                CByte(count And &HFF), CByte((count >> 8) And &HFF), _
                                &H0, &H0, _
                                CByte(count And &HFF), CByte((count >> 8) And &HFF), _
                                CByte((count >> 16) And &HFF), CByte((count >> 24) And &HFF), _
                                &H0, &H0, &H0, &H0}
            count = count + 1

            ' ReDim takes an upper bound, so Length + 10 = 24 gives 25 elements: 11 header bytes
            ' plus the 14 payload bytes.
            ReDim header(wrkbyte.Length + 10)
            header(0) = &HD0
            header(1) = 0
            header(2) = 0
            header(3) = &HFF
            header(4) = &HFF
            header(5) = &H3
            header(6) = &H0
            ' Byte 7 is 2 plus the payload length, 16 for the 14-byte payload.
            header(7) = 2 + wrkbyte.Length
            header(8) = 0
            header(9) = 0
            header(10) = 0

            Array.Copy(wrkbyte, 0, header, 11, wrkbyte.Length)


            If CheckBox1.Checked = True Then
                cnt = 0
                dispstr = String.Format("{0:D6}: ", JobCount)
                ' This dump starts a new line with vbCr after every 50th byte, so the 25-byte
                ' frame stays on one line.
                For Each tdata In header
                    dispstr = dispstr & tdata.ToString("X2") & " "
                    cnt = cnt + 1
                    If (cnt Mod 50) = 0 Then dispstr = dispstr & vbCr & String.Format("{0:D6}: ", JobCount)
                Next

                RichTextBox2.AppendText(dispstr & ControlChars.CrLf)
                RichTextBox2.ScrollToCaret()
            End If

            ns.Write(header, 0, header.GetLength(0))

            WriteToClient_test = 1

        Catch ex As Exception
            MsgDisp(String.Format("{0:D6}: ", JobCount) & _
                    ex.Message & " (WriteToClient_test)")
            WriteToClient_test = 0
        End Try

    End Function

    ''' <summary>
    ''' md = 0 sends the text box as UTF-8 after escape expansion, any other value parses the binary
    ''' box as hex bytes; the datagram goes to the connected slave, and the result is 1 on success
    ''' or 0 after logging any exception.
    ''' </summary>
    Private Function WriteToSlave(ByVal md As Integer) As Integer

        Dim wrkdata As Byte()
        Dim wrkstr As String
        Dim wk() As String
        Dim pos As Integer
        Dim cnt As Integer
        Dim dispstr As String
        Dim wrkbyte As Byte
        Dim rgex As System.Text.RegularExpressions.Regex

        Try
            ' Get send data and set send encode and convert.
            If md = 0 Then
                wrkstr = ComboBox_WriteText.Text

                pos = wrkstr.IndexOf("/*")
                If pos >= 0 Then
                    wrkstr = wrkstr.Substring(0, pos).Trim
                End If

                ' Escapes become control characters, e.g. "AT~0D~0A" gives bytes 41 54 0D 0A; only
                ' these spellings are recognised, with lowercase forms only for codes containing
                ' letters.
                wrkstr = wrkstr.Replace("~0D", ControlChars.Cr)
                wrkstr = wrkstr.Replace("~0d", ControlChars.Cr)
                wrkstr = wrkstr.Replace("~0A", ControlChars.Lf)
                wrkstr = wrkstr.Replace("~0a", ControlChars.Lf)
                wrkstr = wrkstr.Replace("~01", ControlChars.Soh)
                wrkstr = wrkstr.Replace("~02", ControlChars.Stx)
                wrkstr = wrkstr.Replace("~03", ControlChars.Etx)
                wrkstr = wrkstr.Replace("~06", ControlChars.Ack)
                wrkstr = wrkstr.Replace("~15", ControlChars.Nak)
                wrkstr = wrkstr.Replace("~1B", ControlChars.Esc)
                wrkstr = wrkstr.Replace("~1b", ControlChars.Esc)

                ' UTF-8 encodes characters outside ASCII as several bytes each, so the byte count
                ' can exceed the character count.
                Dim encode As Encoding = Encoding.UTF8

                wrkdata = encode.GetBytes(wrkstr)

            Else
                wrkstr = ComboBox_WriteBinary.Text.Trim

                pos = wrkstr.IndexOf("/*")
                If pos >= 0 Then
                    wrkstr = wrkstr.Substring(0, pos).Trim
                End If

                ' Collapses a run of the same whitespace character into one space, e.g. "01   02"
                ' becomes "01 02"; a run of mixed characters such as a space then a tab is left as
                ' it is.
                rgex = New System.Text.RegularExpressions.Regex("(\s)\1{1,}")
                wrkstr = rgex.Replace(wrkstr, " ")

                ' Comma-space and space both become commas before the split, so "01 02, 0A" yields
                ' the tokens 01, 02 and 0A.
                wrkstr = wrkstr.Replace(", ", ",").Replace(" ", ",")
                wk = wrkstr.Split(","c)
                ReDim wrkdata(wk.Length - 1)
                For cnt = 0 To wk.Count - 1
                    ' Each token is read as hexadecimal through "&H"; an empty token (empty input
                    ' or a trailing comma), a non-hex token or a value above FF throws, the Catch
                    ' returns 0, and nothing is sent.
                    wrkdata(cnt) = CByte("&H" & wk(cnt).Trim)
                Next

            End If

            ' Hex dump of the outgoing bytes into RichTextBox3, 50 per line, each line prefixed
            ' with WriteCount.
            If CheckBox1.Checked = True Then
                cnt = 0
                dispstr = ""
                For Each wrkbyte In wrkdata
                    If (cnt Mod 50) = 0 Then
                        If cnt <> 0 Then dispstr = dispstr & ControlChars.CrLf
                        dispstr = dispstr & String.Format("{0:D6}: ", WriteCount)
                    End If
                    dispstr = dispstr & wrkbyte.ToString("X2") & " "
                    cnt = cnt + 1
                Next

                RichTextBox3.AppendText(dispstr & ControlChars.CrLf)
                RichTextBox3.ScrollToCaret()
            End If

            ' The label receives the number of bytes about to be sent.
            Label_SlaveReadLen.Text = wrkdata.Length

            ' Send without an endpoint goes to the remote set by Connect in ConnectToSlave.
            slave_udp.Send(wrkdata, wrkdata.Length)

            ' The first send of a session, and the first after Button8 resets the counters, logs
            ' the local and remote endpoints.
            If WriteCount = 0 Then
                RichTextBox_Msg.AppendText( _
                            "Send    " & _
                            slave_udp.Client.LocalEndPoint.ToString & _
                            "->" & slave_udp.Client.RemoteEndPoint.ToString & _
                            vbCrLf)
                RichTextBox_Msg.ScrollToCaret()
            End If
            WriteCount += 1
            WriteToSlave = 1

        Catch ex As Exception
            MsgDisp(String.Format("{0:D6}: ", JobCount) & _
                    ex.Message & "(WriteToSlave)")
            WriteToSlave = 0
        End Try

    End Function

    ''' <summary>
    ''' Takes one datagram from the slave: 1 with data in BytesFromMPC, 0 with nothing queued or on
    ''' error, 3 after a timeout with reconnect-wait on, 2 or 4 from the dialog otherwise.
    ''' </summary>
    Private Function ReadFromSlave() As Integer

        Dim rchdata As Byte()
        Dim remoteEP As Net.IPEndPoint
        Dim cnt As Integer
        Dim dispstr As String
        Dim rchbyte As Byte
        Dim sval As String
        Dim msectmout As Integer
        Dim tmnow As Date

        Try

            ' With reconnect-wait on it blocks until a datagram arrives or the deadline passes,
            ' pumping messages so the buttons still work; the box is multiplied by 1000 like in
            ' ReadFromMaster.
            If CheckBox_MasterReconnectWait.Checked = True Then
                msectmout = 10000
                If IsNumeric(TextBox_ReadTmoutMsec.Text) Then
                    msectmout = TextBox_ReadTmoutMsec.Text * 1000
                End If
                tmnow = Now.AddMilliseconds(msectmout)
                While slave_udp.Available = 0

                    If Now > tmnow Then
                        slave_udp.Close()
                        RichTextBox1.BackColor = Color.LightGray
                        RichTextBox2.BackColor = Color.LightGray
                        RichTextBox3.BackColor = Color.LightGray
                        RichTextBox4.BackColor = Color.LightGray
                        ComboBox_WriteText.BackColor = Color.LightGray
                        ComboBox_WriteBinary.BackColor = Color.LightGray

                        MsgDisp(String.Format("{0:D6}: ", JobCount) & _
                                "Slave切断 (ReadFromSlave)")

                        ' DoEvents in the wait loop lets the user change the checkbox, so this
                        ' repeated test can find it unchecked and fall through to the dialog.
                        If CheckBox_MasterReconnectWait.Checked = True Then
                            ReadFromSlave = 3
                            Exit Function
                        End If

                        If MessageBox.Show( _
                                "Slaveから切断された (ReadFromSlave)" & ControlChars.Cr & _
                                "再接続?", _
                                Application.ProductName, _
                                MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            Application.DoEvents()
                            ReadFromSlave = 2
                            Exit Function
                        End If

                        ReadFromSlave = 4
                        Exit Function
                    End If
                    Threading.Thread.Sleep(1)
                    Application.DoEvents()

                End While
            Else
                ' Without reconnect-wait an empty queue returns 0 at once, and Timer1 polls again
                ' on its next tick.
                If slave_udp.Available = 0 Then
                    ReadFromSlave = 0
                    Exit Function
                End If
            End If

            ' Receive overwrites remoteEP with the sender's address and port; Any:0 only gives it
            ' an initial value.
            remoteEP = New Net.IPEndPoint(System.Net.IPAddress.Any, 0)
            rchdata = slave_udp.Receive(remoteEP)
            If ReadCount = 0 Then
                RichTextBox_Msg.AppendText( _
                        "Receive " & _
                        slave_udp.Client.LocalEndPoint.ToString & _
                        "<-" & _
                        remoteEP.Address.ToString & ":" & remoteEP.Port.ToString & _
                        vbCrLf)
                RichTextBox_Msg.ScrollToCaret()
            End If
            ' The datagram is kept as the buffer WriteToMaster forwards to the master.
            BytesFromMPC = rchdata

            ' With CheckBox1 checked the datagram is shown as hex in RichTextBox1 and as text in
            ' RichTextBox2, both prefixed with ReadCount.
            If CheckBox1.Checked = True Then
                Label_ClientReadLen.Text = rchdata.Length

                dispstr = "" : cnt = 0
                For Each rchbyte In BytesFromMPC
                    If (cnt Mod 50) = 0 Then
                        If cnt <> 0 Then dispstr = dispstr & ControlChars.CrLf
                        dispstr = dispstr & String.Format("{0:D6}: ", ReadCount)
                    End If
                    dispstr = dispstr & rchbyte.ToString("X2") & " "
                    cnt = cnt + 1
                Next

                RichTextBox1.AppendText(dispstr & ControlChars.CrLf)
                RichTextBox1.ScrollToCaret()

                'rchbyte to Ascii string
                dispstr = String.Format("{0:D6}: ", ReadCount)
                ' Decodes with Encoding.Default, drops NUL characters and trims whitespace, e.g.
                ' bytes 41 42 00 0D 0A show as "AB".
                sval = System.Text.Encoding.Default.GetString(BytesFromMPC, _
                                                0, BytesFromMPC.Length)
                sval = sval.Replace(ControlChars.NullChar, "")
                sval = sval.Trim()
                RichTextBox2.AppendText(dispstr & sval & ControlChars.CrLf)
                RichTextBox2.ScrollToCaret()
            End If
            ' Counts only datagrams that were received, so the hex-line numbering follows
            ' successful reads.
            ReadCount += 1
            ReadFromSlave = 1

        Catch ex As Exception
            MsgDisp(String.Format("{0:D6}: ", JobCount) & _
                    ex.Message & "(RaedFromSlave)")
            ReadFromSlave = 0
        End Try

    End Function

    ''' <summary>
    ''' Polls the slave once per tick and turns ReadFromSlave's code into a reconnect, a disconnect
    ''' or a completed job.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles Timer1.Tick

        Dim sttm As Date
        Dim ret As Integer

        Try
            ' The timer is stopped for the whole tick, so a long blocking read cannot be
            ' re-entered through DoEvents; the code after End Try re-arms it.
            Timer1.Enabled = False

            sttm = Now

            ' Exit Sub leaves before the re-arm code after End Try, so the timer stays off once
            ' RunAble is False.
            If RunAble = False Then
                Exit Sub
            End If

            ret = ReadFromSlave()
            ' Code 0 skips the job count and timing but still reaches the re-arm below, so polling
            ' continues.
            If ret = 0 Then
                Exit Try
            End If
            ' Code 3 reconnects without a prompt; counters and firstconnect are reset so the new
            ' session logs its endpoints again, and a failure shows a box and leaves RunAble as it
            ' was.
            If ret = 3 Then
                firstconnect = True
                ReadCount = 0
                WriteCount = 0
                MsgDisp("Slaveと再接続...")
                ret = ConnectToSlave(1)

                If ret = 1 Then
                    RunAble = True
                Else
                    MessageBox.Show("Slaveと接続できませんでした", Application.ProductName)
                End If

                Exit Try
            End If
            ' Code 2 means the user chose reconnect in ReadFromSlave's dialog; it takes the same
            ' reset and reconnect path as code 3.
            If ret = 2 Then
                firstconnect = True
                ReadCount = 0
                WriteCount = 0
                MsgDisp("Slaveと再接続...")
                ret = ConnectToSlave(0)

                If ret = 1 Then
                    RunAble = True
                Else
                    MessageBox.Show("Slaveと接続できませんでした", Application.ProductName)
                End If

                Exit Try
            End If
            ' Code 4 disconnects; Disconnect clears RunAble and restores the "Connect" caption, so
            ' the re-arm below leaves Timer1 off.
            If ret = 4 Then
                firstconnect = True
                ReadCount = 0
                WriteCount = 0

                Disconnect()

                Exit Try
            End If

            JobCount += 1

            firstconnect = False

            ' Ticks are 100 ns units, so dividing by 10000 gives milliseconds, e.g. 25000 ticks
            ' show "2msec".
            Label5.Text = ((Now.Ticks - sttm.Ticks) \ 10000) & "msec"
        Catch ex As Exception
        Finally
        End Try

        ' Re-arms only while the caption shows a connection, taking the interval from the combo
        ' when it holds a positive number and the on/off state from RunAble.
        If Button1.Text <> "Connect" Then
            If IsNumeric(ComboBox_Timer1Interval.Text) AndAlso CInt(ComboBox_Timer1Interval.Text) > 0 Then _
                Timer1.Interval = ComboBox_Timer1Interval.Text
            Timer1.Enabled = RunAble
        End If

    End Sub

    ''' <summary>
    ''' Keeps the last 50 lines: with 53 lines the first 3 are selected and deleted. The deletion
    ''' raises TextChanged again, which then finds 50 lines and stops, and the caret moves to the
    ''' end so ScrollToCaret shows the newest line.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged

        Dim maxline As Integer

        maxline = 50
        If RichTextBox1.Lines.Length > maxline Then
            RichTextBox1.Select(0, RichTextBox1.GetFirstCharIndexFromLine(RichTextBox1.Lines.Length - maxline))
            RichTextBox1.SelectedText = ""
            RichTextBox1.SelectionStart = RichTextBox1.TextLength
        End If

    End Sub
    ''' <summary>
    ''' Same 50-line cap for RichTextBox2.
    ''' </summary>
    Private Sub RichTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox2.TextChanged

        Dim maxline As Integer

        maxline = 50
        If RichTextBox2.Lines.Length > maxline Then
            RichTextBox2.Select(0, RichTextBox2.GetFirstCharIndexFromLine(RichTextBox2.Lines.Length - maxline))
            RichTextBox2.SelectedText = ""
            RichTextBox2.SelectionStart = RichTextBox2.TextLength
        End If

    End Sub

    ''' <summary>
    ''' Same 50-line cap for RichTextBox3.
    ''' </summary>
    Private Sub RichTextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox3.TextChanged

        Dim maxline As Integer

        maxline = 50
        If RichTextBox3.Lines.Length > maxline Then
            RichTextBox3.Select(0, RichTextBox3.GetFirstCharIndexFromLine(RichTextBox3.Lines.Length - maxline))
            RichTextBox3.SelectedText = ""
            RichTextBox3.SelectionStart = RichTextBox3.TextLength
        End If

    End Sub

    ''' <summary>
    ''' Same 50-line cap for RichTextBox4.
    ''' </summary>
    Private Sub RichTextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox4.TextChanged

        Dim maxline As Integer

        maxline = 50
        If RichTextBox4.Lines.Length > maxline Then
            RichTextBox4.Select(0, RichTextBox4.GetFirstCharIndexFromLine(RichTextBox4.Lines.Length - maxline))
            RichTextBox4.SelectedText = ""
            RichTextBox4.SelectionStart = RichTextBox4.TextLength
        End If

    End Sub

    ''' <summary>
    ''' Same 50-line cap for the message pane, which every MsgDisp call appends to.
    ''' </summary>
    Private Sub RichTextBox_Msg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox_Msg.TextChanged

        Dim maxline As Integer

        maxline = 50
        If RichTextBox_Msg.Lines.Length > maxline Then
            RichTextBox_Msg.Select(0, RichTextBox_Msg.GetFirstCharIndexFromLine(RichTextBox_Msg.Lines.Length - maxline))
            RichTextBox_Msg.SelectedText = ""
            RichTextBox_Msg.SelectionStart = RichTextBox_Msg.TextLength
        End If

    End Sub

    ''' <summary>
    ''' Appends a line to the message pane; exceptions are discarded so logging never breaks the
    ''' calling flow, including the catch blocks that call it.
    ''' </summary>
    Private Sub MsgDisp(ByVal msgstr As String)

        Try
            RichTextBox_Msg.AppendText(msgstr & ControlChars.Cr)
            RichTextBox_Msg.ScrollToCaret()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim nm As String
        Dim ipadr As System.Net.IPAddress
        Dim ips As IPAddress()

        ' Each address of the host overwrites the box, so it ends up holding whichever address the
        ' resolver listed last.
        nm = Dns.GetHostName
        ips = Dns.GetHostAddresses(nm)
        For Each ipadr In ips
            TextBox_ListenerIp.Text = ipadr.ToString
        Next

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Close raises FormClosing, which saves the settings and closes the UDP socket.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Telnet mode makes only the Telnet port editable; ConnectToMaster then listens on that port
    ''' instead of the listen port.
    ''' </summary>
    Private Sub CheckBox_Telnet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Telnet.CheckedChanged
        If CheckBox_Telnet.Checked = True Then
            TextBox_ListenPort.Enabled = False
            TextBox_SlavePort.Enabled = False
            TextBox_TelnetPort.Enabled = True
        Else
            TextBox_ListenPort.Enabled = True
            TextBox_SlavePort.Enabled = True
            TextBox_TelnetPort.Enabled = False
        End If
    End Sub

    Private Sub Form1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

    End Sub

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' Clears the four data panes; the message pane keeps its log.
        RichTextBox1.Clear()
        RichTextBox2.Clear()
        RichTextBox3.Clear()
        RichTextBox4.Clear()

    End Sub

    ''' <summary>
    ''' Sends the text entry, then moves it to the top of the history; Remove drops an earlier copy
    ''' so the list holds no duplicates, and the newest entry becomes WriteText0 at close. When not
    ''' connected the send fails inside WriteToSlave, which logs it.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim strtxt As String

        WriteToSlave(0)
        strtxt = ComboBox_WriteText.Text
        ComboBox_WriteText.Items.Remove(strtxt)
        ComboBox_WriteText.Items.Insert(0, strtxt)
        ComboBox_WriteText.Text = strtxt

    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged

        ' The repeat starts only when the connected marker is white; an interval that cannot be
        ' converted or applied throws, the message is logged and the box unchecks itself.
        If CheckBox2.Checked = True And ComboBox_WriteText.BackColor = Color.White Then
            Try
                Timer2.Interval = ComboBox_TestLoopInterval.Text
                Timer2.Enabled = True
            Catch ex As Exception
                MsgDisp(ex.Message & "(Repeat)")
                CheckBox2.Checked = False
            End Try
        Else
            ' Unchecking here stops the repeat, because Timer2_Tick re-arms itself only while this
            ' box is checked.
            CheckBox2.Checked = False
        End If

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        'For test
        ' Write text repeatedly

        Static cnt As Integer = 0

        Dim md As Integer

        md = 0
        ' The timer stays off during the send and is re-armed below from CheckBox2, so unchecking
        ' the box or Disconnect ends the loop after the current tick.
        Timer2.Enabled = False
        ' The radio buttons choose the mode for each send: ASCII uses the text box, otherwise the
        ' binary box is parsed.
        If RadioButton_ASCII.Checked = True Then
            md = 0
        Else
            md = 1
        End If
        Application.DoEvents()
        WriteToSlave(md)

        cnt = cnt + 1

        ' A non-numeric or non-positive interval keeps the previous one.
        If IsNumeric(ComboBox_TestLoopInterval.Text) AndAlso CInt(ComboBox_TestLoopInterval.Text) > 0 Then
            Timer2.Interval = ComboBox_TestLoopInterval.Text
        End If
        Timer2.Enabled = CheckBox2.Checked
        ' The Static send counter restarts from zero once the repeat is switched off.
        If CheckBox2.Checked = False Then
            cnt = 0
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        Dim strtxt As String

        ' Sends the binary entry, then moves it to the top of the history the same way Button5
        ' does for text.
        WriteToSlave(1)
        strtxt = ComboBox_WriteBinary.Text
        ComboBox_WriteBinary.Items.Remove(strtxt)
        'Set last input data
        ComboBox_WriteBinary.Items.Insert(0, strtxt)
        ComboBox_WriteBinary.Text = strtxt

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        ' Button7 only shows Panel1; Label14 toggles it.
        Panel1.Visible = True

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        ' Resetting both counters restarts the hex-line numbering at 000000 and makes the next
        ' send and receive log their endpoints again.
        ReadCount = 0
        WriteCount = 0
        RichTextBox_Msg.AppendText("Counter Reset" & vbCrLf)
        RichTextBox_Msg.ScrollToCaret()

    End Sub

    Private Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.Click

        ' Each click flips Panel1 between shown and hidden.
        If Panel1.Visible = True Then
            Panel1.Visible = False
        Else
            Panel1.Visible = True
        End If

    End Sub

End Class
