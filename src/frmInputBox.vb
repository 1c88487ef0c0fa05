''' <summary>
''' Collects one line of text: the caller sets InputBoxTitle and InputBoxLabel, which Load copies
''' onto the form, then reads InputBoxText and the three outcome flags. Load clears the flags. OK or
''' Cancel sets its own flag and then closes the form. Closing the form any other way sets
''' InputBoxClosed instead.
''' </summary>
Public Class frmInputBox

    Public InputBoxTitle As String
    Public InputBoxLabel As String
    Public InputBoxText As String
    Public InputBoxOK As Boolean
    Public InputBoxCancel As Boolean
    Public InputBoxClosed As Boolean

    Private Sub frmInputBox_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The buttons set their flag before calling Close, so at most one of the three flags ends
        ' up true.
        If Not InputBoxOK And Not InputBoxCancel Then InputBoxClosed = True
    End Sub

    Private Sub frmInputBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InputBoxOK = False
        InputBoxCancel = False
        InputBoxClosed = False
        Me.Text = InputBoxTitle
        lblInputLabel.Text = InputBoxLabel
    End Sub

    Private Sub btnInputOk_Click(sender As System.Object, e As System.EventArgs) Handles btnInputOk.Click
        InputBoxOK = True
        Me.Close()
    End Sub

    Private Sub btnInputCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnInputCancel.Click
        InputBoxCancel = True
        Me.Close()
    End Sub

    Private Sub txtInputText_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtInputText.TextChanged
        ' This runs only on edits, so an untouched box leaves InputBoxText unchanged, and Load
        ' never resets it.
        InputBoxText = txtInputText.Text
    End Sub
End Class
