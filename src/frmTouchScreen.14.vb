''' <summary>
''' Form that carries a touch screen model string in a public field.
''' </summary>
Public Class frmTouchScreen
    Public TSModel As String

    Private Sub frmTouchScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Sub LoadData(filename As String)

    End Sub
End Class
