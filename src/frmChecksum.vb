''' <summary>
''' Computes an XOR, an 8-bit sum and a 16-bit sum over the bytes entered in txtChkIn, and shows
''' each as zero-padded hex.
''' </summary>
Public Class frmChecksum

    Private Sub btnCalcChk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalcChk.Click
        Dim data() As Byte          ' checksum data
        Dim byteXOR As Byte = 0     ' checksum XOR value
        Dim byteSum As Integer = 0
        Dim repeatSum As Integer = 0
        Dim idx As Integer
        Dim chkStr As String

        If txtChkIn.Text = "" Then
            txtXOR.Text = ""
            txtSum.Text = ""
            txtSum2.Text = ""
            Exit Sub
        End If

        ' remove spaces, if any
        chkStr = txtChkIn.Text.Replace(" ", "")
        ' Input made only of spaces skips the calculation, so the results show as 00, 00 and 0000.
        If chkStr <> "" Then
            ' On any error, a message is shown and the results are cleared.
            Try
                ' Two characters per byte; integer division drops an odd last character, and a
                ' single character gives an empty array.
                ReDim data(chkStr.Length \ 2 - 1)
                Hex2Byte(chkStr, data, 0, data.Length)
                ' perform the checksum calculations
                For idx = 0 To data.Length - 1
                    byteXOR = byteXOR Xor data(idx)
                    byteSum = byteSum + data(idx)
                    ' A byte adds at most 255, so one subtraction keeps the sum modulo 256, e.g.
                    ' FF plus 02 gives 257, stored as 01.
                    If byteSum > 255 Then byteSum = byteSum - 256
                    repeatSum = repeatSum + data(idx)
                    ' The same wrap, modulo 65536.
                    If repeatSum > 65535 Then repeatSum = repeatSum - 65536
                Next
            Catch ex As Exception
                txtXOR.Text = ""
                txtSum.Text = ""
                txtSum2.Text = ""
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try
        End If
        ' display results
        txtXOR.Text = Hex(byteXOR).ToString.PadLeft(2, "0"c)
        txtSum.Text = Hex(byteSum).ToString.PadLeft(2, "0"c)
        txtSum2.Text = Hex(repeatSum).ToString.PadLeft(4, "0"c)
    End Sub

End Class
