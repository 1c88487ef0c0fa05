' Builds and edits the preview of one touchscreen page. It turns folders of on/off images into
' switch objects, draws the current page's background, objects, grid marks and selection frames
' into a bitmap, and handles mouse selection and dragging. Every edit ends with DrawPage, which
' stores the finished picture in PageBackup; MouseMove clones that snapshot for each drag or area
' preview, so earlier previews never pile up. A press runs MouseDown → SelectObjects, which
' records MouseDownOnObjectID or starts an area selection; MouseMove then previews the change and
' MouseUp applies it and resets the shared flags. Mouse positions are divided by ScreenScaler into
' page pixels, and AlignImage turns an object's stored X,Y anchor into the top-left corner it is
' drawn at.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.IO.Compression

Imports Device_Suite.clsDefinitions
Imports Device_Suite.mdGeneral

Partial Public Class frmTouchscreen
    Inherits System.Windows.Forms.Form

    'Page Form Handling

    Public Sub AddSwitchToPage(ByVal PageID As Integer, ByVal foldername As String)
        ' Adds a switch to the page, taking its two images from a folder and its position, size
        ' and name from the selected-object text boxes (converted implicitly from their text). The
        ' new object becomes the only selection and the page is redrawn.
        Dim colFiles() As String
        Dim strFile As String

        colFiles = Directory.GetFiles(foldername)

        Dim FileStringOn As String = ""
        Dim FileStringOff As String = ""

        Dim IDOn As Integer = 0
        Dim IDOff As Integer = 0

        ' The test runs on the full path that GetFiles returns. A later match overwrites an
        ' earlier one, so the last matching file in GetFiles order wins for each slot.
        For Each strFile In colFiles
            If strFile.Contains("off") Then FileStringOn = strFile
            If strFile.Contains("on") Then FileStringOff = strFile
        Next

        ' Both images must be found; otherwise nothing is loaded and the page is left as it was.
        If FileStringOff = "" Or FileStringOn = "" Then
            Exit Sub
        Else
            IDOn = LoadImage(Images, FileStringOn)
            IDOff = LoadImage(Images, FileStringOff)
        End If

        Dim ObjectID As Integer = GetNextObjectID(Pages)
        ' Image1ID (the "off" file) is the one DrawPage shows while InitialValue is 0, so a new
        ' switch starts with that image.
        Dim ObjectData As List(Of Byte) = CreateSwitchObject( _
                                    New TSObjectProperties With {.X = txtSelectedControlX.Text, _
                                                                 .Y = txtSelectedControlY.Text, _
                                                                 .Width = txtSelectedControlWidth.Text, _
                                                                 .Height = txtSelectedControlHeight.Text, _
                                                                 .Image1ID = IDOn, _
                                                                 .Image2ID = IDOff, _
                                                                 .Active = True, _
                                                                 .Visible = True, _
                                                                 .InitialValue = 0})

        Dim NewObject As TSObjectStruct
        NewObject = New TSObjectStruct
        NewObject.ObjectID = ObjectID
        NewObject.ObjectName = txtSelectedObjectName.Text
        NewObject.ObjectType = eObjectType.ObjectTypeSwitch
        NewObject.ObjectData = ObjectData

        Dim PageStruct As TSPageStruct
        PageStruct = GetPage(Pages, PageID)
        ' If AddObject refuses the object, the method returns without selecting it, redrawing or
        ' marking the document as changed.
        If Not AddObject(PageStruct.Objects, NewObject) Then Exit Sub
        Call SelectObject(PageID, ObjectID)

        Call DrawPage()
        ' bChanges marks unsaved edits.
        bChanges = True
    End Sub

    Public Sub AddIndicatorToPage(ByVal PageID As Integer, ByVal foldername As String)
        ' Same steps as AddSwitchToPage, and the object is also stored as a switch type. The only
        ' difference is Active = False in the properties built below.
        Dim colFiles() As String
        Dim strFile As String

        colFiles = Directory.GetFiles(foldername)

        Dim FileStringOn As String = ""
        Dim FileStringOff As String = ""

        Dim IDOn As Integer = 0
        Dim IDOff As Integer = 0

        For Each strFile In colFiles
            If strFile.Contains("off") Then FileStringOn = strFile
            If strFile.Contains("on") Then FileStringOff = strFile
        Next

        If FileStringOff = "" Or FileStringOn = "" Then
            Exit Sub
        Else
            IDOn = LoadImage(Images, FileStringOn)
            IDOff = LoadImage(Images, FileStringOff)
        End If

        Dim ObjectID As Integer = GetNextObjectID(Pages)
        Dim ObjectData As List(Of Byte) = CreateSwitchObject( _
                                    New TSObjectProperties With {.X = txtSelectedControlX.Text, _
                                                                 .Y = txtSelectedControlY.Text, _
                                                                 .Width = txtSelectedControlWidth.Text, _
                                                                 .Height = txtSelectedControlHeight.Text, _
                                                                 .Image1ID = IDOn, _
                                                                 .Image2ID = IDOff, _
                                                                 .Active = False, _
                                                                 .Visible = True, _
                                                                 .InitialValue = 0})

        Dim NewObject As TSObjectStruct
        NewObject = New TSObjectStruct
        NewObject.ObjectID = ObjectID
        NewObject.ObjectName = txtSelectedObjectName.Text
        NewObject.ObjectType = eObjectType.ObjectTypeSwitch
        NewObject.ObjectData = ObjectData

        Dim PageStruct As TSPageStruct
        PageStruct = GetPage(Pages, PageID)
        If Not AddObject(PageStruct.Objects, NewObject) Then Exit Sub
        Call SelectObject(PageID, ObjectID)

        Call DrawPage()
        bChanges = True
    End Sub

    ''' <summary>
    ''' Sets the pressed-state image (Image2ID) of a button object. Returns False when the page or
    ''' the object cannot be found, and True once the rebuilt object data has been stored.
    ''' </summary>
    Public Function AddDownImageToButtonObject(ByVal PageID As UShort, ByVal ObjectID As UShort, ByVal filename As String) As Boolean
        Dim PageStruct As TSPageStruct
        PageStruct = GetPage(Pages, PageID)
        If IsNothing(PageStruct) Then Return False

        Dim ObjectStruct As TSObjectStruct
        ObjectStruct = GetObject(PageStruct.Objects, ObjectID)
        If IsNothing(ObjectStruct) Then Return False

        Dim ButtonProperties As TSObjectProperties
        ButtonProperties = GetObjectProperties(ObjectStruct)

        ' The old down image is passed to RemoveImageTest before the new file is loaded, so the
        ' old one is not left as the object's image.
        Call RemoveImageTest(Pages, Images, ButtonProperties.Image2ID)

        Dim NewImageID As UShort = LoadImage(Images, filename)
        ' If loading gives the same ID as the up image, the down image is cleared to 0. DrawPage's
        ' reset-button branch then keeps showing Image1 while the button is pressed.
        If ButtonProperties.Image1ID = NewImageID Then
            ButtonProperties.Image2ID = 0
            NewImageID = 0
        Else
            ButtonProperties.Image2ID = NewImageID
        End If

        ObjectStruct.ObjectData = CreateButtonObject(ButtonProperties)
        ' The rebuilt object is written into CurrentPage.Objects, not into the page looked up from
        ' PageID.
        Call EditObject(CurrentPage.Objects, ObjectID, ObjectStruct)

        CalculateUsage()

        bChanges = True
        Return True
    End Function

    Private Sub chkGrid_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkGrid.CheckedChanged
        ' The grid-size spinner is only shown while the grid is on; the redraw adds or removes the
        ' grid marks.
        If chkGrid.Checked = True Then udGrid.Visible = True Else udGrid.Visible = False
        Call DrawPage()
    End Sub

    Private Sub udGrid_ValueChanged(sender As System.Object, e As System.EventArgs) Handles udGrid.ValueChanged
        ' bLoading suppresses redraws while the form is being filled, since the value changes then
        ' are not user edits.
        If bLoading Then Exit Sub
        Call DrawPage()
    End Sub

    Public Sub DrawPage()
        ' Renders CurrentPage into a new bitmap and shows it in Picture1. The layers go
        ' background, objects in list order, grid marks, then selection frames. It also updates
        ' the background label and button and finishes with CalculateUsage. It does nothing while
        ' bLoading is set.
        If bLoading Then Exit Sub

        ' Blank screen-sized canvas; it is used as drawn only when the page has no background
        ' image.
        Dim Page As New Bitmap(ScreenWidth, ScreenHeight)

        ' With no page there is nothing to draw, so the picture is cleared but usage is still
        ' recalculated.
        If IsNothing(CurrentPage) Then
            Picture1.Image = Nothing
            Call CalculateUsage()
            Exit Sub
        End If

        If CurrentPage.BackgroundID = 0 Then
            btnRemoveBackground.Visible = False

            lblBackgroundImageName.Text = "No image selected"
        Else
            ' The background image returned by GetImage becomes the canvas that every later layer
            ' draws onto.
            Page = GetImage(Images, CurrentPage.BackgroundID)
            btnRemoveBackground.Visible = True

            ' Get the filename
            Dim filename As String = GetImageFilePath(Images, CurrentPage.BackgroundID)

            If filename <> "" Then
                ' Shows the name of the folder that holds the image: "C:\img\sky\bg.png" gives
                ' "sky". A path with no folder shows no name.
                lblBackgroundImageName.Text = IO.Path.GetFileName(IO.Path.GetDirectoryName(filename.Replace("\", "/")))
            Else
                lblBackgroundImageName.Text = "Error reading filename"
            End If
        End If

        ' An empty list is created so that the count test and the loop can read Objects without a
        ' null check.
        If IsNothing(CurrentPage.Objects) Then CurrentPage.Objects = New List(Of TSObjectStruct)

        If CurrentPage.Objects.Count > 0 Then
            ' Objects are drawn in list order, so later objects cover earlier ones. SelectObjects
            ' hit-tests in reverse order so that the top one is picked first.
            For I As Integer = 0 To CurrentPage.Objects.Count - 1
                Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Page)
                ' Placeholder keeps the first 1x1 bitmap so it can be disposed once a branch
                ' replaces Image. An object type not handled below draws only this 1x1 bitmap.
                Dim Image As New Bitmap(1, 1)
                Dim Placeholder As Bitmap = Image

                Dim ObjectStruct As TSObjectStruct
                ObjectStruct = CurrentPage.Objects(I)

                Dim ObjectProperties As TSObjectProperties
                ObjectProperties = GetObjectProperties(ObjectStruct)

                Dim alignment As Byte = 1

                ' A bar image is built from its part images by MakeBarImage and then scaled to the
                ' object's Width x Height.
                If ObjectStruct.ObjectType = eObjectType.ObjectTypeBarUp Or ObjectStruct.ObjectType = eObjectType.ObjectTypeBarLeft Then
                    If ObjectStruct.ObjectType = eObjectType.ObjectTypeBarUp Then
                        Image = MakeBarImage(GetImage(Images, ObjectProperties.Image1ID), _
                                             GetImage(Images, ObjectProperties.Image2ID), _
                                             GetImage(Images, ObjectProperties.Image3ID))
                    Else
                        ' A left bar has only two part images, so an empty 1x1 bitmap fills the
                        ' third argument and is disposed once the bar is built.
                        Dim emptyImage As New Bitmap(1, 1)
                        Image = MakeBarImage(GetImage(Images, ObjectProperties.Image1ID), _
                                             GetImage(Images, ObjectProperties.Image2ID), _
                                             emptyImage)
                        emptyImage.Dispose()
                    End If

                    Dim BarImage As Bitmap = Image
                    ' Scaling makes a new bitmap, so the unscaled bar is disposed straight away.
                    Image = New Bitmap(BarImage, ObjectProperties.Width, ObjectProperties.Height)
                    BarImage.Dispose()
                ElseIf ObjectStruct.ObjectType = eObjectType.ObjectTypeSwitch Then
                    ' A switch shows Image1 while InitialValue is 0 and Image2 for any other
                    ' value, scaled to its Width x Height.
                    If ObjectProperties.InitialValue = 0 Then
                        Image = New Bitmap(GetImage(Images, ObjectProperties.Image1ID), ObjectProperties.Width, ObjectProperties.Height)
                    Else
                        Image = New Bitmap(GetImage(Images, ObjectProperties.Image2ID), ObjectProperties.Width, ObjectProperties.Height)
                    End If
                ElseIf ObjectStruct.ObjectType = eObjectType.ObjectTypeText Then
                    Dim FontSize As Byte = ObjectProperties.FontSize
                    Dim TextFont As Font
                    ' A FontSize of 0 falls back to 20-point Courier New.
                    If FontSize <> 0 Then
                        TextFont = New Font("Courier New", ObjectProperties.FontSize)
                    Else
                        TextFont = New Font("Courier New", 20)
                    End If
                    Image = CreateBitmapFromText(ObjectProperties.InitialString, TextFont, ObjectProperties.Colour, ObjectProperties.Colour)

                    ' A text object's size comes from its rendered bitmap, not its properties. It
                    ' is stored on the object only when it differs, and SelectObjects uses it for
                    ' hit testing.
                    If ObjectStruct.Width <> Image.Width Or ObjectStruct.Height <> Image.Height Then
                        ObjectStruct.Width = Image.Width
                        ObjectStruct.Height = Image.Height
                        Call mdTSPageHandlers.EditObject(CurrentPage.Objects, ObjectStruct.ObjectID, ObjectStruct)
                    End If

                    ' Only text uses its own alignment; every other type keeps the centred default
                    ' of 1.
                    alignment = ObjectProperties.Alignment
                ElseIf ObjectStruct.ObjectType = eObjectType.ObjectTypeButton Then
                    ' In this preview a plain button is always drawn with its up image.
                    Image = New Bitmap(GetImage(Images, ObjectProperties.Image1ID), ObjectProperties.Width, ObjectProperties.Height)
                ElseIf ObjectStruct.ObjectType = eObjectType.ObjectTypeResetButton Then
                    ' A reset button shows Image2 only while it is the pressed object and has a
                    ' down image; in every other case it shows Image1.
                    If MouseDownOnObjectID <> ObjectStruct.ObjectID Or ObjectProperties.Image2ID = 0 Then
                        Image = New Bitmap(GetImage(Images, ObjectProperties.Image1ID), ObjectProperties.Width, ObjectProperties.Height)
                    Else
                        Image = New Bitmap(GetImage(Images, ObjectProperties.Image2ID), ObjectProperties.Width, ObjectProperties.Height)
                    End If
                End If

                ' The object's X,Y is an anchor point; AlignImage turns it into the top-left
                ' corner for the bitmap's actual size.
                g.DrawImage(Image, AlignImage(ObjectProperties.X, ObjectProperties.Y, Image.Width, Image.Height, alignment))
                g.Dispose()
                ' This check keeps the placeholder from being disposed twice when no branch
                ' replaced it.
                If Image IsNot Placeholder Then Placeholder.Dispose()
                Image.Dispose()
            Next
        End If

        ' Grid marks go at every multiple of the spinner value, starting at one step in from the
        ' edge. For example, a step of 20 on a 320-pixel width gives columns x = 20, 40, ... 300.
        If chkGrid.Checked = True Then
            Dim s As Integer = udGrid.Value

            Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Page)
            For x As Integer = s To ScreenWidth - 1 Step s
                For y As Integer = s To ScreenHeight - 1 Step s
                    Dim TempPixel As Color = Page.GetPixel(x, y)
                    ' Each mark is a small plus sign in the inverse colour of the pixel under it,
                    ' so it stays visible on any background.
                    Dim p As New Pen(Color.FromArgb(255 - TempPixel.R, 255 - TempPixel.G, 255 - TempPixel.B))

                    g.DrawLine(p, x - 1, y, x + 1, y)
                    g.DrawLine(p, x, y - 1, x, y + 1)
                    p.Dispose()
                Next
            Next
            g.Dispose()
        End If

        ' Selection frames are drawn last so the grid and objects never cover them.
        If SelectedObjects.Count > 0 Then
            Call DrawObjectSelectionFrame(Page)
        End If

        Picture1.Image = Page

        ' The snapshot includes the grid and frames. Drag and area previews draw on clones of it,
        ' so the page does not have to be re-rendered on each mouse move.
        PageBackup = Picture1.Image.Clone

        Call CalculateUsage()
    End Sub

    ''' <summary>
    ''' Converts an anchor point into the top-left corner of a W x H image. Alignment 1 centres the
    ''' image on the point, 0 puts its left edge at X, and 2 puts its right edge at X; 0 and 2 still
    ''' centre it vertically. Any other value leaves X,Y as the corner.
    ''' </summary>
    Public Function AlignImage(ByVal X As UShort, ByVal Y As UShort, ByVal W As UShort, ByVal H As UShort, ByVal Alignment As Byte) As Point
        Dim InternalX As Integer = X
        Dim InternalY As Integer = Y

        ' Example: X=100, Y=50, W=40, H=20. Alignment 1 gives (80,40) and alignment 2 gives
        ' (60,40). Halves are computed as Double and rounded to even when stored, so W=41 gives
        ' 100-20.5=79.5, stored as 80.
        Select Case Alignment
            Case 1
                InternalY = InternalY - H / 2
                InternalX = InternalX - W / 2
            Case 0
                InternalY = InternalY - H / 2
            Case 2
                InternalY = InternalY - H / 2
                InternalX = InternalX - W
        End Select

        AlignImage = New Point(InternalX, InternalY)
    End Function

    ''' <summary>
    ''' Draws a dashed frame around each selected object on the current page. It then updates the
    ''' menus: cut/copy are enabled, rotate is allowed only for a single selection, and the object
    ''' context menu is attached. With no selection it disables cut, copy and paste instead.
    ''' </summary>
    Public Sub DrawObjectSelectionFrame(ByRef page As Bitmap)
        If IsNothing(SelectedObjects) Then
            Call CutCopyDisable()
            Call PasteDisable()
            Exit Sub
        End If

        If SelectedObjects.Count = 0 Then
            Call CutCopyDisable()
            Call PasteDisable()
            Exit Sub
        End If

        For I As Integer = 0 To SelectedObjects.Count - 1
            ' The selection can span pages; objects from other pages get no frame but still count
            ' toward the rotate and cut/copy state.
            If SelectedObjects(I).PageID = CurrentPage.PageID Then
                Dim ObjectStruct As TSObjectStruct = GetObject(CurrentPage.Objects, SelectedObjects(I).ObjectID)
                Dim ObjectProperties As TSObjectProperties = GetObjectProperties(ObjectStruct)

                Dim X As Integer = ObjectProperties.X
                Dim Y As Integer = ObjectProperties.Y
                Dim W As Integer = ObjectProperties.Width
                Dim H As Integer = ObjectProperties.Height

                ' Drawn centred unless it is text, as DrawPage draws it.
                Dim Alignment As Byte = 1
                If ObjectStruct.ObjectType = eObjectType.ObjectTypeText Then Alignment = ObjectProperties.Alignment
                Dim AlignedXY As Point = AlignImage(X, Y, W, H, Alignment)
                Y = AlignedXY.Y
                X = AlignedXY.X

                Dim g As Graphics = Graphics.FromImage(page)
                Dim p As New Pen(Color.White, 1.0F)

                ' The pen colour shows the clipboard state: red after cut, light green after copy,
                ' white otherwise.
                If SelectionCut Then
                    p = New Pen(Color.Red, 1.0F)
                ElseIf SelectionCopy Then
                    p = New Pen(Color.LightGreen, 1.0F)
                End If
                ' 5 pixels drawn, 3 skipped; the area-selection rectangle in MouseMove uses the
                ' same pattern in cyan.
                Dim dash() As Single = {5, 3}
                p.DashPattern = dash

                g.DrawRectangle(p, X, Y, W, H)
            End If
        Next

        ' Rotation applies only when exactly one object is selected.
        If SelectedObjects.Count = 1 Then
            CMSObjectRotate.Enabled = True
        Else
            CMSObjectRotate.Enabled = False
        End If

        Call CutCopyEnable()
        Picture1.ContextMenuStrip = CMSObject
    End Sub

    ''' <summary>
    ''' Removes every selected object from the page it belongs to, so a selection spanning pages is
    ''' deleted on each of them.
    ''' </summary>
    Public Sub DeleteSelectedObjects()
        If SelectedObjects.Count = 0 Then Exit Sub

        For I As Integer = 0 To SelectedObjects.Count - 1
            Dim PageStruct As TSPageStruct
            PageStruct = GetPage(Pages, SelectedObjects(I).PageID)

            RemoveObject(PageStruct.Objects, SelectedObjects(I).ObjectID)
        Next

        ' The selection is cleared only after the loop, because the loop reads its page and object
        ' IDs.
        SelectedObjects.Clear()

        ClearSelectedObjectProperties()

        DrawPage()
        bChanges = True
    End Sub

    Private Sub chkActiveObject_Click(sender As System.Object, e As System.EventArgs) Handles chkActiveObject.Click
        ' The checkbox is written to an object only when exactly one is selected; with none or
        ' several, the click changes no object.
        If SelectedObjects.Count <> 1 Then Exit Sub

        Dim ObjectStruct As TSObjectStruct
        ObjectStruct = mdTSPageHandlers.GetObject(CurrentPage.Objects, SelectedObjects(0).ObjectID)
        mdTSPageHandlers.SetObjectActive(ObjectStruct, chkActiveObject.Checked)
    End Sub

    Private Sub chkObjectVisible_Click(sender As System.Object, e As System.EventArgs) Handles chkObjectVisible.Click
        If SelectedObjects.Count <> 1 Then Exit Sub

        Dim ObjectStruct As TSObjectStruct
        ObjectStruct = mdTSPageHandlers.GetObject(CurrentPage.Objects, SelectedObjects(0).ObjectID)
        mdTSPageHandlers.SetObjectVisible(ObjectStruct, chkObjectVisible.Checked)
    End Sub

    ''' <summary>
    ''' Hit-tests the current page. A point (start equals end) is a click: it returns 1 when it hits
    ''' an object not yet selected, -1 when the object is already selected, and 0 on a miss.
    ''' Otherwise it is an area selection and returns how many objects' anchors lie inside the area.
    ''' </summary>
    Private Function SelectObjects(ByVal StartX As Integer, ByVal StartY As Integer, ByVal EndX As Integer, ByVal EndY As Integer, ByVal AddToCurrentSelection As Boolean) As Integer
        Dim TempSelect As Integer = 0

        If IsNothing(CurrentPage) Then Return 0
        If CurrentPage.Objects.Count = 0 Then Return 0

        Dim X As Integer, Y As Integer, I As Integer

        If StartX = EndX And StartY = EndY Then
            ' Topmost-first order means that when objects overlap, the click picks the one drawn
            ' last.
            For I = CurrentPage.Objects.Count - 1 To 0 Step -1
                Dim ObjectStruct As TSObjectStruct
                ObjectStruct = CurrentPage.Objects(I)

                Dim ObjectProperties As TSObjectProperties
                ObjectProperties = GetObjectProperties(ObjectStruct)

                X = ObjectProperties.X
                Y = ObjectProperties.Y

                Dim AlignedX As Integer = X
                Dim AlignedY As Integer = Y

                Dim W As Integer = ObjectProperties.Width
                Dim H As Integer = ObjectProperties.Height
                Dim Alignment As Byte = 1
                ' Text objects take their size from the rendered bitmap stored on the object, not
                ' from the properties, and only text is drawn by its own alignment.
                If ObjectStruct.ObjectType = eObjectType.ObjectTypeText Then
                    W = ObjectStruct.Width
                    H = ObjectStruct.Height
                    Alignment = ObjectProperties.Alignment
                End If

                Dim aXY As Point = AlignImage(AlignedX, AlignedY, W, H, Alignment)
                AlignedX = aXY.X
                AlignedY = aXY.Y

                ' The bounds are strict, so a click exactly on an object's edge misses it.
                If StartX > AlignedX And StartX < AlignedX + W Then
                    If StartY > AlignedY And StartY < AlignedY + H Then
                        Dim SelectedObject As New TSSelectedObjects

                        SelectedObject.PageID = CurrentPage.PageID
                        SelectedObject.ObjectID = ObjectStruct.ObjectID
                        ' Recording the pressed object here is what lets MouseMove start dragging
                        ' it.
                        MouseDownOnObjectID = SelectedObject.ObjectID
                        SelectedObject.Name = ObjectStruct.ObjectName

                        SelectedObject.X = X
                        SelectedObject.Y = Y
                        SelectedObject.Width = W
                        SelectedObject.Height = H

                        SelectedObject.X1 = AlignedX
                        SelectedObject.X2 = AlignedX + W
                        SelectedObject.Y1 = AlignedY
                        SelectedObject.Y2 = AlignedY + H

                        Dim AllreadySelected As Boolean = False
                        If SelectedObjects.Count > 0 Then
                            For J As Integer = 0 To SelectedObjects.Count - 1
                                If SelectedObjects(J).PageID = SelectedObject.PageID And _
                                    SelectedObjects(J).ObjectID = SelectedObject.ObjectID Then
                                    AllreadySelected = True
                                End If
                            Next
                        End If

                        SelectionAreaActive = False

                        ' An already-selected object leaves the selection unchanged, so a
                        ' multi-selection can be dragged as a group.
                        If AllreadySelected Then
                            Return -1
                        Else
                            If AddToCurrentSelection = False Then SelectedObjects.Clear()

                            SelectedObjects.Add(SelectedObject)
                        End If

                        Return 1
                    End If
                End If
            Next
        Else
            ' Unless adding, the area replaces the selection. No object counts as pressed, so
            ' MouseMove will not drag.
            If AddToCurrentSelection = False Then SelectedObjects.Clear()
            MouseDownOnObjectID = -1

            For I = CurrentPage.Objects.Count - 1 To 0 Step -1
                Dim ObjectStruct As TSObjectStruct
                ObjectStruct = CurrentPage.Objects(I)

                Dim ObjectProperties As TSObjectProperties
                ObjectProperties = GetObjectProperties(ObjectStruct)

                X = ObjectProperties.X
                Y = ObjectProperties.Y

                Dim AlignedX As Integer = X
                Dim AlignedY As Integer = Y

                Dim W As Integer = ObjectProperties.Width
                Dim H As Integer = ObjectProperties.Height
                If ObjectStruct.ObjectType = eObjectType.ObjectTypeText Then
                    W = ObjectStruct.Width
                    H = ObjectStruct.Height
                End If

                Dim aXY As Point = AlignImage(AlignedX, AlignedY, W, H, ObjectProperties.Alignment)
                AlignedX = aXY.X
                AlignedY = aXY.Y

                ' The test uses the anchor point, not the drawn box, and is strict and ordered
                ' from start to end on both axes. An object counts only when its X,Y lies strictly
                ' between start and end.
                If X > StartX And X < EndX Then
                    If Y > StartY And Y < EndY Then
                        Dim SelectedObject As New TSSelectedObjects
                        SelectedObject.PageID = CurrentPage.PageID
                        SelectedObject.ObjectID = ObjectStruct.ObjectID
                        SelectedObject.Name = ObjectStruct.ObjectName

                        SelectedObject.X = X
                        SelectedObject.Y = Y
                        SelectedObject.Width = W
                        SelectedObject.Height = H

                        SelectedObject.X1 = AlignedX
                        SelectedObject.X2 = AlignedX + W
                        SelectedObject.Y1 = AlignedY
                        SelectedObject.Y2 = AlignedY + H

                        Dim AllreadySelected As Boolean = False
                        If SelectedObjects.Count > 0 Then
                            For J As Integer = 0 To SelectedObjects.Count - 1
                                If SelectedObjects(J).Equals(SelectedObject) Then
                                    AllreadySelected = True
                                End If
                            Next
                        End If

                        If Not AllreadySelected Then
                            SelectedObjects.Add(SelectedObject)
                        End If

                        ' The count includes objects that were already selected, even though they
                        ' are not added again.
                        TempSelect += 1
                    End If
                End If
            Next

            Return TempSelect
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Makes the given object the only selection, read from CurrentPage. The X1..Y2 bounds come
    ''' straight from the properties without alignment, unlike in SelectObjects.
    ''' </summary>
    Private Function SelectObject(ByVal PageID As UShort, ByVal ObjectID As UShort) As Boolean
        Dim ObjectStruct As TSObjectStruct
        Dim ObjectProperties As TSObjectProperties

        Dim SelectedObject As New TSSelectedObjects

        ObjectStruct = GetObject(CurrentPage.Objects, ObjectID)

        SelectedObject.PageID = CurrentPage.PageID
        SelectedObject.ObjectID = ObjectStruct.ObjectID
        SelectedObject.Name = ObjectStruct.ObjectName
        ObjectProperties = GetObjectProperties(ObjectStruct)

        SelectedObject.X = ObjectProperties.X
        SelectedObject.Y = ObjectProperties.Y
        SelectedObject.Width = ObjectProperties.Width
        SelectedObject.Height = ObjectProperties.Height
        If ObjectStruct.ObjectType = eObjectType.ObjectTypeText Then
            SelectedObject.Width = ObjectStruct.Width
            SelectedObject.Height = ObjectStruct.Height
        End If

        SelectedObject.X1 = ObjectProperties.X
        SelectedObject.X2 = ObjectProperties.X + ObjectProperties.Width
        SelectedObject.Y1 = ObjectProperties.Y
        SelectedObject.Y2 = ObjectProperties.Y + ObjectProperties.Height

        SelectedObjects.Clear()
        SelectedObjects.Add(SelectedObject)

        Return True
    End Function

    Private Sub Picture1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        ' Resets the drag state before hit testing; SelectObjects sets MouseDownOnObjectID again
        ' if the press lands on an object.
        MouseLocation = e.Location
        MouseDownOnObjectID = -1
        ObjectHasMoved = False
        MouseIsDown = True

        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

        Dim SelectionReturn As Integer
        Dim AddOI As Boolean = False
        ' Keys.KeyCode Or Keys.Modifiers covers every key bit, so holding Shift, Ctrl or Alt adds
        ' to the selection.
        If (Control.ModifierKeys And (Keys.KeyCode Or Keys.Modifiers)) <> 0 Then
            AddOI = True
        End If

        ' Converts display pixels to page pixels, the units in which objects and the grid are
        ' stored.
        Dim X As Integer = e.X / ScreenScaler
        Dim Y As Integer = e.Y / ScreenScaler

        SelectionAreaStartX = X
        SelectionAreaStartY = Y

        SelectionReturn = SelectObjects(X, Y, X, Y, AddOI)
        ' A hit on a selected object (-1) keeps the selection as it is, so the group can be
        ' dragged.
        If SelectionReturn > 0 Then
            NewSelection = True
        ElseIf SelectionReturn = -1 Then
        Else
            ' A miss clears the selection unless a modifier is held, and in every case starts an
            ' area selection from this point.
            If AddOI = False Then
                SelectedObjects.Clear()
                frmMain.CutToolStripMenuItem.Enabled = False
                frmMain.CopyToolStripMenuItem.Enabled = False
                frmMain.PasteToolStripMenuItem.Enabled = False
            End If

            SelectionAreaActive = True
        End If

        SelectionCopy = False
        SelectionCut = False
        PasteDisable()

        Picture1.ContextMenuStrip = Nothing

        Call DrawPage()
        Call SetSelectedObjectProperties()
    End Sub

    Private Sub Picture1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        Dim MousePos As Point = Picture1.PointToClient(Cursor.Position)

        ' The shown position is in page pixels plus one; the checks below keep it below the screen
        ' width and height.
        Dim ScreenLocation As New Point(MousePos.X / ScreenScaler, MousePos.Y / ScreenScaler)
        ScreenLocation.X += 1
        ScreenLocation.Y += 1

        If ScreenLocation.X = ScreenWidth Then ScreenLocation.X = ScreenWidth - 1
        If ScreenLocation.Y = ScreenHeight Then ScreenLocation.Y = ScreenHeight - 1

        ' While the object menu is open the labels keep their last values; MouseLeave follows the
        ' same rule.
        If CMSObjectOpen = False Then
            lblMouseScreenPositionX.Text = ScreenLocation.X
            lblMouseScreenPositionY.Text = ScreenLocation.Y
        End If

        If e.Button = Windows.Forms.MouseButtons.None Then Exit Sub
        If IsNothing(SelectedObjects) Then Exit Sub

        ' A drag needs a pressed object from MouseDown. Movement smaller than 10 display pixels on
        ' both axes is ignored, so a plain click does not move anything.
        If MouseDownOnObjectID <> -1 Then
            Dim DiffXY As Point = MouseLocation - e.Location

            If Math.Abs(DiffXY.X) < 10 And Math.Abs(DiffXY.Y) < 10 Then Exit Sub

            ObjectHasMoved = True

            ' The dragged image is built once per drag and cleared in MouseUp. Switches use the
            ' image for their current InitialValue; other types use Image1.
            If IsNothing(MoveImage) Then
                Dim ObjectStruct As TSObjectStruct

                ObjectStruct = GetObject(CurrentPage.Objects, MouseDownOnObjectID)

                Dim ObjectProperties As TSObjectProperties

                ObjectProperties = GetObjectProperties(ObjectStruct)

                If ObjectStruct.ObjectType = eObjectType.ObjectTypeSwitch Then
                    If ObjectProperties.InitialValue = 0 Then
                        MoveImage = New Bitmap(GetImage(Images, ObjectProperties.Image1ID), ObjectProperties.Width, ObjectProperties.Height)
                    Else
                        MoveImage = New Bitmap(GetImage(Images, ObjectProperties.Image2ID), ObjectProperties.Width, ObjectProperties.Height)
                    End If
                Else
                    MoveImage = New Bitmap(GetImage(Images, ObjectProperties.Image1ID), ObjectProperties.Width, ObjectProperties.Height)
                End If
            End If

            If chkGrid.Checked = True Then
                ' The centre snaps to the nearest grid multiple, for example 37 on a 10 grid
                ' becomes 40. Math.Round rounds halves to even, so 25 becomes 20.
                ScreenLocation.X = Math.Round(ScreenLocation.X / udGrid.Value) * udGrid.Value
                ScreenLocation.Y = Math.Round(ScreenLocation.Y / udGrid.Value) * udGrid.Value
            End If

            ' The centre is turned into the top-left corner, then clamped to keep the whole image
            ' on screen.
            ScreenLocation.X -= MoveImage.Width / 2
            ScreenLocation.Y -= MoveImage.Height / 2

            If ScreenLocation.X < 0 Then ScreenLocation.X = 0
            If ScreenLocation.Y < 0 Then ScreenLocation.Y = 0

            If ScreenLocation.X + MoveImage.Width >= ScreenWidth Then ScreenLocation.X = ScreenWidth - 1 - MoveImage.Width
            If ScreenLocation.Y + MoveImage.Height >= ScreenHeight Then ScreenLocation.Y = ScreenHeight - 1 - MoveImage.Height

            ' The text boxes get the centre again, for example left 25 plus half of width 30 gives
            ' 40. MouseUp reads these boxes to work out the move.
            txtSelectedControlX.Text = ScreenLocation.X + (MoveImage.Width / 2)
            txtSelectedControlY.Text = ScreenLocation.Y + (MoveImage.Height / 2)

            ' Each frame starts from a fresh clone of PageBackup, so the previous preview image is
            ' not left behind.
            Call ShowMovePreview(PageBackup.Clone)
            Dim g As Graphics = Graphics.FromImage(Picture1.Image)
            g.DrawImage(MoveImage, ScreenLocation.X, ScreenLocation.Y)
            g.Dispose()
        ElseIf SelectionAreaActive Then
            ' The area end is converted to page pixels like the start was in MouseDown.
            SelectionAreaEndX = e.X / ScreenScaler
            SelectionAreaEndY = e.Y / ScreenScaler

            Dim b As Bitmap = PageBackup.Clone
            Dim g As Graphics = Graphics.FromImage(b)

            Dim p As New Pen(Color.Cyan, 1.0F)
            Dim dash() As Single = {5, 3}
            p.DashPattern = dash

            ' Width and height are end minus start, so the rectangle is drawn as given by those
            ' values for a drag right and down.
            g.DrawRectangle(p, SelectionAreaStartX, SelectionAreaStartY, SelectionAreaEndX - SelectionAreaStartX, SelectionAreaEndY - SelectionAreaStartY)
            g.Dispose()
            p.Dispose()

            ' The clone goes to the picture box; the working bitmap b is disposed right after.
            Call ShowMovePreview(b.Clone)
            b.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Ends the press: a drag moves the selected objects by the offset of the pressed object from
    ''' its stored centre to the one MouseMove showed in the position boxes, and an area drag
    ''' selects what lies in the area. The page is then redrawn without the pressed look.
    ''' </summary>
    Private Sub Picture1_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        ' MouseIsDown is cleared for every button; only the left button goes on to finish a move
        ' or area selection.
        MouseIsDown = False
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

        If ObjectHasMoved Then
            ' Pressed.X and Pressed.Y hold the pressed object's stored anchor. The offset is the
            ' new centre from the text boxes minus that anchor; for example, stored X 100 and box
            ' 140 move the selection by +40.
            Dim Pressed As TSSelectedObjects = SelectedObjects.Find(Function(o) o.ObjectID = MouseDownOnObjectID)
            MoveSelectedObjects(CInt(txtSelectedControlX.Text) - Pressed.X, CInt(txtSelectedControlY.Text) - Pressed.Y)
        ElseIf SelectionAreaActive Then
            SelectionAreaEndX = e.X / ScreenScaler
            SelectionAreaEndY = e.Y / ScreenScaler
            ' A modifier key held at release adds the area's objects to the selection instead of
            ' replacing it.
            SelectObjects(SelectionAreaStartX, SelectionAreaStartY, SelectionAreaEndX, SelectionAreaEndY, (Control.ModifierKeys And (Keys.KeyCode Or Keys.Modifiers)) <> 0)
        End If

        ' Every drag and area flag is reset, and MoveImage is cleared, so the next press starts
        ' fresh. Then the page and the properties panel are rebuilt from the updated objects.
        MouseDownOnObjectID = -1
        ObjectHasMoved = False
        NewSelection = False
        SelectionAreaActive = False
        MoveImage = Nothing

        Call DrawPage()
        Call SetSelectedObjectProperties()
        Call SetPageTreeview()
    End Sub

    ''' <summary>
    ''' The preview image currently shown in Picture1, kept so it can be disposed when the next
    ''' preview replaces it.
    ''' </summary>
    Private MovePreviewImage As Image

    Private Sub ShowMovePreview(ByVal NewImage As Image)
        Dim OldPreview As Image = MovePreviewImage
        MovePreviewImage = NewImage
        Picture1.Image = NewImage
        ' The old preview is disposed only after the picture box holds the new one, so it never
        ' shows a disposed image.
        If Not IsNothing(OldPreview) Then OldPreview.Dispose()
    End Sub

    Private Sub Picture1_MouseLeave(sender As Object, e As System.EventArgs) Handles Picture1.MouseLeave
        ' Clears the position labels when the pointer leaves, unless the object menu is open.
        If CMSObjectOpen = False Then
            lblMouseScreenPositionX.Text = ""
            lblMouseScreenPositionY.Text = ""
        End If
    End Sub

End Class
