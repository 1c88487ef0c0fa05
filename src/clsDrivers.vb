''' <summary>
''' Reads driver description files with the .dsl extension from a folder tree into a library held in
''' memory, grouped by link type (RS232, IR or IP) and then by manufacturer, and answers lookups
''' against that library. Initialise clears the library, walks the subfolders and passes each file
''' to AddDriverFile. AddDriverFile parses the file and stores the result through GetDriverLib,
''' SearchForManufacturerInDriverLib and PutDriverLib. The list and search methods read the same
''' shared Library structure and use the same type strings to pick a list. Format does not use the
''' library; it only spaces out command code text.
''' </summary>
Public Class clsDrivers

    ''' <summary>
    ''' Holds one manufacturer list per link type. Each list stays Nothing until the first valid
    ''' file of that type loads, so every reader checks for Nothing before using Count.
    ''' </summary>
    Public Structure sLibrary
        Dim RS232 As List(Of sDriverLib)
        Dim IR As List(Of sDriverLib)
        Dim IP As List(Of sDriverLib)
    End Structure

    ''' <summary>
    ''' Collects every loaded file that shares one manufacturer string; AddDriverFile keeps each
    ''' manufacturer to a single entry per list.
    ''' </summary>
    Public Structure sDriverLib
        Dim Manufacturer As String
        Dim Files As List(Of sDriverFile)
    End Structure

    ''' <summary>
    ''' One parsed .dsl file. Protocol stays Nothing for IR files, and IPPort stays 0 unless the
    ''' type is ETHERNET or IP.
    ''' </summary>
    Public Structure sDriverFile
        Dim FilePath As String
        Dim Codeset As UInt32
        Dim DeviceType As String
        Dim Version As String
        Dim Protocol As String 'TCP or UDP
        Dim IPPort As UInt16
        Dim Models As List(Of String)
        ''' <summary>
        ''' CommandNames and CommandCodes are parallel lists: the code at index i belongs to the
        ''' name at index i, so the two are always added to together.
        ''' </summary>
        Dim CommandNames As List(Of String)
        Dim CommandCodes As List(Of String)
    End Structure

    ''' <summary>
    ''' Counts loaded models, not files: each valid file adds the number of entries on its MODELS
    ''' line.
    ''' </summary>
    Private DriverCount As UInt64
    Private DriverFolderPath As String
    Private DriverActionCompletePercent As Single
    ''' <summary>
    ''' Nothing until Initialise runs. After that it holds one text entry, the error code and the
    ''' file path, for each file that failed to load.
    ''' </summary>
    Private DriverErrorList As List(Of String)
    Private Library As sLibrary

    Public Sub New()
    End Sub

    Public ReadOnly Property Count As UInt64
        Get
            Return DriverCount
        End Get
    End Property

    Public Property Path As String
        Get
            Return DriverFolderPath
        End Get
        Set(value As String)
            DriverFolderPath = value
        End Set
    End Property

    ''' <summary>
    ''' Hands out the live list itself, so any change a caller makes alters this object's own
    ''' record.
    ''' </summary>
    Public ReadOnly Property ErrorList As List(Of String)
        Get
            Return DriverErrorList
        End Get
    End Property

    ''' <summary>
    ''' The Single progress value is converted to Byte here, so its one decimal place is rounded
    ''' away.
    ''' </summary>
    Public ReadOnly Property PercentComplete As Byte
        Get
            Return DriverActionCompletePercent
        End Get
    End Property

    Public Enum DriverError
        None
        FolderMissing
        FileMissing
        FileReadError
        FileWriteError
        FileFormatError
        DefaultFolderUsed
        FileOpenError
        FileCloseError
    End Enum

    ''' <summary>
    ''' Picks the driver folder, clears any earlier load and rebuilds the library from the .dsl
    ''' files found. An empty or missing Path falls back to Documents\Device Suite\Drivers, and the
    ''' load stops with FolderMissing only when that default folder is also missing. A failing file
    ''' does not stop the scan; it is listed in ErrorList. The method returns None, or
    ''' DefaultFolderUsed when the saved path was replaced.
    ''' </summary>
    Public Function Initialise() As DriverError
        Dim ReturnStatus As New DriverError
        Dim AllDirectoriesList As List(Of String)
        Dim FilePath As String
        Dim Status As DriverError
        Dim DirNo As Integer

        If DriverFolderPath = "" Then
            If My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Device Suite\Drivers") = False Then
                Return DriverError.FolderMissing
            End If
            DriverFolderPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Device Suite\Drivers"
        End If

        If My.Computer.FileSystem.DirectoryExists(DriverFolderPath) = False Then
            If My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Device Suite\Drivers") = False Then  ' If saved folder isnt available then use the default drivers folder
                Return DriverError.FolderMissing
            End If
            DriverFolderPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Device Suite\Drivers"
            ReturnStatus = DriverError.DefaultFolderUsed
        End If
        ' Setting the whole structure to Nothing drops all three type lists at once. Files from an
        ' earlier load don't linger, and the search indices start from zero again.
        Library = Nothing
        DriverErrorList = New List(Of String)
        DriverCount = 0

        ' GetDirectories lists subfolders at every depth but not the driver folder itself, so .dsl
        ' files placed directly in that folder are not read.
        AllDirectoriesList = My.Computer.FileSystem.GetDirectories(DriverFolderPath, FileIO.SearchOption.SearchAllSubDirectories).ToList
        DriverActionCompletePercent = 0
        For DirNo = 0 To AllDirectoriesList.Count - 1
            For Each FilePath In My.Computer.FileSystem.GetFiles(AllDirectoriesList(DirNo), FileIO.SearchOption.SearchTopLevelOnly, "*.dsl")
                Status = AddDriverFile(FilePath)
                If Not Status = DriverError.None Then
                    DriverErrorList.Add(Status & " - " & FilePath)
                End If
                ' Progress moves per folder, not per file. With 4 folders, each file in the second
                ' folder sets (2 / 4) * 100 = 50. A folder with no .dsl files does not update the
                ' value, and with no subfolders it stays 0.
                DriverActionCompletePercent = Math.Round(((DirNo + 1) / AllDirectoriesList.Count) * 100, 1)
            Next
        Next

        Return ReturnStatus
    End Function

    ''' <summary>
    ''' Spaces out command code text into groups of two characters, or four when Type is IR, and
    ''' copies quoted and bracketed text whole. With Type RS232, "01'AB'02" gives "01 'AB' 02".
    ''' "0A1B2" gives "0A 1B 2", because a tail shorter than a group is appended without a space.
    ''' </summary>
    Public Function Format(StringIn As String, Type As String) As String
        Dim Chars As Byte = 2
        Dim ReturnString As String = ""
        Dim Temp As String
        Dim QuotesStarted As Boolean = False

        If Type = "IR" Then
            Chars = 4
        End If
        ' Every space is removed first, including spaces inside quotes, so none of the input's own
        ' spacing survives.
        StringIn = StringIn.Replace(" ", "")
        Do While StringIn <> ""
            Temp = Mid(StringIn, 1, 1)
            ' Both quote characters toggle the same flag, so a run opened by one quote character
            ' can be closed by the other. On closing, the quote and a space are appended and the
            ' scan moves to the next character.
            If Temp = "'" Or Temp = Chr(34) Then
                QuotesStarted = Not QuotesStarted
                If QuotesStarted = False Then
                    ReturnString = ReturnString & Temp & " "
                    StringIn = Mid(StringIn, 2)
                    Continue Do
                End If
            End If
            ' An opening bracket first adds a space and switches to copy mode; the branch below
            ' then copies the bracket itself. So "01[x]02" gives "01  [x] 02", with two spaces.
            If Temp = "[" Then
                ReturnString = ReturnString & " "
                QuotesStarted = True
            End If
            If Temp = "]" Then
                ReturnString = ReturnString & "] "
                QuotesStarted = False
                StringIn = Mid(StringIn, 2)
            Else
                If QuotesStarted Then
                    ReturnString = ReturnString & Mid(StringIn, 1, 1)
                    StringIn = Mid(StringIn, 2)
                Else
                    ' A remainder shorter than one group, or a whole input shorter than one group,
                    ' is appended as it stands and ends the result.
                    If StringIn.Length < Chars Then
                        ReturnString = ReturnString & StringIn
                        Return ReturnString
                    End If
                    ReturnString = ReturnString & Mid(StringIn, 1, Chars)
                    ' Returning here when exactly one group is left keeps a trailing space off the
                    ' result.
                    If StringIn.Length = Chars Then  ' The above "If .length" handles the case where we are starting with less than "Chars" length
                        Return ReturnString
                    End If
                    StringIn = Mid(StringIn, Chars + 1)
                    ReturnString = ReturnString & " "
                End If
            End If
        Loop
        ' Reached when the input is empty, giving "", or when it ends on a closing quote or
        ' bracket, in which case the result ends with a space.
        Return ReturnString
    End Function

    ''' <summary>
    ''' Returns the manufacturer names of one link type in load order. It returns Nothing for an
    ''' unrecognised type string or a type with nothing loaded.
    ''' </summary>
    Public Function GetManufacturerList(LibraryType As String) As List(Of String)
        Dim ManufacturerList As List(Of String)
        Dim DriverLib As List(Of sDriverLib)
        Dim LibraryItem As sDriverLib

        DriverLib = GetDriverLib(LibraryType)
        If IsNothing(DriverLib) Then
            Return Nothing
        End If
        If DriverLib.Count = 0 Then
            Return Nothing
        End If

        ManufacturerList = New List(Of String)
        For Each LibraryItem In DriverLib
            ManufacturerList.Add(LibraryItem.Manufacturer)
        Next
        Return ManufacturerList
    End Function

    ''' <summary>
    ''' Returns one DeviceType for each driver file of the manufacturer, so two files with the same
    ''' device type give a repeated entry. It returns Nothing for an unknown type or manufacturer,
    ''' or when there are no files.
    ''' </summary>
    Public Function GetDeviceTypeList(LibraryType As String, Manufacturer As String) As List(Of String)
        Dim DeviceTypeList As List(Of String)
        Dim DriverLib As List(Of sDriverLib)
        Dim ManufacturerPos, DriverFilePos As Integer

        DriverLib = GetDriverLib(LibraryType)
        If IsNothing(DriverLib) Then
            Return Nothing
        End If

        ManufacturerPos = SearchForManufacturerInDriverLib(Manufacturer, DriverLib)
        If ManufacturerPos = -1 Then
            Return Nothing
        End If
        If IsNothing(DriverLib(ManufacturerPos).Files) Then
            Return Nothing
        End If
        If DriverLib(ManufacturerPos).Files.Count = 0 Then
            Return Nothing
        End If

        DeviceTypeList = New List(Of String)
        For DriverFilePos = 0 To DriverLib(ManufacturerPos).Files.Count - 1
            DeviceTypeList.Add(DriverLib(ManufacturerPos).Files(DriverFilePos).DeviceType)
        Next
        Return DeviceTypeList
    End Function

    ''' <summary>
    ''' Gathers the models of every file of the manufacturer whose DeviceType matches exactly. An
    ''' unknown type or manufacturer gives Nothing, but a known manufacturer with no matching device
    ''' type gives an empty list.
    ''' </summary>
    Public Function GetModelList(LibraryType As String, Manufacturer As String, DeviceType As String) As List(Of String)
        Dim DriverLib As List(Of sDriverLib)
        Dim ModelList As List(Of String)
        Dim DeviceTypePos, DriverFilePos As Integer
        Dim DriverFile As sDriverFile

        DriverLib = GetDriverLib(LibraryType)
        If IsNothing(DriverLib) Then
            Return Nothing
        End If

        DeviceTypePos = SearchForManufacturerInDriverLib(Manufacturer, DriverLib)
        If DeviceTypePos = -1 Then
            Return Nothing
        End If
        If IsNothing(DriverLib(DeviceTypePos).Files) Then
            Return Nothing
        End If
        If DriverLib(DeviceTypePos).Files.Count = 0 Then
            Return Nothing
        End If
        ModelList = New List(Of String)
        For DriverFilePos = 0 To DriverLib(DeviceTypePos).Files.Count - 1
            DriverFile = DriverLib(DeviceTypePos).Files(DriverFilePos)
            If DriverFile.DeviceType = DeviceType Then
                If Not IsNothing(DriverLib(DeviceTypePos).Files(DriverFilePos).Models) Then
                    For Each Model As String In DriverLib(DeviceTypePos).Files(DriverFilePos).Models
                        ModelList.Add(Model)
                    Next
                End If
            End If
        Next
        Return ModelList
    End Function


    ''' <summary>
    ''' Looks for an exact model name in all three lists and returns references, RS232 matches
    ''' first, then IR, then IP. Each reference is a prefix, the manufacturer index, a comma and the
    ''' file index, so "IR1,0" is the first file of the second IR manufacturer. The result is never
    ''' Nothing. The indices hold only until the next Initialise.
    ''' </summary>
    Public Function SearchModel(Model As String) As List(Of String)
        Dim IPResults As List(Of String)
        Dim IRResults As List(Of String)
        Dim AllResults As List(Of String)

        AllResults = SearchModelInDriverLibrary(Library.RS232, "RS232", Model)
        ' The helper returns Nothing for a missing or empty list, so an empty list takes its place
        ' before the other results are joined on.
        If IsNothing(AllResults) Then
            AllResults = New List(Of String)
        End If

        IRResults = SearchModelInDriverLibrary(Library.IR, "IR", Model)
        IPResults = SearchModelInDriverLibrary(Library.IP, "IP", Model)
        If Not IsNothing(IRResults) AndAlso IRResults.Count > 0 Then
            AllResults = AllResults.Concat(IRResults).ToList
        End If
        If Not IsNothing(IPResults) AndAlso IPResults.Count > 0 Then
            AllResults = AllResults.Concat(IPResults).ToList
        End If

        Return AllResults
    End Function


    Public Function SearchCommandCode(LibraryType As String, CommandCode As String) As String
        Return ""
    End Function

    ''' <summary>
    ''' Parses one .dsl file and adds it to the library only when every header line is well formed.
    ''' The header order is MANUFACTURER=, TYPE=, VERSION=, CODESET=, then PROTOCOL= unless TYPE is
    ''' IR, then PORT= only for ETHERNET or IP, then DEVICETYPE= and MODELS=, followed by NAME=CODE
    ''' lines. The first line out of place sets FileFormatError and the nested Ifs skip the rest,
    ''' but the reader is still closed below.
    ''' </summary>
    Private Function AddDriverFile(FilePath As String) As DriverError
        Dim Status As DriverError = Nothing
        Dim FileIn As IO.StreamReader
        Dim Temp, FileType, Manufacturer As String
        Dim DriverFile As New sDriverFile
        Dim DriverPos As Integer
        Dim DriverLibrary As List(Of sDriverLib)
        Dim DriverItem As sDriverLib

        Status = DriverError.None
        If My.Computer.FileSystem.FileExists(FilePath) = False Then
            Return DriverError.FileMissing
        End If
        Try
            FileIn = My.Computer.FileSystem.OpenTextFileReader(FilePath)
        Catch ex As Exception
            Return DriverError.FileOpenError
        End Try
        DriverFile = Nothing
        DriverFile.FilePath = FilePath
        Manufacturer = FileIn.ReadLine()
        If Not Mid(Manufacturer, 1, 13) = "MANUFACTURER=" Then
            Status = DriverError.FileFormatError
        Else
            Manufacturer = Mid(Manufacturer, 14)
            FileType = FileIn.ReadLine
            If Not Mid(FileType, 1, 5) = "TYPE=" Then
                Status = DriverError.FileFormatError
            Else
                FileType = Mid(FileType, 6)
                Temp = FileIn.ReadLine
                If Not Mid(Temp, 1, 8) = "VERSION=" Then
                    Status = DriverError.FileFormatError
                Else
                    DriverFile.Version = Mid(Temp, 9)
                    Temp = FileIn.ReadLine
                    If Not Mid(Temp, 1, 8) = "CODESET=" Then
                        Status = DriverError.FileFormatError
                    Else
                        Try
                            ' A value that cannot be converted throws inside the Try and becomes a
                            ' format error.
                            DriverFile.Codeset = CInt(Mid(Temp, 9))
                        Catch ex As Exception
                            Status = DriverError.FileFormatError
                        End Try
                        ' IR files have no PROTOCOL line, so for them the next line read is
                        ' DEVICETYPE=. Serial files have PROTOCOL= but no PORT= line.
                        If Status = DriverError.None And Not FileType = "IR" Then
                            Temp = FileIn.ReadLine
                            If Not Mid(Temp, 1, 9) = "PROTOCOL=" Then
                                Status = DriverError.FileFormatError
                            Else
                                DriverFile.Protocol = Mid(Temp, 10)
                                If FileType = "ETHERNET" Or FileType = "IP" Then
                                    Temp = FileIn.ReadLine
                                    If Not Mid(Temp, 1, 5) = "PORT=" Then
                                        Status = DriverError.FileFormatError
                                    Else
                                        Try
                                            DriverFile.IPPort = CInt(Mid(Temp, 6))
                                        Catch ex As Exception
                                            Status = DriverError.FileFormatError
                                        End Try
                                    End If
                                End If
                            End If
                        End If
                        If Status = DriverError.None Then
                            Temp = FileIn.ReadLine
                            If Not Mid(Temp, 1, 11) = "DEVICETYPE=" Then
                                Status = DriverError.FileFormatError
                            Else
                                DriverFile.DeviceType = Mid(Temp, 12)
                                Temp = FileIn.ReadLine
                                If Not Mid(Temp, 1, 7) = "MODELS=" Then
                                    Status = DriverError.FileFormatError
                                Else
                                    Temp = Mid(Temp, 8)
                                    If Temp = "" Then
                                        Status = DriverError.FileFormatError
                                    Else
                                        DriverFile.Models = New List(Of String)
                                        ' Splits the model list on commas. "A,B,C" adds A and B
                                        ' inside the loop and C after it, while "A," adds A and an
                                        ' empty name.
                                        Do While InStr(Temp, ",") <> 0
                                            DriverFile.Models.Add(Mid(Temp, 1, InStr(Temp, ",") - 1))
                                            Temp = Mid(Temp, InStr(Temp, ",") + 1)
                                        Loop
                                        DriverFile.Models.Add(Temp)
                                        DriverFile.CommandNames = New List(Of String)
                                        DriverFile.CommandCodes = New List(Of String)
                                        ' Command lines are read until ENDCODESET or the end of
                                        ' the file. Lines without "=" are skipped, and each line
                                        ' splits at its first "=", so a code may itself contain
                                        ' "=".
                                        Do While Not FileIn.EndOfStream
                                            Temp = FileIn.ReadLine()
                                            If Temp = "ENDCODESET" Then
                                                Exit Do
                                            End If
                                            If InStr(Temp, "=") Then
                                                DriverFile.CommandNames.Add(Mid(Temp, 1, InStr(Temp, "=") - 1))
                                                DriverFile.CommandCodes.Add(Mid(Temp, InStr(Temp, "=") + 1))
                                            End If
                                        Loop
                                        ' TYPE picks the list through the same aliases as the
                                        ' public lookups. When that type has no list yet, a new
                                        ' list is made and PutDriverLib stores it.
                                        DriverLibrary = GetDriverLib(FileType)
                                        If IsNothing(DriverLibrary) Then
                                            DriverLibrary = New List(Of sDriverLib)
                                        End If
                                        DriverPos = SearchForManufacturerInDriverLib(Manufacturer, DriverLibrary)
                                        If DriverPos = -1 Then
                                            DriverItem = Nothing
                                            DriverItem.Manufacturer = Manufacturer
                                            DriverItem.Files = New List(Of sDriverFile)
                                            DriverItem.Files.Add(DriverFile)
                                            DriverPos = DriverLibrary.Count
                                            DriverLibrary.Add(DriverItem)
                                        Else
                                            ' sDriverLib is a Structure, so the indexer returns a
                                            ' copy, but that copy shares the same Files list, so
                                            ' this Add still reaches the stored library.
                                            DriverLibrary(DriverPos).Files.Add(DriverFile)
                                        End If
                                        PutDriverLib(FileType, DriverLibrary)
                                        DriverCount = DriverCount + DriverFile.Models.Count
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' A failure while closing is returned as FileCloseError in place of the parse status.
        Try
            FileIn.Close()
            FileIn.Dispose()
        Catch ex As Exception
            Return DriverError.FileCloseError
        End Try
        Return Status
    End Function

    ''' <summary>
    ''' Returns the index of the first entry whose name equals Manufacturer, or -1. The list must
    ''' not be Nothing; each caller checks for that or creates the list first.
    ''' </summary>
    Private Function SearchForManufacturerInDriverLib(Manufacturer As String, ByRef DriverLib As List(Of sDriverLib)) As Integer
        Dim ManufacturerLoop As Integer

        If DriverLib.Count = 0 Then
            Return -1
        End If
        For ManufacturerLoop = 0 To DriverLib.Count - 1
            If DriverLib(ManufacturerLoop).Manufacturer = Manufacturer Then
                Return ManufacturerLoop
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Maps the accepted type strings to a list: RS232 or SERIAL, IR, and ETHERNET or IP; any other
    ''' string gives Nothing. It returns the stored list reference, so adding items to that list
    ''' changes the library directly.
    ''' </summary>
    Private Function GetDriverLib(LibraryType As String) As List(Of sDriverLib)
        If LibraryType = "RS232" Or LibraryType = "SERIAL" Then
            Return Library.RS232
        End If
        If LibraryType = "IR" Then
            Return Library.IR
        End If
        If LibraryType = "ETHERNET" Or LibraryType = "IP" Then
            Return Library.IP
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Stores a list under the same aliases; an unrecognised type stores nothing. Assigning the
    ''' reference matters mainly for a list just created because its type had none.
    ''' </summary>
    Private Function PutDriverLib(LibraryType As String, DriverLibrary As List(Of sDriverLib)) As Boolean
        Try
            If LibraryType = "RS232" Or LibraryType = "SERIAL" Then
                Library.RS232 = DriverLibrary
            Else
                If LibraryType = "IR" Then
                    Library.IR = DriverLibrary
                Else
                    If LibraryType = "ETHERNET" Or LibraryType = "IP" Then
                        Library.IP = DriverLibrary
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns one reference string per matching file, or Nothing for a missing or empty list. The
    ''' prefix comes from Type, with RS232 and SERIAL shortened to RS and ETHERNET changed to IP, so
    ''' a match is written as "RS0,3".
    ''' </summary>
    Private Function SearchModelInDriverLibrary(ByVal DriverLib As List(Of sDriverLib), ByVal Type As String, ByVal Model As String) As List(Of String)
        Dim Results As New List(Of String)
        Dim ManuLoop, FileLoop As Integer

        If IsNothing(DriverLib) Then
            Return Nothing
        End If
        If DriverLib.Count = 0 Then
            Return Nothing
        End If

        If Type = "RS232" Or Type = "SERIAL" Then
            Type = "RS"
        End If
        If Type = "ETHERNET" Then
            Type = "IP"
        End If
        For ManuLoop = 0 To DriverLib.Count - 1
            If Not IsNothing(DriverLib(ManuLoop).Files) Then
                For FileLoop = 0 To DriverLib(ManuLoop).Files.Count - 1
                    If SearchForModelInDriverFile(DriverLib(ManuLoop).Files(FileLoop), Model) Then
                        Results.Add(Type & ManuLoop & "," & FileLoop)
                    End If
                Next
            End If
        Next
        Return Results
    End Function

    ''' <summary>
    ''' True when any model of the file equals Model exactly; a file without a model list never
    ''' matches.
    ''' </summary>
    Private Function SearchForModelInDriverFile(ByVal DriverFile As sDriverFile, ByVal Model As String) As Boolean
        If IsNothing(DriverFile.Models) Then
            Return False
        End If
        If DriverFile.Models.Count = 0 Then
            Return False
        End If
        For Each FileModel As String In DriverFile.Models
            If FileModel = Model Then
                Return True
            End If
        Next
        Return False
    End Function

End Class
