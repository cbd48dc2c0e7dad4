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
         Global.System.Configuration.DefaultSettingValueAttribute("5006")> _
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
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")> _
        Public Property MasterIP() As String
            Get
                Return CType(Me("MasterIP"), String)
            End Get
            Set(ByVal value As String)
                Me("MasterIP") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("9000")> _
        Public Property MasterComPort() As String
            Get
                Return CType(Me("MasterComPort"), String)
            End Get
            Set(ByVal value As String)
                Me("MasterComPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("9000")> _
        Public Property SlaveComPort() As String
            Get
                Return CType(Me("SlaveComPort"), String)
            End Get
            Set(ByVal value As String)
                Me("SlaveComPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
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
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SlaveAsciiDisp() As Boolean
            Get
                Return CType(Me("SlaveAsciiDisp"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SlaveAsciiDisp") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SlaveMonitor() As Boolean
            Get
                Return CType(Me("SlaveMonitor"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SlaveMonitor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToSlave0() As String
            Get
                Return CType(Me("WriteToSlave0"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToSlave0") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToSlave1() As String
            Get
                Return CType(Me("WriteToSlave1"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToSlave1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToSlave2() As String
            Get
                Return CType(Me("WriteToSlave2"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToSlave2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToSlave3() As String
            Get
                Return CType(Me("WriteToSlave3"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToSlave3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToSlave4() As String
            Get
                Return CType(Me("WriteToSlave4"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToSlave4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToSlave5() As String
            Get
                Return CType(Me("WriteToSlave5"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToSlave5") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToSlave6() As String
            Get
                Return CType(Me("WriteToSlave6"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToSlave6") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToSlave7() As String
            Get
                Return CType(Me("WriteToSlave7"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToSlave7") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToSlave8() As String
            Get
                Return CType(Me("WriteToSlave8"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToSlave8") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToSlave9() As String
            Get
                Return CType(Me("WriteToSlave9"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToSlave9") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToMaster0() As String
            Get
                Return CType(Me("WriteToMaster0"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToMaster0") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToMaster1() As String
            Get
                Return CType(Me("WriteToMaster1"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToMaster1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToMaster2() As String
            Get
                Return CType(Me("WriteToMaster2"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToMaster2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToMaster3() As String
            Get
                Return CType(Me("WriteToMaster3"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToMaster3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToMaster4() As String
            Get
                Return CType(Me("WriteToMaster4"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToMaster4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToMaster5() As String
            Get
                Return CType(Me("WriteToMaster5"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToMaster5") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToMaster6() As String
            Get
                Return CType(Me("WriteToMaster6"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToMaster6") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToMaster7() As String
            Get
                Return CType(Me("WriteToMaster7"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToMaster7") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToMaster8() As String
            Get
                Return CType(Me("WriteToMaster8"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToMaster8") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WriteToMaster9() As String
            Get
                Return CType(Me("WriteToMaster9"), String)
            End Get
            Set(ByVal value As String)
                Me("WriteToMaster9") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.UdpMon.My.MySettings
            Get
                Return Global.UdpMon.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
