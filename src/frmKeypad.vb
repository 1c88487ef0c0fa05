''' <summary>
''' Keypad, MP and RC1 project editor. Each button has a label and a script of device commands
''' taken from the driver library. The project is kept as the device image that compile gives:
''' 8-byte records (IDs in bytes 0-1, values in 2-5, payload length in 6-7, high byte first), the
''' same layout a saved .dsf holds.
''' </summary>
Public Class frmKeypad

    Public kpModel As String = ""

    Private Labels() As String
    Private Scripts() As List(Of Byte())
    Private Network As frmNetworkSettings.structNetworkSettings
    ' 0 none, 1 rotary, 2 buttons; the entry holds the device and its absolute command.
    Private VolumeMode As Byte
    Private VolumeUp As Byte
    Private VolumeDown As Byte
    Private VolumeEntry() As Byte = {}

    Private KPFilename As String = ""
    Private bChanges As Boolean
    Private LabelEditing As Boolean
    Private UndoStack As New Stack(Of Byte())
    Private RedoStack As New Stack(Of Byte())

    ' Script entry types.
    Const EntrySerial As Byte = 1
    Const EntryEthernet As Byte = 2
    Const EntryIR As Byte = 3

    Public ReadOnly Property CanUndo As Boolean
        Get
            Return UndoStack.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' "KP10NVE" gives 10 buttons, no volume control and Ethernet; "KPM4 v2" gives 4 buttons.
    ''' </summary>
    Private ReadOnly Property ButtonCount As Integer
        Get
            Return CInt(System.Text.RegularExpressions.Regex.Match(kpModel, "\d+").Value)
        End Get
    End Property

    Private ReadOnly Property HasVolume As Boolean
        Get
            Dim Model As String = kpModel.Split(" "c)(0)
            Return Model.Contains("V") And Not Model.Contains("NV")
        End Get
    End Property

    Private ReadOnly Property IsEthernet As Boolean
        Get
            Return kpModel.Split(" "c)(0).EndsWith("E")
        End Get
    End Property

    Private Sub frmKeypad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        NewProject()
        btnNetworkSettings.Enabled = IsEthernet
        btnVolume.Enabled = HasVolume
        cboProtocol.SelectedIndex = 0
        ShowButtons()
        lstButtons.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' As frmTouchscreen does: offers to save changes, then leaves the main window with nothing to
    ''' save, cut, copy or undo.
    ''' </summary>
    Private Sub frmKeypad_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If bChanges Then
            Dim R As MsgBoxResult = MsgBox("You have unsaved changes, would you like to save them now?", vbYesNo)
            If R = vbYes Then DoSave()
        End If
        frmMain.MainProjectDisable()
    End Sub

    Private Sub NewProject()
        ReDim Labels(ButtonCount - 1)
        ReDim Scripts(ButtonCount - 1)
        For i As Integer = 0 To ButtonCount - 1
            Labels(i) = ""
            Scripts(i) = New List(Of Byte())
        Next
        ' The same default network configuration as a new touchscreen project.
        Dim Defaults As New clsTSSystem
        Defaults.NewNetworkConfig()
        Network = Defaults.NetworkSettings
        VolumeMode = 0
        VolumeEntry = {}
    End Sub

    Private Sub ShowButtons()
        Dim Selected As Integer = lstButtons.SelectedIndex
        lstButtons.Items.Clear()
        For i As Integer = 0 To ButtonCount - 1
            lstButtons.Items.Add("Button " & (i + 1) & If(Labels(i) <> "", " - " & Labels(i), ""))
        Next
        If Selected < lstButtons.Items.Count Then lstButtons.SelectedIndex = Selected
    End Sub

    Private ReadOnly Property SelectedButton As Integer
        Get
            Return Math.Max(lstButtons.SelectedIndex, 0)
        End Get
    End Property

    Private Sub lstButtons_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstButtons.SelectedIndexChanged
        If lstButtons.SelectedIndex < 0 Then Exit Sub
        LabelEditing = False
        txtButtonLabel.Text = Labels(SelectedButton)
        DecodeScript()
    End Sub

    ''' <summary>
    ''' Keeps the state before an edit for Undo.
    ''' </summary>
    Private Sub BeginEdit()
        Dim Snapshot() As Byte = {}
        compile(Snapshot)
        UndoStack.Push(Snapshot)
        RedoStack.Clear()
        bChanges = True
        frmMain.MainUndoRedoEnable()
    End Sub

    ''' <summary>
    ''' One undo step covers the whole label typed since the button was selected.
    ''' </summary>
    Private Sub txtButtonLabel_TextChanged(sender As Object, e As EventArgs) Handles txtButtonLabel.TextChanged
        If txtButtonLabel.Text = Labels(SelectedButton) Then Exit Sub
        If Not LabelEditing Then BeginEdit()
        Labels(SelectedButton) = txtButtonLabel.Text
        ' ShowButtons reselects the button, which ends the label edit, so the edit goes on after it.
        ShowButtons()
        LabelEditing = True
    End Sub

#Region "Driver library"

    Private Sub cboProtocol_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProtocol.SelectedIndexChanged
        cboManufacturer.Items.Clear()
        For Each Manufacturer As structLibManufacturer In If(ProtocolLibrary(), New List(Of structLibManufacturer))
            cboManufacturer.Items.Add(Manufacturer.Manufacturer)
        Next
        cboModel.Items.Clear()
        lstCommands.Items.Clear()
        txtDeviceIP.Enabled = cboProtocol.Text = "Ethernet"
        If cboManufacturer.Items.Count > 0 Then cboManufacturer.SelectedIndex = 0
    End Sub

    Private Function ProtocolLibrary() As List(Of structLibManufacturer)
        Select Case cboProtocol.Text
            Case "Serial" : Return Library.SerialLib
            Case "IR" : Return Library.IRLib
            Case Else : Return Library.EthernetLib
        End Select
    End Function

    Private Sub cboManufacturer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboManufacturer.SelectedIndexChanged
        cboModel.Items.Clear()
        For Each Manufacturer As structLibManufacturer In ProtocolLibrary()
            If Manufacturer.Manufacturer = cboManufacturer.Text Then
                For Each Device As structLibDevice In Manufacturer.DevLib
                    cboModel.Items.Add(Device.Model)
                Next
            End If
        Next
        If cboModel.Items.Count > 0 Then cboModel.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The driver of the chosen manufacturer and model, or Nothing.
    ''' </summary>
    Private Function SelectedDriver() As structLibData?
        Return FindDriver(cboProtocol.Text, cboManufacturer.Text, cboModel.Text)
    End Function

    Private Function FindDriver(Protocol As String, Manufacturer As String, Model As String) As structLibData?
        Dim Index As Integer
        Select Case Protocol
            Case "Serial"
                Index = LibraryHelpers.GetSerialLibraryIndex(Manufacturer, Model)
                If Index <> -1 Then Return LibDataSerial(Index)
            Case "IR"
                Index = LibraryHelpers.GetIRLibraryIndex(Manufacturer, Model)
                If Index <> -1 Then Return LibDataIR(Index)
            Case "Ethernet"
                Index = LibraryHelpers.GetEthernetLibraryIndex(Manufacturer, Model)
                If Index <> -1 Then Return LibDataEthernet(Index)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' The library name of a stored command: the command of the entry's driver whose library text
    ''' gives the same bytes, quoted text and [CSn] checksums included.
    ''' </summary>
    Private Function CommandName(Protocol As String, Name As String, Command() As Byte) As String
        Dim Driver As structLibData? = FindDriver(Protocol, Mid(Name, 1, InStr(Name, "|") - 1), Mid(Name, InStr(Name, "|") + 1))
        If Not Driver.HasValue Then Return ""
        For j As Integer = 0 To Driver.Value.CommandStrings.Count - 1
            Try
                If CommandBytes(Driver.Value.CommandStrings(j)).SequenceEqual(Command) Then Return Driver.Value.CommandNames(j)
            Catch ex As Exception
            End Try
        Next
        Return ""
    End Function

    Private Sub cboModel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboModel.SelectedIndexChanged
        lstCommands.Items.Clear()
        Dim Driver As structLibData? = SelectedDriver()
        If Driver.HasValue Then lstCommands.Items.AddRange(Driver.Value.CommandNames.ToArray)
    End Sub

    Private Sub txtDeviceIP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDeviceIP.KeyPress
        e.Handled = CheckIPKeyPress(Asc(e.KeyChar), txtDeviceIP)
    End Sub

    ''' <summary>
    ''' Builds the script entry of the selected command: type, payload length (2 bytes), then
    ''' "Manufacturer|Model" with its length, the port settings and the command bytes. Serial
    ''' settings are baud (3 bytes), parity (0 none, 1 odd, 2 even), data and stop bits; Ethernet
    ''' settings are TCP 0 or UDP 1, the device IP and its port. Returns Nothing with a message when
    ''' the command cannot be sent.
    ''' </summary>
    Private Function MakeSelectedEntry(CommandText As String) As Byte()
        Dim Driver As structLibData? = SelectedDriver()
        If Not Driver.HasValue Or CommandText = "" Then Return Nothing
        Dim Settings As New List(Of Byte)
        Dim EntryType As Byte = EntryIR
        If cboProtocol.Text = "Serial" Then
            EntryType = EntrySerial
            Dim Baud(2) As Byte
            Int2Byte(CInt(Driver.Value.Protocol(0)), Baud, 0, 3)
            Settings.AddRange(Baud)
            Settings.Add(CByte(Array.IndexOf({"n", "o", "e"}, Driver.Value.Protocol(1).ToLower)))
            Settings.Add(CByte(Driver.Value.Protocol(2)))
            Settings.Add(CByte(Driver.Value.Protocol(3)))
        ElseIf cboProtocol.Text = "Ethernet" Then
            EntryType = EntryEthernet
            Dim IP() As Byte = IPString2ByteArray(txtDeviceIP.Text)
            If IsNothing(IP) Then
                MsgBox("Enter the IP address of the device.")
                Return Nothing
            End If
            Dim Port(1) As Byte
            Int2Byte(CInt(Driver.Value.Protocol(1)), Port, 0, 2)
            Settings.Add(If(Driver.Value.Protocol(0) = "UDP", 1, 0))
            Settings.AddRange(IP)
            Settings.AddRange(Port)
        End If
        Dim Command() As Byte
        Try
            Command = CommandBytes(CommandText)
        Catch ex As Exception
            MsgBox("This command is not valid hex.")
            Return Nothing
        End Try
        Dim Name() As Byte = System.Text.Encoding.ASCII.GetBytes(cboManufacturer.Text & "|" & cboModel.Text)
        Dim Payload As New List(Of Byte)
        Payload.Add(CByte(Name.Length))
        Payload.AddRange(Name)
        Payload.AddRange(Settings)
        Payload.AddRange(Command)
        Dim Entry As New List(Of Byte) From {EntryType, CByte(Payload.Count \ 256), CByte(Payload.Count Mod 256)}
        Entry.AddRange(Payload)
        Return Entry.ToArray
    End Function

    ''' <summary>
    ''' Quoted text is sent as ASCII and a trailing [CSn] appends checksum n.
    ''' </summary>
    Private Function CommandBytes(CommandText As String) As Byte()
        Dim HexText As String = System.Text.RegularExpressions.Regex.Replace(CommandText, "[""']([^""']*)[""']", Function(m) ASCII2HexString(m.Groups(1).Value))
        Dim Checksum As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(HexText, "\[CS(\d+)\]")
        If Checksum.Success Then
            HexText = HexText.Replace(Checksum.Value, "").Replace(" ", "")
            CalculateChecksum(HexText, CInt(Checksum.Groups(1).Value))
        End If
        Return Hex2ByteArray(HexText)
    End Function

    Private Sub btnAddCommand_Click(sender As Object, e As EventArgs) Handles btnAddCommand.Click, lstCommands.DoubleClick
        If lstCommands.SelectedIndex < 0 Then Exit Sub
        Dim Entry() As Byte = MakeSelectedEntry(SelectedDriver().Value.CommandStrings(lstCommands.SelectedIndex))
        If IsNothing(Entry) Then Exit Sub
        BeginEdit()
        Scripts(SelectedButton).Add(Entry)
        DecodeScript()
    End Sub

#End Region

#Region "Script"

    ''' <summary>
    ''' Splits an entry into its type, "Manufacturer|Model", port settings and command bytes.
    ''' </summary>
    Private Sub SplitEntry(Entry() As Byte, ByRef Name As String, ByRef Settings() As Byte, ByRef Command() As Byte)
        Dim NameLength As Integer = Entry(3)
        Name = System.Text.Encoding.ASCII.GetString(Entry, 4, NameLength)
        Dim SettingsLength As Integer = If(Entry(0) = EntrySerial, 6, If(Entry(0) = EntryEthernet, 7, 0))
        Settings = Entry.Skip(4 + NameLength).Take(SettingsLength).ToArray
        Command = Entry.Skip(4 + NameLength + SettingsLength).ToArray
    End Sub

    ''' <summary>
    ''' Fills lstScript and frmScriptDecoder with the selected button's script: the entry bytes, the
    ''' decoded device and command, and the command as text.
    ''' </summary>
    Public Sub DecodeScript()
        Dim Selected As Integer = lstScript.SelectedIndex
        lstScript.Items.Clear()
        frmScriptDecoder.ClearData()
        For Each Entry As Byte() In Scripts(SelectedButton)
            Dim Name As String = "", Settings() As Byte = {}, Command() As Byte = {}
            SplitEntry(Entry, Name, Settings, Command)
            Dim Decoded As String
            Select Case Entry(0)
                Case EntrySerial
                    Decoded = "Serial " & (Settings(0) * 65536 + Settings(1) * 256 + Settings(2)) & "," & "noe"(Settings(3)) & "," & Settings(4) & "," & Settings(5) &
                        " " & Name & ": " & CommandName("Serial", Name, Command)
                Case EntryEthernet
                    Decoded = If(Settings(0) = 1, "UDP ", "TCP ") & IPByteArray2String(Settings.Skip(1).Take(4).ToArray) & ":" & (Settings(5) * 256 + Settings(6)) &
                        " " & Name & ": " & CommandName("Ethernet", Name, Command)
                Case Else
                    Decoded = "IR " & Name & ": " & CommandName("IR", Name, Command)
            End Select
            lstScript.Items.Add(Decoded)
            frmScriptDecoder.lstScriptBytes.Items.Add(FormwatHex(ByteArray2HexString(Entry, 0, Entry.Length)))
            frmScriptDecoder.lstScriptData.Items.Add(Decoded)
            frmScriptDecoder.lstScriptText.Items.Add(New String(Command.Select(Function(b) If(b >= 32 And b < 127, ChrW(b), "."c)).ToArray))
        Next
        If Selected < lstScript.Items.Count Then lstScript.SelectedIndex = Selected
        ScriptSelectionChanged()
    End Sub

    Public Sub RemoveScriptEntry(index As Integer)
        If index < 0 Or index >= Scripts(SelectedButton).Count Then Exit Sub
        BeginEdit()
        Scripts(SelectedButton).RemoveAt(index)
    End Sub

    Private Sub lstScript_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstScript.SelectedIndexChanged
        ScriptSelectionChanged()
    End Sub

    Private Sub ScriptSelectionChanged()
        If lstScript.SelectedIndex >= 0 Then frmMain.MainCutCopyEnable() Else frmMain.MainCutCopyDisable()
    End Sub

    Private Sub btnScriptDecoder_Click(sender As Object, e As EventArgs) Handles btnScriptDecoder.Click
        frmScriptDecoder.MdiParent = frmMain
        frmScriptDecoder.Show()
        DecodeScript()
    End Sub

    ''' <summary>
    ''' Copies the selected script entry into CopyButtonAttributes.
    ''' </summary>
    Public Sub DoScriptCopy()
        If lstScript.SelectedIndex < 0 Then Exit Sub
        CopyButtonAttributes.Script = New List(Of Byte()) From {Scripts(SelectedButton)(lstScript.SelectedIndex)}
        CopyButtonAttributes.Valid = True
    End Sub

    Public Sub DoScriptDelete()
        RemoveScriptEntry(lstScript.SelectedIndex)
        DecodeScript()
    End Sub

    ''' <summary>
    ''' Inserts the copied entries after the selected entry, or at the end of the script.
    ''' </summary>
    Public Sub DoScriptPaste()
        If Not CopyButtonAttributes.Valid Then Exit Sub
        BeginEdit()
        Dim Position As Integer = If(lstScript.SelectedIndex < 0, Scripts(SelectedButton).Count, lstScript.SelectedIndex + 1)
        Scripts(SelectedButton).InsertRange(Position, CopyButtonAttributes.Script)
        DecodeScript()
    End Sub

    Public Sub DoUndo()
        StepHistory(UndoStack, RedoStack)
    End Sub

    Public Sub DoRedo()
        StepHistory(RedoStack, UndoStack)
    End Sub

    ''' <summary>
    ''' Restores the last state kept in Source and keeps the current one in Target.
    ''' </summary>
    Private Sub StepHistory(Source As Stack(Of Byte()), Target As Stack(Of Byte()))
        If Source.Count = 0 Then Exit Sub
        Dim Current() As Byte = {}
        compile(Current)
        Target.Push(Current)
        ReadImage(Source.Pop)
    End Sub

#End Region

#Region "Network and volume"

    Private Sub btnNetworkSettings_Click(sender As Object, e As EventArgs) Handles btnNetworkSettings.Click
        If IsNetworkSettingsOpen() Then
            MsgBox("Network settings window already open, please finish this operation first.")
            Exit Sub
        End If
        frmNetworkSettings.NetworkSettings = Network
        frmNetworkSettings.CallingForm = Me
        frmNetworkSettings.HideNTP()
        frmNetworkSettings.MdiParent = frmMain
        frmNetworkSettings.Show()
    End Sub

    Public Sub ApplyNetworkSettings()
        BeginEdit()
        Network = frmNetworkSettings.NetworkSettings
    End Sub

    ''' <summary>
    ''' The selected command must be an absolute command of the device (one taking a value, such as
    ''' 0A"0&gt;100"0B). Its device entry then holds the absolute command data: flags, minimum and
    ''' maximum (2 bytes each), the two command parts with their lengths and the checksum number.
    ''' </summary>
    Private Sub btnVolume_Click(sender As Object, e As EventArgs) Handles btnVolume.Click
        If lstCommands.SelectedIndex < 0 OrElse Not lstCommands.Text.Contains("Absolute") Then
            MsgBox("Select the absolute volume command of the device first.")
            Exit Sub
        End If
        Dim Absolute As strAbsoluteCommandData = DecodeAbsoluteCommand(SelectedDriver().Value.CommandStrings(lstCommands.SelectedIndex))
        If Absolute.Flags = 0 Then
            MsgBox("This command has no value range.")
            Exit Sub
        End If
        Dim Data As New List(Of Byte) From {Absolute.Flags, 0, 0, 0, 0}
        Data(1) = CByte((Absolute.MinimumValue >> 8) And &HFF) : Data(2) = CByte(Absolute.MinimumValue And &HFF)
        Data(3) = CByte((Absolute.MaximumValue >> 8) And &HFF) : Data(4) = CByte(Absolute.MaximumValue And &HFF)
        Data.Add(CByte(Absolute.CommandString1.Length)) : Data.AddRange(Absolute.CommandString1)
        Data.Add(CByte(Absolute.CommandString2.Length)) : Data.AddRange(Absolute.CommandString2)
        Data.Add(CByte(Absolute.Checksum))
        Dim Entry() As Byte = MakeSelectedEntry(ByteArray2HexString(Data.ToArray, 0, Data.Count))
        If IsNothing(Entry) Then Exit Sub

        Dim Setup As New frmSetVolumeController
        Setup.GotRotary = HasVolume
        Setup.ButtonCount = ButtonCount
        Setup.ShowDialog()
        If Setup.Cancelled Then Exit Sub
        BeginEdit()
        VolumeMode = If(Setup.rbnRotary.Checked, 1, 2)
        VolumeUp = If(VolumeMode = 2, CByte(Setup.cboUp.Text), 0)
        VolumeDown = If(VolumeMode = 2, CByte(Setup.cboDown.Text), 0)
        VolumeEntry = Entry
    End Sub

    ''' <summary>
    ''' Ethernet commands and volume control need keypad firmware v1.09 or later.
    ''' </summary>
    Public Sub TestKeypadFWValid(deviceFirmware As String, ByRef message As String)
        message = ""
        Dim UsesEthernet As Boolean = Scripts.Any(Function(s) s.Any(Function(entry) entry(0) = EntryEthernet))
        If (UsesEthernet Or VolumeMode <> 0) And Mid(deviceFirmware, 2) < "1.09" Then
            message = "This project uses Ethernet commands or volume control, which need keypad firmware v1.09 or later. Update the device firmware first."
        End If
    End Sub

#End Region

#Region "Image, load and save"

    Private Sub AddRecord(Image As List(Of Byte), ID1 As Byte, ID2 As Byte, Values() As Byte, Payload() As Byte)
        Image.AddRange({ID1, ID2})
        Image.AddRange(Values)
        Image.AddRange({CByte(Payload.Length \ 256), CByte(Payload.Length Mod 256)})
        Image.AddRange(Payload)
    End Sub

    Private Function AsciiBytes(Value As String) As Byte()
        Return System.Text.Encoding.ASCII.GetBytes(If(Value, ""))
    End Function

    ''' <summary>
    ''' Record 00 08 holds the model code in bytes 4-5. Ethernet models get 10 01 (address type in
    ''' byte 3: 1 DHCP, 2 static, 3 DHCP with an automatic private address; AutoDNS in byte 4),
    ''' 10 02 to 10 06 (IP, mask, gateway, DNS1, DNS2 from byte 2) and 10 09 to 10 0C (user and
    ''' admin names and passwords). 20 n is the label and 21 n the script of button n, 30 01 the
    ''' volume control (mode, up and down buttons), FF FF ends the image.
    ''' </summary>
    Public Sub compile(ByRef data() As Byte)
        Dim Image As New List(Of Byte)
        Dim Code As Integer = GetProductID(kpModel)
        AddRecord(Image, 0, 8, {0, 0, CByte(Code \ 256), CByte(Code Mod 256)}, {})
        If IsEthernet Then
            Dim AddressType As Byte = If(Not Network.DHCP, 2, If(Network.AutoPrivate, 3, 1))
            AddRecord(Image, &H10, 1, {0, AddressType, If(Network.AutoDNS, 1, 0), 0}, {})
            Dim Addresses()() As Byte = {Network.IP, Network.Mask, Network.Gateway, Network.DNS1, Network.DNS2}
            For i As Integer = 0 To 4
                AddRecord(Image, &H10, CByte(2 + i), If(Addresses(i), {0, 0, 0, 0}), {})
            Next
            Dim Logins() As String = {Network.UUsername, Network.UPassword, Network.AUsername, Network.APassword}
            For i As Integer = 0 To 3
                AddRecord(Image, &H10, CByte(9 + i), {0, 0, 0, 0}, AsciiBytes(Logins(i)))
            Next
        End If
        For i As Integer = 0 To ButtonCount - 1
            If Labels(i) <> "" Then AddRecord(Image, &H20, CByte(i + 1), {0, 0, 0, 0}, AsciiBytes(Labels(i)))
            If Scripts(i).Count > 0 Then AddRecord(Image, &H21, CByte(i + 1), {0, 0, 0, CByte(Scripts(i).Count)}, Scripts(i).SelectMany(Function(b) b).ToArray)
        Next
        If VolumeMode <> 0 Then AddRecord(Image, &H30, 1, {VolumeMode, VolumeUp, VolumeDown, 0}, VolumeEntry)
        AddRecord(Image, &HFF, &HFF, {0, 0, 0, 0}, {})
        data = Image.ToArray
    End Sub

    ''' <summary>
    ''' Reads an image that compile wrote, or device memory uploaded from a keypad (FF after the end
    ''' record).
    ''' </summary>
    Private Sub ReadImage(Image() As Byte)
        NewProject()
        Dim i As Integer = 0
        Do While i + 8 <= Image.Length
            Dim ID1 As Byte = Image(i), ID2 As Byte = Image(i + 1)
            Dim Length As Integer = Image(i + 6) * 256 + Image(i + 7)
            Dim Values() As Byte = Image.Skip(i + 2).Take(4).ToArray
            Dim Payload() As Byte = Image.Skip(i + 8).Take(Length).ToArray
            If ID1 = &HFF Then Exit Do
            Select Case ID1
                Case &H10
                    Select Case ID2
                        Case 1
                            Network.DHCP = Values(1) <> 2
                            Network.AutoPrivate = Values(1) = 3
                            Network.AutoDNS = Values(2) = 1
                        Case 2 : Network.IP = Values
                        Case 3 : Network.Mask = Values
                        Case 4 : Network.Gateway = Values
                        Case 5 : Network.DNS1 = Values
                        Case 6 : Network.DNS2 = Values
                        Case 9 : Network.UUsername = System.Text.Encoding.ASCII.GetString(Payload)
                        Case 10 : Network.UPassword = System.Text.Encoding.ASCII.GetString(Payload)
                        Case 11 : Network.AUsername = System.Text.Encoding.ASCII.GetString(Payload)
                        Case 12 : Network.APassword = System.Text.Encoding.ASCII.GetString(Payload)
                    End Select
                Case &H20
                    If ID2 <= ButtonCount Then Labels(ID2 - 1) = System.Text.Encoding.ASCII.GetString(Payload)
                Case &H21
                    If ID2 <= ButtonCount Then
                        Dim j As Integer = 0
                        Do While j + 3 <= Payload.Length
                            Dim EntryLength As Integer = 3 + Payload(j + 1) * 256 + Payload(j + 2)
                            Scripts(ID2 - 1).Add(Payload.Skip(j).Take(EntryLength).ToArray)
                            j += EntryLength
                        Loop
                    End If
                Case &H30
                    VolumeMode = Values(0)
                    VolumeUp = Values(1)
                    VolumeDown = Values(2)
                    VolumeEntry = Payload
            End Select
            i += 8 + Length
        Loop
        ShowButtons()
        If lstButtons.SelectedIndex < 0 Then lstButtons.SelectedIndex = 0
        txtButtonLabel.Text = Labels(SelectedButton)
        DecodeScript()
    End Sub

    Public Sub LoadData(filename As String)
        ReadImage(IO.File.ReadAllBytes(filename))
        UndoStack.Clear()
        RedoStack.Clear()
        KPFilename = filename
        bChanges = False
        Me.Text = IO.Path.GetFileName(filename)
    End Sub

    Public Sub SaveData(filename As String)
        If filename = "" Then Exit Sub
        Dim Image() As Byte = {}
        compile(Image)
        IO.File.WriteAllBytes(filename, Image)
        KPFilename = filename
        bChanges = False
        Me.Text = IO.Path.GetFileName(filename)
    End Sub

    Public Sub DoSave()
        If KPFilename = "" Then
            DoSaveAs()
        Else
            SaveData(KPFilename)
        End If
    End Sub

    Public Sub DoSaveAs()
        SaveFileDialog1.InitialDirectory = My.Settings.ProjectFilePath
        SaveFileDialog1.Filter = "Device Suite Files|*.dsf"
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.ShowDialog()
        SaveData(SaveFileDialog1.FileName)
    End Sub

#End Region

End Class
