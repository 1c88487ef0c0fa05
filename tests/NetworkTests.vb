Imports System.Reflection
Imports System.Windows.Forms

Public Class NetworkTests

    <Fact>
    Public Sub ProgrammedProjectUploadsAsTheSameImage()
        ' Among these tests, only the search test starts the device with True.
        Dim Device As New NetworkDevice.Device("127.0.0.1", "KP10NVE", "1.10", "Hall", "IPWeb", "1.00")
        Device.Start(False)
        Try
            LibraryTests.MakeLibrary()
            LibraryLoadData()
            Dim Keypad As New frmKeypad With {.kpModel = "KP10NVE"}
            Keypad.Show()
            Keypad.cboProtocol.Text = "Serial"
            ' With Serial chosen, index 0 is the first serial command, Power/On.
            Keypad.lstCommands.SelectedIndex = 0
            Keypad.btnAddCommand.PerformClick()
            Dim Image() As Byte = {}
            Keypad.compile(Image)
            Device_Suite.My.MyProject.Forms.frmMain.OpenFormName = "frmKeypad"
            Device_Suite.My.MyProject.Forms.frmMain.OpenForm = Keypad

            ' The window is not shown, so it does not broadcast a search; its list starts here.
            Dim Programmer As New frmNetworkProgrammer
            GetType(frmNetworkProgrammer).GetField("ProgramList", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Programmer, New List(Of structNetworkDevices))
            Programmer.txtIP1.Text = "127" : Programmer.txtIP2.Text = "0" : Programmer.txtIP3.Text = "0" : Programmer.txtIP4.Text = "1"
            ' The handler is called directly because the form is not shown, and PerformClick would
            ' do nothing on it.
            CallPrivate(Programmer, "btnManualAdd_Click")
            Assert.Equal("Hall", Programmer.lstProgramList.Items(0).SubItems(2).Text)

            CallPrivate(Programmer, "btnProgramAll_Click")
            Dim Status As ListViewItem.ListViewSubItem = Programmer.lstProgramList.Items(0).SubItems(5)
            ' This waits up to about ten seconds for either final status, so a failed download
            ' ends the wait early.
            WaitUntil(Function() Status.Text = "Download Complete" OrElse Status.Text = "Download Failed", 200)
            Assert.Equal("Download Complete", Status.Text)

            ' Read the device memory back as an upload does.
            Dim Socket As Integer = TCPConnect("127.0.0.1", 55555)
            Dim Uploaded As New List(Of Byte)
            Do
                ' The last two bytes are the offset already read, high byte first. After 512 bytes
                ' they are 2 and 0.
                Dim Request() As Byte = {&H52, &H44, &H50, 0, CByte(Uploaded.Count \ 256), CByte(Uploaded.Count Mod 256)}
                TCPSend(Socket, Request, 0, 6)
                Dim Block() As Byte = {}
                TCPReceive(Socket, Block, 1000)
                Uploaded.AddRange(Block)
            Loop Until Uploaded.Skip(Uploaded.Count - 16).All(Function(b) b = &HFF)
            TCPDisconnect(Socket)
            Assert.Equal(Image, Uploaded.Take(Image.Length))
            Assert.All(Uploaded.Skip(Image.Length), Sub(b) Assert.Equal(&HFF, b))

            ' A device that ends the connection itself: after the disconnect, the next connect gets through.
            Dim Closing As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 55556)
            Closing.Start()
            Socket = TCPConnect("127.0.0.1", 55556)
            Closing.AcceptTcpClient().Close()
            Closing.Stop()
            ' TCPSend reports False once the closed connection is noticed. This waits up to about
            ' one second for that.
            WaitUntil(Function() Not TCPSend(Socket, {0}, 0, 1), 20)
            TCPDisconnect(Socket)
            ' -1 would mean the connect failed.
            Assert.NotEqual(-1, TCPConnect("127.0.0.1", 55555))
        Finally
            ' The device is stopped even after a failure, so later tests can use its port.
            Device.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub SearchListsTheStandInDevice()
        ' The search is a broadcast, so the tests run inside `unshare -rn`, loopback only (README).
        Assert.True(Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces().All(Function(n) n.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.Loopback), "Run the tests inside unshare -rn.")
        ' A second loopback address keeps this device apart from the one at 127.0.0.1.
        Dim Device As New NetworkDevice.Device("127.0.0.2", "KP10NVE", "1.10", "Hall", "IPWeb", "3.14.4.3066")
        Device.Start(True)
        Try
            Dim Programmer As New frmNetworkProgrammer
            Programmer.Show()
            ' The tree nodes are keyed by IP address, and the search also looks in child nodes.
            WaitUntil(Function() Programmer.tvwDiscovered.Nodes.Find("127.0.0.2", True).Length > 0, 100)
            Assert.Equal("127.0.0.2 - Hall", Programmer.tvwDiscovered.Nodes.Find("127.0.0.2", True)(0).Text)
            Dim Found As structNetworkDevices = NetworkDevices.First(Function(d) d.IP = "127.0.0.2")
            ' The IP firmware "3.14.4.3066" is listed by its middle two parts, 14.4.
            Assert.Equal({"KP10NVE", "1.10", "IPWeb", "14.4"}, {Found.ProductName, Found.FirmwareVersion, Found.IPProductName, Found.IPFirmwareVersion})
            Programmer.Close()
        Finally
            Device.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub CodeTestUtilityListsTheDevicesAnswerOverTcp()
        Dim Device As New NetworkDevice.Device("127.0.0.1", "KP10NVE", "1.10", "Hall", "IPWeb", "1.00")
        Device.Start(False)
        Try
            Dim Capture As New frmDataCapture
            Capture.Show()
            Capture.rbnEthernet.Checked = True
            Capture.txtIPAddress.Text = "127.0.0.1"
            Capture.txtIPPort.Text = "55555"
            ' The test connects over TCP to the device's port, sends the text as spaced hex, and
            ' the reply arrives as a single line of spaced hex.
            Capture.btnConnection.PerformClick()
            Capture.txtTx.Text = "44 53 44 3F"
            Capture.btnTx.PerformClick()
            WaitUntil(Function() Capture.lstRx.Items.Count > 0, 100)
            ' DSD=KP10NVE|1.10|Hall
            Assert.Equal({"44 53 44 3D 4B 50 31 30 4E 56 45 7C 31 2E 31 30 7C 48 61 6C 6C"}, Capture.lstRx.Items.Cast(Of String))
            Capture.Close()
        Finally
            Device.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ProgramDeviceConnectsByAddressAndSelectsTheDevice()
        Dim Device As New NetworkDevice.Device("127.0.0.1", "KP10NVE", "1.10", "Hall", "IPWeb", "1.00")
        Device.Start(False)
        Try
            ' The window is not shown, so it does not search.
            Dim Programmer As New frmProgrammer2
            Programmer.txtManualIPAddress.Text = "127.0.0.1"
            ' The handler is called directly because the window is not shown.
            CallPrivate(Programmer, "btnConnect_Click")
            Assert.Equal("127.0.0.1", Programmer.SelectedDeviceLocation)
            ' The window adds "Product - " in front of the product and "v" in front of the
            ' firmware version.
            Assert.Equal({"Product - KP10NVE", "Hall", "v1.10"}, {Programmer.lblProduct.Text, Programmer.lblDeviceName.Text, Programmer.lblFW1.Text})
            CallPrivate(Programmer, "btnDisconnect_Click")
        Finally
            Device.Stop()
        End Try
    End Sub

End Class
