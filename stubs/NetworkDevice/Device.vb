' Stand-in for a Device Suite network device (a keypad with its IP module), so that the network
' programming jobs can run on this machine. It answers on the address it is given:
'   TCP 55555: DSD? (identity), ERP/PGP/RST/RDP (project memory), ERM/WRA/WRB/WRE/PJP/RBT
'              (keypad firmware upgrade); every command is answered ACK except DSD? and RDP.
'   UDP 55555: the DSD? discovery broadcast, answered from the device's own address with the IP
'              module's product and firmware too.
'   HTTP 80:   PUT of the web image or a touchscreen file, kept by its path.
' What is programmed is kept in memory, so an upload returns what was sent.
Public Class Device
    Public ReadOnly Address As IPAddress
    Public Product, Firmware, Label, IPProduct, IPFirmware As String

    ' Project memory (24-bit offsets); FF where nothing was written.
    Public ReadOnly ProjectMemory(&HFFFFFF + 48) As Byte
    ' Firmware written by WRA address / WRB blocks / WRE, kept by address.
    Public ReadOnly FirmwareBlocks As New Dictionary(Of Integer, Byte())
    ' Files received by HTTP PUT, kept by path.
    Public ReadOnly Files As New Dictionary(Of String, Byte())

    Private ReadOnly Lengths As New Dictionary(Of String, Integer) From {
        {"DSD", 4}, {"ERP", 3}, {"PGP", 54}, {"RST", 3}, {"RDP", 6},
        {"ERM", 6}, {"WRA", 6}, {"WRB", 52}, {"WRE", 3}, {"PJP", 9}, {"RBT", 3}}
    Private WriteAddress As Integer
    Private WriteBuffer As New List(Of Byte)
    Private Tcp As TcpListener

    Public Sub New(Address As String, Product As String, Firmware As String, Label As String, IPProduct As String, IPFirmware As String)
        Me.Address = IPAddress.Parse(Address)
        Me.Product = Product : Me.Firmware = Firmware : Me.Label = Label
        Me.IPProduct = IPProduct : Me.IPFirmware = IPFirmware
        EraseProject()
    End Sub

    Private Sub EraseProject()
        For i As Integer = 0 To ProjectMemory.Length - 1
            ProjectMemory(i) = &HFF
        Next
    End Sub

    ''' <summary>
    ''' The DSD= answer: product, firmware and label, then whatever Extra adds.
    ''' </summary>
    Private Function Identity(Extra As String) As Byte()
        Return Encoding.ASCII.GetBytes("DSD=" & Product & "|" & Firmware & "|" & Label & Extra)
    End Function

    Public Sub Start(WithDiscoveryAndHttp As Boolean)
        Tcp = New TcpListener(Address, 55555)
        Tcp.Start()
        Run(AddressOf AcceptClients)
        If WithDiscoveryAndHttp Then
            Run(AddressOf AnswerDiscovery)
            Run(AddressOf AcceptPuts)
        End If
    End Sub

    Public Sub [Stop]()
        Tcp.Stop()
    End Sub

    Private Shared Sub Run(Work As ThreadStart)
        Dim Worker As New Thread(Work) With {.IsBackground = True}
        Worker.Start()
    End Sub

    Private Sub AcceptClients()
        Try
            Do
                Dim Client As TcpClient = Tcp.AcceptTcpClient()
                Run(Sub() Serve(Client))
            Loop
        Catch ex As SocketException
            ' Stopped.
        End Try
    End Sub

    Private Sub Serve(Client As TcpClient)
        Dim Stream As NetworkStream = Client.GetStream()
        Dim Pending As New List(Of Byte)
        Dim Buffer(4095) As Byte
        Try
            Do
                Dim Count As Integer = Stream.Read(Buffer, 0, Buffer.Length)
                If Count = 0 Then Exit Do
                Pending.AddRange(Buffer.Take(Count))
                Do While Pending.Count >= 3
                    Dim Command As String = Encoding.ASCII.GetString(Pending.Take(3).ToArray)
                    If Not Lengths.ContainsKey(Command) Then
                        Pending.RemoveAt(0)
                        Continue Do
                    End If
                    If Pending.Count < Lengths(Command) Then Exit Do
                    Dim Message() As Byte = Pending.Take(Lengths(Command)).ToArray
                    Pending.RemoveRange(0, Message.Length)
                    Dim Reply() As Byte = Answer(Command, Message)
                    Stream.Write(Reply, 0, Reply.Length)
                Loop
            Loop
        Catch ex As Exception
            ' The programmer closed the connection.
        End Try
        Client.Close()
    End Sub

    Private Shared Function Offset(Message() As Byte) As Integer
        Return Message(3) * 65536 + Message(4) * 256 + Message(5)
    End Function

    Public Function Answer(Command As String, Message() As Byte) As Byte()
        SyncLock Me
            Select Case Command
                Case "DSD"
                    Return Identity("")
                Case "ERP"
                    EraseProject()
                Case "PGP"
                    Array.Copy(Message, 6, ProjectMemory, Offset(Message), 48)
                Case "RDP"
                    Return ProjectMemory.Skip(Offset(Message)).Take(48).ToArray
                Case "WRA"
                    WriteAddress = Offset(Message)
                    WriteBuffer.Clear()
                Case "WRB"
                    WriteBuffer.AddRange(Message.Skip(3))
                Case "WRE"
                    FirmwareBlocks(WriteAddress) = WriteBuffer.ToArray
                    WriteBuffer.Clear()
            End Select
            ' RST, ERM, PJP and RBT need no more than their acknowledgement here.
            Return Encoding.ASCII.GetBytes("ACK")
        End SyncLock
    End Function

    Private Sub AnswerDiscovery()
        ' The search goes to 255.255.255.255:55555. A socket bound there hears it beside the
        ' program's own socket on that port and other stand-ins; the answer leaves from Address.
        Dim Listener As New UdpClient()
        Listener.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        Listener.Client.Bind(New IPEndPoint(IPAddress.Broadcast, 55555))
        Dim Udp As New UdpClient(New IPEndPoint(Address, 0))
        Do
            Dim Sender As New IPEndPoint(IPAddress.Any, 0)
            Dim Data() As Byte = Listener.Receive(Sender)
            If Encoding.ASCII.GetString(Data) = "DSD?" Then
                Dim Reply() As Byte = Identity("|" & IPProduct & "|" & IPFirmware)
                Udp.Send(Reply, Reply.Length, Sender)
            End If
        Loop
    End Sub

    Private Sub AcceptPuts()
        Dim Http As New HttpListener
        Http.Prefixes.Add("http://" & Address.ToString & ":80/")
        Http.Start()
        Do
            Dim Context As HttpListenerContext = Http.GetContext()
            If Context.Request.HttpMethod = "PUT" Then
                Using Body As New IO.MemoryStream
                    Context.Request.InputStream.CopyTo(Body)
                    SyncLock Me
                        Files(Context.Request.Url.AbsolutePath) = Body.ToArray
                    End SyncLock
                End Using
                Console.WriteLine("PUT " & Context.Request.Url.AbsolutePath)
            Else
                Context.Response.StatusCode = 405
            End If
            Context.Response.Close()
        Loop
    End Sub

End Class
