Imports System.Reflection
Imports System.Windows.Forms

Public Class NetworkTests

    Private Shared Sub CallPrivate(Target As Object, Name As String)
        Target.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Nothing, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ProgrammedProjectUploadsAsTheSameImage()
        Dim Device As New NetworkDevice.Device("127.0.0.1", "KP10NVE", "1.10", "Hall", "IPWeb", "1.00")
        Device.Start(False)
        Try
            LibraryTests.MakeLibrary()
            LibraryLoadData()
            Dim Keypad As New frmKeypad With {.kpModel = "KP10NVE"}
            Keypad.Show()
            Keypad.cboProtocol.Text = "Serial"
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
            CallPrivate(Programmer, "btnManualAdd_Click")
            Assert.Equal("Hall", Programmer.lstProgramList.Items(0).SubItems(2).Text)

            CallPrivate(Programmer, "btnProgramAll_Click")
            Dim Status As ListViewItem.ListViewSubItem = Programmer.lstProgramList.Items(0).SubItems(5)
            WaitUntil(Function() Status.Text = "Download Complete" OrElse Status.Text = "Download Failed", 200)
            Assert.Equal("Download Complete", Status.Text)

            ' Read the device memory back as an upload does.
            Dim Socket As Integer = TCPConnect("127.0.0.1", 55555)
            Dim Uploaded As New List(Of Byte)
            Do
                Dim Request() As Byte = {&H52, &H44, &H50, 0, CByte(Uploaded.Count \ 256), CByte(Uploaded.Count Mod 256)}
                TCPSend(Socket, Request, 0, 6)
                Dim Block() As Byte = {}
                TCPReceive(Socket, Block, 1000)
                Uploaded.AddRange(Block)
            Loop Until Uploaded.Skip(Uploaded.Count - 16).All(Function(b) b = &HFF)
            TCPDisconnect(Socket)
            Assert.Equal(Image, Uploaded.Take(Image.Length))
            Assert.All(Uploaded.Skip(Image.Length), Sub(b) Assert.Equal(&HFF, b))
        Finally
            Device.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub SearchListsTheStandInDevice()
        ' The search is a broadcast, so the tests run inside `unshare -rn`, loopback only (README).
        Assert.True(Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces().All(Function(n) n.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.Loopback), "Run the tests inside unshare -rn.")
        Dim Device As New NetworkDevice.Device("127.0.0.2", "KP10NVE", "1.10", "Hall", "IPWeb", "3.14.4.3066")
        Device.Start(True)
        Try
            Dim Programmer As New frmNetworkProgrammer
            Programmer.Show()
            WaitUntil(Function() Programmer.tvwDiscovered.Nodes.Find("127.0.0.2", True).Length > 0, 100)
            Assert.Equal("127.0.0.2 - Hall", Programmer.tvwDiscovered.Nodes.Find("127.0.0.2", True)(0).Text)
            Dim Found As structNetworkDevices = NetworkDevices.First(Function(d) d.IP = "127.0.0.2")
            Assert.Equal({"KP10NVE", "1.10", "IPWeb", "14.4"}, {Found.ProductName, Found.FirmwareVersion, Found.IPProductName, Found.IPFirmwareVersion})
            Programmer.Close()
        Finally
            Device.Stop()
        End Try
    End Sub

End Class
