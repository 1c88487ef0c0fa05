''' <summary>
''' Program-wide state: feature flags, the update index entries, the keypad's copied button and the
''' driver library read from My.Settings.LibraryFilePath.
''' </summary>
Module Globals

    Public SuperUser As Boolean = False
    Public DevMode As Boolean = False
    Public UseDevIndexFile As Boolean = False
    ' The product families shown as the designer shows them: touchscreens and MP on, KP Pro off.
    Public TS24Enabled As Boolean = True
    Public TS35VEnabled As Boolean = True
    Public TS43Enabled As Boolean = True
    Public MPEnabled As Boolean = True
    Public KPProEnabled As Boolean = False

    Public SystemDS As New clsSystemDS
    Public Drivers As New clsDrivers

    ''' <summary>
    ''' One product of the update index: "PRODUCT_REV", "_CHECK", "_PROMPT" and "_FILE" lines.
    ''' </summary>
    Public Structure structFWDownload
        Dim Product As String
        Dim FW As String
        Dim Check As String
        Dim URL As String
        Dim Prompt As Boolean
    End Structure

    Public FWDownload() As structFWDownload

    ''' <summary>
    ''' The keypad button held by Copy, ready for Paste. Valid is False until a button is copied.
    ''' </summary>
    Public Structure structCopyButton
        Dim Valid As Boolean
        Dim Script As List(Of Byte())
    End Structure

    Public CopyButtonAttributes As structCopyButton

    Public Structure structConditional
        Dim Manufacturer As String
        Dim Model As String
        Dim RequestName As String
        Dim RequestCommand As String
        Dim ReturnName As List(Of String)
        Dim ReturnCommand As List(Of String)
    End Structure

    ''' <summary>
    ''' One driver file. Protocol holds the PROTOCOL= fields split at commas (serial: baud, parity
    ''' letter, data bits, stop bits); an Ethernet driver holds TCP or UDP, then its PORT= value.
    ''' </summary>
    Public Structure structLibData
        Dim Filename As String
        Dim Manufacturer As String
        Dim DeviceType As String
        Dim Version As String
        Dim Codeset As String
        Dim Protocol() As String
        Dim Models As List(Of String)
        Dim CommandNames As List(Of String)
        Dim CommandStrings As List(Of String)
    End Structure

    Public Structure structLibDevice
        Dim DeviceType As String
        Dim Model As String
    End Structure

    Public Structure structLibManufacturer
        Dim Manufacturer As String
        Dim DevLib As List(Of structLibDevice)
    End Structure

    Public Structure structLibrary
        Dim SerialLib As List(Of structLibManufacturer)
        Dim IRLib As List(Of structLibManufacturer)
        Dim EthernetLib As List(Of structLibManufacturer)
    End Structure

    Public LibDataSerial() As structLibData = {}
    Public LibDataIR() As structLibData = {}
    Public LibDataEthernet() As structLibData = {}
    Public Library As structLibrary

    ''' <summary>
    ''' Reads every LibraryFilePath\Manufacturer\Type\*.dsl file into LibDataSerial, LibDataIR and
    ''' LibDataEthernet by its TYPE= line, and builds Library with one entry per model. A file that
    ''' is not in the driver format is skipped.
    ''' </summary>
    Public Sub LibraryLoadData()
        Dim SerialList As New List(Of structLibData)
        Dim IRList As New List(Of structLibData)
        Dim EthernetList As New List(Of structLibData)
        Library.SerialLib = New List(Of structLibManufacturer)
        Library.IRLib = New List(Of structLibManufacturer)
        Library.EthernetLib = New List(Of structLibManufacturer)

        Dim Root As String = My.Settings.LibraryFilePath
        If IO.Directory.Exists(Root) Then
            For Each ManuFolder As String In IO.Directory.GetDirectories(Root)
                For Each TypeFolder As String In IO.Directory.GetDirectories(ManuFolder)
                    For Each FilePath As String In IO.Directory.GetFiles(TypeFolder, "*.dsl")
                        Dim LibFile As structLibData
                        Dim FileType As String = ReadDriverFile(FilePath, LibFile)
                        LibFile.Filename = Root & "\" & IO.Path.GetFileName(ManuFolder) & "\" & IO.Path.GetFileName(TypeFolder) & "\" & IO.Path.GetFileName(FilePath)
                        Select Case FileType
                            Case "SERIAL"
                                SerialList.Add(LibFile)
                                AddToLibrary(Library.SerialLib, LibFile)
                            Case "IR"
                                IRList.Add(LibFile)
                                AddToLibrary(Library.IRLib, LibFile)
                            Case "ETHERNET"
                                EthernetList.Add(LibFile)
                                AddToLibrary(Library.EthernetLib, LibFile)
                        End Select
                    Next
                Next
            Next
        End If

        LibDataSerial = SerialList.ToArray
        LibDataIR = IRList.ToArray
        LibDataEthernet = EthernetList.ToArray
        frmMain.OpenDriverToolStripMenuItem1.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads one driver file in the layout frmLibrary.SaveLibraryFile writes. Returns its TYPE= value,
    ''' or "" when the file does not follow that layout.
    ''' </summary>
    Private Function ReadDriverFile(FilePath As String, ByRef LibFile As structLibData) As String
        Dim Lines As New Queue(Of String)(IO.File.ReadAllLines(FilePath))
        Dim Fields As New Dictionary(Of String, String)
        For Each Key As String In {"MANUFACTURER", "TYPE", "VERSION", "CODESET", "PROTOCOL", "PORT", "DEVICETYPE", "MODELS"}
            ' IR files have no PROTOCOL line and only Ethernet files have a PORT line.
            If Key = "PROTOCOL" AndAlso Fields("TYPE") = "IR" Then Continue For
            If Key = "PORT" AndAlso Fields("TYPE") <> "ETHERNET" Then Continue For
            If Lines.Count = 0 OrElse Not Lines.Peek.StartsWith(Key & "=") Then Return ""
            Fields(Key) = Mid(Lines.Dequeue, Key.Length + 2)
        Next

        LibFile.Manufacturer = Fields("MANUFACTURER")
        LibFile.Version = Fields("VERSION")
        LibFile.Codeset = Fields("CODESET")
        LibFile.DeviceType = Fields("DEVICETYPE")
        LibFile.Models = Fields("MODELS").Split(","c).ToList
        If Fields.ContainsKey("PORT") Then
            LibFile.Protocol = {Fields("PROTOCOL"), Fields("PORT")}
        ElseIf Fields.ContainsKey("PROTOCOL") Then
            LibFile.Protocol = Fields("PROTOCOL").Split(","c)
        End If
        LibFile.CommandNames = New List(Of String)
        LibFile.CommandStrings = New List(Of String)
        Do While Lines.Count > 0
            Dim Line As String = Lines.Dequeue
            If Line = "ENDCODESET" Then Exit Do
            If InStr(Line, "=") Then
                LibFile.CommandNames.Add(Mid(Line, 1, InStr(Line, "=") - 1))
                LibFile.CommandStrings.Add(Mid(Line, InStr(Line, "=") + 1))
            End If
        Loop
        Return Fields("TYPE")
    End Function

    Private Sub AddToLibrary(TypeLib As List(Of structLibManufacturer), LibFile As structLibData)
        Dim Index As Integer = TypeLib.FindIndex(Function(m) m.Manufacturer = LibFile.Manufacturer)
        If Index = -1 Then
            TypeLib.Add(New structLibManufacturer With {.Manufacturer = LibFile.Manufacturer, .DevLib = New List(Of structLibDevice)})
            Index = TypeLib.Count - 1
        End If
        For Each Model As String In LibFile.Models
            TypeLib(Index).DevLib.Add(New structLibDevice With {.DeviceType = LibFile.DeviceType, .Model = Model})
        Next
    End Sub

    ''' <summary>
    ''' Reloads Drivers from the library folder, then the library lists.
    ''' </summary>
    Public Sub ReloadLibrary()
        Drivers.Path = My.Settings.LibraryFilePath
        Drivers.Initialise()
        LibraryLoadData()
    End Sub

    ''' <summary>
    ''' Whether the frmNetworkSettings window is already shown.
    ''' </summary>
    Public Function IsNetworkSettingsOpen() As Boolean
        Return Application.OpenForms.OfType(Of frmNetworkSettings).Any
    End Function

    ''' <summary>
    ''' "1F" gives 31. Text that is not hex throws.
    ''' </summary>
    Public Function Hex2Dec(HexIn As String) As Integer
        Return Convert.ToInt32(HexIn, 16)
    End Function

    ''' <summary>
    ''' Converts Count hex pairs of HexIn into Dest from Offset: "0A1B" gives 0A, 1B. Throws on a
    ''' pair that is not hex or when HexIn is too short.
    ''' </summary>
    Public Sub Hex2Byte(HexIn As String, ByRef Dest() As Byte, Offset As Integer, Count As Integer)
        For i As Integer = 0 To Count - 1
            Dest(Offset + i) = Convert.ToByte(Mid(HexIn, i * 2 + 1, 2), 16)
        Next
    End Sub

    ''' <summary>
    ''' "0A 1B" and "0A1B" both give {&amp;H0A, &amp;H1B}; "" gives an empty array.
    ''' </summary>
    Public Function Hex2ByteArray(HexIn As String) As Byte()
        HexIn = HexIn.Replace(" ", "")
        Dim Result(HexIn.Length \ 2 - 1) As Byte
        Hex2Byte(HexIn, Result, 0, Result.Length)
        Return Result
    End Function

    ''' <summary>
    ''' Writes Value big-endian into Count bytes of Dest from Offset: &amp;H180010 in 3 bytes gives
    ''' 18 00 10.
    ''' </summary>
    Public Sub Int2Byte(Value As Integer, ByRef Dest() As Byte, Offset As Integer, Count As Integer)
        For i As Integer = 0 To Count - 1
            Dest(Offset + i) = (Value >> (8 * (Count - 1 - i))) And &HFF
        Next
    End Sub

    ''' <summary>
    ''' Spaces the hex pairs: "0A1B" gives "0A 1B".
    ''' </summary>
    Public Function FormwatHex(HexIn As String) As String
        Dim Pairs As New List(Of String)
        For i As Integer = 1 To HexIn.Length Step 2
            Pairs.Add(Mid(HexIn, i, 2))
        Next
        Return String.Join(" ", Pairs)
    End Function

End Module
