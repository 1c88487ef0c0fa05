''' <summary>
''' Looks up device library entries (serial, IR, Ethernet) by manufacturer and model and resolves
''' Ethernet command names and hex byte data, either by position or by command text. It also handles
''' absolute commands: DecodeAbsoluteCommand parses a command template into a
''' strAbsoluteCommandData, and CreateTSAbsoluteCommandData packs those fields with device, repeat,
''' interval and value bytes into one buffer. The library arrays LibDataSerial, LibDataIR and
''' LibDataEthernet are shared state that is read here but never modified. The index returned by
''' GetEthernetLibraryIndex is what the Ethernet command functions expect as LDEIndex.
''' </summary>
Module LibraryHelpers
    ''' <summary>
    ''' Parsed form of an absolute command: the hex bytes before and after the value field, the
    ''' value's limits, format flags and an optional checksum.
    ''' </summary>
    Public Structure strAbsoluteCommandData
        Dim Flags As Byte
        Dim LeadingZeros As Byte
        Dim CommandString1() As Byte
        Dim CommandString2() As Byte
        Dim Checksum As UShort
        Dim MinimumValue As Int16
        Dim MaximumValue As Int16
    End Structure

    ''' <summary>
    ''' Bit flags combined in Flags; the decoder sets ASCII or Decimal from the delimiter and may
    ''' add Base16.
    ''' </summary>
    Public Const AbsoluteCommandDataFlagASCII As Byte = &H1 'These include the initial {}'s
    Public Const AbsoluteCommandDataFlagDecimal As Byte = &H2
    Public Const AbsoluteCommandDataFlagBase16 As Byte = &H4

    ''' <summary>
    ''' Returns the index of the first serial entry whose Manufacturer matches and whose Models list
    ''' holds Model, or -1 when none does or the array is empty.
    ''' </summary>
    Function GetSerialLibraryIndex(ByVal Manufacturer As String, ByVal Model As String) As Int32
        If LibDataSerial.Length = 0 Then Return -1
        For I As Int32 = 0 To LibDataSerial.Length - 1
            If LibDataSerial(I).Manufacturer = Manufacturer Then
                For ii As Int32 = 0 To LibDataSerial(I).Models.Count - 1
                    If LibDataSerial(I).Models(ii) = Model Then
                        Return I
                    End If
                Next
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Same search as the serial lookup, over the IR library.
    ''' </summary>
    Function GetIRLibraryIndex(ByVal Manufacturer As String, ByVal Model As String) As Int32
        If LibDataIR.Length = 0 Then Return -1
        For I As Int32 = 0 To LibDataIR.Length - 1
            If LibDataIR(I).Manufacturer = Manufacturer Then
                For ii As Int32 = 0 To LibDataIR(I).Models.Count - 1
                    If LibDataIR(I).Models(ii) = Model Then
                        Return I
                    End If
                Next
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Same search as the serial lookup, over the Ethernet library.
    ''' </summary>
    Function GetEthernetLibraryIndex(ByVal Manufacturer As String, ByVal Model As String) As Int32
        If LibDataEthernet.Length = 0 Then Return -1
        For I As Int32 = 0 To LibDataEthernet.Length - 1
            If LibDataEthernet(I).Manufacturer = Manufacturer Then
                For ii As Int32 = 0 To LibDataEthernet(I).Models.Count - 1
                    If LibDataEthernet(I).Models(ii) = Model Then
                        Return I
                    End If
                Next
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' An index outside either list raises an exception that is caught, giving an empty string.
    ''' </summary>
    Function GetEthernetLibraryCommandName(ByVal LDEIndex As Integer, ByVal CommandIndex As Integer) As String
        Try
            Return LibDataEthernet(LDEIndex).CommandNames.Item(CommandIndex)
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' The stored command string goes through Hex2ByteArray; a bad index yields Nothing.
    ''' </summary>
    Function GetEthernetLibraryCommandData(ByVal LDEIndex As Integer, ByVal CommandIndex As Integer) As Byte()
        Try
            Return Hex2ByteArray(LibDataEthernet(LDEIndex).CommandStrings.Item(CommandIndex))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Spaces are stripped from both strings before comparing, so "0A 0B" matches "0A0B"; the name
    ''' at the matching position is returned, or an empty string.
    ''' </summary>
    Function GetEthernetLibraryCommandName(ByVal LDEIndex As Integer, ByVal CommandString As String) As String
        Try
            For I As Integer = 0 To LibDataEthernet(LDEIndex).CommandStrings.Count - 1
                If LibDataEthernet(LDEIndex).CommandStrings.Item(I).Replace(" ", "") = CommandString.Replace(" ", "") Then Return LibDataEthernet(LDEIndex).CommandNames.Item(I)
            Next
        Catch ex As Exception

        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Scans every entry whose Models list holds Model, so the first matching command in array
    ''' order wins.
    ''' </summary>
    Function GetEthernetLibraryCommandName(ByVal Model As String, ByVal CommandString As String) As String
        Try
            For I As Integer = 0 To LibDataEthernet.Count - 1
                If LibDataEthernet(I).Models.Contains(Model) Then
                    For II As Integer = 0 To LibDataEthernet(I).CommandStrings.Count - 1
                        If LibDataEthernet(I).CommandStrings.Item(II).Replace(" ", "") = CommandString.Replace(" ", "") Then Return LibDataEthernet(I).CommandNames.Item(II)
                    Next
                End If
            Next
        Catch ex As Exception
            Return ""
        End Try
        Return ""
    End Function


    ''' <summary>
    ''' Only commands whose name contains "Absolute" are considered.
    ''' </summary>
    Function GetEthernetLibraryAbsoluteCommandName(ByVal LDEIndex As UInt16, ByVal Cmd1 As String, ByVal Cmd2 As String) As String
        Try
            For I As Integer = 0 To LibDataEthernet(LDEIndex).CommandStrings.Count - 1
                If LibDataEthernet(LDEIndex).CommandNames.Item(I).Contains("Absolute") Then
                    Dim tmpcmd As String = LibDataEthernet(LDEIndex).CommandStrings.Item(I)
                    If tmpcmd.Contains(Cmd1) Then
                        ' Cmd2 is then sought only in what remains after every occurrence of Cmd1
                        ' is removed, so a Cmd2 found only inside Cmd1 does not match.
                        tmpcmd = tmpcmd.Replace(Cmd1, "") 'Remove the initial command
                        If tmpcmd.Contains(Cmd2) Then Return LibDataEthernet(LDEIndex).CommandNames.Item(I)
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Parses hex, delimiter, min&gt;max, delimiter, hex, then an optional [CSn]. For example,
    ''' AA"0&gt;100"BB[CS12] gives CommandString1 from AA, Flags ASCII, limits 0 and 100, Checksum
    ''' 12 and CommandString2 from BB. A double quote takes precedence over an apostrophe.
    ''' </summary>
    Function DecodeAbsoluteCommand(ByVal CommandString As String) As strAbsoluteCommandData
        Dim NewCmd As New strAbsoluteCommandData
        Dim SIndex As UInt16 = 0
        Dim EIndex As Integer

        EIndex = InStr(CommandString, """") 'Hex(34) = "Quote" 
        If EIndex > 0 Then
            NewCmd.Flags = AbsoluteCommandDataFlagASCII
        Else
            EIndex = InStr(CommandString, "'") 'Hex(39) = "Apostrophe" 
            If EIndex > 0 Then
                NewCmd.Flags = AbsoluteCommandDataFlagDecimal
            Else
                ' With no opening or closing delimiter the function exits and returns the default
                ' structure: Flags 0 and Nothing arrays.
                Exit Function
            End If
        End If
        Dim tmpval As String = Mid(CommandString, 1, EIndex - 1)
        NewCmd.CommandString1 = Hex2ByteArray(tmpval)
        CommandString = Mid(CommandString, EIndex + 1)
        tmpval = "" 'Prepare this to be the value string
        If NewCmd.Flags = AbsoluteCommandDataFlagASCII Then
            EIndex = InStr(CommandString, """") 'Hex(34) = "Quote" 
            If EIndex = 0 Then Exit Function
        ElseIf NewCmd.Flags = AbsoluteCommandDataFlagDecimal Then
            EIndex = InStr(CommandString, "'") 'Hex(39) = "Apostrophe" 
            If EIndex = 0 Then Exit Function
        End If
        tmpval = Mid(CommandString, 1, EIndex - 1)
        ' The guard avoids a Mid start past the end; text after the closing delimiter is the
        ' trailing command part.
        If EIndex < CommandString.Length Then CommandString = Mid(CommandString, EIndex + 1) Else CommandString = ""
        EIndex = InStr(CommandString, "[CS") 'Checksum?
        If EIndex > 0 Then
            ' Once the marker is removed, EIndex points at the checksum digits: in BB[CS12] it is
            ' 3 and "]" becomes 5, so Mid takes "12" and Remove deletes "12]", leaving BB.
            CommandString = CommandString.Replace("[CS", "")
            Dim tmpi16 As Int16 = InStr(CommandString, "]")
            NewCmd.Checksum = Mid(CommandString, EIndex, tmpi16 - EIndex)
            CommandString = CommandString.Remove(EIndex - 1, (tmpi16 + 1) - EIndex)
        End If
        NewCmd.CommandString2 = Hex2ByteArray(CommandString)
        ' An &H prefix only adds the Base16 flag and is stripped; the limits are still converted
        ' from the text split at ">".
        If Mid(tmpval, 1, 2) = "&h" Or Mid(tmpval, 1, 2) = "&H" Then
            NewCmd.Flags = NewCmd.Flags + AbsoluteCommandDataFlagBase16
            tmpval = Mid(tmpval, 3)
        End If
        NewCmd.MinimumValue = Mid(tmpval, 1, InStr(tmpval, ">") - 1)
        NewCmd.MaximumValue = Mid(tmpval, InStr(tmpval, ">") + 1)

        Return NewCmd
    End Function
    ''' <summary>
    ''' Output layout: DeviceID, Repeat, interval, Flags, LeadingZeros, both command lengths at two
    ''' bytes each with the high byte first, both command strings, then minimum and maximum with the
    ''' high byte first, the value bytes and a checksum byte.
    ''' </summary>
    Function CreateTSAbsoluteCommandData(ByVal DeviceID As Byte, ByVal Repeat As Byte, ByVal Intervalx10ms As Byte, ByVal CommandData As strAbsoluteCommandData, ByVal ValueBytes() As Byte) As Byte()
        Dim ResultSize As Int16
        ' Fourteen covers the nine header bytes, four limit bytes and the checksum; since the
        ' array is declared by upper bound, it holds one more byte than is written.
        ResultSize = 14 + CommandData.CommandString1.Length + CommandData.CommandString2.Length + ValueBytes.Length
        Dim Results(ResultSize) As Byte
        Results(0) = DeviceID
        Results(1) = Repeat
        Results(2) = Intervalx10ms
        Results(3) = CommandData.Flags
        Results(4) = CommandData.LeadingZeros
        Dim j() As Byte = BitConverter.GetBytes(CommandData.CommandString1.Length)
        ' On little-endian hosts this keeps the low 16 bits with the high byte first: a length of
        ' 300 (&H012C) is written as 01 then 2C.
        Results(5) = j(1)
        Results(6) = j(0)
        j = BitConverter.GetBytes(CommandData.CommandString2.Length)
        Results(7) = j(1)
        Results(8) = j(0)
        Array.Copy(CommandData.CommandString1, 0, Results, 9, CommandData.CommandString1.Length)
        Dim Index As UInt16 = 9 + CommandData.CommandString1.Length
        Array.Copy(CommandData.CommandString2, 0, Results, Index, CommandData.CommandString2.Length)
        Index += CommandData.CommandString2.Length
        j = BitConverter.GetBytes(CommandData.MinimumValue)
        Results(Index) = j(1)
        Results(Index + 1) = j(0)
        j = BitConverter.GetBytes(CommandData.MaximumValue)
        Results(Index + 2) = j(1)
        Results(Index + 3) = j(0)
        Index += 4
        ' The value bytes are copied unchanged, and their length is not recorded in the buffer.
        Array.Copy(ValueBytes, 0, Results, Index, ValueBytes.Length)
        Index += ValueBytes.Length
        Results(Index) = CommandData.Checksum

        Return Results
    End Function
End Module
