''' <summary>
''' Shows a script as three parallel list boxes of bytes, decoded data and text, and keeps their
''' rows aligned. When the mouse enters a list, ActiveList is set to 1, 2 or 3 and that list takes
''' focus. Each Timer1 tick then copies that list's TopIndex to the other two, and its selection too
''' when one exists. Nothing is synced while ActiveList is still 0. Pressing Delete in the bytes
''' list passes its selected index to RemoveScriptEntry on frmMain's open form and then calls
''' DecodeScript, but only when that open form is frmKeypad. ClearData empties all three lists.
''' </summary>
Public Class frmScriptDecoder
    '0 = no active list
    '1 = bytes
    '2 = decode
    '3 = text
    Private ActiveList As Integer = 0

    Private Sub lstScriptBytes_KeyDown(sender As Object, e As KeyEventArgs) Handles lstScriptBytes.KeyDown
        If e.KeyCode = Keys.Delete Then
            If frmMain.OpenFormName = "frmKeypad" Then
                With CType(frmMain.OpenForm, frmKeypad)
                    .RemoveScriptEntry(Me.lstScriptBytes.SelectedIndex)
                    .DecodeScript()
                End With
            End If
        End If
    End Sub

    Private Sub lstScriptBytes_MouseEnter(sender As Object, e As EventArgs) Handles lstScriptBytes.MouseEnter
        ActiveList = 1
        lstScriptBytes.Focus()
    End Sub
    Private Sub lstScriptData_MouseEnter(sender As Object, e As EventArgs) Handles lstScriptData.MouseEnter
        ActiveList = 2
        lstScriptData.Focus()
    End Sub
    Private Sub lstScriptText_MouseEnter(sender As Object, e As EventArgs) Handles lstScriptText.MouseEnter
        ActiveList = 3
        lstScriptText.Focus()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If ActiveList = 0 Then Exit Sub
        If ActiveList = 1 Then
            lstScriptData.TopIndex = lstScriptBytes.TopIndex
            lstScriptText.TopIndex = lstScriptBytes.TopIndex
            If lstScriptBytes.SelectedIndex > -1 Then
                lstScriptData.SelectedIndex = lstScriptBytes.SelectedIndex
                lstScriptText.SelectedIndex = lstScriptBytes.SelectedIndex
            End If
        ElseIf ActiveList = 2 Then
            lstScriptText.TopIndex = lstScriptData.TopIndex
            lstScriptBytes.TopIndex = lstScriptData.TopIndex
            If lstScriptData.SelectedIndex > -1 Then
                lstScriptBytes.SelectedIndex = lstScriptData.SelectedIndex
                lstScriptText.SelectedIndex = lstScriptData.SelectedIndex
            End If
        ElseIf ActiveList = 3 Then
            lstScriptBytes.TopIndex = lstScriptText.TopIndex
            lstScriptData.TopIndex = lstScriptText.TopIndex
            If lstScriptText.SelectedIndex > -1 Then
                lstScriptData.SelectedIndex = lstScriptText.SelectedIndex
                lstScriptBytes.SelectedIndex = lstScriptText.SelectedIndex
            End If
        End If

    End Sub

    Public Sub ClearData()
        lstScriptBytes.Items.Clear()
        lstScriptData.Items.Clear()
        lstScriptText.Items.Clear()
    End Sub
End Class
