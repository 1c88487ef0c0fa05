' Provides LAN helpers for finding devices by UDP broadcast, resolving MAC addresses with the
' Windows SendARP call, keeping TCP connections addressed by integer index, and uploading a file
' by HTTP PUT. Discovery runs on a BackgroundWorker. StartNetworkDeviceDiscovery resets the shared
' NetworkDiscovery state, the worker fills its Devices list and sets Updated, and the completion
' handler clears IsRunning, so callers poll those flags. TCPConnect returns slot indexes that
' TCPSend, TCPReceive and TCPDisconnect take as their socket argument.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.Text

Public Class clsNetworkFunctions
    ''' <summary>
    ''' Length of the listening window after the broadcast; replies arriving later are not read.
    ''' </summary>
    Const DEVICE_SEARCH_TIMEOUT_MS As UInteger = 5000
    ''' <summary>
    ''' IsRunning stays true from start until the worker ends, and Updated turns true when a device
    ''' is added; this class never sets Updated back to false during a run.
    ''' </summary>
    Public Structure strNetworkDiscovery
        Dim IsRunning As Boolean
        Dim Updated As Boolean
        Dim Devices As List(Of strNetworkDevice)
    End Structure
    ''' <summary>
    ''' Product, FW and Name come from the reply text, IP from the sender's endpoint and MAC from an
    ''' ARP lookup.
    ''' </summary>
    Public Structure strNetworkDevice
        Dim Product As String
        Dim Name As String
        Dim FW As String
        Dim IP As String
        Dim MAC As String
    End Structure
    Public NetworkDiscovery As strNetworkDiscovery
    Dim MyUdpClient As UdpClient
    Dim bwUdpClient As BackgroundWorker
    ''' <summary>
    ''' The array index is the handle TCPConnect returns; the array grows by one slot when no slot
    ''' is free.
    ''' </summary>
    Dim MyTcpClients() As TcpClient

    Public Declare Function SendARP Lib "iphlpapi.dll" (ByVal DestIP As Int32,
                                                        ByVal SrcIP As Int32,
                                                        ByVal pMacAddr() As Byte,
                                                        ByRef PhyAddrLen As Int32) As Int32

    ''' <summary>
    ''' Returns the six bytes as dash-separated hex pairs, or "" only if parsing or the call throws;
    ''' the SendARP result code is not checked.
    ''' </summary>
    Public Function GetMacAddress(ByVal IP As String) As String
        Try
            Dim hostAddress = IPAddress.Parse(IP)
            Dim macAddr(5) As Byte

            ' The IPv4 bytes are packed into an Int32 in memory order, the layout SendARP takes
            ' for an address; SrcIP 0 lets Windows pick the interface. The length is passed from a
            ' literal, so any updated value is discarded.
            SendARP(BitConverter.ToInt32(hostAddress.GetAddressBytes(), 0), 0, macAddr, 6)
            Return BitConverter.ToString(macAddr, 0, macAddr.Length)
        Catch e As Exception

        End Try
        Return ""
    End Function

    Public Function StartNetworkDeviceDiscovery() As Boolean
        Try
            NetworkDiscovery = New strNetworkDiscovery
            NetworkDiscovery.IsRunning = True
            NetworkDiscovery.Updated = False
            NetworkDiscovery.Devices = New List(Of strNetworkDevice)

            bwUdpClient = New BackgroundWorker
            bwUdpClient.WorkerReportsProgress = True
            bwUdpClient.WorkerSupportsCancellation = True

            ' Handlers attach to a new worker on each call, so they do not pile up on one object.
            AddHandler bwUdpClient.RunWorkerCompleted, AddressOf bwUdpClient_Complete
            AddHandler bwUdpClient.ProgressChanged, AddressOf bwUdpClient_Progress
            AddHandler bwUdpClient.DoWork, AddressOf bwUdpClient_Work

            ' True only means the worker was started; results arrive later through
            ' NetworkDiscovery.
            bwUdpClient.RunWorkerAsync()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Runs after DoWork ends, even when it threw, so IsRunning becomes false either way.
    ''' </summary>
    Public Sub bwUdpClient_Complete(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        NetworkDiscovery.IsRunning = False
    End Sub

    Public Sub bwUdpClient_Progress(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        NetworkDiscovery.Updated = True
    End Sub

    Public Sub bwUdpClient_Work(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Binds local port 55555 for both send and receive, so replies addressed to that port
        ' reach this socket; this runs before the Try, so a bind failure skips the Close.
        MyUdpClient = New UdpClient(55555)
        Try
            MyUdpClient.EnableBroadcast = True

            Dim sendbytes As [Byte]() = Encoding.ASCII.GetBytes("DSD?")
            Dim RemoteIpEndPoint As New IPEndPoint(IPAddress.Parse("255.255.255.255"), 55555)
            MyUdpClient.Send(sendbytes, sendbytes.Length, RemoteIpEndPoint)

            Dim sw As New Stopwatch
            sw.Start()
            Dim ep As New IPEndPoint(IPAddress.Any, 55555)
            While (sw.ElapsedMilliseconds < DEVICE_SEARCH_TIMEOUT_MS)
                ' Checking Available keeps Receive from blocking past the timeout; the loop polls
                ' without sleeping.
                If MyUdpClient.Available > 0 Then
                    ' Receive overwrites ep with the sender's address, which becomes Device.IP.
                    Dim receivedbytes As [Byte]() = MyUdpClient.Receive(ep)
                    Dim receivedData As String = Encoding.ASCII.GetString(receivedbytes)

                    ' Replies look like "DSD=" followed by Product|FW|Name; "DSD=X|1.2|Lab" gives
                    ' Product "X", FW "1.2", Name "Lab". Extra fields are ignored. This prefix
                    ' check also drops the socket's own "DSD?" broadcast if it is received.
                    If (Mid(receivedData, 1, 4) = "DSD=") Then
                        receivedData = Mid(receivedData, 5)
                        Dim RxWords = receivedData.Split("|"c)
                        If RxWords.Length < 3 Then Continue While
                        Dim Device As New strNetworkDevice
                        Device.Product = RxWords(0)
                        Device.FW = RxWords(1)
                        Device.Name = RxWords(2)
                        Device.IP = ep.Address.ToString
                        ' The ARP lookup runs inline, so its delay counts against the search
                        ' window.
                        Device.MAC = GetMacAddress(Device.IP)
                        NetworkDiscovery.Devices.Add(Device)
                        NetworkDiscovery.Updated = True
                    End If
                End If
            End While
        Finally
            MyUdpClient.Close()
            MyUdpClient = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns a slot index or -1. The scan reuses the first slot that is not connected and creates
    ''' empty slots on the way. With slot 0 connected and slot 1 not, slot 1 is reused; if every
    ''' slot is connected, the array grows and the new last index is used.
    ''' </summary>
    Public Function TCPConnect(ByVal IPAddress As String, ByVal Port As Integer) As Integer
        Dim Socket As Integer
        If IsNothing(MyTcpClients) Then
            ReDim MyTcpClients(0)
        End If
        Socket = -1
        For i = 0 To MyTcpClients.Count - 1
            If IsNothing(MyTcpClients(i)) Then
                MyTcpClients(i) = New TcpClient
            End If
            If IsNothing(MyTcpClients(i).Client) Then
                MyTcpClients(i) = New TcpClient
            End If
            If Not MyTcpClients(i).Connected Then
                MyTcpClients(i).Close()
                MyTcpClients(i) = New TcpClient
                Socket = i
                Exit For
            End If
        Next
        If Socket = -1 Then
            ' ReDim Preserve to Count raises the upper bound to Count, adding exactly one slot.
            ReDim Preserve MyTcpClients(MyTcpClients.Count)
            Socket = MyTcpClients.Count - 1
            MyTcpClients(Socket) = New TcpClient
        End If
        Try
            ' A failed connect returns -1 and leaves an unconnected client in the slot, which the
            ' next scan reuses.
            MyTcpClients(Socket).Connect(System.Net.IPAddress.Parse(IPAddress), Port)
        Catch ex As Exception
            Return -1
        End Try
        If MyTcpClients(Socket).Connected Then
            Return Socket
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' True only when a connected slot was closed; that slot becomes Nothing and a later TCPConnect
    ''' recreates it. A bad index is caught and gives False.
    ''' </summary>
    Public Function TCPDisconnect(ByVal index As Integer) As Boolean
        Try
            If MyTcpClients(index).Connected Then
                MyTcpClients(index).Close()
                MyTcpClients(index) = Nothing
                Return True
            Else
                MyTcpClients(index).Close()
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function TCPSend(ByVal Socket As Integer, ByVal TxData() As Byte, ByVal Offset As Integer, ByVal Count As Integer) As Boolean
        Try
            If Not MyTcpClients(Socket).Connected Then Return False
            MyTcpClients(Socket).Client.Send(TxData, Offset, Count, SocketFlags.None)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function TCPSend(ByVal Socket As Integer, ByVal TxString As String) As Boolean
        Try
            If Not MyTcpClients(Socket).Connected Then Return False
            Dim TxData() As Byte = Encoding.ASCII.GetBytes(TxString)
            MyTcpClients(Socket).Client.Send(TxData, 0, TxString.Length, SocketFlags.None)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Polls every 10 ms for up to Timeout ms, pumping WinForms messages meanwhile. It resizes
    ''' RxData to the bytes available and returns the count received. It returns -1 on timeout, a
    ''' disconnected slot or any error, and at once when Timeout is zero or negative.
    ''' </summary>
    Public Function TCPReceive(ByVal socket As Integer, ByRef RxData() As Byte, ByVal Timeout As Integer) As Integer
        Try
            If Not MyTcpClients(socket).Connected Then Return -1
            Dim sw As New Stopwatch
            sw.Start()
            While sw.ElapsedMilliseconds < Timeout
                Application.DoEvents()
                If MyTcpClients(socket).Available > 0 Then
                    ReDim RxData(MyTcpClients(socket).Available - 1)
                    Return MyTcpClients(socket).Client.Receive(RxData)
                End If
                Threading.Thread.Sleep(10)
            End While
            Return -1
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole file into memory, with sizes limited to Integer by CInt. Any exception gives
    ''' False, including the WebException that GetResponse throws for an error status.
    ''' </summary>
    Public Function HttpPutTransfer(ByVal URL As String, ByVal TransmitFile As String) As Boolean
        Try
            Dim SourceFile = New FileStream(TransmitFile, FileMode.Open)
            Dim ByteFile(CInt(SourceFile.Length - 1)) As Byte
            Dim BytesRead = SourceFile.Read(ByteFile, 0, CInt(SourceFile.Length))
            SourceFile.Close()
            Dim Request As HttpWebRequest = CType(WebRequest.Create(URL), HttpWebRequest)
            Request.Method = "PUT"
            ' ContentLength has to be set before GetRequestStream is called.
            Request.ContentLength = BytesRead
            Request.AllowWriteStreamBuffering = True
            Dim RequestStream As Stream = Request.GetRequestStream
            RequestStream.Write(ByteFile, 0, BytesRead)
            ' Sends the request and waits for the server's reply before the method returns.
            Request.GetResponse().Close()
            RequestStream.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Public Function HttpPutTransfer(ByVal IP As String, ByVal TransmitFile As String, ByVal DestinationFilename As String) As Boolean
        Dim URL = "http://" & IP & "/" & DestinationFilename
        Return HttpPutTransfer(URL, TransmitFile)
    End Function
End Class

''' <summary>
''' Separate ARP lookup with the same result format as GetMacAddress, passing the buffer length
''' through a variable.
''' </summary>
Module ARP
    Public Declare Function SendARP Lib "iphlpapi.dll" (ByVal DestIP As Int32, ByVal SrcIP As Int32, _
                                                            ByVal pMacAddr() As Byte, ByRef PhyAddrLen As Int32) As Int32

    Public Function GetMac(ByVal ForIP As String) As String
        Try
            Dim hostAddress = IPAddress.Parse(ForIP)
            Dim yourAddress = IPAddress.Parse("10.3.1.247")
            Dim macAddr(5) As Byte
            Dim macAddrLen As Integer
            Dim _byte = hostAddress.GetAddressBytes()
            Dim ipaddr As Integer = BitConverter.ToInt32(_byte, 0)
            macAddrLen = macAddr.Length

            SendARP(BitConverter.ToInt32(hostAddress.GetAddressBytes(), 0), 0, macAddr, macAddrLen)
            Dim str_temp As String = BitConverter.ToString(macAddr, 0, macAddr.Length)
            Return str_temp
        Catch ex As Exception

        End Try
        Return ""
    End Function

End Module
