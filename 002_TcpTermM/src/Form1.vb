' A Windows Forms TCP terminal: Button1 makes an outbound connection with ConnectToSlave, after
' which Timer1 keeps calling ReadFromSlave and shows each received block as hex in RichTextBox1
' and as decoded text in RichTextBox2. Button5, Button6 or the Timer2 repeat send escaped text or
' hex byte lists through WriteToSlave. Each connect attempt is an asynchronous BeginConnect
' bounded by the one-second UserTimeoutTime; its Elapsed handler and ConnectionReturned run off
' the UI thread and report the result through clientSocket and the timer's Enabled flag. After a
' connect, clientSocket is handed to MpcSck and MpcStm, the white back color of ComboBox_WriteText
' acts as the link-up flag, and RunAble gates Timer1. A second path accepts one inbound connection
' with a TcpListener and exchanges data with it through BytesFromTP and BytesFromMPC, while
' settings and both send histories are loaded in Form1_Load and saved in FormClosing, which then
' closes the sockets.
Imports System
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Runtime.InteropServices

''' <summary>
''' Fields here are shared between the UI thread and the thread-pool threads that run
''' UserTimeoutTime_Elapsed and ConnectionReturned, and most methods pump messages with
''' Application.DoEvents, so button handlers can run nested inside a method that is still waiting.
''' </summary>
Public Class Form1
    ' -------------------------------------
    ' Connect to Slave
    Private firstconnect = True
    Private slaveconnect As Boolean = False
    ''' <summary>
    ''' Set by the Disconnect branch of Button1_Click and polled by the wait loops in ConnectToSlave
    ''' and ConnectToMaster; each of those functions resets it to False before it starts waiting.
    ''' </summary>
    Private ConnectCancel As Boolean
    ''' <summary>
    ''' Timer1_Tick does nothing while this is False, and ReadFromSlave leaves its wait with 0 as
    ''' soon as Disconnect clears it.
    ''' </summary>
    Private RunAble As Boolean = False
    ''' <summary>
    ''' Set first in FormClosing so that a connect loop still pumping messages returns 0 instead of
    ''' starting another attempt on a closing form.
    ''' </summary>
    Private FormClose As Boolean = False
    ' -------------------------------------
    '-------------------------------------
    ' Connect to Client
    Private ns As NetworkStream
    ''' <summary>
    ''' Created fresh on each ConnectToMaster call and stopped by SocketClose or by the master
    ''' read/write functions when the peer goes away.
    ''' </summary>
    Private listener As TcpListener
    ''' <summary>
    ''' Replaced by the TcpClient returned from AcceptTcpClient; ns is that client's stream.
    ''' </summary>
    Public client As New TcpClient
    '-------------------------------------
    '-------------------------------------
    ' Connect to MPC3000
    Dim MpcSck As New TcpClient
    ''' <summary>
    ''' Taken from MpcSck once ConnectToSlave succeeds; WriteToSlave writes to it and ReadFromSlave
    ''' reads from it.
    ''' </summary>
    Dim MpcStm As NetworkStream
    '-------------------------------------

    Dim BytesFromTP As Byte()
    ''' <summary>
    ''' Holds the last block read from the slave; WriteToMaster forwards it, and it stays Nothing
    ''' until the first slave read.
    ''' </summary>
    Dim BytesFromMPC As Byte()
    ''' <summary>
    ''' Counts Timer1 cycles in which ReadFromSlave returned 1, and it is printed as the six-digit
    ''' prefix "{0:D6}: ", so 12 gives "000012: ".
    ''' </summary>
    Dim JobCount As Integer = 0
    ''' <summary>
    ''' Six-digit prefix for slave read dumps; while it is 0, the next read first logs the endpoint
    ''' pair. Button8 and the reconnect paths in Timer1_Tick set it back to 0.
    ''' </summary>
    Dim ReadCount As Integer = 0
    ''' <summary>
    ''' The same role for slave writes: it is the dump prefix, and a value of 0 makes the next write
    ''' log its endpoint line.
    ''' </summary>
    Dim WriteCount As Integer = 0

    ''' <summary>
    ''' Carries the slave address and port into ConnectionReturned as the AsyncState of
    ''' BeginConnect.
    ''' </summary>
    Public Structure clientSocketParameters ' Define a structure to pass mutliple parameters to threaded sub
        Public addrs As String
        Public prt As Integer
    End Structure

    ''' <summary>
    ''' Filled by ConnectToSlave before each BeginConnect. Because it is a Structure, passing it as
    ''' the Object state boxes a copy, so a callback sees the values from the moment of its call.
    ''' </summary>
    Public clntSockParams As New clientSocketParameters ' Define global variable of structure type
    ' Timer that cancels the connection attempt if there is no response in time
    Public UserTimeoutTime As New System.Timers.Timer
    ''' <summary>
    ''' Nothing after UserTimeoutTime_Elapsed has closed a timed-out attempt; ConnectToSlave reads a
    ''' non-Nothing value after its wait as a successful connect.
    ''' </summary>
    Public clientSocket As TcpClient

    ''' <summary>
    ''' The Win32 edit message EM_SETWORDBREAKPROC, used in Form1_Load to install a word-break
    ''' callback on RichTextBox2.
    ''' </summary>
    Private Const EM_SETWORDBREAKPROC As Integer = 208
    ''' <summary>
    ''' The code value with which the control asks the callback whether a character is a delimiter.
    ''' </summary>
    Private Const WB_ISDELIMITER As Integer = 2
    ''' <summary>
    ''' The delegate must stay in a field because the native control keeps only a function pointer
    ''' to it; a delegate held only in a local could be collected by the garbage collector while the
    ''' control still calls it.
    ''' </summary>
    Private callback As EditWordBreakProc

    ''' <summary>
    ''' Same shape as the native EditWordBreakProc: a pointer to the text, the current index, the
    ''' text length and an action code.
    ''' </summary>
    Public Delegate Function EditWordBreakProc(ByVal lpch As IntPtr, ByVal ichCurrent As Integer, ByVal cch As Integer, ByVal code As Integer) As Integer

    ''' <summary>
    ''' This SendMessage overload marshals lParam as a function pointer to the delegate.
    ''' </summary>
    <DllImport("user32", EntryPoint:="SendMessage")> _
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msgId As Integer, ByVal wParam As IntPtr, ByVal lParam As EditWordBreakProc) As IntPtr
    End Function

    ''' <summary>
    ''' Runs on a thread-pool thread one interval after ConnectToSlave starts UserTimeoutTime. If
    ''' the timer is still enabled, the connect has not succeeded, so the attempt's socket is closed
    ''' and cleared; stopping the timer is what releases ConnectToSlave's wait loop.
    ''' </summary>
    Public Sub UserTimeoutTime_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        ' A disabled timer means ConnectionReturned has already stopped it after a successful
        ' connect, and that socket must be kept.
        If UserTimeoutTime.Enabled Then
            Try
                ' Any failure of Close is ignored, because the socket is about to be discarded
                ' anyway.
                clientSocket.Close()
            Catch ex As Exception

            End Try
            ' This Nothing is the sole timeout signal that ConnectToSlave checks after its wait.
            clientSocket = Nothing
            'now that we know weʼve timed out, we can stop the timer so it doesnʼt fire while weʼre trying to cancel the connection
            UserTimeoutTime.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Callback of BeginConnect. While the timer still runs, a connected socket stops it, which
    ''' marks success for ConnectToSlave; an unconnected one starts another BeginConnect on the same
    ''' socket, using the endpoint taken from AsyncState. Errors are written to the message pane
    ''' through MsgDisp, which moves the call to the UI thread.
    ''' </summary>
    Public Sub ConnectionReturned(ByVal ar As IAsyncResult)
        Try 'make sure weʼre still trying to connect
            ' A stopped timer means the attempt has already ended either way, so this callback has
            ' nothing left to do.
            If UserTimeoutTime.Enabled Then 'if we have a null socket, the attempt has timed out
                ' Elapsed may have set clientSocket to Nothing in the meantime. A new client stored
                ' here would pass for a connected one in ConnectToSlave, so none is made.
                If clientSocket Is Nothing Then
                    Exit Sub
                End If
                'if the connection went through, stop the timer
                If clientSocket.Connected Then
                    ' Stopping here ends ConnectToSlave's wait while clientSocket is still set,
                    ' which it reads as success.
                    UserTimeoutTime.Stop()
                Else
                    ' AsyncState is the boxed copy of clntSockParams passed to BeginConnect.
                    Dim cspState As clientSocketParameters = CType(ar.AsyncState, clientSocketParameters)

                    ' try connecting again
                    clientSocket.BeginConnect(cspState.addrs, cspState.prt, New AsyncCallback(AddressOf ConnectionReturned), clntSockParams)
                End If
            End If

        Catch ex As Exception
            'log exceptions
            MsgDisp(ex.Message)
        End Try
    End Sub 'ConnectionReturned

    ''' <summary>
    ''' Prepares the panes, restores the saved connection settings and both send histories,
    ''' registers the Elapsed handler of UserTimeoutTime, and installs the word-break callback on
    ''' RichTextBox2.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim numbering As String = ""
        Dim str As String
        ' Builds a column ruler with three characters per number, matching the "X2 " width of one
        ' byte in the hex dumps: i = 7 adds "07 ", and the whole string runs from "00 " to "99 ",
        ' 300 characters in total.
        For i As Integer = 0 To 99
            numbering = numbering & i.ToString("00 ")
        Next
        Label1.Text = numbering
        Label3.Text = numbering
        Label15.Text = numbering
        Label_ClientReadLen.Text = ""
        Label_SlaveReadLen.Text = ""

        ' UIFonts keeps the panes from switching font automatically for the text added to them.
        Me.RichTextBox1.LanguageOption = System.Windows.Forms.RichTextBoxLanguageOptions.UIFonts
        Me.RichTextBox2.LanguageOption = System.Windows.Forms.RichTextBoxLanguageOptions.UIFonts
        Me.RichTextBox3.LanguageOption = System.Windows.Forms.RichTextBoxLanguageOptions.UIFonts
        Me.RichTextBox4.LanguageOption = System.Windows.Forms.RichTextBoxLanguageOptions.UIFonts
        Me.RichTextBox_Msg.LanguageOption = System.Windows.Forms.RichTextBoxLanguageOptions.UIFonts
        Me.RichTextBox1.ScrollBars = RichTextBoxScrollBars.ForcedVertical
        Me.RichTextBox2.ScrollBars = RichTextBoxScrollBars.ForcedVertical
        Me.RichTextBox3.ScrollBars = RichTextBoxScrollBars.ForcedVertical
        Me.RichTextBox4.ScrollBars = RichTextBoxScrollBars.ForcedVertical
        Me.RichTextBox_Msg.ScrollBars = RichTextBoxScrollBars.ForcedVertical
        Me.RichTextBox1.BackColor = Color.LightGray
        Me.RichTextBox2.BackColor = Color.LightGray
        Me.RichTextBox3.BackColor = Color.LightGray
        Me.RichTextBox4.BackColor = Color.LightGray
        Me.ComboBox_WriteText.BackColor = Color.LightGray
        Me.ComboBox_WriteBinary.BackColor = Color.LightGray

        Me.TextBox_ListenerIp.Text = My.Settings.ListenerIP
        Me.TextBox_ListenPort.Text = My.Settings.ListenPort
        Me.TextBox_TelnetPort.Text = My.Settings.TelnetPort
        Me.TextBox_SlaveIp.Text = My.Settings.SlaveIp
        Me.TextBox_SlavePort.Text = My.Settings.SlavePort
        Me.TextBox_ConnectClientTimeout.Text = My.Settings.ClientConnectTimout
        Me.TextBox_ConnectSlaveTimeout.Text = My.Settings.SlaveConnectTimout
        Me.TextBox_ReadTmoutMsec.Text = My.Settings.ReadTimeOut
        Me.CheckBox_Telnet.Checked = My.Settings.MpcTelnet
        Me.CheckBox_MpcClient.Checked = My.Settings.MpcClient
        Me.CheckBox_MasterReconnectWait.Checked = My.Settings.MasterReconnectWait
        Me.TextBox_ReconnectSec.Text = My.Settings.ReconnectTime
        Me.TextBox_FixOwnPort.Text = My.Settings.FixedOwnPort
        ' True selects ASCII repeat mode; FormClosing saves RadioButton_ASCII.Checked back to this
        ' setting.
        If My.Settings.Rpeatmode = True Then
            Me.RadioButton_ASCII.Checked = True
        Else
            Me.RadioButton_Binary.Checked = True
        End If

        ' Ten history slots per combo box; blank slots are skipped, so the list closes up around
        ' them.
        str = My.Settings.WriteText0.Trim()
        If str <> "" Then
            Me.ComboBox_WriteText.Items.Add(str)
        End If
        str = My.Settings.WriteText1.Trim()
        If str <> "" Then
            Me.ComboBox_WriteText.Items.Add(str)
        End If
        str = My.Settings.WriteText2.Trim()
        If str <> "" Then
            Me.ComboBox_WriteText.Items.Add(str)
        End If
        str = My.Settings.WriteText3.Trim()
        If str <> "" Then
            Me.ComboBox_WriteText.Items.Add(str)
        End If
        str = My.Settings.WriteText4.Trim()
        If str <> "" Then
            Me.ComboBox_WriteText.Items.Add(str)
        End If
        str = My.Settings.WriteText5.Trim()
        If str <> "" Then
            Me.ComboBox_WriteText.Items.Add(str)
        End If
        str = My.Settings.WriteText6.Trim()
        If str <> "" Then
            Me.ComboBox_WriteText.Items.Add(str)
        End If
        str = My.Settings.WriteText7.Trim()
        If str <> "" Then
            Me.ComboBox_WriteText.Items.Add(str)
        End If
        str = My.Settings.WriteText8.Trim()
        If str <> "" Then
            Me.ComboBox_WriteText.Items.Add(str)
        End If
        str = My.Settings.WriteText9.Trim()
        If str <> "" Then
            Me.ComboBox_WriteText.Items.Add(str)
        End If
        ' Slot 0 becomes the current entry because Button5 moves each sent text to index 0, and
        ' FormClosing saves index 0 into WriteText0.
        str = My.Settings.WriteText0.Trim()
        If str <> "" Then
            Me.ComboBox_WriteText.Text = str
        End If
        '
        str = My.Settings.WriteBin0.Trim()
        ' The binary history is restored the same way from WriteBin0 to WriteBin9, and WriteBin0
        ' is reselected after the loop.
        If str <> "" Then
            Me.ComboBox_WriteBinary.Items.Add(str)
        End If
        str = My.Settings.WriteBin1.Trim()
        If str <> "" Then
            Me.ComboBox_WriteBinary.Items.Add(str)
        End If
        str = My.Settings.WriteBin2.Trim()
        If str <> "" Then
            Me.ComboBox_WriteBinary.Items.Add(str)
        End If
        str = My.Settings.WriteBin3.Trim()
        If str <> "" Then
            Me.ComboBox_WriteBinary.Items.Add(str)
        End If
        str = My.Settings.WriteBin4.Trim()
        If str <> "" Then
            Me.ComboBox_WriteBinary.Items.Add(str)
        End If
        str = My.Settings.WriteBin5.Trim()
        If str <> "" Then
            Me.ComboBox_WriteBinary.Items.Add(str)
        End If
        str = My.Settings.WriteBin6.Trim()
        If str <> "" Then
            Me.ComboBox_WriteBinary.Items.Add(str)
        End If
        str = My.Settings.WriteBin7.Trim()
        If str <> "" Then
            Me.ComboBox_WriteBinary.Items.Add(str)
        End If
        str = My.Settings.WriteBin8.Trim()
        If str <> "" Then
            Me.ComboBox_WriteBinary.Items.Add(str)
        End If
        str = My.Settings.WriteBin9.Trim()
        If str <> "" Then
            Me.ComboBox_WriteBinary.Items.Add(str)
        End If
        str = My.Settings.WriteBin0.Trim()
        If str <> "" Then
            Me.ComboBox_WriteBinary.Text = str
        End If
        ' Defaults of 1 ms for the Timer1 poll and 500 ms for the repeat send; Timer1_Tick and
        ' Timer2_Tick read these boxes again on every tick.
        Me.ComboBox_Timer1Interval.Text = 1
        Me.ComboBox_TestLoopInterval.Text = 500
        Me.Width = 1050

        ' UserTimeoutTime is created here without a SynchronizingObject, so Elapsed is raised on a
        ' thread-pool thread, not on the UI thread.
        AddHandler UserTimeoutTime.Elapsed, AddressOf UserTimeoutTime_Elapsed
        ' Word break procedure for RichTextBox2
        callback = Function(lpch As IntPtr, ichCurrent As Integer, cch As Integer, code As Integer) As Integer
                       ' A result of 0 for WB_ISDELIMITER means no character counts as a
                       ' delimiter, and every other request is answered with the current index, so
                       ' wrapped lines in RichTextBox2 may break at any character instead of at
                       ' spaces.
                       Return If(code = WB_ISDELIMITER, 0, ichCurrent)
                   End Function
        ' Reading Handle creates the control's window if needed, so the callback can be installed
        ' during Load.
        SendMessage(RichTextBox2.Handle, EM_SETWORDBREAKPROC, _
                 IntPtr.Zero, callback)
    End Sub

    ''' <summary>
    ''' Sets FormClose before anything else so that pending connect loops give up, saves the
    ''' settings and up to ten entries of each history, then closes the sockets.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FormClose = True

        My.Settings.ListenerIP = Me.TextBox_ListenerIp.Text
        My.Settings.ListenPort = Me.TextBox_ListenPort.Text
        My.Settings.TelnetPort = Me.TextBox_TelnetPort.Text
        My.Settings.SlaveIp = Me.TextBox_SlaveIp.Text
        My.Settings.SlavePort = Me.TextBox_SlavePort.Text
        My.Settings.ClientConnectTimout = Me.TextBox_ConnectClientTimeout.Text
        My.Settings.SlaveConnectTimout = Me.TextBox_ConnectSlaveTimeout.Text
        My.Settings.ReadTimeOut = Me.TextBox_ReadTmoutMsec.Text
        My.Settings.MpcTelnet = Me.CheckBox_Telnet.Checked
        My.Settings.MpcClient = Me.CheckBox_MpcClient.Checked
        My.Settings.MasterReconnectWait = Me.CheckBox_MasterReconnectWait.Checked
        My.Settings.ReconnectTime = Me.TextBox_ReconnectSec.Text
        My.Settings.FixedOwnPort = Me.TextBox_FixOwnPort.Text
        My.Settings.Rpeatmode = Me.RadioButton_ASCII.Checked

        Dim str As String = ""
        Dim i As Integer = 0
        ' The GoTo ladder saves item i into slot i until the items run out. With 3 items,
        ' WriteText0 to WriteText2 are written and WriteText3 to WriteText9 keep the values they
        ' already had; items past the tenth are not saved.
        If Me.ComboBox_WriteText.Items.Count = 0 Then GoTo SKIP0
        str = Me.ComboBox_WriteText.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteText0 = str
        If Me.ComboBox_WriteText.Items.Count = i Then GoTo SKIP0
        str = Me.ComboBox_WriteText.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteText1 = str
        If Me.ComboBox_WriteText.Items.Count = i Then GoTo SKIP0
        str = Me.ComboBox_WriteText.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteText2 = str
        If Me.ComboBox_WriteText.Items.Count = i Then GoTo SKIP0
        str = Me.ComboBox_WriteText.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteText3 = str
        If Me.ComboBox_WriteText.Items.Count = i Then GoTo SKIP0
        str = Me.ComboBox_WriteText.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteText4 = str
        If Me.ComboBox_WriteText.Items.Count = i Then GoTo SKIP0
        str = Me.ComboBox_WriteText.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteText5 = str
        If Me.ComboBox_WriteText.Items.Count = i Then GoTo SKIP0
        str = Me.ComboBox_WriteText.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteText6 = str
        If Me.ComboBox_WriteText.Items.Count = i Then GoTo SKIP0
        str = Me.ComboBox_WriteText.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteText7 = str
        If Me.ComboBox_WriteText.Items.Count = i Then GoTo SKIP0
        str = Me.ComboBox_WriteText.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteText8 = str
        If Me.ComboBox_WriteText.Items.Count = i Then GoTo SKIP0
        str = Me.ComboBox_WriteText.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteText9 = str
SKIP0:
        ' The counter starts again at 0 for the binary history, which is saved the same way into
        ' WriteBin0 to WriteBin9.
        i = 0
        If Me.ComboBox_WriteBinary.Items.Count = 0 Then GoTo SKIP1
        str = Me.ComboBox_WriteBinary.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteBin0 = str
        If Me.ComboBox_WriteBinary.Items.Count = i Then GoTo SKIP1
        str = Me.ComboBox_WriteBinary.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteBin1 = str
        If Me.ComboBox_WriteBinary.Items.Count = i Then GoTo SKIP1
        str = Me.ComboBox_WriteBinary.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteBin2 = str
        If Me.ComboBox_WriteBinary.Items.Count = i Then GoTo SKIP1
        str = Me.ComboBox_WriteBinary.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteBin3 = str
        If Me.ComboBox_WriteBinary.Items.Count = i Then GoTo SKIP1
        str = Me.ComboBox_WriteBinary.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteBin4 = str
        If Me.ComboBox_WriteBinary.Items.Count = i Then GoTo SKIP1
        str = Me.ComboBox_WriteBinary.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteBin5 = str
        If Me.ComboBox_WriteBinary.Items.Count = i Then GoTo SKIP1
        str = Me.ComboBox_WriteBinary.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteBin6 = str
        If Me.ComboBox_WriteBinary.Items.Count = i Then GoTo SKIP1
        str = Me.ComboBox_WriteBinary.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteBin7 = str
        If Me.ComboBox_WriteBinary.Items.Count = i Then GoTo SKIP1
        str = Me.ComboBox_WriteBinary.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteBin8 = str
        If Me.ComboBox_WriteBinary.Items.Count = i Then GoTo SKIP1
        str = Me.ComboBox_WriteBinary.Items.Item(i).ToString.Trim()
        i = i + 1
        My.Settings.WriteBin9 = str
SKIP1:
        ' Sockets are closed only after the settings are stored, so a failure here cannot lose the
        ' settings.
        Call SocketClose()

    End Sub

    ''' <summary>
    ''' Stops UserTimeoutTime, then closes every socket, stream and listener that is set. It all
    ''' runs inside one Try, so the first exception skips the remaining closes and is shown in the
    ''' message pane.
    ''' </summary>
    Private Sub SocketClose()
        Try
            ' With CheckBox_PortClose checked, nothing is closed, not even the timer.
            If Me.CheckBox_PortClose.Checked = True Then
                Exit Sub
            End If
            ' Stopping the timer first means a later Elapsed finds it disabled and leaves
            ' clientSocket alone.
            If UserTimeoutTime.Enabled Then UserTimeoutTime.Stop()

            If clientSocket Is Nothing = False Then
                clientSocket.Close()
            End If
            If client Is Nothing = False Then
                client.Close()
            End If
            If ns Is Nothing = False Then
                ns.Close()
            End If
            If listener Is Nothing = False Then
                listener.Stop()
            End If
            ' After a successful connect, MpcSck and clientSocket are the same TcpClient, so this
            ' is the second Close on that object.
            If MpcSck Is Nothing = False Then
                MpcSck.Close()
            End If
            If MpcStm Is Nothing = False Then
                MpcStm.Close()
            End If
        Catch ex As Exception
            MsgDisp(ex.Message + " (SocketClose)")
        End Try

    End Sub
    ' -------------------------------------------------------------
    ' Connect by Button1
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The button text holds the connection state: "Connect" starts ConnectToSlave and the
        ' Timer1 poll, while any other text cancels and disconnects.
        Try
            ' In telnet mode the column ruler Label3 is hidden.
            If Me.CheckBox_Telnet.Checked = True Then '"telnet mode"
                Me.Label3.Visible = False
            Else
                Me.Label3.Visible = True
            End If
            If Me.Button1.Text = "Connect" Then
                Me.Button1.Text = "Disconnect"
                MsgDisp("Connecting")

                ' ConnectToSlave(0) uses the slave connect timeout as its deadline. Its timeout
                ' and exception paths already call Disconnect, which puts the "Connect" text back.
                If ConnectToSlave(0) <> 1 Then
                    SocketClose()
                    Exit Sub
                End If
                ' Zeroed counters make the first read and the first write log their endpoint
                ' lines.
                ReadCount = 0
                WriteCount = 0
                Application.DoEvents()
                ' The poll starts at 1 ms; each tick then takes its interval from
                ' ComboBox_Timer1Interval.
                Timer1.Interval = 1
                Timer1.Enabled = True
                RunAble = True

            Else
                ' Because ConnectToSlave pumps messages while it waits, this click can run while
                ' an earlier click is still inside that call; ConnectCancel makes the outer call
                ' leave its loop.
                ConnectCancel = True
                Disconnect()
                Application.DoEvents()
            End If

        Catch ex As Exception
            MsgDisp(ex.Message + "(Connect)")
        Finally
            ' Runs on every path, so the next successful read or write through the master stream
            ' logs its endpoint line again.
            Me.Button1.Enabled = True
            firstconnect = True
        End Try
    End Sub
    ''' <summary>
    ''' Marks the link as down: RunAble stops the Timer1 poll and ends a waiting ReadFromSlave,
    ''' unchecking CheckBox2 ends the Timer2 repeat, and the gray back colors make WriteToSlave and
    ''' CheckBox2 refuse to send. Only then are the sockets closed.
    ''' </summary>
    Private Sub Disconnect()
        RunAble = False
        Me.CheckBox2.Checked = False
        Application.DoEvents()
        RichTextBox1.BackColor = Color.LightGray
        RichTextBox2.BackColor = Color.LightGray
        RichTextBox3.BackColor = Color.LightGray
        RichTextBox4.BackColor = Color.LightGray
        Me.ComboBox_WriteText.BackColor = Color.LightGray
        Me.ComboBox_WriteBinary.BackColor = Color.LightGray
        MsgDisp("切断しました")
        Me.Button1.Text = "Connect"
        Application.DoEvents()
        SocketClose()

    End Sub
    ' -------------------------------------------------------------------
    Private Function ConnectToMaster(ByVal tmout As Double) As Integer
        ' Starts a listener and waits, pumping messages, for one inbound connection until the
        ' deadline, a cancel or the form closing; then it accepts that connection and sets
        ' one-second timeouts on it. Returns 1 when connected and 0 otherwise, also when an
        ' exception occurs.
        Try
            Dim listen_ip As String = Me.TextBox_ListenerIp.Text
            Dim ipadd As IPAddress = IPAddress.Parse(listen_ip)
            ' The text is converted to Integer implicitly, so a non-number throws and ends in the
            ' Catch with 0.
            Dim listen_port As Integer = Me.TextBox_ListenPort.Text
            If Me.CheckBox_Telnet.Checked = True Then
                listen_port = CInt(Me.TextBox_TelnetPort.Text)
            End If
            listener = New TcpListener(ipadd, listen_port)
            listener.Start()
            MsgDisp("Listener Start " + CType(listener.LocalEndpoint, IPEndPoint).Address.ToString() + ":" & CType(listener.LocalEndpoint, IPEndPoint).Port)
            Application.DoEvents()
            Dim tmoutmsec As Double
            ' A non-zero argument uses the reconnect time and zero uses the client connect
            ' timeout, both entered in seconds: "30" gives 30000 ms.
            If tmout <> 0 Then
                tmoutmsec = CDbl(Me.TextBox_ReconnectSec.Text) * 1000
            Else
                tmoutmsec = CDbl(Me.TextBox_ConnectClientTimeout.Text) * 1000
            End If
            ConnectCancel = False
            Dim prvsec As Integer = 0
            Dim timeend As DateTime = Now().AddMilliseconds(tmoutmsec)
            Dim ts As TimeSpan
            ' Pending is polled instead of blocking in AcceptTcpClient so that the form and the
            ' cancel button stay responsive.
            Do Until Me.listener.Pending() = True
                Application.DoEvents()
                If Now > timeend Then
                    MsgDisp("Masterと接続できませんでした Timeout")
                    ' Only the timeout path calls Disconnect; a cancel or a closing form returns 0
                    ' without it.
                    Call Disconnect()
                    Return 0
                End If
                If ConnectCancel = True Then
                    MsgDisp("Masterとの接続をキャンセル")
                    Return 0
                End If
                If FormClose = True Then
                    Return 0
                End If
                ' ts.Seconds is the seconds part of the remaining time (0 to 59), not the total,
                ' so with 1 min 4.5 s left the message reads "1m4s to Timeout". Only even values
                ' are printed, and prvsec stops the same value from being printed twice.
                ts = timeend - Now
                If (ts.Seconds Mod 2) = 0 Then
                    If ts.Seconds <> prvsec Then
                        MsgDisp(ts.Minutes & "m" & ts.Seconds & "s to Timeout")
                        prvsec = ts.Seconds
                    End If
                End If
            Loop
            client = listener.AcceptTcpClient()
            MsgDisp(String.Format("{0:D6}: ", JobCount) + "Masterと接続 " + CType(client.Client.RemoteEndPoint, IPEndPoint).Address.ToString() + ":" & CType(client.Client.RemoteEndPoint, IPEndPoint).Port)
            Application.DoEvents()
            ns = client.GetStream()
            ' One-second send and receive timeouts on the accepted connection.
            client.ReceiveTimeout = 1000
            client.SendTimeout = 1000
            ns.ReadTimeout = 1000
            ns.WriteTimeout = 1000
            ' White panes show that the master link is up.
            RichTextBox1.BackColor = Color.White
            RichTextBox2.BackColor = Color.White
            Return 1
        Catch ex As Exception
            MsgDisp(ex.Message + "(ConnectToMaster)")
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns 1 once a TcpClient is connected to the slave and 0 on cancel, timeout, a closing
    ''' form or an exception. tmout = 0 is a first connect bounded by the slave connect timeout, and
    ''' any other value is a reconnect bounded by the reconnect time.
    ''' </summary>
    Private Function ConnectToSlave(ByVal tmout As Integer) As Integer
        Try
            If tmout <> 0 Then
                ' Both branches give each connect attempt one second, and the overall limit is the
                ' deadline timeend below.
                UserTimeoutTime.Interval = 1000
            Else
                UserTimeoutTime.Interval = 1000
            End If
            Dim addrslave As String = Me.TextBox_SlaveIp.Text
            Dim portslave As String = Me.TextBox_SlavePort.Text
            ' A "host:port" entry overrides the port box: "hostA:5000" gives address "hostA" and
            ' port "5000".
            Dim pos As Integer = addrslave.IndexOf(":")
            If pos >= 0 Then
                portslave = addrslave.Substring(pos + 1).Trim
                addrslave = addrslave.Substring(0, pos).Trim
            End If
            ' Telnet mode overrides the port from either source.
            If Me.CheckBox_Telnet.Checked = True Then
                portslave = Me.TextBox_TelnetPort.Text
            End If
            ' Filled before any BeginConnect so that the retries in ConnectionReturned aim at the
            ' same endpoint.
            clntSockParams.addrs = addrslave
            clntSockParams.prt = CInt(portslave)
            ConnectCancel = False
            Dim prvsec As Integer = 0
            ' The deadline starts as the reconnect time in seconds; a first connect replaces it
            ' with the slave connect timeout.
            Dim timeend As DateTime = Now().AddMilliseconds(CDbl(Me.TextBox_ReconnectSec.Text) * 1000)
            If tmout = 0 Then
                timeend = Now().AddMilliseconds(CDbl(Me.TextBox_ConnectSlaveTimeout.Text) * 1000)
                ' From here on tmout is 0 only after a cancel, so the exit test at the end of the
                ' loop can use it as a cancel flag.
                tmout = 1
            End If
            MsgDisp(" wait..")

            ' Each pass makes a new TcpClient, binds it to the fixed local port if that option is
            ' checked, starts the one-second timer and begins an asynchronous connect, then waits
            ' until Elapsed or ConnectionReturned stops the timer.
            Do
                Dim ts As TimeSpan

                If FormClose = True Then
                    GoTo CONNECT_NG
                End If
                ' A new socket is needed on every pass because a timed-out attempt has had its
                ' socket closed and cleared by Elapsed.
                clientSocket = New TcpClient
                If CheckBox_PortFix.Checked = True Then
                    Dim ipe As New IPEndPoint(IPAddress.Any, CInt(TextBox_FixOwnPort.Text))
                    clientSocket.Client.Bind(ipe)
                End If
                'first, start the timer
                UserTimeoutTime.Start()
                'now start the asynchronous connect
                clientSocket.BeginConnect(addrslave, CInt(portslave), New AsyncCallback(AddressOf ConnectionReturned), clntSockParams)
                'wonʼt exit while loop until UserTimeoutTime has fired the event to disable the counter
                While UserTimeoutTime.Enabled = True
                    ' The wait sleeps 500 ms per step and then pumps messages, so a cancel click
                    ' is seen within about half a second.
                    Thread.Sleep(500)
                    If ConnectCancel = True Then
                        ' On a cancel the wait ends with the timer still running, and tmout = 0
                        ' forces the exit below.
                        tmout = 0
                        Exit While
                    End If
                    Application.DoEvents()
                End While
                Application.DoEvents()
                'Eventually, the While loop above will exit and weʼll get around to
                'checking to see if weʼre connected.
                Thread.Sleep(500)
                ' Leaves the loop on a cancel or after the deadline. If the last attempt connected
                ' just before the deadline, clientSocket is still set and the connect counts as a
                ' success.
                If (tmout = 0) Or (Now > timeend) Then Exit Do
                ' clientSocket survives the wait only when ConnectionReturned stopped the timer on
                ' a connected socket, so a non-Nothing value means connected.
                If clientSocket Is Nothing = False Then Exit Do
                If FormClose = True Then
                    GoTo CONNECT_NG
                End If
                ' Rewrites the last line of the message pane in place so that the countdown does
                ' not add a line per second: everything after the first character of the line
                ' above the caret is removed, then the new count is appended. With 9.4 s left the
                ' appended text is " 0m09s to Timeout".
                ts = timeend - Now
                ' Changes once per change in the seconds part of the remaining time, so the pane
                ' is rewritten roughly once a second.
                If (ts.Seconds <> prvsec) Then
                    RichTextBox_Msg.SelectionStart = RichTextBox_Msg.TextLength
                    Dim prevline As Integer = RichTextBox_Msg.GetLineFromCharIndex(RichTextBox_Msg.SelectionStart) - 1
                    Dim linestart As Integer = RichTextBox_Msg.GetFirstCharIndexFromLine(prevline)
                    RichTextBox_Msg.Text = RichTextBox_Msg.Text.Remove(linestart + 1, RichTextBox_Msg.Text.Length - linestart - 1)
                    RichTextBox_Msg.AppendText(" " & ts.Minutes & "m" + ts.Seconds.ToString("00") + "s to Timeout" + vbCr)
                    prvsec = ts.Seconds
                End If
            Loop
            ' A cancel is reported before the socket is checked, so a cancelled attempt never
            ' reports as a timeout.
            If ConnectCancel = True Then
                MsgDisp("Slaveと接続をキャンセル")
                Return 0
            End If
            ' Nothing here means the last attempt timed out and was cleared by Elapsed.
            If clientSocket Is Nothing = True Then
                MsgDisp("Slaveと接続できませんでした Timeout")
                Call Disconnect()
                Return 0
            End If
            ' From here on, the read and write functions use MpcSck and MpcStm, and clientSocket
            ' still refers to the same object.
            MpcSck = Me.clientSocket
            MpcStm = MpcSck.GetStream()

            MsgDisp("Slaveと接続 " + MpcSck.Client.LocalEndPoint.ToString() + "<->" + CType(MpcSck.Client.RemoteEndPoint, IPEndPoint).Address.ToString() + ":" & CType(MpcSck.Client.RemoteEndPoint, IPEndPoint).Port)
            ' Two-second send and receive timeouts for the slave connection.
            MpcSck.ReceiveTimeout = 2000
            MpcSck.SendTimeout = 2000
            MpcStm.ReadTimeout = 2000
            MpcStm.WriteTimeout = 2000
            ' White is the link-up state that WriteToSlave and CheckBox2 test on
            ' ComboBox_WriteText; Disconnect and the failure paths of ReadFromSlave set it back to
            ' gray.
            RichTextBox1.BackColor = Color.White
            RichTextBox2.BackColor = Color.White
            RichTextBox3.BackColor = Color.White
            RichTextBox4.BackColor = Color.White
            Me.ComboBox_WriteText.BackColor = Color.White
            Me.ComboBox_WriteBinary.BackColor = Color.White
            Return 1

' Reached only by the GoTo jumps taken when the form is closing.
CONNECT_NG:
            Return 0
        Catch ex As Exception
            MsgDisp(ex.Message + "(ConnectToSlave)")
            Call Disconnect()
            Return 0
        End Try
    End Function
    '-------------------------------------------------
    Private Function ReadFromMaster() As Object
        Dim len As Integer = 0
        ' Result codes shared with WriteToMaster and ReadFromSlave: 0 means nothing read or an
        ' error, 1 means a block was read into BytesFromTP, 2 means the peer went away and the
        ' user chose to reconnect, 3 means it went away with the reconnect-wait option checked,
        ' and 4 means the user declined to reconnect.
        Try
            ' In client mode without telnet, the function waits for data, reading the timeout box
            ' as seconds ("3" gives 3000 ms), with 10000 ms when the box is not numeric.
            If Me.CheckBox_Telnet.Checked = False And Me.CheckBox_MpcClient.Checked = True Then
                Dim tmout As Integer = 10000
                If IsNumeric(Me.TextBox_ReadTmoutMsec.Text) = True Then
                    tmout = CDbl(Me.TextBox_ReadTmoutMsec.Text) * 1000
                End If
                Dim timeend As DateTime = Now().AddMilliseconds(tmout)
                ' Polls Available every millisecond; running out of time closes the master
                ' connection and returns 2, 3 or 4 as described above.
                Do While client.Client.Available = 0
                    If Now > timeend Then
                        ns.Close()
                        client.Close()
                        listener.Stop()
                        RichTextBox1.BackColor = Color.LightGray
                        RichTextBox2.BackColor = Color.LightGray
                        MsgDisp(String.Format("{0:D6}: ", JobCount) + "Master切断 (ReadFromMaster Timeout)")
                        If Me.CheckBox_MasterReconnectWait.Checked = True Then
                            Return 3
                        End If
                        If MessageBox.Show("Masterから切断された (ReadFromMaster Timeout)" + vbCr + "再接続?", Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            Application.DoEvents()
                            Return 2
                        Else
                            Return 4
                        End If
                    End If
                    Thread.Sleep(1)
                Loop
            End If
            ' With nothing buffered, Poll with 1000 microseconds reports readable only when the
            ' peer has closed, so readable with zero bytes available is taken as a disconnect.
            If client.Client.Available = 0 Then
                If client.Client.Poll(1000, SelectMode.SelectRead) And client.Client.Available = 0 Then
                    ns.Close()
                    client.Close()
                    listener.Stop()
                    RichTextBox1.BackColor = Color.LightGray
                    RichTextBox2.BackColor = Color.LightGray
                    MsgDisp(String.Format("{0:D6}: ", JobCount) + "Master切断 (ReadFromMaster)")
                    If Me.CheckBox_MasterReconnectWait.Checked = True Then
                        Return 3
                    End If
                    If MessageBox.Show("Masterから切断された (ReadFromMaster)" + vbCr + "再接続?", Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        Application.DoEvents()
                        Return 2
                    Else
                        Return 4
                    End If

                End If
                ' Still open but with nothing to read: the previous block is cleared and the
                ' caller gets 0.
                BytesFromTP = Nothing
                Return 0
            End If
            ' The buffer is sized to the bytes available right now: 12 available gives
            ' readBytes(11), that is 12 elements.
            Dim readBytes(client.Available - 1) As Byte
            ' The endpoint line is printed on reads until Timer1 clears firstconnect after its
            ' first successful cycle.
            If firstconnect = True Then
                RichTextBox_Msg.AppendText("Receive " + client.Client.LocalEndPoint.ToString() + "<-" + client.Client.RemoteEndPoint.ToString() + vbCrLf)
                Me.RichTextBox_Msg.ScrollToCaret()
            End If
            len = ns.Read(readBytes, 0, readBytes.Length)
            Me.BytesFromTP = readBytes
            If Me.CheckBox1.Checked = True Then
                Label_ClientReadLen.Text = readBytes.Length
                Dim cnt As Integer = 0
                Dim dispstr As String = ""
                ' The dump puts 50 bytes on each line, each line starting with the JobCount
                ' prefix, so 120 bytes give lines of 50, 50 and 20 bytes.
                For Each b In BytesFromTP
                    If cnt Mod 50 = 0 Then
                        If cnt <> 0 Then
                            dispstr = dispstr + vbCrLf
                        End If
                        dispstr = dispstr + String.Format("{0:D6}: ", JobCount)
                    End If
                    dispstr = dispstr + b.ToString("X2") + " "
                    cnt = cnt + 1
                Next
                RichTextBox1.AppendText(dispstr + vbCrLf)
                RichTextBox1.ScrollToCaret()
            End If
            Return 1
        Catch ex As ObjectDisposedException
            MsgDisp(String.Format("{0:D6}: ", JobCount) + ex.Message + " (ReadFromMaster)")
            Return 0
        Catch ex As Exception
            MsgDisp(String.Format("{0:D6}: ", JobCount) + ex.Message + " (ReadFromMaster)")
            Return 0
        End Try
    End Function
    Private Function WriteToMaster() As Integer

        Try
            ' The same peer-closed test as in ReadFromMaster, with the same 2, 3 and 4 results.
            If client.Client.Available = 0 Then
                If client.Client.Poll(1000, SelectMode.SelectRead) And client.Client.Available = 0 Then
                    ns.Close()
                    client.Close()
                    listener.Stop()
                    RichTextBox1.BackColor = Color.LightGray
                    RichTextBox2.BackColor = Color.LightGray
                    MsgDisp(String.Format("{0:D6}: ", JobCount) + "Master切断 (WriteToMaster)")
                    If Me.CheckBox_MasterReconnectWait.Checked = True Then
                        Return 3
                    End If
                    If MessageBox.Show("Masterから切断された (WriteToMaster)" + vbCr + "再接続?", Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        Application.DoEvents()
                        Return 2
                    Else
                        Return 4
                    End If
                End If
            End If
            If firstconnect = True Then
                RichTextBox_Msg.AppendText("Send    " + client.Client.LocalEndPoint.ToString() + "->" + client.Client.RemoteEndPoint.ToString() + vbCrLf)
                Me.RichTextBox_Msg.ScrollToCaret()
            End If
            ' The dump uses the same 50-bytes-per-line layout as the reads, but goes to
            ' RichTextBox2.
            If Me.CheckBox1.Checked = True Then
                Dim cnt As Integer = 0
                Dim dispstr As String = ""
                For Each b In BytesFromMPC
                    If cnt Mod 50 = 0 Then
                        If cnt <> 0 Then
                            dispstr = dispstr + vbCrLf
                        End If
                        dispstr = dispstr + String.Format("{0:D6}: ", JobCount)
                    End If
                    dispstr = dispstr + b.ToString("X2") + " "
                    cnt = cnt + 1
                Next
                RichTextBox2.AppendText(dispstr + vbCrLf)
                RichTextBox2.ScrollToCaret()
            End If
            ' Sends the last slave block to the master; while none has been read, BytesFromMPC is
            ' Nothing and the call ends in the Catch with 0.
            ns.Write(BytesFromMPC, 0, Me.BytesFromMPC.GetLength(0))
            Return 1
        Catch ex As Exception
            MsgDisp(String.Format("{0:D6}: ", JobCount) + ex.Message + " (WriteToMaster)")
            Return 0
        End Try
    End Function
    Private Function WriteToClient_test() As Integer
        ' Static, so the counter persists across calls and increases by one per frame.
        Static count As Integer = 65520
        Try
            ' Builds a 14-byte payload from the counter's bytes: at 65520 (&HFFF0) it is F0 F0 F0
            ' FF 00 00 F0 FF 00 00 00 00 00 00. After 65535, the third byte of the count becomes
            ' 1.
            Dim payload As Byte() = {count And 255, count And 255, count And 255, (count >> 8) And 255, 0, 0, _
                  count And 255, (count >> 8) And 255, (count >> 16) And 255, (count >> 24) And 255, 0, 0, 0, 0}
            count = count + 1
            ' An upper bound of payload.Length + 10 gives payload.Length + 11 elements, here 14 + 11 = 25.
            Dim bytesWriteToClients(payload.Length + 10) As Byte
            bytesWriteToClients(0) = &HD0
            bytesWriteToClients(1) = &H0
            bytesWriteToClients(2) = 0
            bytesWriteToClients(3) = &HFF
            bytesWriteToClients(4) = &HFF
            bytesWriteToClients(5) = &H3
            bytesWriteToClients(6) = &H0
            ' Byte 7 holds the payload length plus 2, here 16.
            bytesWriteToClients(7) = 2 + payload.Length
            bytesWriteToClients(8) = 0
            bytesWriteToClients(9) = 0
            bytesWriteToClients(10) = 0
            Array.Copy(payload, 0, bytesWriteToClients, 11, payload.Length)
            If Me.CheckBox1.Checked = True Then
                Dim cnt As Integer = 0
                Dim dispstr As String = String.Format("{0:D6}: ", JobCount)
                ' Here the prefix comes first and a line break follows every 50th byte, so a
                ' 25-byte frame fits on one line.
                For Each b In bytesWriteToClients
                    dispstr = dispstr + b.ToString("X2") + " "
                    cnt = cnt + 1
                    If cnt Mod 50 = 0 Then
                        dispstr = dispstr + vbCr + String.Format("{0:D6}: ", JobCount)
                    End If
                Next
                RichTextBox2.AppendText(dispstr + vbCrLf)
                RichTextBox2.ScrollToCaret()
            End If
            ns.Write(bytesWriteToClients, 0, bytesWriteToClients.GetLength(0))
            Return 1
        Catch ex As Exception
            MsgDisp(String.Format("{0:D6}: ", JobCount) + ex.Message + " (WriteToClient_test)")
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' md = 0 sends the text entry with its escapes expanded, and any other value sends the binary
    ''' entry parsed as a list of hex bytes. Returns 1 after the write and 0 when the link is not up
    ''' or anything throws, in which case nothing is sent.
    ''' </summary>
    Private Function WriteToSlave(ByVal md As Integer) As Integer

        Try
            ' The back color is the link-up flag set by ConnectToSlave and cleared by Disconnect.
            If Me.ComboBox_WriteText.BackColor <> Color.White Then
                Return 0
            End If
            Dim wrkdata() As Byte
            If md = 0 Then
                Dim wrkstr As String = Me.ComboBox_WriteText.Text
                Dim pos As Integer = wrkstr.IndexOf("/*")
                If pos >= 0 Then
                    wrkstr = wrkstr.Substring(0, pos).Trim
                End If
                ' Only these escapes are expanded: ~0D (CR), ~0A (LF), ~01, ~02, ~03, ~06, ~15
                ' (character 21) and ~1B (character 27). Any other ~xx is sent as it stands.
                wrkstr = wrkstr.Replace("~0D", vbCr)
                wrkstr = wrkstr.Replace("~0d", vbCr)
                wrkstr = wrkstr.Replace("~0A", vbLf)
                wrkstr = wrkstr.Replace("~0a", vbLf)
                wrkstr = wrkstr.Replace("~01", ChrW(1))
                wrkstr = wrkstr.Replace("~02", ChrW(2))
                wrkstr = wrkstr.Replace("~03", ChrW(3))
                wrkstr = wrkstr.Replace("~06", ChrW(6))
                wrkstr = wrkstr.Replace("~15", ChrW(21))
                wrkstr = wrkstr.Replace("~1B", ChrW(27))
                wrkstr = wrkstr.Replace("~1b", ChrW(27))
                ' UTF-8 turns any character outside ASCII into several bytes.
                Dim enc As Encoding = System.Text.Encoding.UTF8
                wrkdata = enc.GetBytes(wrkstr)
            Else
                Dim msgs As String()
                Dim wrkstr As String = Me.ComboBox_WriteBinary.Text.Trim
                Dim pos As Integer = wrkstr.IndexOf("/*")
                If pos >= 0 Then
                    wrkstr = wrkstr.Substring(0, pos).Trim
                End If
                ' The pattern collapses a run of two or more of the same whitespace character into
                ' one space. After that, ", " and " " both become ",", so "01 02,  03" ends up as
                ' "01,02,03".
                Dim r As New System.Text.RegularExpressions.Regex("(\s)\1{1,}")
                wrkstr = r.Replace(wrkstr, " ")
                wrkstr = wrkstr.Replace(", ", ",").Replace(" ", ",")
                msgs = wrkstr.Split(New [Char]() {","C})
                ReDim wrkdata(msgs.Length - 1)

                ' Each token is read as hex through the "&H" prefix; a token that is empty or is
                ' not a hex number up to FF makes CByte throw, so a trailing comma also stops the
                ' whole send.
                For num As Integer = 0 To msgs.Count - 1
                    wrkdata(num) = CByte("&H" + msgs(num).Trim)
                Next
            End If
            If Me.CheckBox1.Checked = True Then
                Dim cnt As Integer = 0
                Dim dispstr As String = ""
                For Each b In wrkdata
                    If cnt Mod 50 = 0 Then
                        If cnt <> 0 Then
                            dispstr = dispstr + vbCrLf
                        End If
                        ' Lines of this dump are prefixed with WriteCount and use the same
                        ' 50-bytes-per-line layout.
                        dispstr = dispstr + String.Format("{0:D6}: ", WriteCount)
                    End If
                    dispstr = dispstr + b.ToString("X2") + " "
                    cnt = cnt + 1
                Next
                RichTextBox3.AppendText(dispstr + vbCrLf)
                RichTextBox3.ScrollToCaret()
                RichTextBox3.ScrollToCaret()
            End If
            ' Shows the number of bytes about to be sent.
            Me.Label_SlaveReadLen.Text = wrkdata.Length
            MpcStm.Write(wrkdata, 0, wrkdata.GetLength(0))
            ' The endpoint line is logged only on the first write after a connect or a counter
            ' reset.
            If WriteCount = 0 Then
                RichTextBox_Msg.AppendText("Send    " + MpcSck.Client.LocalEndPoint.ToString() + "->" + MpcSck.Client.RemoteEndPoint.ToString() + vbCrLf)
                Me.RichTextBox_Msg.ScrollToCaret()
            End If
            WriteCount += 1
            Return 1
        Catch ex As Exception
            MsgDisp(String.Format("{0:D6}: ", JobCount) + ex.Message + "(WriteToSlave)")
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the codes that Timer1_Tick acts on: 0 means no data or an error, 1 means a block was
    ''' read into BytesFromMPC, 2 means reconnect, 3 means reconnect with the reconnect time, and 4
    ''' means disconnect.
    ''' </summary>
    Private Function ReadFromSlave() As Integer
        Try
            ' In client mode, waits up to the read timeout for data, entered in seconds with 10000
            ' ms by default; the wait pumps messages and gives up with 0 as soon as Disconnect
            ' clears RunAble.
            If Me.CheckBox_MpcClient.Checked = True Then
                Dim tmout As Integer = 10000
                If IsNumeric(Me.TextBox_ReadTmoutMsec.Text) = True Then
                    tmout = CDbl(Me.TextBox_ReadTmoutMsec.Text) * 1000
                End If
                Dim timeend As DateTime = Now().AddMilliseconds(tmout)
                Do While MpcSck.Available = 0
                    If Now > timeend Then
                        MpcStm.Close()
                        MpcSck.Close()
                        RichTextBox1.BackColor = Color.LightGray
                        RichTextBox2.BackColor = Color.LightGray
                        RichTextBox3.BackColor = Color.LightGray
                        RichTextBox4.BackColor = Color.LightGray
                        Me.ComboBox_WriteText.BackColor = Color.LightGray
                        Me.ComboBox_WriteBinary.BackColor = Color.LightGray
                        MsgDisp(String.Format("{0:D6}: ", JobCount) + "Slave切断 (ReadFromSlave)")
                        If Me.CheckBox_MasterReconnectWait.Checked = True Then
                            Return 3
                        End If
                        If MessageBox.Show("Slaveから切断された (ReadFromSlave)" + vbCr + "再接続?", Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            Application.DoEvents()
                            Return 2
                        Else
                            Return 4
                        End If
                    End If
                    Thread.Sleep(1)
                    Application.DoEvents()
                    If RunAble = False Then Return 0
                Loop

            Else
                ' Otherwise the function does not wait: with no data, a Poll that reports readable
                ' means the peer has closed, and anything else returns 0 so the next tick tries
                ' again. This branch never returns 3.
                If MpcSck.Client.Available = 0 Then
                    If MpcSck.Client.Poll(1000, SelectMode.SelectRead) And MpcSck.Client.Available = 0 Then
                        MpcStm.Close()
                        MpcSck.Close()
                        RichTextBox1.BackColor = Color.LightGray
                        RichTextBox2.BackColor = Color.LightGray
                        RichTextBox3.BackColor = Color.LightGray
                        RichTextBox4.BackColor = Color.LightGray
                        Me.ComboBox_WriteText.BackColor = Color.LightGray
                        Me.ComboBox_WriteBinary.BackColor = Color.LightGray
                        MsgDisp(String.Format("{0:D6}: ", ReadCount) + "Slave切断 (ReadFromSlave)")
                        If MessageBox.Show("Slaveから切断された  再接続? (ReadFromSlave)", Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            Return 2
                        Else
                            Return 4
                        End If
                    End If
                    Return 0
                End If
            End If
            Dim byteRead As Integer
            If ReadCount = 0 Then
                RichTextBox_Msg.AppendText("Receive " + MpcSck.Client.LocalEndPoint.ToString() + "<-" + MpcSck.Client.RemoteEndPoint.ToString() + vbCrLf)
                Me.RichTextBox_Msg.ScrollToCaret()
            End If
            ' The buffer is sized to MpcSck.Available at this moment, so one call reads at most
            ' what has already arrived.
            Dim readBytes(MpcSck.Available - 1) As Byte
            byteRead = MpcStm.Read(readBytes, 0, readBytes.GetLength(0))
            ' Kept for WriteToMaster, which forwards it.
            Me.BytesFromMPC = readBytes

            ' Bytes 4F 4B 0D 0A with ReadCount 0 give "000000: 4F 4B 0D 0A " in RichTextBox1 and
            ' "000000: OK" in RichTextBox2. The text is decoded with Encoding.Default, NUL
            ' characters are removed and trailing whitespace is trimmed.
            If Me.CheckBox1.Checked = True Then
                Me.Label_ClientReadLen.Text = readBytes.Length
                Dim dispstr As String = ""
                Dim cnt As Integer = 0
                For Each b In BytesFromMPC
                    If cnt Mod 50 = 0 Then
                        If cnt <> 0 Then
                            dispstr = dispstr + vbCrLf
                        End If
                        dispstr = dispstr + String.Format("{0:D6}: ", ReadCount)
                    End If
                    dispstr = dispstr + b.ToString("X2") + " "
                    cnt = cnt + 1
                Next
                RichTextBox1.AppendText(dispstr + vbCrLf)
                RichTextBox1.ScrollToCaret()
                RichTextBox1.ScrollToCaret()
                dispstr = String.Format("{0:D6}: ", ReadCount)
                Dim sval As String
                sval = Encoding.Default.GetString(BytesFromMPC, 0, BytesFromMPC.Length)
                sval = sval.Replace(vbNullChar, "")
                RichTextBox2.AppendText(dispstr + sval.TrimEnd() + vbCrLf)
                RichTextBox2.ScrollToCaret()
                RichTextBox2.ScrollToCaret()
            End If
            ReadCount += 1
            Return 1
        Catch ex As Exception
            MsgDisp(String.Format("{0:D6}: ", JobCount) + ex.Message + "(RaedFromSlave)")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Works as a one-shot poll: the timer disables itself, runs one ReadFromSlave, acts on its
    ''' code and re-enables itself at the end while connected, so ticks never overlap even when a
    ''' read waits and pumps messages.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Timer1.Enabled = False
            Dim sttm As DateTime = Now
            Dim ret As Integer

            ' Exit Sub here also skips the rescheduling at the end, so the poll stays off until
            ' Button1 starts it again.
            If RunAble = False Then
                Exit Sub
            End If

            ret = ReadFromSlave()
            ' Code 0 means nothing arrived this tick.
            If ret = 0 Then

            ElseIf ret = 3 Then 'MASTER再接続 
                ' Code 3 reconnects with the reconnect time as its deadline. On a timeout,
                ' ConnectToSlave itself calls Disconnect, which sets RunAble to False and the
                ' button back to "Connect".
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
            ElseIf ret = 2 Then 'MASTER再接続 Timeout
                ' Code 2 reconnects with the slave connect timeout, the same deadline Button1
                ' uses.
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
            ElseIf ret = 4 Then
                ' Code 4 means the user declined to reconnect, so the link is taken down.
                firstconnect = True
                ReadCount = 0
                WriteCount = 0
                Call Disconnect()
            Else
                ' A block was read: the cycle is counted, and clearing firstconnect stops the
                ' master endpoint lines.
                JobCount += 1

                firstconnect = False


                ' Ticks are 100 ns, so dividing by 10000 gives whole milliseconds: 253000 ticks
                ' shows "25msec".
                Label5.Text = ((Now.Ticks - sttm.Ticks) \ 10000) & "msec"
            End If

        Catch ex As Exception

        End Try
        ' The timer is rescheduled only while connected, and a non-numeric interval or one below 1
        ' keeps the previous value.
        If Me.Button1.Text <> "Connect" Then

            If IsNumeric(Me.ComboBox_Timer1Interval.Text) = True AndAlso CInt(Me.ComboBox_Timer1Interval.Text) > 0 Then
                Timer1.Interval = CInt(Me.ComboBox_Timer1Interval.Text)
            End If
            ' The timer runs again only while RunAble is True.
            Timer1.Enabled = RunAble
        End If
    End Sub
    ''' <summary>
    ''' Keeps the pane at its last 50 lines by deleting everything before line Lines.Length - 50; 53
    ''' lines drop the first 3. The deletion raises this handler again, but by then the count is
    ''' within the limit, and the caret moves to the end so later appends and scrolls follow the
    ''' newest text. The next three handlers apply the same limit to the other data panes.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        Dim maxline As Integer = 50

        If Me.RichTextBox1.Lines.Length > maxline Then

            RichTextBox1.Select(0, RichTextBox1.GetFirstCharIndexFromLine(Me.RichTextBox1.Lines.Length - maxline))
            RichTextBox1.SelectedText = ""
            RichTextBox1.SelectionStart = RichTextBox1.TextLength
        End If

    End Sub
    Private Sub RichTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox2.TextChanged
        Dim maxline As Integer = 50

        If Me.RichTextBox2.Lines.Length > maxline Then

            RichTextBox2.Select(0, RichTextBox2.GetFirstCharIndexFromLine(Me.RichTextBox2.Lines.Length - maxline))
            RichTextBox2.SelectedText = ""
            RichTextBox2.SelectionStart = RichTextBox2.TextLength
        End If
    End Sub
    Private Sub RichTextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox3.TextChanged
        Dim maxline As Integer = 50

        If Me.RichTextBox3.Lines.Length > maxline Then

            RichTextBox3.Select(0, RichTextBox3.GetFirstCharIndexFromLine(Me.RichTextBox3.Lines.Length - maxline))
            RichTextBox3.SelectedText = ""
            RichTextBox3.SelectionStart = RichTextBox3.TextLength
        End If
    End Sub
    Private Sub RichTextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox4.TextChanged
        Dim maxline As Integer = 50

        If Me.RichTextBox4.Lines.Length > maxline Then

            RichTextBox4.Select(0, RichTextBox4.GetFirstCharIndexFromLine(Me.RichTextBox4.Lines.Length - maxline))
            RichTextBox4.SelectedText = ""
            RichTextBox4.SelectionStart = RichTextBox4.TextLength
        End If
    End Sub
    ''' <summary>
    ''' The message pane has the same 50-line limit; the countdown rewrite in ConnectToSlave, which
    ''' assigns Text, also passes through here.
    ''' </summary>
    Private Sub RichTextBox_Msg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox_Msg.TextChanged
        Dim maxline As Integer = 50

        If Me.RichTextBox_Msg.Lines.Length > maxline Then

            RichTextBox_Msg.Select(0, RichTextBox_Msg.GetFirstCharIndexFromLine(Me.RichTextBox_Msg.Lines.Length - maxline))
            RichTextBox_Msg.SelectedText = ""
            RichTextBox_Msg.SelectionStart = RichTextBox_Msg.TextLength
        End If
    End Sub
    ''' <summary>
    ''' Appends one line to the message pane and ignores any failure, so a report can never throw
    ''' into its caller.
    ''' </summary>
    Private Sub MsgDisp(ByVal msgstr As String)
        Try
            ' ConnectionReturned runs on a thread-pool thread, and the pane is written on the UI thread.
            If Me.InvokeRequired Then
                ' BeginInvoke queues the same call on the UI thread and returns without waiting,
                ' so a message from a thread-pool thread appears once the UI thread processes it.
                Me.BeginInvoke(New Action(Of String)(AddressOf MsgDisp), msgstr)
                Exit Sub
            End If

            RichTextBox_Msg.AppendText(msgstr + vbCr)
            Me.RichTextBox_Msg.ScrollToCaret()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every address of the local host is written in turn, so the last one returned stays in the
    ''' box, and that may be an IPv6 address.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim myhost As String = System.Net.Dns.GetHostName()
        Dim addresses As IPAddress() = System.Net.Dns.GetHostAddresses(myhost)
        For Each address As IPAddress In addresses
            Me.TextBox_ListenerIp.Text = address.ToString
        Next
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which saves the settings and closes the sockets.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Close()
    End Sub

    ''' <summary>
    ''' In telnet mode the telnet port replaces both the listen port and the slave port in the
    ''' connect functions, so only its box stays enabled.
    ''' </summary>
    Private Sub CheckBox_Telnet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Telnet.CheckedChanged
        If Me.CheckBox_Telnet.Checked = True Then
            Me.TextBox_ListenPort.Enabled = False
            Me.TextBox_SlavePort.Enabled = False
            Me.TextBox_TelnetPort.Enabled = True
        Else
            Me.TextBox_ListenPort.Enabled = True
            Me.TextBox_SlavePort.Enabled = True
            Me.TextBox_TelnetPort.Enabled = False
        End If
    End Sub

    Private Sub Form1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
    End Sub

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    End Sub

    ''' <summary>
    ''' Clears the four data panes; the message pane keeps its text.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        RichTextBox1.Clear()
        RichTextBox2.Clear()
        RichTextBox3.Clear()
        RichTextBox4.Clear()
    End Sub

    ''' <summary>
    ''' Sends the text entry, then moves it to the top of the history, removing the earlier copy
    ''' first so it is not listed twice. FormClosing then saves it as WriteText0, and Form1_Load
    ''' reselects it.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        WriteToSlave(0)
        Dim wstr As String = Me.ComboBox_WriteText.Text
        Me.ComboBox_WriteText.Items.Remove(wstr)
        Me.ComboBox_WriteText.Items.Insert(0, wstr)
        Me.ComboBox_WriteText.Text = wstr
    End Sub
    ''' <summary>
    ''' Repeat starts only while the link is marked up. Otherwise the box unchecks itself, which
    ''' raises this handler again and ends in the same branch. So does an interval that Timer2
    ''' refuses, such as 0, after its error is shown.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If Me.CheckBox2.Checked = True And Me.ComboBox_WriteText.BackColor = Color.White Then
            Try
                ' A non-numeric interval also ends in the Catch, because CInt throws.
                Me.Timer2.Interval = CInt(Me.ComboBox_TestLoopInterval.Text)
                Me.Timer2.Enabled = True
            Catch ex As Exception
                MsgDisp(ex.Message + "(Repeat)")
                Me.CheckBox2.Checked = False
            End Try
        Else
            Me.CheckBox2.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Sends one entry per tick, text or binary as the radio buttons select, with the timer off
    ''' during the send. An interval that is not a positive number leaves the previous value, and
    ''' the timer runs again only while CheckBox2 is checked. cnt counts the sends and goes back to
    ''' 0 when the repeat stops.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Static cnt As Integer = 0
        Dim hex As Integer = 0
        Me.Timer2.Enabled = False
        If Me.RadioButton_ASCII.Checked = True Then
            hex = 0
        Else
            hex = 1
        End If
        Application.DoEvents()
        WriteToSlave(hex)
        cnt = cnt + 1
        If IsNumeric(Me.ComboBox_TestLoopInterval.Text) = True AndAlso CInt(Me.ComboBox_TestLoopInterval.Text) > 0 Then
            Me.Timer2.Interval = CInt(Me.ComboBox_TestLoopInterval.Text)
        End If
        Me.Timer2.Enabled = Me.CheckBox2.Checked
        If Me.CheckBox2.Checked = False Then
            cnt = 0
        End If
    End Sub

    ''' <summary>
    ''' The binary counterpart of Button5: sends the entry, then moves it to the top of the binary
    ''' history.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        WriteToSlave(1)
        Dim wstr As String = Me.ComboBox_WriteBinary.Text
        Me.ComboBox_WriteBinary.Items.Remove(wstr)
        Me.ComboBox_WriteBinary.Items.Insert(0, wstr)
        Me.ComboBox_WriteBinary.Text = wstr
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Only shows Panel1; nothing else changes.
        Panel1.Visible = True
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' After this reset the next slave read and write log their endpoint lines again, and the
        ' dump prefixes restart at 000000.
        ReadCount = 0
        WriteCount = 0
        RichTextBox_Msg.AppendText("Counter Reset" + vbCrLf)
        Me.RichTextBox_Msg.ScrollToCaret()
    End Sub
End Class
