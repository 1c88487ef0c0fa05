''' <summary>
''' Shows two folder paths from application settings and lets the user replace either one through a
''' shared folder dialog. Load copies the settings into the text boxes, and each browse button
''' writes a confirmed, non-empty choice straight to settings before refreshing its text box from
''' it. Settings are persisted only when the form closes.
''' </summary>
Public Class frmOptions

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmOptions_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        My.Settings.Save()
    End Sub

    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtProjectPath.Text = My.Settings.ProjectFilePath
        txtLibraryPath.Text = My.Settings.LibraryFilePath
    End Sub

    Private Sub btnChangeLibraryPath_Click(sender As Object, e As EventArgs) Handles btnChangeLibraryPath.Click
        ' The dialog opens at the current text, so it starts at the stored folder. Cancelling
        ' leaves both the setting and the text box unchanged.
        FolderBrowserDialog1.SelectedPath = txtLibraryPath.Text
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        If FolderBrowserDialog1.SelectedPath = "" Then
            Exit Sub
        End If
        My.Settings.LibraryFilePath = FolderBrowserDialog1.SelectedPath
        txtLibraryPath.Text = My.Settings.LibraryFilePath
    End Sub

    Private Sub btnChangeProjectPath_Click(sender As Object, e As EventArgs) Handles btnChangeProjectPath.Click
        FolderBrowserDialog1.SelectedPath = txtProjectPath.Text
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        If FolderBrowserDialog1.SelectedPath = "" Then
            Exit Sub
        End If
        My.Settings.ProjectFilePath = FolderBrowserDialog1.SelectedPath
        txtProjectPath.Text = My.Settings.ProjectFilePath
    End Sub
End Class
