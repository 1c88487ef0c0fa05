Class clsTSDataFile
    Public Sub load(ByVal FileName As String)
        Dim buffer(255) As Byte
        Dim AddByte As Boolean
        Dim bytecount As Integer = 0

        Dim e As New List(Of clsTSDataFileEntry)

        Dim FS As New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)

        ' Records are 32 bytes long, and the loop stops once 25 or fewer bytes remain after
        ' bytecount.
        Do While bytecount < (FS.Length - 25)
            FS.Read(buffer, 0, 32)
            AddByte = True
            ' A record that starts with '*' is not stored, and five more bytes are skipped in the
            ' stream.
            If buffer(0) = Asc("*") Then
                FS.Seek(5, IO.SeekOrigin.Current)
                AddByte = False
            End If
            ' Records with a '!' or '?' marker at any of these fixed offsets are not stored.
            If buffer(4) = Asc("!") Then AddByte = False
            If buffer(5) = Asc("!") Then AddByte = False
            If buffer(6) = Asc("!") Then AddByte = False
            If buffer(7) = Asc("?") Then AddByte = False
            If buffer(22) = Asc("!") Then AddByte = False
            If buffer(23) = Asc("!") Then AddByte = False
            If buffer(24) = Asc("!") Then AddByte = False
            If buffer(25) = Asc("?") Then AddByte = False

            If AddByte Then
                If Not IsNothing(buffer) Then
                    Dim BL As New List(Of Byte)
                    Dim data As clsTSDataFileEntry

                    For i = 0 To buffer.Length - 1
                        BL.Add(buffer(i))
                    Next
                    ' IDs come from bytes 0 and 1, words from big-endian offsets 4 and 6, and data
                    ' is the hex text of bytes 8 to 23.
                    data = mdTSHelpers.CreateDataFileEntry(buffer(0), buffer(1), mdTSHelpers.GetU16ValueFromByteList(BL, 4), mdTSHelpers.GetU16ValueFromByteList(BL, 6), (mdTSHelpers.GetHexStringFromByteList(BL, 8, 16)))
                    e.Add(data)
                End If
            End If

            bytecount = bytecount + 32
        Loop

        FS.Close()
    End Sub
End Class
