''' <summary>
''' Form storing Product and Filename; its Load handler and LoadData have empty bodies.
''' </summary>
Public Class frmGraphicDesigner
    Public Product As String
    Public Filename As String

    Private Sub frmTouchScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Sub LoadData(filename As String)
    End Sub
End Class
