''' <summary>
''' Shared helpers that read and write integers in byte lists high byte first, turn strings into
''' bytes at one byte per character, and convert IPv4 addresses. They also build tree nodes and
''' clsTSDataFileEntry records. The Add routines append to the end of the list, so a caller builds a
''' record by calling them in field order and reads it back at matching offsets with the Get
''' routines. When an offset falls outside the data, readers return 0 or an empty string instead of
''' throwing.
''' </summary>
Module mdTSHelpers
    ' Gets a 16 Bit Value from a Byte List
    Function GetU16ValueFromByteList(ByRef BL As List(Of Byte), ByVal Index As UShort) As UShort
        Dim Value As UShort

        ' Both Index and Index+1 must lie inside the list; with Count 4 and Index 3 the test 4 >=
        ' 4 returns 0, which looks the same as a stored zero.
        If (Index + 1) >= BL.Count Then
            Return 0
        End If

        ' High byte first: bytes {&H12, &H34} give &H12*256 + &H34 = &H1234.
        Value = BL(Index) * 256
        Value += BL(Index + 1)

        Return Value
    End Function

    ' Adds a 16 Bit Unsigned Integer to a Byte List
    Sub AddU16ValueToByteList(ByRef BL As List(Of Byte), ByVal Value As UShort)
        Dim e As Byte()

        ' GetBytes uses machine byte order, so on a little-endian machine e(1) is the high byte;
        ' appending it first matches GetU16ValueFromByteList.
        e = BitConverter.GetBytes(Value)
        BL.Add(e(1))
        BL.Add(e(0))
    End Sub

    ' Gets a 16 Bit Signed value from a Byte List
    Function GetS16ValueFromByteList(ByRef BL As List(Of Byte), ByVal Index As UShort) As Short
        Dim Value As Short

        If (Index + 1) >= BL.Count Then
            Return 0
        End If

        ' The two bytes are passed in reverse order so the first list byte becomes the high byte
        ' on a little-endian machine; {&HFF, &HFE} reads as -2.
        Value = BitConverter.ToInt16(New Byte() {BL(Index + 1), BL(Index)}, 0)

        Return Value
    End Function

    ' Adds a 16 Bit Signed Integer to a Byte List
    Sub AddS16ValueToByteList(ByRef BL As List(Of Byte), ByVal Value As Short)
        Dim e As Byte()

        e = BitConverter.GetBytes(Value)
        BL.Add(e(1))
        BL.Add(e(0))
    End Sub

    ' Gets a string from a Byte list
    Function GetStringFromByteList(ByRef BL As List(Of Byte), ByVal Index As UShort, ByVal Length As UShort) As String
        Dim ReturnString As String

        ReturnString = ""

        If Length = 0 Then
            Return ReturnString
        End If

        ' Index equal to Count passes here, but the clamp below then sets Length to 0 and the loop
        ' runs no times.
        If BL.Count < Index Then
            Return ReturnString
        End If

        ' Reads past the end are truncated: with Count 10, Index 8 and Length 5, only the 2
        ' available bytes are returned.
        If BL.Count < (Index + Length) Then
            Length = BL.Count - Index
        End If

        For i = 0 To Length - 1
            ReturnString += Chr(BL(Index + i))
        Next

        Return ReturnString
    End Function

    Function GetHexStringFromByteList(ByRef BL As List(Of Byte), ByVal Index As UShort, ByVal length As UShort) As String
        Dim ReturnString As String

        ReturnString = ""

        If length = 0 Then
            Return ReturnString
        End If

        If BL.Count < Index Then
            Return ReturnString
        End If

        If BL.Count < (Index + length) Then
            length = BL.Count - Index
        End If

        For i = 0 To (length - 1)
            ' Each byte becomes two uppercase hex digits; PadLeft keeps small values two
            ' characters wide, so &HA gives "0A" and 3 bytes give 6 characters.
            ReturnString += Hex(BL(Index + i)).PadLeft(2, CChar("0"))
        Next

        Return ReturnString
    End Function

    ' Adds a String to a byte list
    Sub AddStringToByteList(ByRef BL As List(Of Byte), ByVal AddString As String)
        If AddString = "" Then
            Exit Sub
        End If

        ' Mid is 1-based, hence the loop from 1; each character's Asc code is stored as one byte,
        ' and CByte raises an overflow for codes outside 0-255.
        For i = 1 To AddString.Length
            BL.Add(CByte(Asc(Mid(AddString, i, 1))))
        Next
    End Sub

    ' Gets a 32 Bit Unsigned Integer From a Byte Array
    Function GetU32ValueFromByteArray(ByVal BA As Byte(), ByVal Index As UShort) As UInt32
        Dim Value As UInt32


        ' Four bytes must be available starting at Index, or 0 is returned.
        If (Index + 3) >= BA.Count Then
            Return 0
        End If

        Value = 0

        ' Each pass shifts the total left by 8 bits, high byte first: {0, 0, 1, 2} gives 258.
        For i = 0 To 3
            Value = Value * 256
            Value += BA(Index + i)
        Next

        Return Value
    End Function

    ' Gets a 32 Bit Signed Integer From a Byte Array
    Function GetS32ValueFromByteArray(ByVal BA As Byte(), ByVal Index As UShort) As Int32
        Dim Bytes() As Byte = New Byte(3) {}

        If (Index + 3) >= BA.Count Then
            Return 0
        End If

        ' Copying and then reversing puts the high-byte-first data into the order BitConverter
        ' expects on a little-endian machine.
        System.Array.Copy(BA, Index, Bytes, 0, 4)
        System.Array.Reverse(Bytes)

        Return BitConverter.ToInt32(Bytes, 0)
    End Function

    ' IP conversions
    ' Converts a IP4 String in 32 Bit
    Function IP4ToU32(ByVal IP As String) As UInt32
        Dim BA() As Byte
        Dim OA As Net.IPAddress
        Dim Value As UInt32

        Try
            OA = Net.IPAddress.Parse(IP)
            BA = OA.GetAddressBytes
            Value = (CUInt(BA(3)) << 24) + (CUInt(BA(2)) << 16) + (CUInt(BA(1)) << 8) + BA(0)
        Catch EX As Exception
            Return 0
        End Try

        Return Value
    End Function

    ' Converts a 32 Bit Unsigned Integer to a IP4 String
    Function U32ToIP4(ByVal IP As UInt32) As String
        Dim OA As Net.IPAddress

        Try
            OA = New Net.IPAddress(IP)
            Return OA.ToString
        Catch EX As Exception
        End Try

        Return Nothing
    End Function

    ' Converts an IP4 String to an Byte Array
    Function IP4ToByte(ByVal IP As String) As Byte()
        Dim BA() As Byte
        Dim OA As Net.IPAddress

        Try
            OA = Net.IPAddress.Parse(IP)
            BA = OA.GetAddressBytes
            Return BA
        Catch EX As Exception
        End Try

        Return Nothing
    End Function

    ' Converts an Byte Array to a IP4 String
    Function ByteToIP4(ByVal IP As Byte()) As String
        Dim OA As Net.IPAddress

        Try
            ' IPAddress accepts only 4- or 16-byte arrays; any other length, or Nothing, throws
            ' and the function returns Nothing.
            OA = New Net.IPAddress(IP)
            Return OA.ToString
        Catch EX As Exception
        End Try

        Return Nothing
    End Function

    ' Make a Tree Node
    Function MakeTreeNode(ByVal NodeText As String, ByVal NodeName As String) As TreeNode
        Dim TN As New TreeNode

        TN.Text = NodeText
        TN.Name = NodeName

        Return TN
    End Function

    ' Make a TSDataFile entry With Data
    Function CreateDataFileEntry(ByVal ID1 As Byte, ByVal ID2 As Byte, ByVal Word1 As UShort, ByVal Word2 As UShort, ByVal Data As List(Of Byte)) As clsTSDataFileEntry
        Dim NewDFE As New clsTSDataFileEntry

        NewDFE.ID1 = ID1
        NewDFE.ID2 = ID2
        NewDFE.Word1 = Word1
        NewDFE.Word2 = Word2

        ' A Nothing list yields a zero-length entry; otherwise DataLength is taken from the list's
        ' Count.
        If IsNothing(Data) Then
            NewDFE.DataLength = 0
            NewDFE.Data = Nothing
        Else
            NewDFE.DataLength = Data.Count
            NewDFE.DataBytes = Data
        End If

        Return NewDFE
    End Function

    ''' <summary>
    ''' Text overload: each character becomes one byte, so DataLength equals the character count.
    ''' </summary>
    Function CreateDataFileEntry(ByVal ID1 As Byte, ByVal ID2 As Byte, ByVal Word1 As UShort, ByVal Word2 As UShort, ByVal Data As String) As clsTSDataFileEntry
        Dim NewDFE As New clsTSDataFileEntry
        Dim BL As List(Of Byte)

        NewDFE.ID1 = ID1
        NewDFE.ID2 = ID2
        NewDFE.Word1 = Word1
        NewDFE.Word2 = Word2

        ' Nothing is handled like an empty string, so both produce a zero-length entry.
        If IsNothing(Data) Then
            Data = ""
        End If

        If Data = "" Then
            NewDFE.DataLength = 0
            NewDFE.Data = Nothing
        Else
            NewDFE.DataLength = Data.Length

            ' convert the string to a byte list
            BL = New List(Of Byte)

            If Data <> "" Then
                For i = 1 To Data.Length
                    ' Uses the same character-to-byte conversion as AddStringToByteList, so codes
                    ' above 255 overflow here too.
                    BL.Add(CByte(Asc(Mid(Data, i, 1))))
                Next
            End If

            NewDFE.DataBytes = BL
        End If

        Return NewDFE
    End Function
End Module
