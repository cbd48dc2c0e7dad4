''' <summary>
''' What the tests share: pumping the form's messages so that its timers tick, and the test's own
''' sockets on 127.0.0.1.
''' </summary>
Module Ui

    ''' <summary>Pumps messages until the condition holds or the time is up.</summary>
    Function PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal ms As Integer = 5000) As Boolean
        Dim deadline As DateTime = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(2)
        Loop While Now < deadline
        Return False
    End Function

    Sub Pump(ByVal ms As Integer)
        PumpUntil(Function() False, ms)
    End Sub

    Function PortOf(ByVal peer As Socket) As Integer
        Return CType(peer.LocalEndPoint, IPEndPoint).Port
    End Function

    Function FreePort() As Integer
        Using probe As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            Return PortOf(probe.Client)
        End Using
    End Function

    ''' <summary>The next datagram for the peer, pumping while it waits; Nothing if none comes.</summary>
    Function ReceiveFrom(ByVal peer As UdpClient, ByRef from As IPEndPoint, Optional ByVal ms As Integer = 3000) As String
        If Not PumpUntil(Function() peer.Available > 0, ms) Then Return Nothing
        Return HexOf(peer.Receive(from))
    End Function

    Function HexOf(ByVal data As Byte()) As String
        Return BitConverter.ToString(data).Replace("-", " ")
    End Function

    Function Bytes(ByVal value As String) As Byte()
        Return Text.Encoding.ASCII.GetBytes(value)
    End Function

    ''' <summary>A click on a control that has no PerformClick, such as a label.</summary>
    Sub ClickOn(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Runs the program's own start and hands its main window to the test once shown.</summary>
    Sub RunProgram(ByVal app As Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase, ByVal whenShown As Action(Of Form))
        Dim shown As Boolean = False
        Dim idle As EventHandler = Sub(sender, e)
                                       If shown OrElse Application.OpenForms.Count = 0 Then Return
                                       shown = True
                                       whenShown(Application.OpenForms(Application.OpenForms.Count - 1))
                                   End Sub
        AddHandler Application.Idle, idle
        Try
            app.Run(New String() {})
        Finally
            RemoveHandler Application.Idle, idle
        End Try
        Assert.True(shown)
    End Sub

End Module
