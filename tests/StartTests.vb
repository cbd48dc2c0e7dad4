Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' Each program starts through its own MyApplication, the fields that Form1_Load fills are
''' changed on screen and the window is closed; at the next start they come back.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub UdpTermMBringsTheFieldsBackAtTheNextStart()
        ComeBackAtTheNextStart(UdpTermM.My.Application, UdpTermM.My.Settings, Function() New UdpTermM.Form1(),
            {"TextBox_ListenerIp", "TextBox_ListenPort", "TextBox_TelnetPort", "TextBox_SlaveIp", "TextBox_SlavePort",
             "TextBox_ConnectClientTimeout", "TextBox_ConnectSlaveTimeout", "TextBox_ReadTmoutMsec", "CheckBox_Telnet",
             "CheckBox_MpcClient", "CheckBox_MasterReconnectWait", "TextBox_ReconnectSec", "CheckBox_SlaveComPort",
             "RadioButton_Binary"},
            {"ComboBox_WriteText", "ComboBox_WriteBinary"})
    End Sub

    <Fact>
    Public Sub TcpTermMBringsTheFieldsBackAtTheNextStart()
        ComeBackAtTheNextStart(TcpTermM.My.Application, TcpTermM.My.Settings, Function() New TcpTermM.Form1(),
            {"TextBox_ListenerIp", "TextBox_ListenPort", "TextBox_TelnetPort", "TextBox_SlaveIp", "TextBox_SlavePort",
             "TextBox_ConnectClientTimeout", "TextBox_ConnectSlaveTimeout", "TextBox_ReadTmoutMsec", "CheckBox_Telnet",
             "CheckBox_MpcClient", "CheckBox_MasterReconnectWait", "TextBox_ReconnectSec", "TextBox_FixOwnPort",
             "RadioButton_Binary"},
            {"ComboBox_WriteText", "ComboBox_WriteBinary"})
    End Sub

    <Fact>
    Public Sub UdpMonBringsTheFieldsBackAtTheNextStart()
        ComeBackAtTheNextStart(UdpMon.My.Application, UdpMon.My.Settings, Function() New UdpMon.Form1(),
            {"ComboBox_LocalIpAddress", "TextBox_ListenPort", "TextBox_TelnetPort", "TextBox_SlaveIp", "TextBox_SlavePort",
             "TextBox_ConnectClientTimeout", "TextBox_ConnectSlaveTimeout", "TextBox_ReadTmoutMsec", "CheckBox_Telnet",
             "CheckBox_MpcClient", "CheckBox_MasterReconnectWait", "TextBox_ReconnectSec", "TextBox_MasterIP",
             "TextBox_MasterPort", "TextBox_SlaveComPort", "CheckBox_SlaveComPort", "CheckBox_Ascii", "CheckBox2"},
            {"ComboBox_WriteToSlave", "ComboBox_WriteToMaster"})
    End Sub

    ''' <summary>
    ''' Runs the program twice: first through its own MyApplication, where every listed field is
    ''' changed and every history list refilled before the window closes, then as a fresh Form1
    ''' after the stored settings are read back. Each changed value must reappear after the restart.
    ''' The settings are reset before and after the test, so no test inherits values from another.
    ''' </summary>
    Private Shared Sub ComeBackAtTheNextStart(ByVal app As WindowsFormsApplicationBase, ByVal settings As Configuration.ApplicationSettingsBase,
                                              ByVal nextStart As Func(Of Form), ByVal fields As String(), ByVal histories As String())
        ' Filled inside the callback, because the first window no longer exists once RunProgram
        ' returns; the assertion on it is made after the run.
        Dim ruler As String = Nothing
        Dim onScreen As New List(Of String)
        ' Starting from defaults means a value that happened to be saved by an earlier run cannot
        ' make the comparison pass by itself.
        settings.Reset()
        Try
            ' RunProgram blocks inside app.Run until the form.Close below ends the message loop,
            ' so everything after this call sees the program fully shut down.
            RunProgram(app, Sub(form)
                                ruler = form.Controls.Find("Label1", True)(0).Text
                                For i As Integer = 0 To fields.Length - 1
                                    ' The index makes each text field's value distinct. Index 0
                                    ' becomes "11" and index 13 becomes "24", so two fields whose
                                    ' values were loaded into each other's places would fail the
                                    ' check.
                                    onScreen.Add(Change(form.Controls.Find(fields(i), True)(0), i))
                                Next
                                For Each name As String In histories
                                    Dim box As ComboBox = form.Controls.Find(name, True)(0)
                                    ' Clearing first means the expected history is exactly these
                                    ' two items, whatever the program loaded at start.
                                    box.Items.Clear()
                                    box.Items.AddRange({name & "1", name & "2"})
                                Next
                                form.Close()
                            End Sub)
            Assert.StartsWith("00 01 02 ", ruler)

            ' Reload drops the values held in memory and rereads the stored ones, so the second
            ' form sees only what the first run persisted.
            settings.Reload()
            ' Built directly rather than through MyApplication; Show raises Load, which is where
            ' the fields are filled.
            Dim again As Form = nextStart()
            again.Show()
            For i As Integer = 0 To fields.Length - 1
                ' The field name is put on both sides, so a failing comparison names the field
                ' involved.
                Assert.Equal(fields(i) & " " & onScreen(i), fields(i) & " " & State(again.Controls.Find(fields(i), True)(0)))
            Next
            For Each name As String In histories
                Dim box As ComboBox = again.Controls.Find(name, True)(0)
                ' The comparison is made in order, so the history must keep "...1" ahead of
                ' "...2".
                Assert.Equal({name & "1", name & "2"}, box.Items.Cast(Of String)())
            Next
            again.Close()
        Finally
            settings.Reset()
        End Try
    End Sub

    ''' <summary>Changes a field from what it shows and returns the new state.</summary>
    Private Shared Function Change(ByVal field As Control, ByVal index As Integer) As String
        ' A check box is flipped so its new state differs from whatever Load gave it. A radio
        ' button is only set, so the test expects it to read True after the restart.
        If TypeOf field Is CheckBox Then
            CType(field, CheckBox).Checked = Not CType(field, CheckBox).Checked
        ElseIf TypeOf field Is RadioButton Then
            CType(field, RadioButton).Checked = True
        Else
            field.Text = (11 + index).ToString
        End If
        ' The expected value is read back from the control rather than taken from what was
        ' assigned, so any adjustment the control makes to the text is included.
        Return State(field)
    End Function

    ''' <summary>
    ''' Check boxes and radio buttons compare as "True"/"False"; every other control compares by its
    ''' Text.
    ''' </summary>
    Private Shared Function State(ByVal field As Control) As String
        If TypeOf field Is CheckBox Then Return CType(field, CheckBox).Checked.ToString
        If TypeOf field Is RadioButton Then Return CType(field, RadioButton).Checked.ToString
        Return field.Text
    End Function

End Class
