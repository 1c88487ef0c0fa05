''' <summary>
''' Converts between hex byte text in txtHex and character text in the rich text box txtASCII, in
''' both directions. The control codes CR, LF, STX, ETX and NUL appear in txtASCII as red words
''' added by AddSpecial. Both the hex-to-text button and the five single-code buttons add them this
''' way. Text-to-hex uses the red colour to tell these words apart from the same letters typed in
''' black.
''' </summary>
Public Class frmDataConv

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub btnH2A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnH2A.Click
        Dim acode As Integer
        Dim s As String
        Dim i As Integer
        Dim ex As Exception

        ' Line breaks and spaces are stripped, so "0D 0A" becomes "0D0A" and is read two digits at
        ' a time.
        txtHex.Text = txtHex.Text.Replace(vbCr, "").Replace(vbLf, "")
        s = Replace(txtHex.Text, " ", "")
        txtASCII.Text = ""
        Try
            For i = 0 To s.Length - 1 Step 2
                ' An odd digit count makes the final two-character Substring throw, which the
                ' Catch turns into the message.
                acode = CInt("&h" & s.Substring(i, 2))
                ' For example, "0D" becomes 13 and is shown as a red "CR", while "41" becomes 65
                ' and is shown as "A".
                If acode = 13 Then
                    AddSpecial("CR")
                ElseIf acode = 10 Then
                    AddSpecial("LF")
                ElseIf acode = 2 Then
                    AddSpecial("STX")
                ElseIf acode = 3 Then
                    AddSpecial("ETX")
                ElseIf acode = 0 Then
                    AddSpecial("NUL")
                Else
                    txtASCII.AppendText(Chr(acode))
                End If
            Next i
        Catch ex
            MsgBox("Error in hex data.")
            Exit Sub
        End Try
    End Sub
    Private Sub btnA2H_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnA2H.Click
        Dim s As String
        Dim acode As String
        Dim hcode As String
        Dim i As Integer

        s = ""
        If txtASCII.Text = "" Then Exit Sub
        For i = 0 To txtASCII.TextLength - 1
            txtASCII.Select(i, 1)
            ' At a red letter, two- and three-letter windows are tested, so each word matches only
            ' at its first letter.
            If txtASCII.SelectionColor <> Color.Red Then
                s = s & txtASCII.SelectedText
            Else
                txtASCII.Select(i, 2)
                If txtASCII.SelectedText = "CR" Then s = s & vbCr
                If txtASCII.SelectedText = "LF" Then s = s & vbLf
                txtASCII.Select(i, 3)
                If txtASCII.SelectedText = "STX" Then s = s & Chr(2)
                If txtASCII.SelectedText = "ETX" Then s = s & Chr(3)
                If txtASCII.SelectedText = "NUL" Then s = s & Chr(0)
            End If
        Next i


        txtHex.Text = ""
        If s = "" Then Exit Sub
        acode = ""
        hcode = ""
        For i = 1 To s.Length
            ' Hex drops leading zeros, so Chr(10) gives "A", which is padded to "0A".
            hcode = Hex(Asc(Mid(s, i, 1)))
            If hcode.Length = 1 Then acode = acode & "0"
            acode = acode & hcode & " "
        Next
        ' Removes the trailing space left by the last pair.
        txtHex.Text = Mid(acode, 1, acode.Length - 1)

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        AddSpecial("CR")
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        AddSpecial("LF")
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        AddSpecial("STX")
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        AddSpecial("ETX")
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        AddSpecial("NUL")
    End Sub

    Public Sub AddSpecial(ByVal txt As String)
        txtASCII.Select(txtASCII.TextLength, 0)
        txtASCII.SelectionColor = Color.Red
        txtASCII.AppendText(txt)
        ' Switches back to black so that text appended later is not red.
        txtASCII.Select(txtASCII.TextLength, 0)
        txtASCII.SelectionColor = Color.Black
        txtASCII.AppendText("")
    End Sub
    ''' <summary>
    ''' Resets the end colour so that typing after a red word comes out black.
    ''' </summary>
    Private Sub txtASCII_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtASCII.GotFocus
        txtASCII.Select(txtASCII.TextLength, 0)
        txtASCII.SelectionColor = Color.Black
    End Sub
End Class
