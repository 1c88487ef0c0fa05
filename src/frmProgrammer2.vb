' Finds devices on serial ports and on the network, lists them in a tree grouped by product, and
' shows the details of the selected one. StartSearch sends each serial port three queries in turn
' (DSD?, FW?, DN?), waiting 200 ms after each. Meanwhile a timer moves devices found by network
' discovery into the tree until its countdown runs out. Selecting a node reads the "USB - " or "IP
' - " prefix of the node's key to choose the serial or IP method that fills the labels. A typed IP
' address can also be connected over TCP and queried directly. SelectedDeviceLocation is set on
' selection, cleared by ResetPanel, and used by AddDeviceToTree to reselect the matching node when
' it is added again.
Imports System.IO.Ports
Imports System.Text
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Public Class frmProgrammer2
    Public ProductToDiscover As String
    ''' <summary>
    ''' Holds the bare port name or IP, without the "USB - " or "IP - " prefix; AddDeviceToTree adds
    ''' the prefix back when comparing.
    ''' </summary>
    Public SelectedDeviceLocation As String 'COM port, or IP address, this device has connected to
    Public ProgramData() As Byte 'Program loaded from file, or current project
    Public ProgramFilePath As String = ""
    Private NetFunction As New clsNetworkFunctions
    ''' <summary>
    ''' Stays -1 until btnConnect_Click stores the index returned by TCPConnect; btnDisconnect_Click
    ''' only disconnects when it is not -1.
    ''' </summary>
    Private ManualIPIndex As Integer = -1 'TCP connection index for manual IP address entry pair

    ''' <summary>
    ''' Rebuilt by each StartSearch with one entry per port name. Product, Firmware and Name stay
    ''' filled after the port is closed, so SelectSerialDevice can read them later.
    ''' </summary>
    Private SerialDevices() As strSerialDevice
    Structure strSerialDevice
        Dim ComPort As SerialPort
        Dim Product As String
        Dim Firmware As String
        Dim Name As String
    End Structure

    ''' <summary>
    ''' Remaining timer ticks before the search ends; StartSearch sets it to 10 and tmrSearch_Tick
    ''' counts it down.
    ''' </summary>
    Private SearchTimeout As Byte
    ''' <summary>
    ''' Index of the next network-discovered device that has not yet been added to the tree.
    ''' </summary>
    Private IPDeviceCount As UInt16 'Number of IP devices reported by net functions

    Private Sub frmProgrammer_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        StartSearch()
    End Sub

    Private Sub frmProgrammer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub txtManualIPAddress_TextChanged(sender As Object, e As EventArgs) Handles txtManualIPAddress.TextChanged
        ' Disconnect is only useful while connected, and the text box is disabled while connected.
        btnDisconnect.Enabled = False

        Try 'Try to parse the IP address
            ' Four dot-separated parts are required because IPAddress.Parse also accepts short
            ' forms. For example, "192.168.1" has three parts, so Connect stays disabled even
            ' though Parse would accept it.
            Dim Parts() As String = txtManualIPAddress.Text.Split(".")
            If Parts.Count < 4 Then GoTo BadIP

            Dim IP As Net.IPAddress = Net.IPAddress.Parse(txtManualIPAddress.Text)
            btnConnect.Enabled = True
        Catch ex As Exception
            GoTo BadIP
        End Try
        Exit Sub

BadIP:
        btnConnect.Enabled = False
    End Sub

    Private Sub btnConnect_Click(sender As Object, e As EventArgs) Handles btnConnect.Click
        Me.Cursor = Cursors.AppStarting
        ' Port 55555 is fixed. A return of -1 means the connection failed; any other value
        ' identifies the link for the TCPSend, TCPReceive and TCPDisconnect calls.
        ManualIPIndex = NetFunction.TCPConnect(txtManualIPAddress.Text, 55555)
        If ManualIPIndex = -1 Then 'Error connecting
            Me.Cursor = Cursors.Default
            MsgBox("Unable to connect to device.")
            Exit Sub
        End If

        'Disable controls if connected
        txtManualIPAddress.Enabled = False
        grpDiscovered.Enabled = False
        btnDisconnect.Enabled = True
        btnConnect.Enabled = False

        NetFunction.TCPSend(ManualIPIndex, "DSD?")

        'Wait for a reply
        Dim ReadBuffer(0) As Byte
        Dim ReadBytes As Integer = NetFunction.TCPReceive(ManualIPIndex, ReadBuffer, 1000)
        If ReadBytes = -1 Then 'No reply or error
            Me.Cursor = Cursors.Default
            MsgBox("Unable to discover device.")
            ' Reuses the disconnect handler to close the link and re-enable the controls.
            btnDisconnect_Click(sender, e)
            Exit Sub
        End If

        Dim DSD As String = System.Text.Encoding.ASCII.GetString(ReadBuffer)
        If Mid(DSD, 1, 4) <> "DSD=" Then
            Me.Cursor = Cursors.Default
            MsgBox("Unexpected data returned from device.")
            Exit Sub
        End If

        ' Mid is 1-based, so starting at 5 drops the four-character "DSD=" prefix.
        DSD = Mid(DSD, 5)
        Dim Parts() As String = DSD.Split("|")
        ' Exactly three fields map in order to SelectIPDevice's Product, Firmware and Name. For
        ' example, "DSD=X|1.2|" gives an empty name, which is shown as "Not Set".
        If Parts.Length <> 3 Then 'name doesnt have to be sent at this stage
            Me.Cursor = Cursors.Default
            MsgBox("Unexpected data returned from device.")
            Exit Sub
        End If

        ' Looked up by IP address; an empty result is shown as "MAC Address Unknown".
        Dim MAC As String = NetFunction.GetMacAddress(txtManualIPAddress.Text)
        Me.Cursor = Cursors.Default
        SelectedDeviceLocation = txtManualIPAddress.Text
        SelectIPDevice(Parts(0), Parts(1), Parts(2), MAC)
    End Sub

    Private Sub btnDisconnect_Click(sender As Object, e As EventArgs) Handles btnDisconnect.Click
        If ManualIPIndex <> -1 Then
            NetFunction.TCPDisconnect(ManualIPIndex)
        End If

        'Re-enable controls
        txtManualIPAddress.Enabled = True
        grpDiscovered.Enabled = True
        btnConnect.Enabled = True
        btnDisconnect.Enabled = False
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        btnRefresh.Enabled = False
        ' ResetPanel clears SelectedDeviceLocation, so no node is automatically reselected after a
        ' refresh.
        ResetPanel()
        StartSearch()
    End Sub

    Public Sub StartSearch()
        SearchTimeout = 10
        IPDeviceCount = 0
        tmrSearch.Enabled = True
        tvwDiscovered.Nodes.Clear()
        ' Placeholder node that AddDeviceToTree and tmrSearch_Tick recognise by its text.
        tvwDiscovered.Nodes.Add(New TreeNode("Searching"))
        NetFunction.StartNetworkDeviceDiscovery() 'Re-refresh network

        'Search USB COM ports
        Dim PortList() As String = SerialPort.GetPortNames
        If PortList.Count > 0 Then
            ' Slot p corresponds to PortList(p).
            ReDim SerialDevices(0 To PortList.Count - 1)
            For p As Integer = 0 To PortList.Count - 1
                ' Ports that fail to open are skipped but stay in the array. Their IsOpen is
                ' False, so the later passes pass over them.
                Try
                    SerialDevices(p).ComPort = New SerialPort
                    SerialDevices(p).ComPort.PortName = PortList(p)
                    SerialDevices(p).ComPort.WriteTimeout = 500
                    SerialDevices(p).ComPort.Open()
                    SerialDevices(p).ComPort.Write("DSD?")
                Catch ex As Exception

                End Try
            Next

            'Wait a bit to allow a response
            Dim SerialTimer As New Stopwatch
            SerialTimer.Start()
            ' Busy-waits while pumping messages, so the form and tmrSearch keep running during the
            ' 200 ms.
            While SerialTimer.ElapsedMilliseconds < 200
                Application.DoEvents()
            End While
            SerialTimer.Stop()
            SerialTimer.Reset()

            'Gather any responses
            Dim Data As String
            Dim AnyResponses As Boolean = False
            ' Each round keeps open only the ports whose reply starts with the expected prefix and
            ' closes the rest, so each later round sees only surviving ports. For example, a reply
            ' of "DSD=Prod" followed by a carriage return stores "Prod" and sends "FW?".
            For p As Integer = 0 To SerialDevices.Count - 1
                If SerialDevices(p).ComPort.IsOpen Then
                    If SerialDevices(p).ComPort.BytesToRead > 0 Then
                        Data = SerialDevices(p).ComPort.ReadExisting
                        If Mid(Data, 1, 4) = "DSD=" Then
                            SerialDevices(p).Product = Mid(Data, 5).Replace(vbCr, "")
                            SerialDevices(p).ComPort.Write("FW?")
                            AnyResponses = True
                        Else
                            SerialDevices(p).ComPort.Close()
                        End If
                    Else
                        SerialDevices(p).ComPort.Close()
                    End If
                End If
            Next
            ' If no port answered, the serial search stops here; network results still arrive
            ' through the timer.
            If AnyResponses = False Then Exit Sub

            'Wait a bit to allow a response
            SerialTimer.Start()
            While SerialTimer.ElapsedMilliseconds < 200
                Application.DoEvents()
            End While
            SerialTimer.Stop()
            SerialTimer.Reset()

            're init here
            AnyResponses = False

            'Gather any responses
            For p As Integer = 0 To SerialDevices.Count - 1
                If SerialDevices(p).ComPort.IsOpen Then
                    If SerialDevices(p).ComPort.BytesToRead > 0 Then
                        Data = SerialDevices(p).ComPort.ReadExisting
                        If Mid(Data, 1, 3) = "FW=" Then
                            SerialDevices(p).Firmware = Mid(Data, 4).Replace(vbCr, "")
                            SerialDevices(p).ComPort.Write("DN?")
                            AnyResponses = True
                        Else
                            SerialDevices(p).ComPort.Close()
                        End If
                    Else
                        SerialDevices(p).ComPort.Close()
                    End If
                End If
            Next
            If AnyResponses = False Then Exit Sub

            'Wait a bit to allow a response
            SerialTimer.Start()
            While SerialTimer.ElapsedMilliseconds < 200
                Application.DoEvents()
            End While
            SerialTimer.Stop()
            SerialTimer.Reset()

            'Gather any responses
            For p As Integer = 0 To SerialDevices.Count - 1
                ' Closes every port still open, whatever it replied. Only ports that answered
                ' "DN=" are added, so a device that answered DSD and FW but not DN is left out of
                ' the tree.
                If SerialDevices(p).ComPort.IsOpen Then
                    If SerialDevices(p).ComPort.BytesToRead > 0 Then
                        Data = SerialDevices(p).ComPort.ReadExisting
                        If Mid(Data, 1, 3) = "DN=" Then
                            SerialDevices(p).Name = Mid(Data, 4).Replace(vbCr, "")
                            ' Key format "USB - " plus the port name; tvwDiscovered_AfterSelect
                            ' strips these six characters to recover the port name.
                            AddDeviceToTree(SerialDevices(p).Product, SerialDevices(p).Name, "USB - " & SerialDevices(p).ComPort.PortName)
                        End If
                    End If
                    SerialDevices(p).ComPort.Close()
                End If
            Next

        End If
    End Sub

    Public Sub AddDeviceToTree(Product As String, Name As String, Port As String)
        ' The first real device replaces the placeholder node.
        If tvwDiscovered.Nodes.Count = 1 AndAlso tvwDiscovered.Nodes(0).Text = "Searching" Then
            tvwDiscovered.Nodes.Clear() 'Remove the "searching" node
        End If

        'Add product node if it doesnt exist
        Dim ProductIdx As Integer = tvwDiscovered.Nodes.IndexOfKey(Product)
        Dim NewProduct As TreeNode
        If ProductIdx = -1 Then
            NewProduct = New TreeNode
            NewProduct.Text = Product
            NewProduct.Name = Product
            tvwDiscovered.Nodes.Add(NewProduct)
        Else
            NewProduct = tvwDiscovered.Nodes(ProductIdx)
        End If

        'Add port if it isnt there already
        Dim PortIdx As Integer = NewProduct.Nodes.IndexOfKey(Port)
        ' A port already listed is ignored, and its displayed name is not updated.
        If PortIdx = -1 Then
            Dim NewPort As New TreeNode
            NewPort.Name = Port
            NewPort.Text = Port
            If Name <> "" Then NewPort.Text = Port & " - " & Name

            NewProduct.Nodes.Add(NewPort)
            NewProduct.Expand() 'Keep this node expanded

            ' Setting SelectedNode raises AfterSelect, which fills the information panel for this
            ' device.
            If Port = "USB - " & SelectedDeviceLocation OrElse Port = "IP - " & SelectedDeviceLocation Then tvwDiscovered.SelectedNode = NewPort 'This is the device we want to program
        End If
    End Sub

    Private Sub tmrSearch_Tick(sender As Object, e As EventArgs) Handles tmrSearch.Tick
        If SearchTimeout > 0 Then
            SearchTimeout -= 1
            ' Devices are added in list order starting at IPDeviceCount, so each one is added once
            ' per search even across ticks.
            While NetFunction.NetworkDiscovery.Devices.Count > IPDeviceCount 'New NET device found
                AddDeviceToTree(NetFunction.NetworkDiscovery.Devices(IPDeviceCount).Product, NetFunction.NetworkDiscovery.Devices(IPDeviceCount).Name, "IP - " & NetFunction.NetworkDiscovery.Devices(IPDeviceCount).IP)
                IPDeviceCount += 1
            End While
        Else
            tmrSearch.Enabled = False
            ' Takes effect on the next search, since the timer is already disabled.
            tmrSearch.Interval = 500
            btnRefresh.Enabled = True
            ' If no device was added, the placeholder is renamed instead of removed.
            If tvwDiscovered.Nodes.Count = 1 AndAlso tvwDiscovered.Nodes(0).Text = "Searching" Then
                tvwDiscovered.Nodes(0).Text = "No Devices Found"
            End If
        End If
    End Sub

    Private Sub tvwDiscovered_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvwDiscovered.AfterSelect
        'Get locator from node name
        Dim Locator As String = tvwDiscovered.SelectedNode.Name
        If Mid(Locator, 1, 3) = "USB" Then
            Locator = Mid(Locator, 7)
            SelectedDeviceLocation = Locator
            SelectSerialDevice(Locator)
        ElseIf Mid(Locator, 1, 2) = "IP" Then
            Locator = Mid(Locator, 6)
            SelectedDeviceLocation = Locator
            SelectIPDevice(Locator)
        Else
            grpProgram.Enabled = False
            grpInformation.Enabled = False
        End If
    End Sub

    Public Sub SelectSerialDevice(Port As String)
        ' Searches only the entries from the last StartSearch; if none matches, the panel is
        ' reset.
        For Each Device In SerialDevices
            If Device.ComPort.PortName = Port Then
                grpInformation.Enabled = True
                grpProgram.Enabled = True
                If Device.Name = "" Then
                    lblDeviceName.Text = "Not Set"
                Else
                    lblDeviceName.Text = Device.Name
                End If
                lblProduct.Text = "Product - " & Device.Product
                ' Strips every v or V and adds a single "v", so "V1.2" and "1.2" both show as
                ' "v1.2".
                lblFW1.Text = "v" & Device.Firmware.Replace("v", "").Replace("V", "")
                lblFW1.Visible = True
                ' Serial devices have no MAC address to show.
                lblMAC.Visible = False
                SetProgrammingFunctionality()
                Exit Sub
            End If
        Next

        ResetPanel()
    End Sub

    Public Sub SelectIPDevice(Port As String)
        ' Matches on the IP address in the network discovery list. If nothing matches, ResetPanel
        ' runs, which also clears SelectedDeviceLocation.
        For Each Device In NetFunction.NetworkDiscovery.Devices
            If Device.IP = Port Then
                SelectIPDevice(Device.Product, Device.FW, Device.Name, Device.MAC)
                Exit Sub
            End If
        Next

        ResetPanel()
    End Sub

    ''' <summary>
    ''' Used both by the lookup overload and by the manual connection, which passes fields parsed
    ''' from the DSD reply.
    ''' </summary>
    Public Sub SelectIPDevice(Product As String, Firmware As String, Name As String, MAC As String)
        grpInformation.Enabled = True
        grpProgram.Enabled = True
        If Name = "" Then
            lblDeviceName.Text = "Not Set"
        Else
            lblDeviceName.Text = Name
        End If
        lblProduct.Text = "Product - " & Product
        lblFW1.Text = "v" & Firmware.Replace("v", "").Replace("V", "")
        lblFW1.Visible = True
        lblMAC.Visible = True
        If MAC <> "" Then
            lblMAC.Text = "MAC Address - " & MAC
        Else
            lblMAC.Text = "MAC Address Unknown"
        End If
        SetProgrammingFunctionality()
    End Sub

    ''' <summary>
    ''' Returns the panel to its no-selection state. Clearing SelectedDeviceLocation also stops
    ''' AddDeviceToTree from automatically reselecting a node.
    ''' </summary>
    Public Sub ResetPanel()
        grpProgram.Enabled = False
        grpInformation.Enabled = False
        lblFW1.Visible = False
        lblFW2.Visible = False
        btnUpdate1.Enabled = False
        btnUpdate2.Enabled = False
        lblUpdate1.Visible = False
        lblUpdate2.Visible = False
        lblProduct.Text = "Product - "
        lblDeviceName.Text = ""
        btnChangeName.Enabled = False
        SelectedDeviceLocation = ""
    End Sub

    Public Sub SetProgrammingFunctionality() 'Sets the frmProgrammer functions that are applicable to the device.

    End Sub
End Class
