''' <summary>
''' Converts between text, byte arrays and hex strings, and between dotted IPv4 strings and
''' four-byte arrays, using separate helpers that share no state. Hex output uses two uppercase
''' digits per byte. ASCII2HexString separates the pairs with spaces and ByteArray2HexString does
''' not, while Hex2ASCIIString accepts either form because it strips spaces first. Empty input gives
''' "" or Nothing, and bad IP text gives Nothing, but invalid hex or out-of-range indexes throw.
''' </summary>
Module Converters
    Function ASCII2HexString(ByVal StringIn As String) As String
        Dim i As Integer

        'convert a string of ascii characters to a string of hex characters
        ASCII2HexString = ""
        If StringIn = "" Then Exit Function

        For i = 1 To StringIn.Length
            ' A space goes before every pair except the first, so "AB" gives "41 42".
            If ASCII2HexString <> "" Then ASCII2HexString = ASCII2HexString & " "
            ' PadLeft keeps small codes two digits wide, so Chr(10) gives "0A".
            ASCII2HexString = ASCII2HexString & Hex(Asc(Mid(StringIn, i, 1))).PadLeft(2, "0")
        Next
    End Function

    Function ASCII2ByteArray(ByVal StringIn As String) As Byte()
        Dim ByteArray() As Byte
        Dim J As Integer

        ' Empty input returns Nothing rather than an empty array, so callers must check for
        ' Nothing.
        If StringIn = "" Then Return Nothing

        ReDim ByteArray(StringIn.Length - 1)
        For J = 0 To StringIn.Length - 1 'convert input string to array
            ' CByte throws if a character code is above 255.
            ByteArray(J) = CByte(Asc(Mid(StringIn, J + 1, 1)))
        Next

        Return ByteArray
    End Function

    Function Hex2ASCIIString(ByVal StringIn As String) As String
        Dim StringChars As String, CharCode As Byte

        'convert a string of hex characters to a string of ascii characters
        Hex2ASCIIString = ""

        StringIn = StringIn.Replace(" ", "")
        If StringIn = "" Then Return ""

        If StringIn <> "" Then

            While StringIn <> ""
                ' A leftover of one or two characters is taken whole, so an odd length ends with a
                ' single-digit byte: "414" gives "A" then Chr(4).
                If StringIn.Length < 3 Then
                    StringChars = StringIn
                    StringIn = ""
                Else
                    StringChars = Mid(StringIn, 1, 2)
                    StringIn = Mid(StringIn, 3)
                End If
                ' Convert.ToByte in base 16 throws on non-hex text, and nothing here catches it.
                CharCode = Convert.ToByte(StringChars, 16)
                Hex2ASCIIString = Hex2ASCIIString & Chr(CharCode)
            End While
        End If
    End Function

    Function Byte2Hex(ByVal ByteIn As Byte) As String
        Byte2Hex = Hex(ByteIn).PadLeft(2, "0")
        Byte2Hex = Byte2Hex.ToUpper
    End Function

    Public Function ByteArray2HexString(ByRef dat() As Byte, ByVal dstart As Integer, ByVal dcount As Integer) As String
        Dim i As Integer

        ByteArray2HexString = ""
        For i = 1 To dcount
            ' This reads dat(dstart) through dat(dstart + dcount - 1), and a dcount of 0 gives "".
            ByteArray2HexString &= Hex(dat(dstart + i - 1)).PadLeft(2, "0").ToUpper
        Next
    End Function

    Function ByteArray2ASCIIString(ByRef DataIn() As Byte, Start As Integer, Count As Integer) As String
        Dim i As Integer

        ByteArray2ASCIIString = ""
        For i = Start To Start + Count - 1
            ByteArray2ASCIIString &= Chr(DataIn(i))
        Next
    End Function

    Function IPString2ByteArray(ByVal StringIn As String) As Byte()
        Dim j1 As Integer, j2 As Integer, j3 As Integer, j4 As Integer

        ' A missing period makes the Mid length -1, which throws and is caught below, and so does
        ' non-numeric text in CInt.
        Try
            'get the 4 numbers separated by periods
            j1 = CInt(Mid(StringIn, 1, InStr(StringIn, ".") - 1))
            ' Each step drops the text up to and including the first period, so the next number
            ' comes first.
            StringIn = Mid(StringIn, InStr(StringIn, ".") + 1)
            j2 = CInt(Mid(StringIn, 1, InStr(StringIn, ".") - 1))
            StringIn = Mid(StringIn, InStr(StringIn, ".") + 1)
            j3 = CInt(Mid(StringIn, 1, InStr(StringIn, ".") - 1))
            StringIn = Mid(StringIn, InStr(StringIn, ".") + 1)
            ' With no period left, InStr gives 0, so Mid starts at 1 and takes the whole
            ' remainder.
            j4 = CInt(Mid(StringIn, InStr(StringIn, ".") + 1))

            'check the arguments
            If j1 < 0 Or j2 < 0 Or j3 < 0 Or j4 < 0 Then Return Nothing
            If j1 > 255 Or j2 > 255 Or j3 > 255 Or j4 > 255 Then Return Nothing

            Return {CByte(j1), CByte(j2), CByte(j3), CByte(j4)}
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Function IPByteArray2String(ByVal BytesIn() As Byte) As String

        If IsNothing(BytesIn) Then Return ""
        If BytesIn.Count <> 4 Then Return ""
        Return BytesIn(0) & "." & BytesIn(1) & "." & BytesIn(2) & "." & BytesIn(3)

    End Function

    Function CopyList(ByVal ListIn As List(Of Byte)) As List(Of Byte)
        Dim NewList As New List(Of Byte)
        Dim B As Byte

        ' Copying byte by byte gives a separate list, so changes to the result leave ListIn
        ' unchanged.
        For Each B In ListIn
            NewList.Add(B)
        Next

        Return NewList
    End Function

End Module
