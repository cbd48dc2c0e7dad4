' A stand-in for the slave device (the controller that UdpTermM, TcpTermM and UdpMon talk to),
' which cannot be had here. It listens on 127.0.0.1 on a UDP port and a TCP port, prints each
' block it receives in hex and sends the block back to whoever sent it.
' Start: mono SlaveStub.exe [UDP port] [TCP port]; both ports are 9000 when not given.
Module SlaveStub

    Sub Main(ByVal args As String())
        Dim udpPort As Integer = If(args.Length > 0, CInt(args(0)), 9000)
        Dim tcpPort As Integer = If(args.Length > 1, CInt(args(1)), 9000)
        Dim udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, udpPort))
        Dim listener As New TcpListener(IPAddress.Loopback, tcpPort)
        listener.Start()
        Console.WriteLine("Slave stand-in on 127.0.0.1: UDP " & udpPort & ", TCP " & tcpPort)
        StartThread(Sub() EchoUdp(udp))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            StartThread(Sub() EchoTcp(client))
        Loop
    End Sub

    Private Sub StartThread(ByVal work As Threading.ThreadStart)
        Dim worker As New Threading.Thread(work)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Private Sub EchoUdp(ByVal udp As UdpClient)
        Do
            Dim remoteEP As IPEndPoint = Nothing
            Try
                Dim data As Byte() = udp.Receive(remoteEP)
                Show("UDP", remoteEP, data, data.Length)
                udp.Send(data, data.Length, remoteEP)
            Catch ex As SocketException
                Console.WriteLine("UDP " & ex.Message)
            End Try
        Loop
    End Sub

    Private Sub EchoTcp(ByVal client As TcpClient)
        Dim remoteEP As IPEndPoint = CType(client.Client.RemoteEndPoint, IPEndPoint)
        Console.WriteLine("TCP connected " & remoteEP.ToString)
        Try
            Dim stream As NetworkStream = client.GetStream()
            Dim buffer(4095) As Byte
            Dim count As Integer = stream.Read(buffer, 0, buffer.Length)
            Do While count > 0
                Show("TCP", remoteEP, buffer, count)
                stream.Write(buffer, 0, count)
                count = stream.Read(buffer, 0, buffer.Length)
            Loop
        Catch ex As IO.IOException
        End Try
        client.Close()
        Console.WriteLine("TCP closed " & remoteEP.ToString)
    End Sub

    Private Sub Show(ByVal kind As String, ByVal remoteEP As IPEndPoint, ByVal data As Byte(), ByVal count As Integer)
        Console.WriteLine(kind & " " & remoteEP.ToString & ": " & BitConverter.ToString(data, 0, count).Replace("-", " "))
    End Sub

End Module
