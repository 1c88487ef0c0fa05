''' <summary>
''' Looks up device entries by manufacturer and model in the shared LibDataSerial, LibDataIR and
''' LibDataEthernet arrays, maps a raw command string back to its command name, and builds
''' request/return pairings. The Get…LibraryIndex functions return a position, and the name lookups
''' and GetConditionalListFromDevice use that position to read the entry's CommandStrings and
''' CommandNames lists, whose items line up index by index. CompareArray is a separate element-wise
''' string array comparison.
''' </summary>
Module Helpers
    ''' <summary>
    ''' Returns False if either array is Nothing, even when both are, and also on different lengths
    ''' or the first unequal element; two empty arrays compare True.
    ''' </summary>
    Public Function CompareArray(array1() As String, array2() As String) As Boolean
        If IsNothing(array1) Then Return False
        If IsNothing(array2) Then Return False
        If array1.Length <> array2.Length Then Return False
        For i As Integer = 0 To array1.Length - 1
            If array1(i) <> array2(i) Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' Returns the first entry whose Manufacturer equals Manufacturer exactly and whose Models list
    ''' holds Model exactly; otherwise -1, which callers treat as "not found".
    ''' </summary>
    Public Function GetSerialLibraryIndex(Manufacturer As String, Model As String) As Integer
        If LibDataSerial.Length = 0 Then Return -1
        ' Look for an exact match
        For i As Integer = 0 To LibDataSerial.Length - 1
            If LibDataSerial(i).Manufacturer = Manufacturer Then
                For ii As Integer = 0 To LibDataSerial(i).Models.Count - 1
                    If LibDataSerial(i).Models(ii) = Model Then
                        'Found an exact match
                        Return i
                    End If
                Next
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Same search as GetSerialLibraryIndex, run over LibDataIR.
    ''' </summary>
    Public Function GetIRLibraryIndex(Manufacturer As String, Model As String) As Integer
        If LibDataIR.Length = 0 Then Return -1
        ' Look for an exact match
        For i As Integer = 0 To LibDataIR.Length - 1
            If LibDataIR(i).Manufacturer = Manufacturer Then
                For ii As Integer = 0 To LibDataIR(i).Models.Count - 1
                    If LibDataIR(i).Models(ii) = Model Then
                        'Found an exact match
                        Return i
                    End If
                Next
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Same search as GetSerialLibraryIndex, run over LibDataEthernet.
    ''' </summary>
    Public Function GetEthernetLibraryIndex(Manufacturer As String, Model As String) As Integer
        If LibDataEthernet.Length = 0 Then Return -1
        ' Look for an exact match
        For i As Integer = 0 To LibDataEthernet.Length - 1
            If LibDataEthernet(i).Manufacturer = Manufacturer Then
                For ii As Integer = 0 To LibDataEthernet(i).Models.Count - 1
                    If LibDataEthernet(i).Models(ii) = Model Then
                        'Found an exact match
                        Return i
                    End If
                Next
            End If
        Next
        Return -1
    End Function
    Public Function GetSerialCommandName(SerialLibraryIndex As Integer, CommandString As String) As String
        ' Spaces are stripped from both sides, so "01 02 0A" matches a stored "0102 0A". Any
        ' exception, such as an index of -1 or a Nothing CommandString, is caught and gives ""
        ' like a miss does.
        Try
            For i As Integer = 0 To LibDataSerial(SerialLibraryIndex).CommandStrings.Count - 1
                If LibDataSerial(SerialLibraryIndex).CommandStrings(i).Replace(" ", "") = CommandString.Replace(" ", "") Then
                    ' CommandNames(i) is taken as the name for CommandStrings(i), so the two lists
                    ' must stay parallel.
                    Return LibDataSerial(SerialLibraryIndex).CommandNames(i)
                End If
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Same lookup as GetSerialCommandName, against LibDataIR.
    ''' </summary>
    Public Function GetIRCommandName(IRLibraryIndex As Integer, CommandString As String) As String
        Try
            For i As Integer = 0 To LibDataIR(IRLibraryIndex).CommandStrings.Count - 1
                If LibDataIR(IRLibraryIndex).CommandStrings(i).Replace(" ", "") = CommandString.Replace(" ", "") Then
                    Return LibDataIR(IRLibraryIndex).CommandNames(i)
                End If
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Same lookup as GetSerialCommandName, against LibDataEthernet.
    ''' </summary>
    Public Function GetEthernetCommandName(EthernetLibraryIndex As Integer, CommandString As String) As String
        Try
            For i As Integer = 0 To LibDataEthernet(EthernetLibraryIndex).CommandStrings.Count - 1
                If LibDataEthernet(EthernetLibraryIndex).CommandStrings(i).Replace(" ", "") = CommandString.Replace(" ", "") Then
                    Return LibDataEthernet(EthernetLibraryIndex).CommandNames(i)
                End If
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' On success, ConditionalList is replaced with one element per command whose name contains
    ''' "Request". Each element gets the "Return" commands whose name before "/Return" equals the
    ''' request name without "/Request". Example: "Power/Request" yields base "Power", which picks
    ''' up "Power/Return On" but not "Volume/Return".
    ''' </summary>
    Public Function GetConditionalListFromDevice(ByRef ConditionalList() As structConditional, Manufacturer As String, Model As String, Type As String) As Boolean
        'returns true if successful false if not
        Dim DeviceIndex As Integer
        Dim TypeIndex As Integer = -1 '1=serial, 2=ethernet, 3=ir
        If Type = "Serial" Or Type = "RS232" Then
            DeviceIndex = GetSerialLibraryIndex(Manufacturer, Model)
            TypeIndex = 1
        ElseIf Type = "IR" Then
            ' IR devices are rejected before any lookup.
            Return False
        ElseIf Type = "Ethernet" Or Type = "IP" Then
            DeviceIndex = GetEthernetLibraryIndex(Manufacturer, Model)
            TypeIndex = 2
        End If
        ' An unrecognised Type leaves DeviceIndex at its default 0. It is caught only by the
        ' NumberOfCommands check below, because TypeIndex stays -1.
        If DeviceIndex = -1 Then Return False

        Dim NumberOfCommands As Integer = -1
        If TypeIndex = 1 Then 'serial
            NumberOfCommands = LibDataSerial(DeviceIndex).CommandStrings.Count
        ElseIf TypeIndex = 2 Then 'ethernet
            NumberOfCommands = LibDataEthernet(DeviceIndex).CommandStrings.Count
        End If
        If NumberOfCommands < 0 Then Return False

        Dim SearchRequestNames As New List(Of String)
        Dim SearchRequestCommandString As New List(Of String)
        Dim SearchReturnNames As New List(Of String)
        Dim SearchReturnCommandString As New List(Of String)
        For i As Integer = 0 To NumberOfCommands - 1
            If TypeIndex = 1 Then 'serial'
                ' InStr returns a 1-based position, and any nonzero value counts as True. A name
                ' containing both "Request" and "Return" lands in both lists.
                If InStr(LibDataSerial(DeviceIndex).CommandNames(i), "Request") Then
                    SearchRequestNames.Add(LibDataSerial(DeviceIndex).CommandNames(i))
                    SearchRequestCommandString.Add(LibDataSerial(DeviceIndex).CommandStrings(i))
                End If
                If InStr(LibDataSerial(DeviceIndex).CommandNames(i), "Return") Then
                    SearchReturnNames.Add(LibDataSerial(DeviceIndex).CommandNames(i))
                    SearchReturnCommandString.Add(LibDataSerial(DeviceIndex).CommandStrings(i))
                End If
            ElseIf TypeIndex = 2 Then 'ethernet'
                If InStr(LibDataEthernet(DeviceIndex).CommandNames(i), "Request") Then
                    SearchRequestNames.Add(LibDataEthernet(DeviceIndex).CommandNames(i))
                    SearchRequestCommandString.Add(LibDataEthernet(DeviceIndex).CommandStrings(i))
                End If
                If InStr(LibDataEthernet(DeviceIndex).CommandNames(i), "Return") Then
                    SearchReturnNames.Add(LibDataEthernet(DeviceIndex).CommandNames(i))
                    SearchReturnCommandString.Add(LibDataEthernet(DeviceIndex).CommandStrings(i))
                End If
            End If
        Next

        If SearchRequestNames.Count = 0 Then Return False
        If SearchReturnNames.Count = 0 Then Return False
        ' The caller must pass a non-Nothing array even though ReDim without Preserve then
        ' discards its contents.
        If IsNothing(ConditionalList) Then Return False
        ReDim ConditionalList(SearchRequestNames.Count - 1)
        ' Request and return lists are gathered in library order, so the output keeps that order
        ' too.
        For i As Integer = 0 To SearchRequestNames.Count - 1
            ConditionalList(i).Manufacturer = Manufacturer
            ConditionalList(i).Model = Model
            ConditionalList(i).RequestCommand = SearchRequestCommandString(i)
            ConditionalList(i).RequestName = SearchRequestNames(i)
            ConditionalList(i).ReturnName = New List(Of String)
            ConditionalList(i).ReturnCommand = New List(Of String)
            Dim txt As String = SearchRequestNames(i).Replace("/Request", "")
            Dim str As String
            For ii As Integer = 0 To SearchReturnNames.Count - 1
                str = SearchReturnNames(ii)
                ' Names holding "Return" but not "/Return" cannot be split into a base name and
                ' are skipped.
                If InStr(str, "/Return") = 0 Then Continue For
                ' Keeps the characters before "/Return": "Power/Return On" becomes "Power", then
                ' compared case-sensitively with txt.
                str = Mid(str, 1, InStr(str, "/Return") - 1)
                If str = txt Then
                    ConditionalList(i).ReturnName.Add(SearchReturnNames(ii))
                    ConditionalList(i).ReturnCommand.Add(SearchReturnCommandString(ii))
                End If
            Next
        Next
        Return True
    End Function
End Module
