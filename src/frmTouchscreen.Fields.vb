Partial Public Class frmTouchscreen
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Public TSModel As String = ""       'Contains Touchscreen model selected when launched from the Project.
    Public TSFileName As String = ""    'Contains name of selected Touchscreen file (frmSelection).
    Public TSFilePath As String = ""    'Contains File Path if File selected is read only (Samples).
    Private bChanges As Boolean = False
    Private bLoading As Boolean = True
    Private bPasswordError As Boolean = False
    Private SelectionCut As Boolean = False
    Private SelectionCopy As Boolean = False
    Private TSSystem As New clsTSSystem
    ''' <summary>
    ''' A value of -1 means the mouse went down on no object.
    ''' </summary>
    Private MouseDownOnObjectID As Integer = -1
    Dim NewSelection As Boolean = False
    Private ObjectHasMoved As Boolean = False
    Private ThemeName As String = ""
    Private bUseTheme As Boolean = True
    Dim CMSObjectOpen As Boolean = False
    Private AddTextFont As New Font("Microsoft Sans Serif", 8.25!)
    Private AddTextFillColour As Color = Color.Black
    Private AddTextBorderColour As Color = Color.Black
    Private IgnoreHoldTimeUpdate As Boolean = False

    Private SystemMouseDown As Boolean = False
    Private bUpdatingTimerProperties As Boolean = False
    Private bDisplayProperties As Boolean = False
    Private bUpdatingAttributeData As Boolean = False
    Private LastProgrammed As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose, because a finalizer call passes
            ' False and must not touch other managed objects. components stays Nothing when the
            ' designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is still disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
