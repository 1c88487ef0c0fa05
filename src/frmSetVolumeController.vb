' Dialog for choosing volume control by either a rotary control or two numbered buttons for up and
' down. The caller sets GotRotary and ButtonCount before the form loads, then reads Cancelled
' after it closes. OK is enabled only while the choice is complete: the rotary choice is always
' complete, and button mode needs two different buttons.
Option Explicit On

Public Class frmSetVolumeController
    Public GotRotary As Boolean
    Public ButtonCount As Byte
    ''' <summary>
    ''' Defaults to True, so closing the form any way other than OK reports a cancel.
    ''' </summary>
    Public Cancelled As Boolean = True

    Private Sub frmSetVolumeController_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The rotary option is enabled only when one exists; otherwise button mode is preselected.
        If GotRotary Then
            Me.rbnRotary.Enabled = True
            Me.rbnRotary.Checked = True
        Else
            Me.rbnButtons.Checked = True
        End If
        ' Offers button numbers 1 to ButtonCount in both combos; a ButtonCount of 0 leaves them
        ' empty.
        For i = 1 To ButtonCount
            Me.cboUp.Items.Add(i)
            Me.cboDown.Items.Add(i)
        Next
    End Sub

    Private Sub rbnButtons_CheckedChanged(sender As Object, e As EventArgs) Handles rbnButtons.CheckedChanged
        If rbnButtons.Checked = True Then
            Me.lblUp.Enabled = True : Me.lblDown.Enabled = True : Me.cboUp.Enabled = True : Me.cboDown.Enabled = True
        Else
            Me.lblUp.Enabled = False : Me.lblDown.Enabled = False : Me.cboUp.Enabled = False : Me.cboDown.Enabled = False
        End If
        CheckValidButtons()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Cancelled = True
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Cancelled = False
        Me.Close()
    End Sub

    Private Sub cboUp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboUp.SelectedIndexChanged
        CheckValidButtons()
    End Sub

    Private Sub cboDown_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDown.SelectedIndexChanged
        CheckValidButtons()
    End Sub

    ''' <summary>
    ''' Compares combo texts, so up 2 with down 2 disables OK, while 2 and 3 enables it; OK is left
    ''' alone outside button mode.
    ''' </summary>
    Public Sub CheckValidButtons()
        If rbnButtons.Checked Then
            If cboUp.Text = "" Or cboDown.Text = "" Then
                Me.btnOK.Enabled = False
            Else
                If cboUp.Text = cboDown.Text Then
                    Me.btnOK.Enabled = False
                Else
                    Me.btnOK.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub rbnRotary_CheckedChanged(sender As Object, e As EventArgs) Handles rbnRotary.CheckedChanged
        If rbnRotary.Checked Then
            Me.btnOK.Enabled = True
        End If
    End Sub
End Class
