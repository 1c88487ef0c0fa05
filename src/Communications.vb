Module Communications

    Public Structure structNetworkDevices
        Dim IP As String                'IP address
        Dim MAC As String               'Ethernet MAC address
        Dim ProductName As String       'Keypad Product Name
        Dim ProductCode As Integer      'Keypad Product Type Code
        Dim FirmwareVersion As String   'Keypad firmware version
        Dim LatestKeypadFW As String    'Latest firmware for selected keypad
        Dim DeviceLabel As String
        Dim IPProductName As String
        Dim IPFirmwareVersion As String
        Dim LatestIPFW As String        'Latest firmware for selected IP device
    End Structure
    Public Structure structSerialDevices
        Dim ComPort As String           'Com Port
        Dim ProductName As String       'Keypad Product Name
        Dim ProductCode As Integer      'Keypad Product Type Code
        Dim FirmwareVersion As String   'Keypad firmware version
        Dim DeviceLabel As String
    End Structure
    Public SerialDevices As List(Of structSerialDevices)
    Public NetworkDevices As List(Of structNetworkDevices)
    Public SerialDevicesChanged As Boolean
    Public NetworkDevicesChanged As Boolean

    Private SerialPortList() As String
    Private SerialPortRxData() As List(Of Byte)
    Private UDPs As Net.Sockets.UdpClient
    Private TCPc() As Net.Sockets.TcpClient
    Private ListenerReady As Boolean = False

    '------------------------------------------------------------------------
    'SERIAL PORT CODE
    '------------------------------------------------------------------------
    Public Sub RefreshComPorts() 'Clear all serial device data structures
        SerialDevices.Clear()
        SerialPortList = Nothing
    End Sub
    Public Sub DetectSerialPortChanges()
        If IsNothing(SerialDevices) Then SerialDevices = New List(Of structSerialDevices)
        Dim NewPortList() As String = IO.Ports.SerialPort.GetPortNames 'get currently available com ports
        If Not KPHelpers.CompareArray(SerialPortList, NewPortList) Then 'if the COM port list has changed, adda in theports in the list and try to identify devices
            Dim i, j As Integer
            SerialDevicesChanged = True
            Dim OldLength As Integer = 0
            If Not IsNothing(SerialPortList) Then OldLength = SerialPortList.Length
            Dim NewLength As Integer = 0
            If Not IsNothing(NewPortList) Then NewLength = NewPortList.Length
            ' Only a longer or shorter list is acted on. A change that keeps the same count adds
            ' and removes nothing, but SerialPortList is still replaced below.
            If NewLength > OldLength Then
                For i = 0 To NewLength - 1
                    'check if the serial port is already in the list
                    If SerialDevices.Count = 0 Then
                        AddSerialPort(NewPortList(i))
                    Else
                        Dim match As Boolean = True
                        Dim j2 As Integer
                        For j2 = 0 To SerialDevices.Count - 1
                            If SerialDevices(j2).ComPort = NewPortList(i) Then match = False
                        Next
                        If match Then AddSerialPort(NewPortList(i))
                    End If
                Next
            ElseIf NewLength < OldLength Then
                ' The loop walks backwards because RemoveSerialPort shrinks SerialPortList.
                ' Removing entry j only shifts entries after j, so the lower indices stay valid.
                For j = OldLength - 1 To 0 Step -1
                    Dim match As Boolean = True
                    For i = 0 To NewLength - 1
                        If SerialPortList(j) = NewPortList(i) Then match = False
                    Next
                    If match Then RemoveSerialPort(SerialPortList(j))
                Next
            End If
        End If
        ' This overwrites whatever AddSerialPort and RemoveSerialPort built, so the stored list
        ' always matches GetPortNames.
        SerialPortList = NewPortList
    End Sub
    Public Sub AddSerialPort(PortName As String)
        If IsNothing(SerialPortList) Then
            ReDim SerialPortList(0)
        Else
            ' ReDim takes an upper bound, so this grows the array by one slot.
            ReDim Preserve SerialPortList(SerialPortList.Length)
        End If
        SerialPortList(SerialPortList.Length - 1) = PortName
        If IsNothing(SerialDevices) Then SerialDevices = New List(Of structSerialDevices)
        Dim d As structSerialDevices = New structSerialDevices
        d.ComPort = PortName
        DetectSerialDevice(PortName, d)
        SerialDevices.Add(d)
        SerialDevicesChanged = True
    End Sub
    Public Sub RemoveSerialPort(PortName As String)
        Dim i As Integer
        ' The new array is one entry shorter, so PortName must appear in SerialPortList exactly
        ' once.
        Dim temp(SerialPortList.Length - 2) As String
        Dim j As Integer = 0
        For i = 0 To (SerialPortList.Length - 1)
            If SerialPortList(i) <> PortName Then
                temp(j) = SerialPortList(i)
                j += 1
            End If
        Next
        SerialPortList = temp
        If Not IsNothing(SerialDevices) Then
            For i = SerialDevices.Count - 1 To 0 Step -1
                If SerialDevices(i).ComPort = PortName Then
                    SerialDevices.RemoveAt(i)
                End If
            Next
        End If
        SerialDevicesChanged = True 'used to trigger some stuff in forms
    End Sub
    Public Sub DetectSerialDevice(PortName As String, ByRef PortDevice As structSerialDevices)
        'Identifies the device connected to the COM port
        'If recognized, fills in structure with device name, product code and firmware version

        PortDevice.ProductCode = -1
        ' Unrecognised ports keep these defaults: code -1 and an empty name.
        PortDevice.ProductName = ""
        Dim FW As String
        Dim PName As String
        Dim sp As IO.Ports.SerialPort = OpenSerialPort(PortName)
        If IsNothing(sp) Then Exit Sub
        If Not SendSerial(sp, "DSD?") Then
            CloseSerialPort(sp)
            Exit Sub
        End If
        Dim s As String = ""
        If Not ReceiveSerial(sp, s, 500) Then
            CloseSerialPort(sp)
            Exit Sub
        End If
        If Left(s, 4) = "DSD=" Then 'we have a Device Suite device connected
            ' Drops the four characters "DSD=" and any carriage returns, leaving only the product
            ' name.
            s = Mid(s, 5)
            s = s.Replace(Chr(13), "")
            Dim newProductCode As Integer = Products.GetProductID(s)
            If newProductCode <> -1 Then
                SendSerial(sp, "FW?")
                Dim s3 As String = ""
                If Not ReceiveSerial(sp, s3, 500) Then GoTo ClosePortEnd
                FW = Mid(s3, 4)
                ' The reply prefix is dropped and the version text is lowercased with every "v"
                ' removed: a remaining "V1.2.3" becomes "1.2.3".
                FW = FW.ToLower.Replace("v", "")
                SendSerial(sp, "DN?")
                Dim dn As String = ""
                If Not ReceiveSerial(sp, dn, 500) Then GoTo ClosePortEnd
                PName = Mid(dn, 4)
                CloseSerialPort(sp)
                PortDevice.ProductName = s
                PortDevice.ProductCode = newProductCode
                PortDevice.FirmwareVersion = FW
                PortDevice.DeviceLabel = PName
                Exit Sub
            End If
        End If
' This is reached when the reply lacks "DSD=", the product is unknown, or the FW? or DN? reply
' times out. Earlier failures to open, send or get the first reply return without removing the
' port.
ClosePortEnd:
        CloseSerialPort(sp)
        RemoveSerialPort(PortName)
    End Sub

    ''' <summary>
    ''' The number that ends a port name: "COM12" gives 12 and "/dev/ttyS0" gives 0. A name that does
    ''' not end in digits throws.
    ''' </summary>
    Private Function PortNumber(ByVal PortName As String) As Integer
        Dim Start As Integer = Len(PortName)
        Do While Start > 0
            If Not IsNumeric(Mid(PortName, Start, 1)) Then Exit Do
            Start = Start - 1
        Loop
        Return CInt(Mid(PortName, Start + 1))
    End Function

    Public Sub SerialRxHandler(sender As Object, e As System.EventArgs)
        Dim s As IO.Ports.SerialPort = CType(sender, IO.Ports.SerialPort)
        ' The number that ends the port name is the index into SerialPortRxData: "COM12" uses slot
        ' 12 and "/dev/ttyS0" slot 0. This line sits outside the Try, so a name that does not end
        ' in digits throws from the event handler.
        Dim PortNumberIndex As Integer = PortNumber(s.PortName)
        Try
            'check that the receive buffer is large enough, and if not, enlarge it
            If IsNothing(SerialPortRxData) Then ReDim SerialPortRxData(PortNumberIndex)
            If SerialPortRxData.Length - 1 < PortNumberIndex Then
                ReDim Preserve SerialPortRxData(PortNumberIndex)
            End If
            'check that the buffer is initiated and if not, do it
            If IsNothing(SerialPortRxData(PortNumberIndex)) Then
                SerialPortRxData(PortNumberIndex) = New List(Of Byte)
            End If
            ' This runs on the thread that raises DataReceived, not the UI thread. It only appends
            ' bytes; GetSerialRx reads them and CopyRxData empties the list.
            While s.BytesToRead > 0
                SerialPortRxData(PortNumberIndex).Add(CByte(s.ReadByte))
            End While
        Catch ex As Exception
        End Try
    End Sub
    Public Function OpenSerialPort(PortName As String) As IO.Ports.SerialPort
        Dim p As New IO.Ports.SerialPort
        p.PortName = PortName
        Try
            p.WriteTimeout = 1000
            p.Open()
            AddHandler p.DataReceived, AddressOf SerialRxHandler
            Return p
        Catch ex As Exception
        End Try
        Return Nothing
    End Function
    Public Function CloseSerialPort(SP As IO.Ports.SerialPort) As Boolean
        Try
            SP.Close()
            SP.Dispose()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function SendSerial(ComPort As IO.Ports.SerialPort, TxString As String) As Boolean
        'Sends TxString Serial port
        If ComPort.IsOpen = False Then Return False
        Try
            ComPort.DiscardInBuffer() 'flush the receive buffer
            ComPort.WriteTimeout = 500
            ComPort.Write(TxString)
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function
    Public Function SendSerial(Comport As IO.Ports.SerialPort, TxData() As Byte, TxOffset As Integer, TxCount As Integer)
        'Sends array of bytes RxData to Serial port
        If Comport.IsOpen = False Then Return False
        Try
            Comport.WriteTimeout = 500
            Comport.Write(TxData, TxOffset, TxCount)
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function
    Public Function ReceiveSerial(ComPort As IO.Ports.SerialPort, ByRef RxString As String, Timeout As Integer) As Boolean
        'Gets serial port available data as a string
        Dim b(0) As Byte
        If GetSerialRx(ComPort, b, -1, Timeout) = -1 Then Return False
        RxString = ""
        For i As Integer = 0 To b.Length - 1
            RxString &= Chr(b(i))
        Next
        Return True
    End Function
    Public Function ReceiveSerial(ComPort As IO.Ports.SerialPort, ByRef RxData() As Byte, RxCount As Integer, Timeout As Integer) As Boolean
        'Copies RxCount bytes of serial port recivve buffer into RxData array
        'If RxCount is set to -1, Rx buffer will be copied after receiving no new bytes for
        'a 100ms or at the end of the timeout (whichever comes first)
        'will wait at most Timeout milliseconds for all the bytes to be received
        If GetSerialRx(ComPort, RxData, RxCount, Timeout) = -1 Then Return False
        Return True
    End Function
    Public Function GetSerialRx(Comport As IO.Ports.SerialPort, ByRef RxArray() As Byte, RxCount As Integer, Timeout As Integer) As Integer
        Dim TmrSerial As New Stopwatch
        TmrSerial.Start()
        ' Same slot rule as SerialRxHandler: the digits that end the port name pick the receive
        ' buffer to poll.
        Dim i As Integer = PortNumber(Comport.PortName)
        Dim CharCount As Integer = 0
        Dim CharCountTime As Integer = 0
        While TmrSerial.ElapsedMilliseconds < Timeout
            ' The wait is a busy loop, so DoEvents keeps the forms responsive while polling.
            Application.DoEvents()
            If Not IsNothing(SerialPortRxData) Then
                If SerialPortRxData.Count > i Then
                    If Not IsNothing(SerialPortRxData(i)) Then
                        Dim d As Integer = SerialPortRxData(i).Count
                        If d > 0 Then
                            ' A fixed-length request returns only when the buffered count equals
                            ' RxCount exactly.
                            If d = RxCount Then 'satisfied return length
                                CopyRxData(SerialPortRxData(i), RxArray)
                                Return d
                            End If
                            ' With RxCount = -1, the reply counts as complete once no new byte has
                            ' arrived for more than 100 ms.
                            If RxCount = -1 Then 'Serial Rx length not set, wait till we are done 
                                If d > CharCount Then
                                    CharCount = d
                                    CharCountTime = CInt(TmrSerial.ElapsedMilliseconds)
                                Else
                                    If (TmrSerial.ElapsedMilliseconds - CharCountTime) > 100 Then
                                        CopyRxData(SerialPortRxData(i), RxArray)
                                        Return d
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End While
        ' -1 means the timeout ran out first. Any bytes already buffered stay in the list for the
        ' next call.
        Return -1
    End Function
    Public Sub CopyRxData(ByVal src As List(Of Byte), ByRef dest() As Byte)
        ReDim dest(src.Count - 1)
        For i As Integer = 0 To src.Count - 1
            dest(i) = src(i)
        Next
        ' Emptying the source means the next receive on this port starts with only new bytes.
        src.Clear()
    End Sub

    '---------------------------------------------------------------------------
    'NETWORK CODE
    '---------------------------------------------------------------------------
    Public Sub SearchNetworkDevices() 'Clear the previosly identified device list and puts out a new broadcast ping
        'keep the UDP receiver going
        If ListenerReady = False Then
            NetworkDevices = New List(Of structNetworkDevices)
            ' The socket comes first: the listener ends at once while UDPs is Nothing.
            StartUDPSender()
            StartUDPListener()
        End If
        NetworkDevices.Clear()
        SendUDPPing()
    End Sub
    Private Sub StartUDPSender()
        Try
            ' One socket bound to 55555 both sends the broadcast and receives the replies in
            ' UDPReceive.
            UDPs = New Net.Sockets.UdpClient(55555)
            UDPs.EnableBroadcast = True
        Catch ex As Exception
        End Try
    End Sub
    Public Sub SendUDPPing()
        Try
            Dim ba() As Byte = System.Text.Encoding.ASCII.GetBytes("DSD?")
            Dim dest As Net.IPEndPoint = New Net.IPEndPoint(Net.IPAddress.Parse("255.255.255.255"), 55555)
            UDPs.Send(ba, ba.Length, dest)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub StartUDPListener()
        Try
            System.Threading.ThreadPool.QueueUserWorkItem(New System.Threading.WaitCallback(AddressOf UDPReceive))
            ListenerReady = True
        Catch ex As Exception
        End Try
    End Sub
    Public Sub UDPReceive()
        'continously update the IPs of all the devices that respond to a ping and identify their details by sending a TCP request
        If IsNothing(UDPs) Then Exit Sub
        Dim ipe As Net.IPEndPoint = New Net.IPEndPoint(Net.IPAddress.Any, 55555)
        While True
            ' Receive blocks until a datagram arrives, and this loop never ends. Our own "DSD?"
            ' broadcast on port 55555 comes back here too but is ignored because it does not start
            ' with "DSD=".
            Dim bytData() As Byte = UDPs.Receive(ipe)
            Dim sMsg As String = System.Text.Encoding.ASCII.GetString(bytData)
            'example reply: DSD=RC3|14.1.18.3673|Keypad1|TTM|3.14.4.3066
            If Mid(sMsg, 1, 4) = "DSD=" Then
                Dim ND As New structNetworkDevices 'holds th data About this network device
                ND.IP = ipe.Address.ToString
                sMsg = Mid(sMsg, 5)
                'get the product name
                Dim i As Integer = InStr(sMsg, "|")
                ' InStr returns 0 when "|" is missing, and Nothing compares equal to 0, so a reply
                ' with no separator is dropped.
                If i <> Nothing Then
                    ND.ProductName = Mid(sMsg, 1, i - 1)
                    If ND.ProductName = "RC1E" Then ND.ProductName = "RC1"
                    ND.ProductCode = Products.GetProductID(ND.ProductName)
                    'get the firmware version
                    sMsg = Mid(sMsg, i + 1)
                    i = InStr(sMsg, "|")
                    If i <> Nothing Then
                        ND.FirmwareVersion = Mid(sMsg, 1, i - 1).Replace("v", "").Replace("V", "")
                        ' If the firmware field ends the message, the label and IP fields stay
                        ' Nothing.
                        If i < sMsg.Length Then
                            sMsg = Mid(sMsg, i + 1)
                            Dim j As Integer = InStr(sMsg, "|")
                            If j > 0 Then
                                'Keypad Label
                                ND.DeviceLabel = Mid(sMsg, 1, j - 1)
                                sMsg = Mid(sMsg, j + 1)
                                j = InStr(sMsg, "|")
                                If j > 0 Then
                                    'IP Product Name
                                    ND.IPProductName = Mid(sMsg, 1, j - 1)
                                    'IP Firmware Version 
                                    ND.IPFirmwareVersion = ParseIPFirmware(Mid(sMsg, j + 1))
                                Else
                                    ND.IPProductName = sMsg
                                    ND.IPFirmwareVersion = ""
                                End If
                            Else
                                ND.IPProductName = ""
                                ND.IPFirmwareVersion = ""
                                ND.DeviceLabel = sMsg
                            End If
                        End If
                        'get the ethernet MAC address
                        ND.MAC = ARP.GetMac(ND.IP)
                        ND.LatestKeypadFW = KPHelpers.GetLatestFirmwareVersion(ND.ProductCode)
                        ND.LatestIPFW = KPHelpers.GetLatestFirmwareVersion(102)
                        ' Entries are added from the thread pool thread while SearchNetworkDevices
                        ' clears the list from the caller's thread.
                        NetworkDevices.Add(ND)
                    End If
                End If
            End If
        End While
    End Sub
    Public Function TCPConnect(IPAddress As String, Port As Integer) As Integer
        'returns the socket index assigned, or -1 if it failed
        If IsNothing(TCPc) Then ReDim TCPc(0)
        Dim i As Integer = -1
        ' The first slot that is not connected is reused. Its index is the handle passed to
        ' TCPSend, TCPReceive and TCPDisconnect.
        For j As Integer = 0 To TCPc.Count - 1
            If IsNothing(TCPc(j)) Then TCPc(j) = New Net.Sockets.TcpClient
            If IsNothing(TCPc(j).Client) Then TCPc(j) = New Net.Sockets.TcpClient
            If TCPc(j).Connected = False Then
                i = j
                Exit For
            End If
        Next
        ' When every slot is connected, the array grows by one and the new last index is used.
        If i = -1 Then
            ReDim Preserve TCPc(TCPc.Count)
            i = TCPc.Count - 1
            TCPc(i) = New Net.Sockets.TcpClient
        End If
        Try
            TCPc(i).Connect(System.Net.IPAddress.Parse(IPAddress), Port)
        Catch ex As Exception
            Return -1
        End Try
        If TCPc(i).Connected Then Return i Else Return -1
    End Function
    Public Function TCPDisconnect(index As Integer) As Boolean
        Try
            If TCPc(index).Connected = False Then
                ' Closed by the device: the client is still released, so TCPConnect builds a new one.
                TCPc(index).Close()
                Return False
            End If
            TCPc(index).Close()
            ' Clearing the slot makes TCPConnect build a fresh client there next time.
            TCPc(index) = Nothing
            Return True
        Catch ex As Exception
            Return False 'already disconnected
        End Try
    End Function
    Public Function TCPSend(Socket As Integer, TxData() As Byte, Offset As Integer, Count As Integer) As Boolean
        Try
            If TCPc(Socket).Connected = False Then Return False
            TCPc(Socket).Client.Send(TxData, Offset, Count, Net.Sockets.SocketFlags.None)
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function
    Public Function TCPReceive(socket As Integer, ByRef RxData() As Byte, timeout As Integer) As Integer
        Try
            If TCPc(socket).Connected = False Then Return -1
            'we want to wait for data, so read until data available or timeout
            Dim sw As New Stopwatch
            sw.Start()
            While sw.ElapsedMilliseconds < timeout
                Application.DoEvents()
                If TCPc(socket).Available > 0 Then
                    ReDim RxData(TCPc(socket).Available - 1)
                    ' This returns as soon as any bytes are available, so a longer reply may
                    ' arrive over several calls.
                    Return TCPc(socket).Client.Receive(RxData)
                End If
                Threading.Thread.Sleep(10)
            End While
            Return -1 'if couldn't get data
        Catch ex As Exception
        End Try
        Return -1
    End Function
    Public Function HTTP_PUT(url As String, filename As String) As Boolean
        Try
            'first, get the file into an array
            Dim bin_count As Integer
            Dim r As New IO.FileStream(filename, IO.FileMode.Open)
            Dim bytToPut() As Byte
            ReDim bytToPut(r.Length - 1)
            bin_count = r.Read(bytToPut, 0, r.Length)
            r.Close()

            'create the HTTP PUT request
            Dim req As Net.HttpWebRequest = Net.HttpWebRequest.Create(url)
            req.Method = "PUT"
            ' ContentLength must equal the number of bytes written below.
            req.ContentLength = bin_count
            req.AllowWriteStreamBuffering = True
            Dim newstream As IO.Stream = req.GetRequestStream()
            newstream.Write(bytToPut, 0, bin_count)
            ' HttpWebRequest throws on an error status, so a rejected upload makes this return
            ' False.
            req.GetResponse()
            newstream.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Public Function Web_Upgrade(IP As String, filename As String) As Boolean
        'uses an HTTP put to do a webpage upgrade
        Dim webpage As String = "http://" & IP & "/filesystem_image.bin"
        Return HTTP_PUT(webpage, filename)
    End Function
    Public Function ParseIPFirmware(FWin As String) As String
        'parse the input string to pick out the version part of the firmware
        'hidden in the TS file name
        Dim s As String
        Try
            ' If there is no ".", InStr gives 0 and the whole string is kept.
            s = Mid(FWin, InStr(FWin, ".") + 1) 'throw away anything until the first '.'
            ' Keeps up to two characters after the next ".". From "14.4.3066", InStr gives 3, so
            ' this keeps "14.4." and the trailing "." is then trimmed.
            s = Mid(s, 1, InStr(s, ".") + 2) 'return the next three numbers
            If Mid(s, s.Length, 1) = "." Then s = Mid(s, 1, s.Length - 1)
            Return s
        Catch ex As Exception
        End Try
        Return ""
    End Function
    Public Function TS_Transfer(IP As String, filename As String) As Boolean
        'generates a TS file name from the ip firmware file name and performs an HTTP transfer
        Dim webpage As String = "http://" & IP & "/" & Mid(filename, InStrRev(filename, "\") + 1)
        Return HTTP_PUT(webpage, filename)
    End Function
End Module
