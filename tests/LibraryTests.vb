''' <summary>
''' Tests the driver library: reading it from disk, the library window, the import, export and
''' driver-manager paths, and the options that choose its folder. MakeLibrary writes a new random
''' temporary folder laid out as manufacturer, then type, then driver file (RS232, IR, Ethernet). It
''' holds three key=value drivers, each ending in ENDCODESET, and it points the LibraryFilePath
''' setting at the folder. KeypadTests and NetworkTests call MakeLibrary too. Each test then calls
''' LibraryLoadData, which fills the shared lists LibDataSerial, LibDataIR and LibDataEthernet and
''' the Library.*Lib lists that the windows read. Dialogs are answered through AnswerDialogs, in the
''' order they open.
''' </summary>
Public Class LibraryTests

    Friend Shared Function MakeLibrary() As String
        ' Every call makes a new random folder, so no test sees files from another test. The
        ' setting is overwritten each time.
        Dim Root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(Root, "Acme", "RS232"))
        Directory.CreateDirectory(Path.Combine(Root, "Acme", "IR"))
        Directory.CreateDirectory(Path.Combine(Root, "Beta", "Ethernet"))
        File.WriteAllLines(Path.Combine(Root, "Acme", "RS232", "Amp.dsl"), {"MANUFACTURER=Acme", "TYPE=SERIAL", "VERSION=2", "CODESET=1",
            "PROTOCOL=9600,n,8,1", "DEVICETYPE=Amplifier", "MODELS=A1,A2", "Power/On=0A01", "Power/Off=0A00", "Input/CD=""CD""0D", "Volume/Up=021020[CS1]", "ENDCODESET"})
        File.WriteAllLines(Path.Combine(Root, "Acme", "IR", "Tv.dsl"), {"MANUFACTURER=Acme", "TYPE=IR", "VERSION=1", "CODESET=3",
            "DEVICETYPE=TV", "MODELS=T1", "Power=0000 006D 0001 0000 0010 0020", "ENDCODESET"})
        File.WriteAllLines(Path.Combine(Root, "Beta", "Ethernet", "Proj.dsl"), {"MANUFACTURER=Beta", "TYPE=ETHERNET", "VERSION=1", "CODESET=2",
            "PROTOCOL=UDP", "PORT=4352", "DEVICETYPE=Projector", "MODELS=P1", "On=25 31 50 4F 57 52 20 31 0D", "ENDCODESET"})
        ' The setting is assigned but not saved. LibraryLoadData reads the folder from it.
        Device_Suite.My.MySettings.Default.LibraryFilePath = Root
        Return Root
    End Function

    <Fact>
    Public Sub LibraryFolderLoadsIntoTheListsTheLibraryWindowReads()
        Dim Root As String = MakeLibrary()
        LibraryLoadData()

        Assert.Single(LibDataSerial)
        ' The expected path joins the parts with backslashes rather than with Path.Combine.
        Assert.Equal(Root & "\Acme\RS232\Amp.dsl", LibDataSerial(0).Filename)
        Assert.Equal({"9600", "n", "8", "1"}, LibDataSerial(0).Protocol)
        Assert.Equal({"Power/On", "Power/Off", "Input/CD", "Volume/Up"}, LibDataSerial(0).CommandNames)
        Assert.Equal({"0A01", "0A00", """CD""0D", "021020[CS1]"}, LibDataSerial(0).CommandStrings)
        Assert.Equal({"UDP", "4352"}, LibDataEthernet(0).Protocol)
        Assert.Equal("3", LibDataIR(0).Codeset)
        Assert.Equal("Acme", Library.SerialLib(0).Manufacturer)
        ' MODELS=A1,A2 becomes one DevLib entry for each model, kept in file order.
        Assert.Equal({"A1", "A2"}, Library.SerialLib(0).DevLib.Select(Function(d) d.Model))
        Assert.Equal("TV", Library.IRLib(0).DevLib(0).DeviceType)
        Assert.Equal("Beta", Library.EthernetLib(0).Manufacturer)
        Assert.True(Device_Suite.My.MyProject.Forms.frmMain.OpenDriverToolStripMenuItem1.Enabled)
    End Sub

    <Fact>
    Public Sub DriverSavedByTheLibraryWindowReloadsTheSame()
        Dim Root As String = MakeLibrary()
        LibraryLoadData()
        ' The loaded driver is kept so it can be compared with the one written back.
        Dim Before As structLibData = LibDataSerial(0)

        Dim Window As New frmLibrary
        Window.Show()
        Window.cboProtocol.Text = "Serial"
        ' Choosing A2 loads the Acme serial driver into the window.
        Window.lstModels.SelectedItem = "A2"
        ' The file is deleted so the reload can only find what SaveLibraryFile writes from the
        ' window's fields.
        File.Delete(Path.Combine(Root, "Acme", "RS232", "Amp.dsl"))
        Window.SaveLibraryFile()
        Window.Close()
        LibraryLoadData()

        Dim After As structLibData = LibDataSerial(0)
        Assert.Equal(Before.Filename, After.Filename)
        Assert.Equal(Before.Protocol, After.Protocol)
        Assert.Equal(Before.Models, After.Models)
        Assert.Equal(Before.CommandNames, After.CommandNames)
        Assert.Equal(Before.CommandStrings, After.CommandStrings)
        Assert.Equal(Before.Version, After.Version)
    End Sub

    <Fact>
    Public Sub ModelSharedByTwoManufacturersOpensTheChosenOnesDriver()
        ' A Beta serial driver is added that also lists model A2, so the model alone no longer
        ' identifies the driver.
        Dim Root As String = MakeLibrary()
        Directory.CreateDirectory(Path.Combine(Root, "Beta", "RS232"))
        File.WriteAllLines(Path.Combine(Root, "Beta", "RS232", "Amp.dsl"), {"MANUFACTURER=Beta", "TYPE=SERIAL", "VERSION=1", "CODESET=1",
            "PROTOCOL=9600,n,8,1", "DEVICETYPE=Amplifier", "MODELS=A2", "Power/On=0B01", "ENDCODESET"})
        LibraryLoadData()
        ' Whichever manufacturer loads first is chosen, so the result does not depend on the load
        ' order.
        Dim Chosen As String = LibDataSerial(0).Manufacturer

        Dim Window As New frmLibrary
        Window.Show()
        Window.cboProtocol.Text = "Serial"
        Window.cboManufacturer.SelectedItem = Chosen
        Window.lstModels.SelectedItem = "A2"
        Dim Shown As String = Window.txtManufacturer.Text
        Window.Close()
        ' The window must show the driver of the chosen manufacturer, not the first match for A2.
        Assert.Equal(Chosen, Shown)
    End Sub

    <Fact>
    Public Sub NewDriverKeepsTheWholeManufacturerNameInItsFileName()
        Dim Root As String = MakeLibrary()
        LibraryLoadData()

        Dim Window As New frmLibrary
        Window.Show()
        Window.cboProtocol.Text = "Serial"
        ' The name prompt gets "Acme Pro" and then OK. The file must be named after the whole
        ' name, space included, with "_1" added.
        AnswerDialogs(Sub() Window.btnNew.PerformClick(), "Acme Pro|OK")
        Window.txtDeviceType.Text = "Amplifier"
        Window.lstModelList.Items.Add("P1")
        ' The node's key is the command string 0A01 and its text is the command name.
        Window.tvwCommandList.Nodes.Add("0A01", "Power")
        Window.SaveLibraryFile()
        Window.Close()
        Assert.True(File.Exists(Path.Combine(Root, "Acme Pro", "RS232", "Acme Pro_1.dsl")))
    End Sub

    <Fact>
    Public Sub ImportedDriverLandsInItsManufacturerAndTypeFolder()
        Dim Root As String = MakeLibrary()
        LibraryLoadData()
        Dim Driver As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".dsl")
        ' The lines end in LF only, and the manufacturer is in lower case.
        File.WriteAllText(Driver, "MANUFACTURER=gamma" & vbLf & "TYPE=SERIAL" & vbLf & "VERSION=1" & vbLf & "CODESET=1" & vbLf &
            "PROTOCOL=9600,n,8,1" & vbLf & "DEVICETYPE=Amplifier" & vbLf & "MODELS=G1" & vbLf & "Power/On=0A01" & vbLf & "ENDCODESET" & vbLf)
        AnswerDialogs(Sub() Device_Suite.My.MyProject.Forms.frmMain.ImportToolStripMenuItem.PerformClick(), Driver & "|Open")
        ' The folder name is capitalised to Gamma, while the loaded list keeps "gamma" as it is
        ' written in the file.
        Assert.True(File.Exists(Path.Combine(Root, "Gamma", "RS232", Path.GetFileName(Driver))))
        Assert.Contains("gamma", Library.SerialLib.Select(Function(m) m.Manufacturer))
    End Sub

    <Fact>
    Public Sub DriverPackageInstallsUpdatesAndNewDrivers()
        Dim Root As String = MakeLibrary()
        LibraryLoadData()
        Dim Firmware As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Firmware)
        Device_Suite.My.MySettings.Default.FirmwareFilePath = Firmware
        Dim Package As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".zip")
        Using Zip As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(Package, IO.Compression.ZipArchiveMode.Create)
            ' Amp is version 3 against the version 2 already installed, so it is an update. Mixer
            ' and Dac are not in the library, which gives the 2 new drivers and 1 update checked
            ' below.
            For Each Driver As String() In {New String() {"Acme/RS232/Amp.dsl", "Acme", "3"}, New String() {"Acme/RS232/Mixer.dsl", "Acme", "1"}, New String() {"Delta/RS232/Dac.dsl", "Delta", "1"}}
                Using Writer As New StreamWriter(Zip.CreateEntry(Driver(0)).Open())
                    Writer.Write("MANUFACTURER=" & Driver(1) & vbCrLf & "TYPE=SERIAL" & vbCrLf & "VERSION=" & Driver(2) & vbCrLf & "CODESET=1" & vbCrLf &
                        "PROTOCOL=9600,n,8,1" & vbCrLf & "DEVICETYPE=Amplifier" & vbCrLf & "MODELS=M1" & vbCrLf & "Power/On=0A01" & vbCrLf & "ENDCODESET" & vbCrLf)
                End Using
            Next
        End Using
        ' A file URI makes the manager read the local zip.
        Device_Suite.My.MyProject.Forms.frmMain.DriverPackageURL = New Uri(Package).AbsoluteUri

        Dim Manager As New frmDriverManager
        Manager.Show()
        ' This waits up to about five seconds, 101 tries of 50 ms, for the package to be read and
        ' Install All to be enabled.
        WaitUntil(Function() Manager.btnAll.Enabled, 100)
        Assert.Equal(2, Manager.lstNewDrivers.Items.Count)
        Assert.Equal(1, Manager.lstUpdates.Items.Count)
        Manager.btnAll.PerformClick()
        ' Removing two selected drivers deletes the file of each.
        For Each Item As Windows.Forms.ListViewItem In Manager.lstInstalledDrivers.Items
            ' Only Tv.dsl and Proj.dsl are selected, and every other row is deselected.
            Item.Selected = Item.Text = "Tv.dsl" OrElse Item.Text = "Proj.dsl"
        Next
        AnswerDialogs(Sub() Manager.btnRemove.PerformClick(), "Yes")
        Manager.Close()
        Assert.False(File.Exists(Path.Combine(Root, "Acme", "IR", "Tv.dsl")))
        Assert.False(File.Exists(Path.Combine(Root, "Beta", "Ethernet", "Proj.dsl")))
        ' The versions are compared as strings: Amp went from 2 to 3, and Mixer and Dac are 1, so
        ' the descending order gives 3, 1, 1.
        Assert.Equal({"3", "1", "1"}, LibDataSerial.Select(Function(d) d.Version).OrderByDescending(Function(v) v))
        Assert.True(File.Exists(Path.Combine(Root, "Delta", "RS232", "Dac.dsl")))
    End Sub

    <Fact>
    Public Sub OptionsKeepTheChosenLibraryFolder()
        Dim Chosen As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Chosen)
        Dim Options As New frmOptions
        Options.Show()
        ' The folder typed into the box is where the picker opens; OK takes it.
        Options.txtLibraryPath.Text = Chosen
        AnswerDialogs(Sub() Options.btnChangeLibraryPath.PerformClick(), "OK")
        Options.btnClose.PerformClick()
        ' A new MySettings reads the stored settings, not Default, so this passes only if closing
        ' the options saved the chosen path.
        Assert.Equal(Chosen, New Device_Suite.My.MySettings().LibraryFilePath)
    End Sub

    <Fact>
    Public Sub ExportedDriverIsWrittenByteForByte()
        Dim Driver As String = Path.Combine(MakeLibrary(), "Acme", "RS232", "Amp.dsl")
        Dim Target As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".dsl")
        ' The answers go in order: the open dialog picks the driver, the save dialog gets the
        ' target path, and OK closes the final message.
        AnswerDialogs(Sub() Device_Suite.My.MyProject.Forms.frmMain.ExportToolStripMenuItem.PerformClick(), Driver & "|Open", Target & "|Save", "OK")
        Assert.Equal(File.ReadAllBytes(Driver), File.ReadAllBytes(Target))
    End Sub

End Class
