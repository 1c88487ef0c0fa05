' Fills the gallery tabs of the touchscreen designer with thumbnail PictureBoxes built from image
' folders under My.Settings.GraphicsFilePath. Each Show…Tab method lists the group folders of one
' category in a ListBox. Setting that list's SelectedIndex raises SelectedIndexChanged, which
' calls the matching Select…Group method to rebuild the flow panel from the group's subfolders.
' Every thumbnail's Name is a three-character prefix such as "BG_" or "SW_" followed by a path,
' and MouseDownHandler reads that prefix to decide how to build DragImage before starting a drag
' with DragObj. ThemeName is written by the list Click handlers and read, together with bUseTheme,
' to choose which group is preselected.
Imports System.IO
Partial Public Class frmTouchscreen
    Inherits System.Windows.Forms.Form

#Region "Object Lists"

    Public Sub ShowBackgroundsTab()
        ' Clear only removes the old thumbnails from the panel; it does not dispose them or their
        ' images.
        flpBackgrounds.Controls.Clear()
        Try
            Dim Option2 As String = My.Settings.GraphicsFilePath & "\Backgrounds\"
            Dim ThumbHeight As Integer = 50
            ' The width keeps the screen's aspect ratio at a fixed height of 50. For example,
            ' 800x480 gives 800 / 480 * 50 = 83.3, which the Integer conversion rounds to 83.
            Dim ThumbWidth As Integer = ScreenWidth / ScreenHeight * ThumbHeight
            Dim Folders() As String = System.IO.Directory.GetDirectories(Option2)
            If Folders.Count > 0 Then
                For Each Folder As String In Folders
                    Dim Files() As String = System.IO.Directory.GetFiles(Folder)
                    ' A file is shown only if its full path contains the current resolution, such
                    ' as "800x480". The test covers folder names as well as the file name.
                    Dim TargetFilename As String = ScreenWidth & "x" & ScreenHeight
                    For Each FileItem As String In Files
                        If FileItem.Contains(TargetFilename) Then
                            Dim p As New PictureBox
                            p.Height = ThumbHeight
                            p.Width = ThumbWidth
                            ' Image.FromStream needs its stream to stay open for the image's
                            ' lifetime. Copying into a new Bitmap lets both the stream and the
                            ' decoded image be disposed, so the file is not left locked.
                            Using fs As New IO.FileStream(FileItem, IO.FileMode.Open, IO.FileAccess.Read)
                                Using img As Image = Image.FromStream(fs)
                                    p.Image = New Bitmap(img)
                                End Using
                            End Using
                            p.SizeMode = PictureBoxSizeMode.StretchImage
                            p.BorderStyle = BorderStyle.FixedSingle
                            ' The name keeps the full file path after "BG_", so MouseDownHandler
                            ' can reload the background at its native size.
                            p.Name = "BG_" & FileItem
                            AddHandler p.MouseDown, AddressOf MouseDownHandler
                            flpBackgrounds.Controls.Add(p)
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ShowButtonsTab()
        ' Clearing the items can raise SelectedIndexChanged with index -1, which the handler
        ' ignores.
        lstButtonGroup.Items.Clear()
        flpButtons.Controls.Clear()
        Dim UseIndex As Integer = 0
        Try
            Dim Folders() As String = System.IO.Directory.GetDirectories(My.Settings.GraphicsFilePath & "\Buttons\")
            If IsNothing(Folders) Then Exit Sub
            For t As Integer = 0 To Folders.Count - 1
                ' Takes the text after the last backslash, which is the folder's own name. For
                ' example, "C:\G\Buttons\Blue" gives "Blue".
                Dim tVal As String = Mid(Folders(t), InStrRev(Folders(t), "\") + 1)
                lstButtonGroup.Items.Add(tVal)
                ' The last folder whose name equals ThemeName wins. If bUseTheme is off or nothing
                ' matches, the first group stays selected.
                If tVal = ThemeName And bUseTheme = True Then UseIndex = t
            Next t
            ' Setting the index raises SelectedIndexChanged, which runs SelectButtonGroup. If no
            ' group folders exist, index 0 is out of range and throws, so the catch shows the
            ' message. A missing Buttons folder reaches the same message.
            lstButtonGroup.SelectedIndex = UseIndex
        Catch ex As Exception
            MsgBox("No items to show.")
        End Try
    End Sub

    Public Sub ShowTextTab()
        CreateTextImage()
    End Sub
    Public Sub ShowBarsTab()
        lstBarGroup.Items.Clear()
        flpBars.Controls.Clear()
        Dim UseIndex As Integer = 0
        Try
            Dim Folders() As String = System.IO.Directory.GetDirectories(My.Settings.GraphicsFilePath & "\Bars\")
            If IsNothing(Folders) Then Exit Sub
            For t As Integer = 0 To Folders.Count - 1
                Dim tVal As String = Mid(Folders(t), InStrRev(Folders(t), "\") + 1)
                lstBarGroup.Items.Add(tVal)
                If tVal = ThemeName And bUseTheme = True Then UseIndex = t
            Next t
            lstBarGroup.SelectedIndex = UseIndex
        Catch ex As Exception
            MsgBox("No items to show.")
        End Try
    End Sub

    Public Sub ShowSlidersTab()
        lstSliderGroup.Items.Clear()
        flpSliders.Controls.Clear()
        Dim UseIndex As Integer = 0
        Try
            Dim Folders() As String = System.IO.Directory.GetDirectories(My.Settings.GraphicsFilePath & "\Sliders\")
            If IsNothing(Folders) Then Exit Sub
            For t As Integer = 0 To Folders.Count - 1
                Dim tVal As String = Mid(Folders(t), InStrRev(Folders(t), "\") + 1)
                lstSliderGroup.Items.Add(tVal)
                If tVal = ThemeName And bUseTheme = True Then UseIndex = t
            Next t
            lstSliderGroup.SelectedIndex = UseIndex
        Catch ex As Exception
            MsgBox("No items to show.")
        End Try
    End Sub

    Public Sub ShowSwitchesTab()
        lstSwitchGroup.Items.Clear()
        flpSwitches.Controls.Clear()
        Dim UseIndex As Integer = 0
        Try
            Dim Folders() As String = System.IO.Directory.GetDirectories(My.Settings.GraphicsFilePath & "\Switches\")
            If IsNothing(Folders) Then Exit Sub
            For t As Integer = 0 To Folders.Count - 1
                Dim tVal As String = Mid(Folders(t), InStrRev(Folders(t), "\") + 1)
                lstSwitchGroup.Items.Add(tVal)
                If tVal = ThemeName And bUseTheme = True Then UseIndex = t
            Next t
            lstSwitchGroup.SelectedIndex = UseIndex
        Catch ex As Exception
            MsgBox("No items to show.")
        End Try
    End Sub

    Public Sub ShowIndicatorsTab()
        lstIndicatorGroup.Items.Clear()
        flpIndicators.Controls.Clear()
        Dim UseIndex As Integer = 0
        Try
            Dim Folders() As String = System.IO.Directory.GetDirectories(My.Settings.GraphicsFilePath & "\Indicators\")
            If IsNothing(Folders) Then Exit Sub
            For t As Integer = 0 To Folders.Count - 1
                Dim tVal As String = Mid(Folders(t), InStrRev(Folders(t), "\") + 1)
                lstIndicatorGroup.Items.Add(tVal)
                If tVal = ThemeName And bUseTheme = True Then UseIndex = t
            Next t
            lstIndicatorGroup.SelectedIndex = UseIndex
        Catch ex As Exception
            MsgBox("No items to show.")
        End Try
    End Sub

    Private Sub lstButtonGroup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstButtonGroup.SelectedIndexChanged
        ' Covers the -1 index raised while the list is being cleared.
        If lstButtonGroup.SelectedIndex = -1 Then Exit Sub
        SelectButtonGroup(lstButtonGroup.SelectedItem)
    End Sub
    Private Sub lstBarGroup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstBarGroup.SelectedIndexChanged
        If lstBarGroup.SelectedIndex = -1 Then Exit Sub
        SelectBarGroup(lstBarGroup.SelectedItem)
    End Sub
    Private Sub lstSliderGroup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstSliderGroup.SelectedIndexChanged
        If lstSliderGroup.SelectedIndex = -1 Then Exit Sub
        SelectSliderGroup(lstSliderGroup.SelectedItem)
    End Sub
    Private Sub lstSwitchGroup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstSwitchGroup.SelectedIndexChanged
        If lstSwitchGroup.SelectedIndex = -1 Then Exit Sub
        SelectSwitchGroup(lstSwitchGroup.SelectedItem)
    End Sub
    Private Sub lstIndicatorGroup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstIndicatorGroup.SelectedIndexChanged
        If lstIndicatorGroup.SelectedIndex = -1 Then Exit Sub
        SelectIndicatorGroup(lstIndicatorGroup.SelectedItem)
    End Sub

    Public Sub SelectButtonGroup(ButtonFolder As String)
        ' The controls are copied into an array before Clear so they can still be disposed
        ' afterwards. With no controls the array is empty, because its upper bound is -1.
        Dim OldControls(flpButtons.Controls.Count - 1) As Control
        flpButtons.Controls.CopyTo(OldControls, 0)
        flpButtons.Controls.Clear()
        For Each c As Control In OldControls
            Dim pb As PictureBox = TryCast(c, PictureBox)
            ' A Bitmap created from a file keeps that file open until it is disposed, so the old
            ' button images are released here.
            If pb IsNot Nothing AndAlso pb.Image IsNot Nothing Then pb.Image.Dispose()
            c.Dispose()
        Next
        ButtonFolder = My.Settings.GraphicsFilePath & "\Buttons\" & ButtonFolder & "\"
        Dim Option1 As String
        Dim ThumbHeight As Integer = 50
        Option1 = ButtonFolder
        ' This call is outside the Try, so a missing group folder throws to the caller.
        Dim Folders() As String = System.IO.Directory.GetDirectories(Option1)
        For Each Folder As String In Folders
            ' Each subfolder is wrapped separately, so one unreadable folder or image skips only
            ' that button.
            Try
                Dim Files() As String = System.IO.Directory.GetFiles(Folder)
                For Each FileItem As String In Files
                    ' Slashes are normalised so the test matches a file literally named "up.*"
                    ' inside the button's folder.
                    If FileItem.Replace("\", "/").Contains("/up.") Then
                        Dim b As New Bitmap(FileItem.Replace("\", "/"))
                        Dim p As New PictureBox
                        p.Height = ThumbHeight
                        ' The thumbnail keeps the image's aspect ratio at a height of 50. A 120x40
                        ' image gives 120 / 40 * 50 = 150.
                        p.Width = b.Width / b.Height * ThumbHeight
                        p.Image = b
                        p.SizeMode = PictureBoxSizeMode.StretchImage
                        p.BorderStyle = BorderStyle.FixedSingle
                        p.Name = "BT_" & FileItem
                        AddHandler p.MouseDown, AddressOf MouseDownHandler
                        flpButtons.Controls.Add(p)
                    End If
                Next
            Catch ex As Exception
            End Try
        Next
    End Sub

    Public Sub SelectBarGroup(BarFolder As String)
        flpBars.Controls.Clear()
        Dim Option1 As String
        Option1 = My.Settings.GraphicsFilePath & "\Bars\" & BarFolder & "\"
        Try
            For Each Folder As String In System.IO.Directory.GetDirectories(Option1)
                Dim Files() As String = System.IO.Directory.GetFiles(Folder)
                ' If several files match a keyword, the last one listed wins. The test looks at
                ' the whole path, so a folder name containing the keyword also matches.
                Dim EmptyFileName As String = ""
                Dim FullFileName As String = ""
                For Each FileItem As String In Files
                    If FileItem.Contains("empty") Then EmptyFileName = FileItem
                    If FileItem.Contains("full") Then FullFileName = FileItem
                Next
                ' A bar is offered only when both an "empty" and a "full" image were found. "And"
                ' evaluates both comparisons.
                If EmptyFileName <> "" And FullFileName <> "" Then
                    Dim p As New PictureBox
                    ' An empty string is passed for the handle image, because bars have none.
                    Dim b = MakeBarImage(EmptyFileName, FullFileName, "")
                    ' Any bar not strictly smaller than the screen in both dimensions is left out.
                    ' Bars that pass are shown at their natural size rather than as a 50-pixel
                    ' thumbnail.
                    If b.Height < ScreenHeight And b.Width < ScreenWidth Then
                        p.Height = b.Height
                        p.Width = b.Width
                        p.Image = b
                        p.SizeMode = PictureBoxSizeMode.StretchImage
                        p.BorderStyle = BorderStyle.FixedSingle
                        ' Unlike buttons and backgrounds, the name carries the item's folder
                        ' rather than an image file. MouseDownHandler uses the PictureBox's image
                        ' directly for this prefix.
                        p.Name = "BR_" & Folder
                        AddHandler p.MouseDown, AddressOf MouseDownHandler
                        flpBars.Controls.Add(p)
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub SelectSliderGroup(SliderFolder As String)
        flpSliders.Controls.Clear()
        Dim Option1 As String
        Option1 = My.Settings.GraphicsFilePath & "\Sliders\" & SliderFolder & "\"
        Try
            For Each Folder As String In System.IO.Directory.GetDirectories(Option1)
                Dim Files() As String = System.IO.Directory.GetFiles(Folder)
                Dim EmptyFileName As String = ""
                Dim FullFileName As String = ""
                Dim HandleFileName As String = ""
                For Each FileItem As String In Files
                    If FileItem.Contains("empty") Then EmptyFileName = FileItem
                    If FileItem.Contains("full") Then FullFileName = FileItem
                    If FileItem.Contains("handle") Then HandleFileName = FileItem
                Next
                ' Sliders need all three images: empty, full and handle.
                If EmptyFileName <> "" And FullFileName <> "" And HandleFileName <> "" Then
                    Dim p As New PictureBox
                    Dim b = MakeBarImage(EmptyFileName, FullFileName, HandleFileName)
                    If b.Height < ScreenHeight And b.Width < ScreenWidth Then
                        p.Height = b.Height
                        p.Width = b.Width
                        p.Image = b
                        p.SizeMode = PictureBoxSizeMode.StretchImage
                        p.BorderStyle = BorderStyle.FixedSingle
                        p.Name = "SL_" & Folder
                        AddHandler p.MouseDown, AddressOf MouseDownHandler
                        flpSliders.Controls.Add(p)
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub SelectSwitchGroup(SwitchFolder As String)
        flpSwitches.Controls.Clear()
        Dim Option1 As String
        Option1 = My.Settings.GraphicsFilePath & "\Switches\" & SwitchFolder & "\"
        Try
            For Each Folder As String In System.IO.Directory.GetDirectories(Option1)
                Dim Files() As String = System.IO.Directory.GetFiles(Folder)
                Dim OffFileName As String = ""
                Dim OnFileName As String = ""
                For Each FileItem As String In Files
                    ' Both tests look at the full path. A file counts as "on" if "on" appears
                    ' anywhere in it, for example in "on.png" but not in "off.png".
                    If FileItem.Contains("off") Then OffFileName = FileItem
                    If FileItem.Contains("on") Then OnFileName = FileItem
                Next
                If OffFileName <> "" And OnFileName <> "" Then
                    Dim p As New PictureBox
                    ' The thumbnail shows the "off" image. The "on" file is only checked for
                    ' presence here.
                    Dim b As New Bitmap(OffFileName.Replace("\", "/"))
                    Dim ThumbHeight As Integer = 50
                    ' Sets the bitmap's stored DPI to 96, whatever the file recorded.
                    b.SetResolution(96, 96)
                    p.Height = ThumbHeight
                    ' Uses the same aspect-preserving 50-pixel height as the buttons.
                    p.Width = b.Width / b.Height * ThumbHeight
                    p.Image = b
                    p.SizeMode = PictureBoxSizeMode.StretchImage
                    p.BorderStyle = BorderStyle.FixedSingle
                    p.Name = "SW_" & Folder
                    AddHandler p.MouseDown, AddressOf MouseDownHandler
                    flpSwitches.Controls.Add(p)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub SelectIndicatorGroup(IndicatorFolder As String)
        flpIndicators.Controls.Clear()
        Dim Option1 As String
        Option1 = My.Settings.GraphicsFilePath & "\Indicators\" & IndicatorFolder & "\"
        Try
            For Each Folder As String In System.IO.Directory.GetDirectories(Option1)
                Dim Files() As String = System.IO.Directory.GetFiles(Folder)
                Dim OffFileName As String = ""
                Dim OnFileName As String = ""
                For Each FileItem As String In Files
                    If FileItem.Contains("off") Then OffFileName = FileItem
                    If FileItem.Contains("on") Then OnFileName = FileItem
                Next
                If OffFileName <> "" And OnFileName <> "" Then
                    Dim p As New PictureBox
                    ' Indicators are built exactly like switches, from the "off" image, with the
                    ' "IN_" prefix.
                    Dim b As New Bitmap(OffFileName.Replace("\", "/"))
                    Dim ThumbHeight As Integer = 50
                    b.SetResolution(96, 96)
                    p.Height = ThumbHeight
                    p.Width = b.Width / b.Height * ThumbHeight
                    p.Image = b
                    p.SizeMode = PictureBoxSizeMode.StretchImage
                    p.BorderStyle = BorderStyle.FixedSingle
                    p.Name = "IN_" & Folder
                    AddHandler p.MouseDown, AddressOf MouseDownHandler
                    flpIndicators.Controls.Add(p)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lstButtonGroup_Click(sender As System.Object, e As System.EventArgs) Handles lstButtonGroup.Click
        ' SelectedItem is an Object, converted implicitly to a string. It is Nothing if the click
        ' selected no item. The value then steers which group the Show…Tab methods preselect.
        ThemeName = lstButtonGroup.SelectedItem
    End Sub

    Private Sub lstBarGroup_Click(sender As System.Object, e As System.EventArgs) Handles lstBarGroup.Click
        ThemeName = lstBarGroup.SelectedItem
    End Sub

    Private Sub lstSliderGroup_Click(sender As System.Object, e As System.EventArgs) Handles lstSliderGroup.Click
        ThemeName = lstSliderGroup.SelectedItem
    End Sub

    Private Sub lstSwitchGroup_Click(sender As System.Object, e As System.EventArgs) Handles lstSwitchGroup.Click
        ThemeName = lstSwitchGroup.SelectedItem
    End Sub

    Private Sub lstIndicatorGroup_Click(sender As System.Object, e As System.EventArgs) Handles lstIndicatorGroup.Click
        ThemeName = lstIndicatorGroup.SelectedItem
    End Sub

    Private Sub flpBackgrounds_MouseEnter(sender As Object, e As System.EventArgs) Handles flpBackgrounds.MouseEnter
        ' Gives the panel focus on hover, so mouse-wheel input, which goes to the focused control,
        ' scrolls the panel under the pointer.
        flpBackgrounds.Focus()
    End Sub
    Private Sub flpButtons_MouseEnter(sender As Object, e As System.EventArgs) Handles flpButtons.MouseEnter
        flpButtons.Focus()
    End Sub
    Private Sub flpBars_MouseEnter(sender As Object, e As System.EventArgs) Handles flpBars.MouseEnter
        flpBars.Focus()
    End Sub
    Private Sub flpSliders_MouseEnter(sender As Object, e As System.EventArgs) Handles flpSliders.MouseEnter
        flpSliders.Focus()
    End Sub
    Private Sub flpSwitches_MouseEnter(sender As Object, e As System.EventArgs) Handles flpSwitches.MouseEnter
        flpSwitches.Focus()
    End Sub

#End Region

#Region "Graphic Objects"
    Private Sub rbActive_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbActive.CheckedChanged
        ' While bLoading is set, neither the controls nor the preview are changed.
        If bLoading = True Then Exit Sub
        If rbActive.Checked = True Then
            lblAddTextFont.Enabled = False
            btnAddTextSelectFont.Enabled = False
            lblAddTextBorderColor.Enabled = False
            btnAddTextSelectBorderColour.Enabled = False
            nudAddTextFontSize.Visible = False
            cboAddTextFontSize.Visible = True
            ' If no size has been chosen, the fourth entry is used as the default size.
            If cboAddTextFontSize.SelectedIndex = -1 Then cboAddTextFontSize.SelectedIndex = 3
            ' The font size comes from the combo's text, so that text must parse as a number.
            AddTextFont = New Font("Courier New", CSng(cboAddTextFontSize.Text))
            txtAddText.Font = New Font("Courier New", 8.25!)
            lblAddTextFillColor.Text = "Colour"
            lblAddTextString.Text = "Initial Text"
            lblAddTextAlignment.Visible = True
            cboAddTextAlignment.Visible = True
            If cboAddTextAlignment.SelectedIndex = -1 Then cboAddTextAlignment.SelectedIndex = 1
        End If
        ' Runs whether or not this button became checked. Switching between the two radio buttons
        ' therefore fires both handlers and builds the preview twice.
        CreateTextImage()
    End Sub
    Private Sub rbStatic_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbStatic.CheckedChanged
        If bLoading = True Then Exit Sub
        If rbStatic.Checked = True Then
            lblAddTextFont.Enabled = True
            btnAddTextSelectFont.Enabled = True
            lblAddTextBorderColor.Enabled = True
            btnAddTextSelectBorderColour.Enabled = True
            nudAddTextFontSize.Visible = True
            cboAddTextFontSize.Visible = False
            AddTextFont = New Font("Microsoft Sans Serif", CSng(nudAddTextFontSize.Value))
            txtAddText.Font = New Font("Microsoft Sans Serif", 8.25!)
            lblAddTextFillColor.Text = "Fill Colour"
            lblAddTextString.Text = "Text"
            lblAddTextAlignment.Visible = False
            cboAddTextAlignment.Visible = False
        End If
        CreateTextImage()
    End Sub

    Public Function GetNameFromImageObject(obj As Control) As String
        ' Returns the part of the name after the last backslash. For example,
        ' "BR_C:\G\Bars\Blue\Thin" gives "Thin". With no backslash, InStrRev returns 0 and the
        ' whole name is returned.
        Return Mid(obj.Name, InStrRev(obj.Name, "\") + 1)
    End Function
    Public Sub RotateObject(ObjectID As Integer)
    End Sub

    Public Sub MouseDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim p As Control = sender
        ' Alignment defaults to 1. Only "AT_" items replace it with the alignment combo's index.
        DragAlign = 1
        If IsNothing(p) = False Then
            ' The first three characters of the name select the branch. Unknown prefixes fall
            ' through to the file-loading branch.
            Dim DragType As String = Mid(p.Name, 1, 3)
            If DragType = "ST_" Then
                ' Here DragImage refers to the PictureBox's own image object, not a copy, so the
                ' MakeTransparent call below changes the displayed image too.
                Dim PictureBox1 As PictureBox = p
                DragImage = PictureBox1.Image
            ElseIf DragType = "AT_" Then
                Dim PictureBox1 As PictureBox = p
                DragImage = PictureBox1.Image
                DragAlign = cboAddTextAlignment.SelectedIndex
            ElseIf DragType = "BR_" Then
                Dim PictureBox1 As PictureBox = p
                DragImage = PictureBox1.Image
            ElseIf DragType = "SL_" Then
                Dim PictureBox1 As PictureBox = p
                DragImage = PictureBox1.Image
            ElseIf DragType = "SW_" Then
                Dim PictureBox1 As PictureBox = p
                ' Switches and indicators are dragged at the thumbnail's size: a new bitmap is
                ' scaled to the PictureBox's current width and height.
                DragImage = New Bitmap(PictureBox1.Image, PictureBox1.Width, PictureBox1.Height)
            ElseIf DragType = "IN_" Then
                Dim PictureBox1 As PictureBox = p
                DragImage = New Bitmap(PictureBox1.Image, PictureBox1.Width, PictureBox1.Height)
            Else
                ' For "BG_" and "BT_" the name holds a file path from its fourth character, and
                ' that file is reloaded here.
                Dim b As New Bitmap(Mid(p.Name, 4).Replace("\", "/"))
                Dim w As Integer = p.Width
                Dim h As Integer = p.Height
                ' Backgrounds are dragged at the file's full size. Buttons keep the thumbnail's
                ' width and height.
                If Mid(p.Name, 1, 2) = "BG" Then
                    w = b.Size.Width
                    h = b.Size.Height
                ElseIf Mid(p.Name, 1, 2) = "BT" Then
                    h = h
                    w = w
                End If
                ' The scaled copy is independent of the loaded file, so the loaded Bitmap can be
                ' disposed and its file lock released.
                DragImage = New Bitmap(b, w, h)
                b.Dispose()
            End If
            ' With no argument, MakeTransparent takes the colour of the bottom-left pixel as the
            ' transparent colour. Mono matches that colour without its alpha, so a corner that is
            ' already transparent (text) would also clear the black text: such an image is kept.
            If DragImage.GetPixel(0, DragImage.Height - 1).A <> 0 Then DragImage.MakeTransparent()
            ' DragObj records the source control for the drop handling. The selected object's
            ' properties are cleared before the drag begins.
            DragObj = p
            ClearSelectedObjectProperties()
            ' DoDragDrop returns only when the drag ends, so DragImage, DragAlign and DragObj stay
            ' set for the whole drop.
            p.DoDragDrop(p, DragDropEffects.Move)
        End If
    End Sub

#End Region

End Class
