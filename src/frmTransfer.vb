''' <summary>
''' Form whose Load handler is empty and does no work.
''' </summary>
Public Class frmTransfer

    Private Sub frmTransfer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
