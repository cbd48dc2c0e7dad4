Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox_Msg = New System.Windows.Forms.RichTextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TextBox_SlaveIp = New System.Windows.Forms.TextBox()
        Me.TextBox_SlavePort = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox4 = New System.Windows.Forms.RichTextBox()
        Me.TextBox_ListenerIp = New System.Windows.Forms.TextBox()
        Me.TextBox_ListenPort = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label_ClientReadLen = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ComboBox_TestLoopInterval = New System.Windows.Forms.ComboBox()
        Me.RadioButton_Binary = New System.Windows.Forms.RadioButton()
        Me.RadioButton_ASCII = New System.Windows.Forms.RadioButton()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.ComboBox_WriteBinary = New System.Windows.Forms.ComboBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ComboBox_WriteText = New System.Windows.Forms.ComboBox()
        Me.Label_SlaveReadLen = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TextBox_ConnectClientTimeout = New System.Windows.Forms.TextBox()
        Me.TextBox_ConnectSlaveTimeout = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CheckBox_Telnet = New System.Windows.Forms.CheckBox()
        Me.TextBox_TelnetPort = New System.Windows.Forms.TextBox()
        Me.ComboBox_Timer1Interval = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CheckBox_MpcClient = New System.Windows.Forms.CheckBox()
        Me.TextBox_ReadTmoutMsec = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CheckBox_MasterReconnectWait = New System.Windows.Forms.CheckBox()
        Me.TextBox_ReconnectSec = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CheckBox_PortClose = New System.Windows.Forms.CheckBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox_SlaveComPort = New System.Windows.Forms.TextBox()
        Me.CheckBox_SlaveComPort = New System.Windows.Forms.CheckBox()
        Me.Label_Proc1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(22, 6)
        Me.Button1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(186, 50)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Connect"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(35, 56)
        Me.RichTextBox1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox1.Size = New System.Drawing.Size(2106, 236)
        Me.RichTextBox1.TabIndex = 2
        Me.RichTextBox1.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(141, 28)
        Me.Label1.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1972, 24)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox2.Location = New System.Drawing.Point(35, 310)
        Me.RichTextBox2.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox2.Size = New System.Drawing.Size(2106, 236)
        Me.RichTextBox2.TabIndex = 4
        Me.RichTextBox2.Text = ""
        '
        'RichTextBox_Msg
        '
        Me.RichTextBox_Msg.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox_Msg.Location = New System.Drawing.Point(61, 1082)
        Me.RichTextBox_Msg.Margin = New System.Windows.Forms.Padding(7, 6, 7, 20)
        Me.RichTextBox_Msg.Name = "RichTextBox_Msg"
        Me.RichTextBox_Msg.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox_Msg.Size = New System.Drawing.Size(1280, 182)
        Me.RichTextBox_Msg.TabIndex = 7
        Me.RichTextBox_Msg.Text = ""
        '
        'Timer1
        '
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(2011, 16)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(98, 28)
        Me.CheckBox1.TabIndex = 10
        Me.CheckBox1.Text = "Scroll"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TextBox_SlaveIp
        '
        Me.TextBox_SlaveIp.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_SlaveIp.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_SlaveIp.Location = New System.Drawing.Point(442, 12)
        Me.TextBox_SlaveIp.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_SlaveIp.Name = "TextBox_SlaveIp"
        Me.TextBox_SlaveIp.Size = New System.Drawing.Size(303, 31)
        Me.TextBox_SlaveIp.TabIndex = 11
        Me.TextBox_SlaveIp.Text = "192.168.0.20"
        '
        'TextBox_SlavePort
        '
        Me.TextBox_SlavePort.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_SlavePort.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_SlavePort.Location = New System.Drawing.Point(843, 12)
        Me.TextBox_SlavePort.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_SlavePort.Name = "TextBox_SlavePort"
        Me.TextBox_SlavePort.Size = New System.Drawing.Size(93, 31)
        Me.TextBox_SlavePort.TabIndex = 12
        Me.TextBox_SlavePort.Text = "9000"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(145, 30)
        Me.Label3.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(1972, 24)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'RichTextBox3
        '
        Me.RichTextBox3.DetectUrls = False
        Me.RichTextBox3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox3.Location = New System.Drawing.Point(39, 58)
        Me.RichTextBox3.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.RichTextBox3.Name = "RichTextBox3"
        Me.RichTextBox3.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox3.Size = New System.Drawing.Size(2106, 216)
        Me.RichTextBox3.TabIndex = 13
        Me.RichTextBox3.Text = ""
        '
        'RichTextBox4
        '
        Me.RichTextBox4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox4.Location = New System.Drawing.Point(39, 580)
        Me.RichTextBox4.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.RichTextBox4.Name = "RichTextBox4"
        Me.RichTextBox4.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox4.Size = New System.Drawing.Size(2106, 104)
        Me.RichTextBox4.TabIndex = 15
        Me.RichTextBox4.Text = ""
        '
        'TextBox_ListenerIp
        '
        Me.TextBox_ListenerIp.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_ListenerIp.Location = New System.Drawing.Point(178, 44)
        Me.TextBox_ListenerIp.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_ListenerIp.Name = "TextBox_ListenerIp"
        Me.TextBox_ListenerIp.Size = New System.Drawing.Size(212, 31)
        Me.TextBox_ListenerIp.TabIndex = 21
        Me.TextBox_ListenerIp.Text = "192.168.000.055"
        '
        'TextBox_ListenPort
        '
        Me.TextBox_ListenPort.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_ListenPort.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_ListenPort.Location = New System.Drawing.Point(178, 104)
        Me.TextBox_ListenPort.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_ListenPort.Name = "TextBox_ListenPort"
        Me.TextBox_ListenPort.Size = New System.Drawing.Size(93, 31)
        Me.TextBox_ListenPort.TabIndex = 22
        Me.TextBox_ListenPort.Text = "9000"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(39, 34)
        Me.Label9.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(119, 48)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Listener " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IP " & _
    "Address"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(78, 94)
        Me.Label10.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 48)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Listen " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Port"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(301, 6)
        Me.Label11.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(119, 48)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Slave " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IP Address"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(763, 4)
        Me.Label12.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 48)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "Slave" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Port"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.LavenderBlush
        Me.GroupBox1.Controls.Add(Me.Label_ClientReadLen)
        Me.GroupBox1.Controls.Add(Me.RichTextBox1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.RichTextBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(26, 68)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(7, 6, 20, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.GroupBox1.Size = New System.Drawing.Size(2195, 572)
        Me.GroupBox1.TabIndex = 28
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Receive"
        '
        'Label_ClientReadLen
        '
        Me.Label_ClientReadLen.Location = New System.Drawing.Point(2121, 26)
        Me.Label_ClientReadLen.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label_ClientReadLen.Name = "Label_ClientReadLen"
        Me.Label_ClientReadLen.Size = New System.Drawing.Size(65, 24)
        Me.Label_ClientReadLen.TabIndex = 19
        Me.Label_ClientReadLen.Text = "1234"
        Me.Label_ClientReadLen.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Lavender
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Button6)
        Me.GroupBox2.Controls.Add(Me.ComboBox_WriteBinary)
        Me.GroupBox2.Controls.Add(Me.Button5)
        Me.GroupBox2.Controls.Add(Me.ComboBox_WriteText)
        Me.GroupBox2.Controls.Add(Me.Label_SlaveReadLen)
        Me.GroupBox2.Controls.Add(Me.RichTextBox4)
        Me.GroupBox2.Controls.Add(Me.RichTextBox3)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(26, 642)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.GroupBox2.Size = New System.Drawing.Size(2195, 428)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Send"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(111, 346)
        Me.Label15.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(1647, 20)
        Me.Label15.TabIndex = 64
        Me.Label15.Text = "Label15"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ComboBox_TestLoopInterval)
        Me.GroupBox3.Controls.Add(Me.RadioButton_Binary)
        Me.GroupBox3.Controls.Add(Me.RadioButton_ASCII)
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        Me.GroupBox3.Location = New System.Drawing.Point(1918, 286)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.GroupBox3.Size = New System.Drawing.Size(271, 130)
        Me.GroupBox3.TabIndex = 63
        Me.GroupBox3.TabStop = False
        '
        'ComboBox_TestLoopInterval
        '
        Me.ComboBox_TestLoopInterval.FormattingEnabled = True
        Me.ComboBox_TestLoopInterval.Items.AddRange(New Object() {"10", "50", "100", "200", "500", "1000"})
        Me.ComboBox_TestLoopInterval.Location = New System.Drawing.Point(147, 28)
        Me.ComboBox_TestLoopInterval.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.ComboBox_TestLoopInterval.Name = "ComboBox_TestLoopInterval"
        Me.ComboBox_TestLoopInterval.Size = New System.Drawing.Size(104, 32)
        Me.ComboBox_TestLoopInterval.TabIndex = 59
        '
        'RadioButton_Binary
        '
        Me.RadioButton_Binary.AutoSize = True
        Me.RadioButton_Binary.Location = New System.Drawing.Point(141, 90)
        Me.RadioButton_Binary.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.RadioButton_Binary.Name = "RadioButton_Binary"
        Me.RadioButton_Binary.Size = New System.Drawing.Size(79, 28)
        Me.RadioButton_Binary.TabIndex = 1
        Me.RadioButton_Binary.Text = "Hex"
        Me.RadioButton_Binary.UseVisualStyleBackColor = True
        '
        'RadioButton_ASCII
        '
        Me.RadioButton_ASCII.AutoSize = True
        Me.RadioButton_ASCII.Checked = True
        Me.RadioButton_ASCII.Location = New System.Drawing.Point(15, 90)
        Me.RadioButton_ASCII.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.RadioButton_ASCII.Name = "RadioButton_ASCII"
        Me.RadioButton_ASCII.Size = New System.Drawing.Size(98, 28)
        Me.RadioButton_ASCII.TabIndex = 0
        Me.RadioButton_ASCII.TabStop = True
        Me.RadioButton_ASCII.Text = "ASCII"
        Me.RadioButton_ASCII.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(13, 26)
        Me.CheckBox2.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(119, 52)
        Me.CheckBox2.TabIndex = 52
        Me.CheckBox2.Text = "Repeat " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(mSec)"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(48, 380)
        Me.Label4.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 24)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "Hex"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(26, 302)
        Me.Label2.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 24)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "ASCII"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(1796, 366)
        Me.Button6.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(98, 48)
        Me.Button6.TabIndex = 61
        Me.Button6.Text = "Send"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'ComboBox_WriteBinary
        '
        Me.ComboBox_WriteBinary.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox_WriteBinary.FormattingEnabled = True
        Me.ComboBox_WriteBinary.Location = New System.Drawing.Point(108, 372)
        Me.ComboBox_WriteBinary.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.ComboBox_WriteBinary.Name = "ComboBox_WriteBinary"
        Me.ComboBox_WriteBinary.Size = New System.Drawing.Size(1675, 32)
        Me.ComboBox_WriteBinary.TabIndex = 60
        Me.ComboBox_WriteBinary.Text = "45 78 61 6D 70 6C 65 20 43 6F 72 70 6F 72 61 74 69 6F 6E 20 4D 50 43 2D 33 30 30 30"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(1796, 290)
        Me.Button5.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(98, 48)
        Me.Button5.TabIndex = 24
        Me.Button5.Text = "Send"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'ComboBox_WriteText
        '
        Me.ComboBox_WriteText.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox_WriteText.FormattingEnabled = True
        Me.ComboBox_WriteText.Location = New System.Drawing.Point(108, 294)
        Me.ComboBox_WriteText.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.ComboBox_WriteText.Name = "ComboBox_WriteText"
        Me.ComboBox_WriteText.Size = New System.Drawing.Size(1675, 32)
        Me.ComboBox_WriteText.TabIndex = 23
        Me.ComboBox_WriteText.Text = "MELRIRIX Corporation MPC-3000"
        '
        'Label_SlaveReadLen
        '
        Me.Label_SlaveReadLen.Location = New System.Drawing.Point(2121, 30)
        Me.Label_SlaveReadLen.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label_SlaveReadLen.Name = "Label_SlaveReadLen"
        Me.Label_SlaveReadLen.Size = New System.Drawing.Size(65, 24)
        Me.Label_SlaveReadLen.TabIndex = 21
        Me.Label_SlaveReadLen.Text = "1234"
        Me.Label_SlaveReadLen.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(267, 614)
        Me.Label5.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 20)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "0msec"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(397, 44)
        Me.Button2.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(82, 38)
        Me.Button2.TabIndex = 34
        Me.Button2.Text = "Get"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button3.Location = New System.Drawing.Point(15, 20)
        Me.Button3.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(108, 50)
        Me.Button3.TabIndex = 35
        Me.Button3.Text = "Exit"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'TextBox_ConnectClientTimeout
        '
        Me.TextBox_ConnectClientTimeout.Location = New System.Drawing.Point(429, 392)
        Me.TextBox_ConnectClientTimeout.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_ConnectClientTimeout.Name = "TextBox_ConnectClientTimeout"
        Me.TextBox_ConnectClientTimeout.Size = New System.Drawing.Size(71, 31)
        Me.TextBox_ConnectClientTimeout.TabIndex = 36
        Me.TextBox_ConnectClientTimeout.Text = "5"
        '
        'TextBox_ConnectSlaveTimeout
        '
        Me.TextBox_ConnectSlaveTimeout.Location = New System.Drawing.Point(414, 340)
        Me.TextBox_ConnectSlaveTimeout.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_ConnectSlaveTimeout.Name = "TextBox_ConnectSlaveTimeout"
        Me.TextBox_ConnectSlaveTimeout.Size = New System.Drawing.Size(71, 31)
        Me.TextBox_ConnectSlaveTimeout.TabIndex = 37
        Me.TextBox_ConnectSlaveTimeout.Text = "5"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(39, 400)
        Me.Label6.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(345, 24)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Master Connection Timeout (Sec)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(39, 346)
        Me.Label7.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(330, 24)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Slave Connection Timeout (Sec)"
        '
        'CheckBox_Telnet
        '
        Me.CheckBox_Telnet.AutoSize = True
        Me.CheckBox_Telnet.Location = New System.Drawing.Point(43, 176)
        Me.CheckBox_Telnet.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox_Telnet.Name = "CheckBox_Telnet"
        Me.CheckBox_Telnet.Size = New System.Drawing.Size(218, 28)
        Me.CheckBox_Telnet.TabIndex = 40
        Me.CheckBox_Telnet.Text = "MPC Telnet  Port"
        Me.CheckBox_Telnet.UseVisualStyleBackColor = True
        '
        'TextBox_TelnetPort
        '
        Me.TextBox_TelnetPort.Enabled = False
        Me.TextBox_TelnetPort.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_TelnetPort.Location = New System.Drawing.Point(288, 172)
        Me.TextBox_TelnetPort.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_TelnetPort.Name = "TextBox_TelnetPort"
        Me.TextBox_TelnetPort.Size = New System.Drawing.Size(54, 31)
        Me.TextBox_TelnetPort.TabIndex = 41
        Me.TextBox_TelnetPort.Text = "23"
        '
        'ComboBox_Timer1Interval
        '
        Me.ComboBox_Timer1Interval.FormattingEnabled = True
        Me.ComboBox_Timer1Interval.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "10", "100", "500"})
        Me.ComboBox_Timer1Interval.Location = New System.Drawing.Point(2095, 1181)
        Me.ComboBox_Timer1Interval.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.ComboBox_Timer1Interval.Name = "ComboBox_Timer1Interval"
        Me.ComboBox_Timer1Interval.Size = New System.Drawing.Size(112, 32)
        Me.ComboBox_Timer1Interval.TabIndex = 42
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1844, 1189)
        Me.Label8.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(216, 24)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Scan Interval (mSec)"
        '
        'CheckBox_MpcClient
        '
        Me.CheckBox_MpcClient.AutoSize = True
        Me.CheckBox_MpcClient.Location = New System.Drawing.Point(43, 506)
        Me.CheckBox_MpcClient.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox_MpcClient.Name = "CheckBox_MpcClient"
        Me.CheckBox_MpcClient.Size = New System.Drawing.Size(273, 28)
        Me.CheckBox_MpcClient.TabIndex = 44
        Me.CheckBox_MpcClient.Text = "Master Timeout Detect"
        Me.CheckBox_MpcClient.UseVisualStyleBackColor = True
        '
        'TextBox_ReadTmoutMsec
        '
        Me.TextBox_ReadTmoutMsec.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_ReadTmoutMsec.Location = New System.Drawing.Point(310, 290)
        Me.TextBox_ReadTmoutMsec.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_ReadTmoutMsec.Name = "TextBox_ReadTmoutMsec"
        Me.TextBox_ReadTmoutMsec.Size = New System.Drawing.Size(71, 31)
        Me.TextBox_ReadTmoutMsec.TabIndex = 45
        Me.TextBox_ReadTmoutMsec.Text = "3"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(39, 298)
        Me.Label13.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(235, 24)
        Me.Label13.TabIndex = 46
        Me.Label13.Text = "Reading Timeout (Sec)"
        '
        'CheckBox_MasterReconnectWait
        '
        Me.CheckBox_MasterReconnectWait.AutoSize = True
        Me.CheckBox_MasterReconnectWait.Location = New System.Drawing.Point(43, 462)
        Me.CheckBox_MasterReconnectWait.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox_MasterReconnectWait.Name = "CheckBox_MasterReconnectWait"
        Me.CheckBox_MasterReconnectWait.Size = New System.Drawing.Size(237, 28)
        Me.CheckBox_MasterReconnectWait.TabIndex = 47
        Me.CheckBox_MasterReconnectWait.Text = "Reconnection (Sec)"
        Me.CheckBox_MasterReconnectWait.UseVisualStyleBackColor = True
        '
        'TextBox_ReconnectSec
        '
        Me.TextBox_ReconnectSec.Location = New System.Drawing.Point(306, 456)
        Me.TextBox_ReconnectSec.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_ReconnectSec.Name = "TextBox_ReconnectSec"
        Me.TextBox_ReconnectSec.Size = New System.Drawing.Size(71, 31)
        Me.TextBox_ReconnectSec.TabIndex = 48
        Me.TextBox_ReconnectSec.Text = "120"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(2011, 1240)
        Me.Label14.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(190, 24)
        Me.Label14.TabIndex = 49
        Me.Label14.Text = "Ver 1.42 220209"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(2139, 12)
        Me.Button4.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(82, 38)
        Me.Button4.TabIndex = 50
        Me.Button4.Text = "Clr"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'CheckBox_PortClose
        '
        Me.CheckBox_PortClose.AutoSize = True
        Me.CheckBox_PortClose.Checked = True
        Me.CheckBox_PortClose.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_PortClose.Location = New System.Drawing.Point(43, 560)
        Me.CheckBox_PortClose.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox_PortClose.Name = "CheckBox_PortClose"
        Me.CheckBox_PortClose.Size = New System.Drawing.Size(293, 28)
        Me.CheckBox_PortClose.TabIndex = 51
        Me.CheckBox_PortClose.Text = "Port Close at Disconnect"
        Me.CheckBox_PortClose.UseVisualStyleBackColor = True
        '
        'Timer2
        '
        '
        'TextBox_SlaveComPort
        '
        Me.TextBox_SlaveComPort.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_SlaveComPort.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_SlaveComPort.Location = New System.Drawing.Point(1203, 12)
        Me.TextBox_SlaveComPort.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_SlaveComPort.Name = "TextBox_SlaveComPort"
        Me.TextBox_SlaveComPort.Size = New System.Drawing.Size(93, 31)
        Me.TextBox_SlaveComPort.TabIndex = 57
        Me.TextBox_SlaveComPort.Text = "9000"
        '
        'CheckBox_SlaveComPort
        '
        Me.CheckBox_SlaveComPort.AutoSize = True
        Me.CheckBox_SlaveComPort.Location = New System.Drawing.Point(1010, 2)
        Me.CheckBox_SlaveComPort.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox_SlaveComPort.Name = "CheckBox_SlaveComPort"
        Me.CheckBox_SlaveComPort.Size = New System.Drawing.Size(155, 52)
        Me.CheckBox_SlaveComPort.TabIndex = 58
        Me.CheckBox_SlaveComPort.Text = "Fixed Slave" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Com Port"
        Me.CheckBox_SlaveComPort.UseVisualStyleBackColor = True
        '
        'Label_Proc1
        '
        Me.Label_Proc1.AutoSize = True
        Me.Label_Proc1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_Proc1.Location = New System.Drawing.Point(39, 610)
        Me.Label_Proc1.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label_Proc1.Name = "Label_Proc1"
        Me.Label_Proc1.Size = New System.Drawing.Size(186, 24)
        Me.Label_Proc1.TabIndex = 31
        Me.Label_Proc1.Text = "(1)->(4)->(3)->(2)"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.TextBox_ListenerIp)
        Me.Panel1.Controls.Add(Me.TextBox_ListenPort)
        Me.Panel1.Controls.Add(Me.CheckBox_PortClose)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.CheckBox_Telnet)
        Me.Panel1.Controls.Add(Me.TextBox_ReconnectSec)
        Me.Panel1.Controls.Add(Me.TextBox_TelnetPort)
        Me.Panel1.Controls.Add(Me.CheckBox_MasterReconnectWait)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label_Proc1)
        Me.Panel1.Controls.Add(Me.TextBox_ReadTmoutMsec)
        Me.Panel1.Controls.Add(Me.TextBox_ConnectClientTimeout)
        Me.Panel1.Controls.Add(Me.CheckBox_MpcClient)
        Me.Panel1.Controls.Add(Me.TextBox_ConnectSlaveTimeout)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Location = New System.Drawing.Point(2264, 338)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(517, 656)
        Me.Panel1.TabIndex = 59
        Me.Panel1.Visible = False
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(2442, 290)
        Me.Button7.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(37, 36)
        Me.Button7.TabIndex = 60
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(1809, 12)
        Me.Button8.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(173, 38)
        Me.Button8.TabIndex = 61
        Me.Button8.Text = "Counter Rst"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(2248, 1292)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TextBox_SlaveComPort)
        Me.Controls.Add(Me.CheckBox_SlaveComPort)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ComboBox_Timer1Interval)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TextBox_SlavePort)
        Me.Controls.Add(Me.TextBox_SlaveIp)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.RichTextBox_Msg)
        Me.Controls.Add(Me.Button1)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "UDP Term (Master)"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox_Msg As System.Windows.Forms.RichTextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_SlaveIp As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_SlavePort As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox3 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox4 As System.Windows.Forms.RichTextBox
    Friend WithEvents TextBox_ListenerIp As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_ListenPort As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox_ConnectClientTimeout As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_ConnectSlaveTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Telnet As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_TelnetPort As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox_Timer1Interval As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label_ClientReadLen As System.Windows.Forms.Label
    Friend WithEvents Label_SlaveReadLen As System.Windows.Forms.Label
    Friend WithEvents CheckBox_MpcClient As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_ReadTmoutMsec As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_MasterReconnectWait As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_ReconnectSec As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox_WriteText As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_PortClose As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents TextBox_SlaveComPort As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox_SlaveComPort As System.Windows.Forms.CheckBox
    Friend WithEvents Label_Proc1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_TestLoopInterval As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ComboBox_WriteBinary As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_Binary As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_ASCII As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button

End Class
