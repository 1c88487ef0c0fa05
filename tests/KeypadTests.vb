''' <summary>
''' Drives frmKeypad through its own controls and then compares compiled project images, which are
''' the byte arrays that compile fills. OpenKeypad writes a new temporary library with
''' LibraryTests.MakeLibrary, loads it into the shared lists, sets the model and shows the form,
''' because PerformClick needs a shown form. AddCommand sets the protocol, manufacturer and model
''' boxes, picks a command and clicks Add, which appends it to the selected button's script. Two
''' projects count as the same when Image returns equal bytes. The tests cover save and reopen,
''' network settings, undo, redo and the clipboard, and closing the window.
''' </summary>
Public Class KeypadTests

    Private Shared Function OpenKeypad(Model As String) As frmKeypad
        LibraryTests.MakeLibrary()
        LibraryLoadData()
        ' The model is set in the initializer, before Show, so the value is already there when the
        ' form loads.
        Dim Keypad As New frmKeypad With {.kpModel = Model}
        Keypad.Show()
        Return Keypad
    End Function

    Private Shared Sub AddCommand(Keypad As frmKeypad, Protocol As String, Manufacturer As String, Model As String, Command As String)
        Keypad.cboProtocol.Text = Protocol
        Keypad.cboManufacturer.Text = Manufacturer
        Keypad.cboModel.Text = Model
        Keypad.lstCommands.SelectedItem = Command
        Keypad.btnAddCommand.PerformClick()
    End Sub

    Private Shared Function Image(Keypad As frmKeypad) As Byte()
        Dim Data() As Byte = {}
        ' compile receives the empty array, and Image returns whatever compile leaves in it, so
        ' compile must write the image through the reference.
        Keypad.compile(Data)
        Return Data
    End Function

    <Fact>
    Public Sub SavedProjectOpensAsTheSameProject()
        Dim Keypad As frmKeypad = OpenKeypad("KP8V")
        ' Button 3 (index 2) is selected first, so the four commands and the label all go to that
        ' button.
        Keypad.lstButtons.SelectedIndex = 2
        AddCommand(Keypad, "Serial", "Acme", "A2", "Power/Off")
        AddCommand(Keypad, "IR", "Acme", "T1", "Power")
        AddCommand(Keypad, "Serial", "Acme", "A2", "Input/CD")
        AddCommand(Keypad, "Serial", "Acme", "A2", "Volume/Up")
        Keypad.txtButtonLabel.Text = "Lounge"
        Dim FileName As String = Path.GetTempFileName()
        Keypad.SaveData(FileName)

        Dim Saved() As Byte = File.ReadAllBytes(FileName)
        ' Bytes 4 and 5 of the saved file hold the product code, high byte first. Keypad codes are
        ' below 256, so Saved(5) alone gives the model on the next line.
        Assert.Equal(GetProductID("KP8V"), Saved(4) * 256 + Saved(5))
        Dim Reopened As New frmKeypad With {.kpModel = GetProductText(Saved(5))}
        Reopened.Show()
        Reopened.LoadData(FileName)
        ' The button is selected again so that lstScript shows that button's script.
        Reopened.lstButtons.SelectedIndex = 2
        Assert.Equal(Image(Keypad), Image(Reopened))
        ' Each serial entry carries the driver's PROTOCOL value, and the IR entry has none.
        Assert.Equal({"Serial 9600,n,8,1 Acme|A2: Power/Off", "IR Acme|T1: Power", "Serial 9600,n,8,1 Acme|A2: Input/CD",
            "Serial 9600,n,8,1 Acme|A2: Volume/Up"}, Reopened.lstScript.Items.Cast(Of String))
        Assert.Equal("Button 3 - Lounge", Reopened.lstButtons.Items(2))
    End Sub

    <Fact>
    Public Sub EthernetModelImageCarriesItsNetworkSettings()
        Dim Keypad As frmKeypad = OpenKeypad("KP10NVE")
        Keypad.txtDeviceIP.Text = "127.0.0.1"
        AddCommand(Keypad, "Ethernet", "Beta", "P1", "On")
        ' The settings are read into a local variable, changed, and then written back whole before
        ' ApplyNetworkSettings applies them to the keypad project.
        Dim Settings As frmNetworkSettings.structNetworkSettings = Device_Suite.My.MyProject.Forms.frmNetworkSettings.NetworkSettings
        Settings.DHCP = False
        Settings.IP = {192, 168, 1, 50}
        Device_Suite.My.MyProject.Forms.frmNetworkSettings.NetworkSettings = Settings
        Keypad.ApplyNetworkSettings()

        ' frmNetworkProgrammer finds the project to program through these two frmMain members, so
        ' they are pointed at this keypad.
        Device_Suite.My.MyProject.Forms.frmMain.OpenFormName = "frmKeypad"
        Device_Suite.My.MyProject.Forms.frmMain.OpenForm = Keypad
        Dim Programmer As New frmNetworkProgrammer
        Programmer.CheckFile(False)
        Assert.True(Programmer.CheckIPSettings())
        Assert.True(Programmer.rbManualIP.Checked)
        ' DHCP is off, so the manual option is checked and the four address boxes show
        ' 192.168.1.50.
        Assert.Equal({"192", "168", "1", "50"}, {Programmer.txtIP5.Text, Programmer.txtIP6.Text, Programmer.txtIP7.Text, Programmer.txtIP8.Text})

        Dim Message As String = ""
        Keypad.TestKeypadFWValid("v1.08", Message)
        Assert.NotEqual("", Message)
        ' Message still holds the text from the 1.08 check, so this passes only if the call clears
        ' it for firmware it accepts.
        Keypad.TestKeypadFWValid("v1.10", Message)
        Assert.Equal("", Message)
    End Sub

    <Fact>
    Public Sub UndoAfterAnEditRestoresTheScript()
        Dim Keypad As frmKeypad = OpenKeypad("KPM4")
        AddCommand(Keypad, "Serial", "Acme", "A1", "Power/On")
        Dim Edited() As Byte = Image(Keypad)
        Assert.True(Keypad.CanUndo)

        Keypad.DoUndo()
        Assert.Empty(Keypad.lstScript.Items)
        Keypad.DoRedo()
        ' Redo brings back exactly the image that was compiled before the undo.
        Assert.Equal(Edited, Image(Keypad))

        Keypad.lstScript.SelectedIndex = 0
        Keypad.DoScriptCopy()
        Keypad.DoScriptPaste()
        Keypad.DoScriptDelete()
        ' Paste adds a second copy of the selected line and Delete removes one line, which leaves
        ' one.
        Assert.Equal(1, Keypad.lstScript.Items.Count)

        ' One Undo takes back the whole label typed since the button was selected.
        Keypad.lstButtons.SelectedIndex = 1
        For Each Typed As String In {"K", "Ki", "Kit"}
            Keypad.txtButtonLabel.Text = Typed
        Next
        ' The three text changes are taken back together. Button 2 had no label, so the label goes
        ' back to empty.
        Keypad.DoUndo()
        Assert.Equal("", Keypad.txtButtonLabel.Text)
    End Sub

    <Fact>
    Public Sub SaveAfterTheKeypadIsClosedHasNothingToSave()
        Dim Main As frmMain = Device_Suite.My.MyProject.Forms.frmMain
        Dim Keypad As frmKeypad = OpenKeypad("KP10")
        Main.SaveToolStripMenuItem.Enabled = True
        Keypad.Close()
        ' Closing the keypad must disable Save, even though the test enabled it by hand.
        Assert.False(Main.SaveToolStripMenuItem.Enabled)
        ' The test passes if clicking Save with no keypad open throws nothing.
        Main.SaveToolStripMenuItem.PerformClick()
    End Sub

End Class
