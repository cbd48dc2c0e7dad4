Namespace My

    ''' <summary>
    ''' The settings that Form1_Load shows and Form1_FormClosing writes back, kept per user and
    ''' saved by My.Application on exit. Every address points at this machine until changed.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")> _
        Public Property ListenerIP() As String
            Get
                Return CType(Me("ListenerIP"), String)
            End Get
            Set(ByVal value As String)
                Me("ListenerIP") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("9000")> _
        Public Property ListenPort() As String
            Get
                Return CType(Me("ListenPort"), String)
            End Get
            Set(ByVal value As String)
                Me("ListenPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("23")> _
        Public Property TelnetPort() As String
            Get
                Return CType(Me("TelnetPort"), String)
            End Get
            Set(ByVal value As String)
                Me("TelnetPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")> _
        Public Property SlaveIp() As String
            Get
                Return CType(Me("SlaveIp"), String)
            End Get
            Set(ByVal value As String)
                Me("SlaveIp") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("9000")> _
        Public Property SlavePort() As String
            Get
                Return CType(Me("SlavePort"), String)
            End Get
            Set(ByVal value As String)
                Me("SlavePort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("5")> _
        Public Property ClientConnectTimout() As String
            Get
                Return CType(Me("ClientConnectTimout"), String)
            End Get
            Set(ByVal value As String)
                Me("ClientConnectTimout") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("5")> _
        Public Property SlaveConnectTimout() As String
            Get
                Return CType(Me("SlaveConnectTimout"), String)
            End Get
            Set(ByVal value As String)
                Me("SlaveConnectTimout") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("3")> _
        Public Property ReadTimeOut() As String
            Get
                Return CType(Me("ReadTimeOut"), String)
            End Get
            Set(ByVal value As String)
                Me("ReadTimeOut") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property MpcTelnet() As Boolean
            Get
                Return CType(Me("MpcTelnet"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("MpcTelnet") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property MpcClient() As Boolean
            Get
                Return CType(Me("MpcClient"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("MpcClient") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property MasterReconnectWait() As Boolean
            Get
                Return CType(Me("MasterReconnectWait"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("MasterReconnectWait") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("120")> _
        Public Property ReconnectTime() As String
            Get
                Return CType(Me("ReconnectTime"), String)
            End Get
            Set(ByVal value As String)
                Me("ReconnectTime") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property FixedSlaveComPort() As Boolean
            Get
                Return CType(Me("FixedSlaveComPort"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("FixedSlaveComPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property Rpeatmode() As Boolean
            Get
                Return CType(Me("Rpeatmode"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("Rpeatmode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteText0() As String
            Get
                Return CType(Me("WriteText0"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteText0") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteText1() As String
            Get
                Return CType(Me("WriteText1"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteText1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteText2() As String
            Get
                Return CType(Me("WriteText2"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteText2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteText3() As String
            Get
                Return CType(Me("WriteText3"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteText3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteText4() As String
            Get
                Return CType(Me("WriteText4"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteText4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteText5() As String
            Get
                Return CType(Me("WriteText5"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteText5") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteText6() As String
            Get
                Return CType(Me("WriteText6"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteText6") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteText7() As String
            Get
                Return CType(Me("WriteText7"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteText7") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteText8() As String
            Get
                Return CType(Me("WriteText8"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteText8") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteText9() As String
            Get
                Return CType(Me("WriteText9"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteText9") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteBin0() As String
            Get
                Return CType(Me("WriteBin0"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteBin0") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteBin1() As String
            Get
                Return CType(Me("WriteBin1"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteBin1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteBin2() As String
            Get
                Return CType(Me("WriteBin2"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteBin2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteBin3() As String
            Get
                Return CType(Me("WriteBin3"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteBin3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteBin4() As String
            Get
                Return CType(Me("WriteBin4"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteBin4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteBin5() As String
            Get
                Return CType(Me("WriteBin5"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteBin5") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteBin6() As String
            Get
                Return CType(Me("WriteBin6"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteBin6") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteBin7() As String
            Get
                Return CType(Me("WriteBin7"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteBin7") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteBin8() As String
            Get
                Return CType(Me("WriteBin8"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteBin8") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteBin9() As String
            Get
                Return CType(Me("WriteBin9"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteBin9") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.UdpTermM.My.MySettings
            Get
                Return Global.UdpTermM.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
