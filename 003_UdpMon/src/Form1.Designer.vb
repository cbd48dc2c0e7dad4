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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RichTextBox_Msg = New System.Windows.Forms.RichTextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TextBox_SlaveIp = New System.Windows.Forms.TextBox()
        Me.TextBox_SlavePort = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RichTextBox4 = New System.Windows.Forms.RichTextBox()
        Me.Label_Pro1 = New System.Windows.Forms.Label()
        Me.Label_Pro2 = New System.Windows.Forms.Label()
        Me.Label_Pro3 = New System.Windows.Forms.Label()
        Me.Label_Pro4 = New System.Windows.Forms.Label()
        Me.TextBox_ListenPort = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label_ClientWriteLen = New System.Windows.Forms.Label()
        Me.Label_ClientReadLen = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label_SlaveWriteLen = New System.Windows.Forms.Label()
        Me.Label_SlaveReadLen = New System.Windows.Forms.Label()
        Me.Label_Proc1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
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
        Me.TextBox_MasterIP = New System.Windows.Forms.TextBox()
        Me.TextBox_MasterPort = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox_SlaveComPort = New System.Windows.Forms.TextBox()
        Me.CheckBox_SlaveComPort = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Ascii = New System.Windows.Forms.CheckBox()
        Me.ComboBox_LocalIpAddress = New System.Windows.Forms.ComboBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button_CounterReset = New System.Windows.Forms.Button()
        Me.Label_idoltime = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label_maxidletime = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CheckBox_NoReply = New System.Windows.Forms.CheckBox()
        Me.ComboBox_SendToMasterDelay = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ComboBox_SendToSlaveDelay = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ComboBox_WriteToMaster = New System.Windows.Forms.ComboBox()
        Me.Button_WriteToMaster = New System.Windows.Forms.Button()
        Me.Button_WriteToSlave = New System.Windows.Forms.Button()
        Me.ComboBox_WriteToSlave = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(24, 6)
        Me.Button1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(163, 50)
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
        Me.RichTextBox1.Size = New System.Drawing.Size(2106, 272)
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
        Me.RichTextBox2.Location = New System.Drawing.Point(35, 368)
        Me.RichTextBox2.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox2.Size = New System.Drawing.Size(2106, 272)
        Me.RichTextBox2.TabIndex = 4
        Me.RichTextBox2.Text = ""
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(141, 340)
        Me.Label2.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1972, 24)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'RichTextBox_Msg
        '
        Me.RichTextBox_Msg.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox_Msg.Location = New System.Drawing.Point(50, 1146)
        Me.RichTextBox_Msg.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.RichTextBox_Msg.Name = "RichTextBox_Msg"
        Me.RichTextBox_Msg.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox_Msg.Size = New System.Drawing.Size(1140, 117)
        Me.RichTextBox_Msg.TabIndex = 7
        Me.RichTextBox_Msg.Text = ""
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(1913, 1111)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(173, 28)
        Me.CheckBox1.TabIndex = 10
        Me.CheckBox1.Text = "Master Scroll"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TextBox_SlaveIp
        '
        Me.TextBox_SlaveIp.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_SlaveIp.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_SlaveIp.Location = New System.Drawing.Point(1608, 14)
        Me.TextBox_SlaveIp.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_SlaveIp.Name = "TextBox_SlaveIp"
        Me.TextBox_SlaveIp.Size = New System.Drawing.Size(212, 31)
        Me.TextBox_SlaveIp.TabIndex = 11
        Me.TextBox_SlaveIp.Text = "192.168.0.20"
        '
        'TextBox_SlavePort
        '
        Me.TextBox_SlavePort.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_SlavePort.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_SlavePort.Location = New System.Drawing.Point(1928, 14)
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
        Me.RichTextBox3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox3.Location = New System.Drawing.Point(39, 58)
        Me.RichTextBox3.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.RichTextBox3.Name = "RichTextBox3"
        Me.RichTextBox3.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox3.Size = New System.Drawing.Size(2106, 104)
        Me.RichTextBox3.TabIndex = 13
        Me.RichTextBox3.Text = ""
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(145, 172)
        Me.Label4.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1972, 24)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'RichTextBox4
        '
        Me.RichTextBox4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox4.Location = New System.Drawing.Point(39, 200)
        Me.RichTextBox4.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.RichTextBox4.Name = "RichTextBox4"
        Me.RichTextBox4.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox4.Size = New System.Drawing.Size(2106, 104)
        Me.RichTextBox4.TabIndex = 15
        Me.RichTextBox4.Text = ""
        '
        'Label_Pro1
        '
        Me.Label_Pro1.AutoSize = True
        Me.Label_Pro1.Location = New System.Drawing.Point(5, 28)
        Me.Label_Pro1.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label_Pro1.Name = "Label_Pro1"
        Me.Label_Pro1.Size = New System.Drawing.Size(122, 24)
        Me.Label_Pro1.TabIndex = 17
        Me.Label_Pro1.Text = "(1) Receive"
        '
        'Label_Pro2
        '
        Me.Label_Pro2.AutoSize = True
        Me.Label_Pro2.Location = New System.Drawing.Point(7, 340)
        Me.Label_Pro2.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label_Pro2.Name = "Label_Pro2"
        Me.Label_Pro2.Size = New System.Drawing.Size(93, 24)
        Me.Label_Pro2.TabIndex = 18
        Me.Label_Pro2.Text = "(2) Send"
        '
        'Label_Pro3
        '
        Me.Label_Pro3.AutoSize = True
        Me.Label_Pro3.Location = New System.Drawing.Point(5, 30)
        Me.Label_Pro3.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label_Pro3.Name = "Label_Pro3"
        Me.Label_Pro3.Size = New System.Drawing.Size(122, 24)
        Me.Label_Pro3.TabIndex = 19
        Me.Label_Pro3.Text = "(3) Receive"
        Me.Label_Pro3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_Pro4
        '
        Me.Label_Pro4.AutoSize = True
        Me.Label_Pro4.BackColor = System.Drawing.Color.Transparent
        Me.Label_Pro4.Location = New System.Drawing.Point(6, 172)
        Me.Label_Pro4.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label_Pro4.Name = "Label_Pro4"
        Me.Label_Pro4.Size = New System.Drawing.Size(93, 24)
        Me.Label_Pro4.TabIndex = 20
        Me.Label_Pro4.Text = "(4) Send"
        Me.Label_Pro4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TextBox_ListenPort
        '
        Me.TextBox_ListenPort.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_ListenPort.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_ListenPort.Location = New System.Drawing.Point(858, 14)
        Me.TextBox_ListenPort.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_ListenPort.Name = "TextBox_ListenPort"
        Me.TextBox_ListenPort.Size = New System.Drawing.Size(93, 31)
        Me.TextBox_ListenPort.TabIndex = 22
        Me.TextBox_ListenPort.Text = "5006"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(230, 4)
        Me.Label9.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(119, 48)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Listener " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IP Address"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(763, 8)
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
        Me.Label11.Location = New System.Drawing.Point(1467, 8)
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
        Me.Label12.Location = New System.Drawing.Point(1848, 6)
        Me.Label12.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 48)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "Slave" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Port"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.LightCyan
        Me.GroupBox1.Controls.Add(Me.Label_ClientWriteLen)
        Me.GroupBox1.Controls.Add(Me.Label_ClientReadLen)
        Me.GroupBox1.Controls.Add(Me.RichTextBox1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.RichTextBox2)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label_Pro1)
        Me.GroupBox1.Controls.Add(Me.Label_Pro2)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 62)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.GroupBox1.Size = New System.Drawing.Size(2195, 656)
        Me.GroupBox1.TabIndex = 28
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Master"
        '
        'Label_ClientWriteLen
        '
        Me.Label_ClientWriteLen.Location = New System.Drawing.Point(2121, 338)
        Me.Label_ClientWriteLen.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label_ClientWriteLen.Name = "Label_ClientWriteLen"
        Me.Label_ClientWriteLen.Size = New System.Drawing.Size(65, 24)
        Me.Label_ClientWriteLen.TabIndex = 20
        Me.Label_ClientWriteLen.Text = "1234"
        Me.Label_ClientWriteLen.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button3.Location = New System.Drawing.Point(-33, 50)
        Me.Button3.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(108, 50)
        Me.Button3.TabIndex = 35
        Me.Button3.Text = "Exit"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox2.Controls.Add(Me.Label_SlaveWriteLen)
        Me.GroupBox2.Controls.Add(Me.Label_SlaveReadLen)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.RichTextBox4)
        Me.GroupBox2.Controls.Add(Me.RichTextBox3)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label_Pro3)
        Me.GroupBox2.Controls.Add(Me.Label_Pro4)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 724)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.GroupBox2.Size = New System.Drawing.Size(2195, 320)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Slave"
        '
        'Label_SlaveWriteLen
        '
        Me.Label_SlaveWriteLen.Location = New System.Drawing.Point(2121, 172)
        Me.Label_SlaveWriteLen.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label_SlaveWriteLen.Name = "Label_SlaveWriteLen"
        Me.Label_SlaveWriteLen.Size = New System.Drawing.Size(65, 24)
        Me.Label_SlaveWriteLen.TabIndex = 22
        Me.Label_SlaveWriteLen.Text = "1234"
        Me.Label_SlaveWriteLen.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        'Label_Proc1
        '
        Me.Label_Proc1.AutoSize = True
        Me.Label_Proc1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_Proc1.Location = New System.Drawing.Point(1473, 1189)
        Me.Label_Proc1.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label_Proc1.Name = "Label_Proc1"
        Me.Label_Proc1.Size = New System.Drawing.Size(207, 24)
        Me.Label_Proc1.TabIndex = 31
        Me.Label_Proc1.Text = "1->4->3->2 (mSec)"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(1697, 1191)
        Me.Label5.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 23)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "0"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(633, 14)
        Me.Button2.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(108, 38)
        Me.Button2.TabIndex = 34
        Me.Button2.Text = "Detect"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox_ConnectClientTimeout
        '
        Me.TextBox_ConnectClientTimeout.Location = New System.Drawing.Point(2646, 1058)
        Me.TextBox_ConnectClientTimeout.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_ConnectClientTimeout.Name = "TextBox_ConnectClientTimeout"
        Me.TextBox_ConnectClientTimeout.Size = New System.Drawing.Size(71, 31)
        Me.TextBox_ConnectClientTimeout.TabIndex = 36
        Me.TextBox_ConnectClientTimeout.Text = "5"
        Me.TextBox_ConnectClientTimeout.Visible = False
        '
        'TextBox_ConnectSlaveTimeout
        '
        Me.TextBox_ConnectSlaveTimeout.Location = New System.Drawing.Point(2646, 1100)
        Me.TextBox_ConnectSlaveTimeout.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_ConnectSlaveTimeout.Name = "TextBox_ConnectSlaveTimeout"
        Me.TextBox_ConnectSlaveTimeout.Size = New System.Drawing.Size(71, 31)
        Me.TextBox_ConnectSlaveTimeout.TabIndex = 37
        Me.TextBox_ConnectSlaveTimeout.Text = "5"
        Me.TextBox_ConnectSlaveTimeout.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(2256, 1066)
        Me.Label6.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(345, 24)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Master Connection Timeout (Sec)"
        Me.Label6.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(2271, 1106)
        Me.Label7.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(330, 24)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Slave Connection Timeout (Sec)"
        Me.Label7.Visible = False
        '
        'CheckBox_Telnet
        '
        Me.CheckBox_Telnet.AutoSize = True
        Me.CheckBox_Telnet.Location = New System.Drawing.Point(2277, 90)
        Me.CheckBox_Telnet.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox_Telnet.Name = "CheckBox_Telnet"
        Me.CheckBox_Telnet.Size = New System.Drawing.Size(218, 28)
        Me.CheckBox_Telnet.TabIndex = 40
        Me.CheckBox_Telnet.Text = "MPC Telnet  Port"
        Me.CheckBox_Telnet.UseVisualStyleBackColor = True
        Me.CheckBox_Telnet.Visible = False
        '
        'TextBox_TelnetPort
        '
        Me.TextBox_TelnetPort.Enabled = False
        Me.TextBox_TelnetPort.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_TelnetPort.Location = New System.Drawing.Point(2522, 86)
        Me.TextBox_TelnetPort.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_TelnetPort.Name = "TextBox_TelnetPort"
        Me.TextBox_TelnetPort.Size = New System.Drawing.Size(54, 31)
        Me.TextBox_TelnetPort.TabIndex = 41
        Me.TextBox_TelnetPort.Text = "23"
        Me.TextBox_TelnetPort.Visible = False
        '
        'ComboBox_Timer1Interval
        '
        Me.ComboBox_Timer1Interval.FormattingEnabled = True
        Me.ComboBox_Timer1Interval.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "10", "100", "500"})
        Me.ComboBox_Timer1Interval.Location = New System.Drawing.Point(1712, 1052)
        Me.ComboBox_Timer1Interval.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.ComboBox_Timer1Interval.Name = "ComboBox_Timer1Interval"
        Me.ComboBox_Timer1Interval.Size = New System.Drawing.Size(112, 32)
        Me.ComboBox_Timer1Interval.TabIndex = 42
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(1410, 1058)
        Me.Label8.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(292, 29)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Scan Interval (mSec)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBox_MpcClient
        '
        Me.CheckBox_MpcClient.AutoSize = True
        Me.CheckBox_MpcClient.Location = New System.Drawing.Point(2370, 1204)
        Me.CheckBox_MpcClient.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox_MpcClient.Name = "CheckBox_MpcClient"
        Me.CheckBox_MpcClient.Size = New System.Drawing.Size(273, 28)
        Me.CheckBox_MpcClient.TabIndex = 44
        Me.CheckBox_MpcClient.Text = "Master Timeout Detect"
        Me.CheckBox_MpcClient.UseVisualStyleBackColor = True
        Me.CheckBox_MpcClient.Visible = False
        '
        'TextBox_ReadTmoutMsec
        '
        Me.TextBox_ReadTmoutMsec.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_ReadTmoutMsec.Location = New System.Drawing.Point(2533, 1002)
        Me.TextBox_ReadTmoutMsec.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_ReadTmoutMsec.Name = "TextBox_ReadTmoutMsec"
        Me.TextBox_ReadTmoutMsec.Size = New System.Drawing.Size(71, 31)
        Me.TextBox_ReadTmoutMsec.TabIndex = 45
        Me.TextBox_ReadTmoutMsec.Text = "3"
        Me.TextBox_ReadTmoutMsec.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(2256, 1008)
        Me.Label13.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(235, 24)
        Me.Label13.TabIndex = 46
        Me.Label13.Text = "Reading Timeout (Sec)"
        Me.Label13.Visible = False
        '
        'CheckBox_MasterReconnectWait
        '
        Me.CheckBox_MasterReconnectWait.AutoSize = True
        Me.CheckBox_MasterReconnectWait.Location = New System.Drawing.Point(2370, 1168)
        Me.CheckBox_MasterReconnectWait.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox_MasterReconnectWait.Name = "CheckBox_MasterReconnectWait"
        Me.CheckBox_MasterReconnectWait.Size = New System.Drawing.Size(237, 28)
        Me.CheckBox_MasterReconnectWait.TabIndex = 47
        Me.CheckBox_MasterReconnectWait.Text = "Reconnection (Sec)"
        Me.CheckBox_MasterReconnectWait.UseVisualStyleBackColor = True
        Me.CheckBox_MasterReconnectWait.Visible = False
        '
        'TextBox_ReconnectSec
        '
        Me.TextBox_ReconnectSec.Location = New System.Drawing.Point(2633, 1162)
        Me.TextBox_ReconnectSec.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_ReconnectSec.Name = "TextBox_ReconnectSec"
        Me.TextBox_ReconnectSec.Size = New System.Drawing.Size(71, 31)
        Me.TextBox_ReconnectSec.TabIndex = 48
        Me.TextBox_ReconnectSec.Text = "120"
        Me.TextBox_ReconnectSec.Visible = False
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(1921, 1238)
        Me.Label14.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(285, 25)
        Me.Label14.TabIndex = 49
        Me.Label14.Text = "V1.26 220825"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(2119, 1104)
        Me.Button4.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(82, 38)
        Me.Button4.TabIndex = 50
        Me.Button4.Text = "Clr"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TextBox_MasterIP
        '
        Me.TextBox_MasterIP.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_MasterIP.Location = New System.Drawing.Point(2529, 384)
        Me.TextBox_MasterIP.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_MasterIP.Name = "TextBox_MasterIP"
        Me.TextBox_MasterIP.Size = New System.Drawing.Size(212, 31)
        Me.TextBox_MasterIP.TabIndex = 51
        Me.TextBox_MasterIP.Text = "192.168.0.96"
        Me.TextBox_MasterIP.Visible = False
        '
        'TextBox_MasterPort
        '
        Me.TextBox_MasterPort.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_MasterPort.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_MasterPort.Location = New System.Drawing.Point(2594, 326)
        Me.TextBox_MasterPort.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_MasterPort.Name = "TextBox_MasterPort"
        Me.TextBox_MasterPort.Size = New System.Drawing.Size(93, 31)
        Me.TextBox_MasterPort.TabIndex = 52
        Me.TextBox_MasterPort.Text = "9000"
        Me.TextBox_MasterPort.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(2392, 378)
        Me.Label15.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(119, 48)
        Me.Label15.TabIndex = 53
        Me.Label15.Text = "Master " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IP Address"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label15.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(2401, 316)
        Me.Label16.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(113, 48)
        Me.Label16.TabIndex = 54
        Me.Label16.Text = "Master" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Com Port"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label16.Visible = False
        '
        'TextBox_SlaveComPort
        '
        Me.TextBox_SlaveComPort.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_SlaveComPort.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_SlaveComPort.Location = New System.Drawing.Point(1187, 14)
        Me.TextBox_SlaveComPort.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TextBox_SlaveComPort.Name = "TextBox_SlaveComPort"
        Me.TextBox_SlaveComPort.Size = New System.Drawing.Size(93, 31)
        Me.TextBox_SlaveComPort.TabIndex = 55
        Me.TextBox_SlaveComPort.Text = "9000"
        '
        'CheckBox_SlaveComPort
        '
        Me.CheckBox_SlaveComPort.AutoSize = True
        Me.CheckBox_SlaveComPort.Checked = True
        Me.CheckBox_SlaveComPort.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_SlaveComPort.Location = New System.Drawing.Point(992, 4)
        Me.CheckBox_SlaveComPort.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox_SlaveComPort.Name = "CheckBox_SlaveComPort"
        Me.CheckBox_SlaveComPort.Size = New System.Drawing.Size(165, 52)
        Me.CheckBox_SlaveComPort.TabIndex = 56
        Me.CheckBox_SlaveComPort.Text = "Fixed Slave" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Access Port"
        Me.CheckBox_SlaveComPort.UseVisualStyleBackColor = True
        '
        'CheckBox_Ascii
        '
        Me.CheckBox_Ascii.AutoSize = True
        Me.CheckBox_Ascii.Location = New System.Drawing.Point(1913, 1198)
        Me.CheckBox_Ascii.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox_Ascii.Name = "CheckBox_Ascii"
        Me.CheckBox_Ascii.Size = New System.Drawing.Size(237, 28)
        Me.CheckBox_Ascii.TabIndex = 57
        Me.CheckBox_Ascii.Text = "Slave ASCII Display"
        Me.CheckBox_Ascii.UseVisualStyleBackColor = True
        '
        'ComboBox_LocalIpAddress
        '
        Me.ComboBox_LocalIpAddress.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox_LocalIpAddress.FormattingEnabled = True
        Me.ComboBox_LocalIpAddress.Location = New System.Drawing.Point(371, 14)
        Me.ComboBox_LocalIpAddress.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.ComboBox_LocalIpAddress.Name = "ComboBox_LocalIpAddress"
        Me.ComboBox_LocalIpAddress.Size = New System.Drawing.Size(247, 32)
        Me.ComboBox_LocalIpAddress.TabIndex = 58
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(1913, 1156)
        Me.CheckBox2.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(158, 28)
        Me.CheckBox2.TabIndex = 59
        Me.CheckBox2.Text = "Slave Scroll"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(2119, 1150)
        Me.Button5.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(82, 38)
        Me.Button5.TabIndex = 60
        Me.Button5.Text = "Clr"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button_CounterReset
        '
        Me.Button_CounterReset.Location = New System.Drawing.Point(1993, 1054)
        Me.Button_CounterReset.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button_CounterReset.Name = "Button_CounterReset"
        Me.Button_CounterReset.Size = New System.Drawing.Size(208, 38)
        Me.Button_CounterReset.TabIndex = 61
        Me.Button_CounterReset.Text = "Counter Reset"
        Me.Button_CounterReset.UseVisualStyleBackColor = True
        '
        'Label_idoltime
        '
        Me.Label_idoltime.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_idoltime.Location = New System.Drawing.Point(1551, 1228)
        Me.Label_idoltime.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label_idoltime.Name = "Label_idoltime"
        Me.Label_idoltime.Size = New System.Drawing.Size(87, 20)
        Me.Label_idoltime.TabIndex = 62
        Me.Label_idoltime.Text = "0"
        Me.Label_idoltime.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(1402, 1228)
        Me.Label17.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(131, 24)
        Me.Label17.TabIndex = 63
        Me.Label17.Text = "Idling(mSec)"
        '
        'Label_maxidletime
        '
        Me.Label_maxidletime.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_maxidletime.Location = New System.Drawing.Point(1697, 1228)
        Me.Label_maxidletime.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label_maxidletime.Name = "Label_maxidletime"
        Me.Label_maxidletime.Size = New System.Drawing.Size(87, 20)
        Me.Label_maxidletime.TabIndex = 64
        Me.Label_maxidletime.Text = "-"
        Me.Label_maxidletime.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(1785, 1218)
        Me.Button6.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(46, 38)
        Me.Button6.TabIndex = 65
        Me.Button6.Text = "C"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(1642, 1228)
        Me.Label18.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(50, 24)
        Me.Label18.TabIndex = 66
        Me.Label18.Text = "Max"
        '
        'CheckBox_NoReply
        '
        Me.CheckBox_NoReply.AutoSize = True
        Me.CheckBox_NoReply.Location = New System.Drawing.Point(2260, 924)
        Me.CheckBox_NoReply.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CheckBox_NoReply.Name = "CheckBox_NoReply"
        Me.CheckBox_NoReply.Size = New System.Drawing.Size(276, 28)
        Me.CheckBox_NoReply.TabIndex = 67
        Me.CheckBox_NoReply.Text = "Slave->Master NoReply"
        Me.CheckBox_NoReply.UseVisualStyleBackColor = True
        Me.CheckBox_NoReply.Visible = False
        '
        'ComboBox_SendToMasterDelay
        '
        Me.ComboBox_SendToMasterDelay.FormattingEnabled = True
        Me.ComboBox_SendToMasterDelay.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "20", "30", "40", "50", "60", "70", "80", "90", "100", "250", "500", "1000"})
        Me.ComboBox_SendToMasterDelay.Location = New System.Drawing.Point(1712, 1094)
        Me.ComboBox_SendToMasterDelay.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.ComboBox_SendToMasterDelay.Name = "ComboBox_SendToMasterDelay"
        Me.ComboBox_SendToMasterDelay.Size = New System.Drawing.Size(112, 32)
        Me.ComboBox_SendToMasterDelay.TabIndex = 68
        Me.ComboBox_SendToMasterDelay.Text = "0"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(1372, 1097)
        Me.Label19.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(333, 27)
        Me.Label19.TabIndex = 69
        Me.Label19.Text = "SendToMaserDelay (mSec)"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBox_SendToSlaveDelay
        '
        Me.ComboBox_SendToSlaveDelay.FormattingEnabled = True
        Me.ComboBox_SendToSlaveDelay.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "20", "30", "40", "50", "60", "70", "80", "90", "100", "250", "500", "1000"})
        Me.ComboBox_SendToSlaveDelay.Location = New System.Drawing.Point(1712, 1137)
        Me.ComboBox_SendToSlaveDelay.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.ComboBox_SendToSlaveDelay.Name = "ComboBox_SendToSlaveDelay"
        Me.ComboBox_SendToSlaveDelay.Size = New System.Drawing.Size(112, 32)
        Me.ComboBox_SendToSlaveDelay.TabIndex = 70
        Me.ComboBox_SendToSlaveDelay.Text = "0"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(1369, 1139)
        Me.Label20.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(333, 27)
        Me.Label20.TabIndex = 71
        Me.Label20.Text = "SendToSlaveDelay (mSec)"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBox_WriteToMaster
        '
        Me.ComboBox_WriteToMaster.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox_WriteToMaster.FormattingEnabled = True
        Me.ComboBox_WriteToMaster.Location = New System.Drawing.Point(223, 1055)
        Me.ComboBox_WriteToMaster.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ComboBox_WriteToMaster.Name = "ComboBox_WriteToMaster"
        Me.ComboBox_WriteToMaster.Size = New System.Drawing.Size(967, 32)
        Me.ComboBox_WriteToMaster.TabIndex = 81
        '
        'Button_WriteToMaster
        '
        Me.Button_WriteToMaster.Location = New System.Drawing.Point(1209, 1053)
        Me.Button_WriteToMaster.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.Button_WriteToMaster.Name = "Button_WriteToMaster"
        Me.Button_WriteToMaster.Size = New System.Drawing.Size(140, 38)
        Me.Button_WriteToMaster.TabIndex = 82
        Me.Button_WriteToMaster.Text = "to Master"
        Me.Button_WriteToMaster.UseVisualStyleBackColor = True
        '
        'Button_WriteToSlave
        '
        Me.Button_WriteToSlave.Location = New System.Drawing.Point(1209, 1100)
        Me.Button_WriteToSlave.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.Button_WriteToSlave.Name = "Button_WriteToSlave"
        Me.Button_WriteToSlave.Size = New System.Drawing.Size(140, 38)
        Me.Button_WriteToSlave.TabIndex = 83
        Me.Button_WriteToSlave.Text = "to Slave"
        Me.Button_WriteToSlave.UseVisualStyleBackColor = True
        '
        'ComboBox_WriteToSlave
        '
        Me.ComboBox_WriteToSlave.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox_WriteToSlave.FormattingEnabled = True
        Me.ComboBox_WriteToSlave.Location = New System.Drawing.Point(223, 1101)
        Me.ComboBox_WriteToSlave.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.ComboBox_WriteToSlave.Name = "ComboBox_WriteToSlave"
        Me.ComboBox_WriteToSlave.Size = New System.Drawing.Size(967, 32)
        Me.ComboBox_WriteToSlave.TabIndex = 84
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(12, 1060)
        Me.Label21.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(181, 72)
        Me.Label21.TabIndex = 85
        Me.Label21.Text = "Write Hex" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "example:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "41 42 0D /*AB\r"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(2700, 1271)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.ComboBox_WriteToSlave)
        Me.Controls.Add(Me.Button_WriteToSlave)
        Me.Controls.Add(Me.Button_WriteToMaster)
        Me.Controls.Add(Me.ComboBox_WriteToMaster)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.ComboBox_SendToSlaveDelay)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.ComboBox_SendToMasterDelay)
        Me.Controls.Add(Me.CheckBox_NoReply)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Label_maxidletime)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label_idoltime)
        Me.Controls.Add(Me.Button_CounterReset)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.ComboBox_LocalIpAddress)
        Me.Controls.Add(Me.CheckBox_Ascii)
        Me.Controls.Add(Me.TextBox_SlaveComPort)
        Me.Controls.Add(Me.CheckBox_SlaveComPort)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TextBox_MasterPort)
        Me.Controls.Add(Me.TextBox_MasterIP)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TextBox_ReconnectSec)
        Me.Controls.Add(Me.CheckBox_MasterReconnectWait)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TextBox_ReadTmoutMsec)
        Me.Controls.Add(Me.CheckBox_MpcClient)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ComboBox_Timer1Interval)
        Me.Controls.Add(Me.TextBox_TelnetPort)
        Me.Controls.Add(Me.CheckBox_Telnet)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox_ConnectSlaveTimeout)
        Me.Controls.Add(Me.TextBox_ConnectClientTimeout)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label_Proc1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBox_ListenPort)
        Me.Controls.Add(Me.TextBox_SlavePort)
        Me.Controls.Add(Me.TextBox_SlaveIp)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.RichTextBox_Msg)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label5)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "UDP Mon"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox_Msg As System.Windows.Forms.RichTextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_SlaveIp As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_SlavePort As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox3 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox4 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label_Pro1 As System.Windows.Forms.Label
    Friend WithEvents Label_Pro2 As System.Windows.Forms.Label
    Friend WithEvents Label_Pro3 As System.Windows.Forms.Label
    Friend WithEvents Label_Pro4 As System.Windows.Forms.Label
    Friend WithEvents TextBox_ListenPort As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label_Proc1 As System.Windows.Forms.Label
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
    Friend WithEvents Label_ClientWriteLen As System.Windows.Forms.Label
    Friend WithEvents Label_SlaveWriteLen As System.Windows.Forms.Label
    Friend WithEvents Label_SlaveReadLen As System.Windows.Forms.Label
    Friend WithEvents CheckBox_MpcClient As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_ReadTmoutMsec As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_MasterReconnectWait As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_ReconnectSec As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox_MasterIP As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_MasterPort As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox_SlaveComPort As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox_SlaveComPort As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Ascii As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox_LocalIpAddress As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button_CounterReset As System.Windows.Forms.Button
    Friend WithEvents Label_idoltime As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label_maxidletime As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_NoReply As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox_SendToMasterDelay As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_SendToSlaveDelay As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_WriteToMaster As System.Windows.Forms.ComboBox
    Friend WithEvents Button_WriteToMaster As System.Windows.Forms.Button
    Friend WithEvents Button_WriteToSlave As System.Windows.Forms.Button
    Friend WithEvents ComboBox_WriteToSlave As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label

End Class
