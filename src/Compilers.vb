Module Compilers

    Function ConvertHexToBinaryFile(filename As String, ByRef bin(,) As Byte) As Integer
        'ConvertHexToBinaryFile converts a file from Intel Hex 8 file to a 2M x 16 bit hex file
        'In other words, each word of a H8I file is arranged to reside in the lower 8 bits of each word of the binary file
        ReDim bin(172032, 1)
        Dim addr As UInteger
        Dim addrh As Byte
        Dim usedarr As Integer = 0 'holds the highest word used, used to opmtimize transfers later
        Dim checksum As Byte
        Dim buff() As Byte
        Dim line As String
        Dim count As Byte
        Dim sr As System.IO.StreamReader = New System.IO.StreamReader(filename)

        ReDim buff(16)

        addrh = 0

        Dim rectype As Byte
        Dim i As Integer
        Dim j As Double
        For i = 0 To 172032
            ' Every row is one 16-bit word, with column 0 the low byte and column 1 the high byte.
            ' Unwritten words stay 0xFF in both bytes.
            bin(i, 0) = 255
            bin(i, 1) = 255
        Next

        Try
            While sr.EndOfStream = False
                line = sr.ReadLine
                line = Mid(line, 2)
                count = Hex2Dec(Mid(line, 1, 2))
                addr = Hex2Dec(Mid(line, 3, 4))
                ' The byte address becomes a word index. Each extended-address segment of 64 KB adds
                ' 32768 words: with addrh = 1, line address 0x0010 gives 8 + 32768 = 32776.
                addr /= 2
                addr += addrh * 32768 'Add offset if address is above 64K mark
                If addr > 12088 * 2 Then filename = ""
                rectype = Hex2Dec(Mid(line, 7, 2))
                ' Record type 1 ends the file, so any lines after it are ignored.
                If rectype = 1 Then Exit While
                Hex2Byte(Mid(line, 9), buff, 0, count)
                checksum = Hex2Dec(Mid(line, 9 + count * 2, 2))
                'at this point, buff contains a number of characters to be transferred as fetched by the Intel Hex line buffer
                If rectype = 4 Then
                    addrh = buff(1) 'This is an extended address record. Set high addr
                Else
                    If addr <= 172031 Then
                        For j = 0 To Math.Min(count / 4 - 1, (172031 - addr) \ 2) 'This is prgram data record
                            ' Each group of four data bytes fills two words. Bytes 11 22 33 44 give
                            ' word addr = 0x2233 and word addr+1 = 0x0011, and the fourth byte is not
                            ' used.
                            bin(addr + j * 2, 0) = buff(2 + j * 4) 'the lower bytes in the word the rest of the file
                            bin(addr + j * 2, 1) = buff(1 + j * 4)
                            bin(addr + 1 + j * 2, 0) = buff(0 + j * 4)
                            bin(addr + 1 + j * 2, 1) = 0
                            If addr + count / 2 > usedarr Then usedarr = addr + count / 2
                        Next
                    End If
                End If
            End While
        Finally
            sr.Close()
        End Try
        ConvertHexToBinaryFile = usedarr
    End Function
End Module
