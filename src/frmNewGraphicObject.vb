''' <summary>
''' A dialog for defining a new graphic object, such as a background, bar, button, indicator, switch
''' or slider, from one to three image files chosen by the user. Changing the type resets every
''' selection; each pick goes through OpenFile, which validates the image, stores its full path in
''' SourceFile, shows its name and rebuilds the preview. CheckValid gates the OK button on the name,
''' type, preview and the right number of existing files. On OK the chosen files go into a new
''' folder under GraphicsFolder named after the object, and bFileAdded records success.
''' </summary>
Public Class frmNewGraphicObject
    Public bFileAdded As Boolean = False
    ''' <summary>
    ''' Root folder for created objects, joined to type subfolders with backslashes, so it needs a
    ''' value before OK is pressed.
    ''' </summary>
    Public GraphicsFolder As String
    ''' <summary>
    ''' Full paths of the chosen images: slot 0 holds the first image, slot 1 the second and slot 2
    ''' the slider handle; an empty string means no valid pick.
    ''' </summary>
    Dim SourceFile(2) As String

#Region "TOUCH SUITE OBJECT PROPERTIES"
    ''' <summary>
    ''' Any type change throws away earlier picks and the preview, because the meaning of each slot
    ''' depends on the type.
    ''' </summary>
    Private Sub cboObjectType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboObjectType.SelectedIndexChanged
        lblImage2.Visible = False
        lblImage3.Visible = False
        txtImage2Filename.Visible = False
        txtImage3Filename.Visible = False
        btnSelectImage2.Visible = False
        btnSelectImage3.Visible = False

        txtImage1Filename.Text = ""
        txtImage2Filename.Text = ""
        txtImage3Filename.Text = ""

        SourceFile(0) = ""
        SourceFile(1) = ""
        SourceFile(2) = ""

        pbNewPreview.Image = Nothing

        btnOk.Enabled = False

        ' Only Background uses a single image; every other type shows a second row, and only
        ' Slider shows a third.
        Select Case cboObjectType.Text
            Case "Background"
                lblImage1.Text = "Background -"
            Case Else
                lblImage2.Visible = True
                txtImage2Filename.Visible = True
                btnSelectImage2.Visible = True
                Select Case cboObjectType.Text
                    Case "Bar"
                        lblImage1.Text = "Empty Image -"
                        lblImage2.Text = "Full Image -"
                    Case "Button"
                        lblImage1.Text = "Up Image -"
                        lblImage2.Text = "Down Image -"
                    Case "Indicator"
                        lblImage1.Text = "Off Image -"
                        lblImage2.Text = "On Image -"
                    Case "Switch"
                        lblImage1.Text = "Off Image -"
                        lblImage2.Text = "On Image -"
                    Case "Slider"
                        lblImage1.Text = "Empty Image -"
                        lblImage2.Text = "Full Image -"
                        lblImage3.Text = "Handle Image -"
                        lblImage3.Visible = True
                        txtImage3Filename.Visible = True
                        btnSelectImage3.Visible = True
                End Select
        End Select
    End Sub
    Public Sub CheckOkValid()
        If CheckValid() Then
            btnOk.Enabled = True
        Else
            btnOk.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Checks run from shared fields to per-type image counts, so each type returns as soon as its
    ''' last needed file is confirmed. Bar, Button, Indicator and Switch need two, Slider needs
    ''' three, and an unrecognised type falls through to False.
    ''' </summary>
    Public Function CheckValid() As Boolean
        If txtObjectName.Text = "" Then Return False
        If cboObjectType.Text = "" Then Return False
        ' Bar and Slider previews are cleared while an image is missing, so this check also fails
        ' until those types have every file.
        If IsNothing(pbNewPreview.Image) Then Return False
        If txtImage1Filename.Text = "" Then Return False
        If Not IO.File.Exists(SourceFile(0)) Then Return False

        If cboObjectType.Text = "Background" Then Return True

        If txtImage2Filename.Text = "" Then Return False
        If Not IO.File.Exists(SourceFile(1)) Then Return False

        If cboObjectType.Text = "Bar" Then Return True
        If cboObjectType.Text = "Button" Then Return True
        If cboObjectType.Text = "Indicator" Then Return True
        If cboObjectType.Text = "Switch" Then Return True

        If txtImage3Filename.Text = "" Then Return False
        If Not IO.File.Exists(SourceFile(2)) Then Return False
        If cboObjectType.Text = "Slider" Then Return True

        Return False
    End Function

    Private Sub txtObjectName_TextChanged(sender As Object, e As EventArgs) Handles txtObjectName.TextChanged
        CheckOkValid()
    End Sub
    Private Sub txtImage1Filename_TextChanged(sender As Object, e As EventArgs) Handles txtImage1Filename.TextChanged
        CheckOkValid()
    End Sub
    Private Sub txtImage2Filename_TextChanged(sender As Object, e As EventArgs) Handles txtImage2Filename.TextChanged
        CheckOkValid()
    End Sub
    Private Sub txtImage3Filename_TextChanged(sender As Object, e As EventArgs) Handles txtImage3Filename.TextChanged
        CheckOkValid()
    End Sub

    Private Sub btnSelectImage1_Click(sender As Object, e As EventArgs) Handles btnSelectImage1.Click
        OpenFile(1)
    End Sub
    Private Sub btnSelectImage2_Click(sender As Object, e As EventArgs) Handles btnSelectImage2.Click
        OpenFile(2)
    End Sub
    Private Sub btnSelectImage3_Click(sender As Object, e As EventArgs) Handles btnSelectImage3.Click
        OpenFile(3)
    End Sub
    ''' <summary>
    ''' Index is 1 to 3 and matches the text box number; the slot in SourceFile is Index - 1.
    ''' </summary>
    Public Sub OpenFile(Index As Byte)
        If ofd1.InitialDirectory = "" Then ofd1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ofd1.FileName = ""
        ofd1.Filter = "Image Files|*.*"
        Dim dr As MsgBoxResult = ofd1.ShowDialog

        ' A cancelled dialog returns before anything is cleared, so the earlier pick for this slot
        ' survives.
        If dr = MsgBoxResult.Cancel Then Exit Sub

        ' The slot is emptied before validation, so a file that is not an image leaves it blank
        ' rather than holding the old path.
        SourceFile(Index - 1) = ""
        SetFileNameText("", Index)

        If ofd1.FileName = "" Then Exit Sub

        If Not IO.File.Exists(ofd1.FileName) Then Exit Sub

        Dim FilePath As String = ofd1.FileName
        Dim FileBasePath As String = IO.Path.GetDirectoryName(FilePath)
        Dim FileName As String = IO.Path.GetFileName(FilePath)

        ' The next dialog opens in the folder of the last accepted file.
        ofd1.InitialDirectory = FileBasePath


        ' The bitmap is decoded only to prove the file is an image; the preview is loaded
        ' separately through LoadImage.
        Try
            Dim NewBitmap As Bitmap
            Dim NewFileStream As New IO.FileStream(FilePath, IO.FileMode.Open, IO.FileAccess.Read)
            NewBitmap = Image.FromStream(NewFileStream)
            NewFileStream.Close()

        Catch ex As Exception
            MsgBox("Selected file is not a valid image file.")
            Exit Sub
        End Try

        ' Setting the text fires TextChanged while the slot is still empty, so that check fails.
        ' CheckOkValid is called again after the path is stored and the preview is built, because
        ' CheckValid needs both.
        SetFileNameText(FileName, Index)
        SourceFile(Index - 1) = FilePath

        CreatePreview()

        CheckOkValid()
    End Sub
    Public Sub SetFileNameText(Name As String, Index As Byte)
        If Index = 1 Then
            txtImage1Filename.Text = Name
        ElseIf Index = 2 Then
            txtImage2Filename.Text = Name
        ElseIf Index = 3 Then
            txtImage3Filename.Text = Name
        End If
    End Sub
#End Region


#Region "PREVIEW PICTURE BOX"
    ''' <summary>
    ''' Background, Button, Indicator and Switch preview the first image. Bar and Slider hand the
    ''' loaded images to MakeBarImage, with the handle only for Slider. Any other type leaves the
    ''' preview unchanged.
    ''' </summary>
    Public Sub CreatePreview()
        If SourceFile(0) = "" Then Exit Sub
        If cboObjectType.Text = "Background" Then
            pbNewPreview.Image = LoadImage(SourceFile(0))
        ElseIf cboObjectType.Text = "Button" Then
            pbNewPreview.Image = LoadImage(SourceFile(0))
        ElseIf cboObjectType.Text = "Indicator" Then
            pbNewPreview.Image = LoadImage(SourceFile(0))
        ElseIf cboObjectType.Text = "Switch" Then
            pbNewPreview.Image = LoadImage(SourceFile(0))
        ElseIf cboObjectType.Text = "Bar" Then
            If SourceFile(0) = "" Or SourceFile(1) = "" Then
                pbNewPreview.Image = Nothing
            Else
                pbNewPreview.Image = MakeBarImage(LoadImage(SourceFile(0)), LoadImage(SourceFile(1)), Nothing)
            End If
        ElseIf cboObjectType.Text = "Slider" Then
            If SourceFile(0) = "" Or SourceFile(1) = "" Or SourceFile(2) = "" Then
                pbNewPreview.Image = Nothing
            Else
                pbNewPreview.Image = MakeBarImage(LoadImage(SourceFile(0)), LoadImage(SourceFile(1)), LoadImage(SourceFile(2)))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Pressing the preview shows the second image and releasing restores the first, so the two
    ''' states of two-image types can be compared. If the second image is not yet chosen, LoadImage
    ''' returns Nothing and the preview goes blank while the button is held.
    ''' </summary>
    Private Sub pbNewPreview_MouseDown(sender As Object, e As MouseEventArgs) Handles pbNewPreview.MouseDown
        If cboObjectType.Text = "Button" Or cboObjectType.Text = "Indicator" Or cboObjectType.Text = "Switch" Then pbNewPreview.Image = LoadImage(SourceFile(1))
    End Sub
    Private Sub pbNewPreview_MouseUp(sender As Object, e As MouseEventArgs) Handles pbNewPreview.MouseUp
        If cboObjectType.Text = "Button" Or cboObjectType.Text = "Indicator" Or cboObjectType.Text = "Switch" Then pbNewPreview.Image = LoadImage(SourceFile(0))
    End Sub

    ''' <summary>
    ''' The full image is drawn over half of the empty image's area, starting at its top-left
    ''' corner. With a wide 200x40 empty image the drawn area is 200x20, the top half. With a tall
    ''' 40x200 one it is 20x200, the left half.
    ''' </summary>
    Public Function MakeBarImage2(Handle As Boolean) As Bitmap
        If SourceFile(0) = "" Or SourceFile(1) = "" Then Return Nothing
        If Handle And SourceFile(2) = "" Then Return Nothing

        Dim EmptyBitmap As Bitmap = LoadImage(SourceFile(0))
        Dim FullBitmap As Bitmap = LoadImage(SourceFile(1))

        Dim VerticalBar As Boolean = False
        If EmptyBitmap.Width > EmptyBitmap.Height Then VerticalBar = True

        Dim Graphic As Graphics = Graphics.FromImage(EmptyBitmap)

        Dim ClipRec As Rectangle
        If VerticalBar Then
            ClipRec = New Rectangle(0, 0, EmptyBitmap.Width, EmptyBitmap.Height / 2)
        Else
            ClipRec = New Rectangle(0, 0, EmptyBitmap.Width / 2, EmptyBitmap.Height)
        End If

        Graphic.DrawImageUnscaledAndClipped(FullBitmap, ClipRec)

        If Handle Then
            Dim HandleBitmap As Bitmap = LoadImage(SourceFile(2))
        End If

        Return EmptyBitmap
    End Function
    ''' <summary>
    ''' An empty path gives Nothing. A path to a missing file makes the FileStream constructor
    ''' throw, and nothing here catches it.
    ''' </summary>
    Public Function LoadImage(FilePath As String) As Bitmap
        If FilePath = "" Then Return Nothing
        Dim NewBitmap As Bitmap
        Dim NewFileStream As New IO.FileStream(FilePath, IO.FileMode.Open, IO.FileAccess.Read)
        ' A copy, as the stream is closed here.
        NewBitmap = New Bitmap(Image.FromStream(NewFileStream))
        NewFileStream.Close()
        Return NewBitmap
    End Function
#End Region

#Region "BUTTONS"
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each type gets its own subfolder, and files are renamed to fixed state names plus the source
    ''' extension. For example, C:\art\btnA.png copied as a button up image becomes up.png, since
    ''' the copy keeps the path from the last dot onward.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Select Case cboObjectType.Text
            Case "Background"
                Dim NewFolder As String = GraphicsFolder & "\Backgrounds\" & txtObjectName.Text
                ' A folder of the same name blocks creation before anything is written, so an
                ' existing object is never overwritten.
                If IO.Directory.Exists(NewFolder) Then GoTo CancelCreation
                IO.Directory.CreateDirectory(NewFolder)
                ' The background files are produced by CreateBackgrounds into the folder just
                ' made; a False result goes to the failure message.
                If Not CreateBackgrounds(SourceFile(0), NewFolder) Then GoTo FailedCreation
            Case "Bar"
                Dim NewFolder As String = GraphicsFolder & "\Bars\Created\" & txtObjectName.Text
                If IO.Directory.Exists(NewFolder) Then GoTo CancelCreation
                IO.Directory.CreateDirectory(NewFolder)
                IO.File.Copy(SourceFile(0), NewFolder & "\empty" & Mid(SourceFile(0), InStrRev(SourceFile(0), ".")))
                IO.File.Copy(SourceFile(1), NewFolder & "\full" & Mid(SourceFile(1), InStrRev(SourceFile(1), ".")))
            Case "Button"
                Dim NewFolder As String = GraphicsFolder & "\Buttons\Created\" & txtObjectName.Text
                If IO.Directory.Exists(NewFolder) Then GoTo CancelCreation
                IO.Directory.CreateDirectory(NewFolder)
                IO.File.Copy(SourceFile(0), NewFolder & "\up" & Mid(SourceFile(0), InStrRev(SourceFile(0), ".")))
                IO.File.Copy(SourceFile(1), NewFolder & "\down" & Mid(SourceFile(1), InStrRev(SourceFile(1), ".")))
            Case "Indicator"
                Dim NewFolder As String = GraphicsFolder & "\Indicators\Created\" & txtObjectName.Text
                If IO.Directory.Exists(NewFolder) Then GoTo CancelCreation
                IO.Directory.CreateDirectory(NewFolder)
                IO.File.Copy(SourceFile(0), NewFolder & "\off" & Mid(SourceFile(0), InStrRev(SourceFile(0), ".")))
                IO.File.Copy(SourceFile(1), NewFolder & "\on" & Mid(SourceFile(1), InStrRev(SourceFile(1), ".")))
            Case "Switch"
                Dim NewFolder As String = GraphicsFolder & "\Switches\Created\" & txtObjectName.Text
                If IO.Directory.Exists(NewFolder) Then GoTo CancelCreation
                IO.Directory.CreateDirectory(NewFolder)
                IO.File.Copy(SourceFile(0), NewFolder & "\off" & Mid(SourceFile(0), InStrRev(SourceFile(0), ".")))
                IO.File.Copy(SourceFile(1), NewFolder & "\on" & Mid(SourceFile(1), InStrRev(SourceFile(1), ".")))
            Case "Slider"
                Dim NewFolder As String = GraphicsFolder & "\Sliders\Created\" & txtObjectName.Text
                If IO.Directory.Exists(NewFolder) Then GoTo CancelCreation
                IO.Directory.CreateDirectory(NewFolder)
                IO.File.Copy(SourceFile(0), NewFolder & "\empty" & Mid(SourceFile(0), InStrRev(SourceFile(0), ".")))
                IO.File.Copy(SourceFile(1), NewFolder & "\full" & Mid(SourceFile(1), InStrRev(SourceFile(1), ".")))
                IO.File.Copy(SourceFile(2), NewFolder & "\handle" & Mid(SourceFile(2), InStrRev(SourceFile(2), ".")))
        End Select

        ' Only this path sets bFileAdded, so it stays False after Cancel, a name clash or a failed
        ' background.
        bFileAdded = True
        Me.Close()
        Exit Sub
' Reached only from the Background case. The folder created before the call is left in place and
' the dialog stays open.
FailedCreation:
        MsgBox("Unable to cerate object.")
        Exit Sub
' Reached when the target folder already exists. The dialog stays open so the user can change the
' name and try again.
CancelCreation:
        MsgBox("Unable to create, an object with that name already exists.")
    End Sub
#End Region

End Class
