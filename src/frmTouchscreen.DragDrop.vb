' Lets the user drag palette items onto the scaled page preview in Picture1 and drop them as
' backgrounds, buttons, text, bargraphs, sliders, switches or indicators, and backs the cut, copy,
' paste, delete and rotate menus for selected objects. DragOver converts the cursor to page
' coordinates, snaps and clamps them, draws the drag image over a copy of PageBackup and records
' in DragOverObjectID any button under the cursor; DragDrop then reads that ID to choose what to
' add. The rest of the file builds the text preview image, nudges selected objects with
' auto-repeat, writes range and hold-time values into object byte data, and fills the device tree
' on the system tab.
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.IO.Compression
Imports System.Text

Partial Public Class frmTouchscreen
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Dispatches on the first two characters of DragObj.Name and passes the text from character 4
	''' onward, so names take a three-character prefix such as "BT_". A button dropped while
	''' DragOverObjectID is nonzero becomes the down image of that button instead of a new object,
	''' and only that branch redraws the page here.
	''' </summary>
	Private Sub Picture1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Picture1.DragDrop
		'Add control to page here

		Select Case Mid(DragObj.Name, 1, 2)
			Case "BG" : SetBackground(Mid(DragObj.Name, 4)) 'Background picture
			Case "BT" 'Button
				If DragOverObjectID = 0 Then
					AddButtonToPage(CurrentPage.PageID, Mid(DragObj.Name, 4))
				Else
					AddDownImageToButtonObject(CurrentPage.PageID, DragOverObjectID, Mid(DragObj.Name, 4))
					DrawPage()
				End If
			Case "ST" : AddStaticTextToPage(CurrentPage.PageID)
			Case "AT" : AddActiveTextToPage(CurrentPage.PageID)
			Case "BR" : AddBargraphToPage(CurrentPage.PageID, Mid(DragObj.Name, 4))
			Case "SL" : AddSliderToPage(CurrentPage.PageID, Mid(DragObj.Name, 4))
			Case "SW" : AddSwitchToPage(CurrentPage.PageID, Mid(DragObj.Name, 4))
			Case "IN" : AddIndicatorToPage(CurrentPage.PageID, Mid(DragObj.Name, 4))
		End Select

		' Clearing DragObj ends this drag; the page tree and property panel are then refreshed for
		' whatever the add routine selected.
		DragObj = Nothing
		SetPageTreeview()
		SetSelectedObjectProperties()
	End Sub


	Private Sub Picture1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Picture1.DragEnter
	End Sub

	Private Sub Picture1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture1.DragLeave
		' Putting PageBackup back removes the preview that DragOver painted onto Picture1.Image.
		Picture1.Image = PageBackup
	End Sub

	''' <summary>
	''' The cursor is divided by ScreenScaler to get page units and moved by one; with scaler 2 and
	''' cursor (200,100) this gives (101,51), and a grid of 10 snaps it to (100,50).
	''' </summary>
	Private Sub Picture1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Picture1.DragOver
		Dim g As Graphics
		Dim scrSize As Point, mousePos As Point, SelectedDisplayObject As TSObjectStruct, objProps As TSObjectProperties, objPen As Pen, objRect As Rectangle
		Dim NextObjectID As Integer
		e.Effect = DragDropEffects.Move

		'If this is the background, don't show until we actually drop it
		If Mid(DragObj.Name, 1, 2) = "BG" Then
			Picture1.Image = DragImage
			Exit Sub
		End If

		'Get the mouse coordinates and remove the scaling element

		mousePos = Picture1.PointToClient(Cursor.Position)
		scrSize.X = mousePos.X / ScreenScaler
		scrSize.X += 1
		scrSize.Y = mousePos.Y / ScreenScaler
		scrSize.Y += 1

		If chkGrid.Checked Then
			scrSize.X = Math.Round(scrSize.X / udGrid.Value) * udGrid.Value
			scrSize.Y = Math.Round(scrSize.Y / udGrid.Value) * udGrid.Value
		End If

		Dim dispPosition As New Point

		' DragAlign 0 puts the image's left edge at the cursor, 1 centres it and 2 puts its right
		' edge there; Y is always centred. A 40-wide image at X 100 with DragAlign 1 starts at 80.
		If DragAlign = 0 Then dispPosition.X = scrSize.X
		If DragAlign = 1 Then dispPosition.X = (scrSize.X - DragImage.Size.Width / 2)
		If DragAlign = 2 Then dispPosition.X = scrSize.X - DragImage.Size.Width
		If scrSize.X < 0 Then dispPosition.X += -scrSize.X

		dispPosition.Y = (scrSize.Y - DragImage.Size.Height / 2)
		If scrSize.Y < 0 Then dispPosition.Y += -scrSize.Y

		' When the image is pushed back inside the page, scrSize is reset to the image centre so
		' the coordinates shown and later used for paste match where it is drawn. On a 320-wide
		' page a 40-wide image at X 300 is moved to 279, giving centre 299.
		If dispPosition.X < 0 Then dispPosition.X = 0 : scrSize.X = DragImage.Width / 2
		If dispPosition.Y < 0 Then dispPosition.Y = 0 : scrSize.Y = DragImage.Height / 2

		If dispPosition.X + DragImage.Width >= ScreenWidth Then
			dispPosition.X = ScreenWidth - DragImage.Width - 1
			scrSize.X = dispPosition.X + DragImage.Width / 2
		End If

		If dispPosition.Y + DragImage.Height >= ScreenHeight Then
			dispPosition.Y = ScreenHeight - DragImage.Height - 1
			scrSize.Y = dispPosition.Y + DragImage.Height / 2
		End If

		' A clone of PageBackup is passed so the backup is never drawn on and each DragOver starts
		' from the clean page rather than from the previous frame.
		Call ShowMovePreview(PageBackup.Clone)
		' Reset on every move so DragDrop only sees a button that is under the cursor at the
		' moment of the drop.
		DragOverObjectID = 0
		g = Graphics.FromImage(Picture1.Image)
		g.DrawImage(DragImage, dispPosition.X, dispPosition.Y)
		e.Effect = DragDropEffects.Move
		txtSelectedControlX.Text = scrSize.X
		txtSelectedControlY.Text = scrSize.Y
		lblMouseScreenPositionX.Text = scrSize.X
		lblMouseScreenPositionY.Text = scrSize.Y

		'See if we're drawing over a button object where this object will be overlaid onto a button as a down image. If so, draw a boundary around it
		If Mid(DragObj.Name, 1, 2) = "BT" Then
			If CurrentPage.Objects.Count > 0 Then
				For i As Integer = CurrentPage.Objects.Count - 1 To 0 Step -1
					SelectedDisplayObject = CurrentPage.Objects(i)
					If SelectedDisplayObject.ObjectType = TSObjectType.Button Then
						objProps = GetObjectProperties(SelectedDisplayObject)
						If scrSize.X > (objProps.X - objProps.Width / 2) And
						   scrSize.X < (objProps.X + objProps.Width / 2) And
						   scrSize.Y > (objProps.Y - objProps.Height / 2) And
						   scrSize.Y < (objProps.Y + objProps.Height / 2) Then
							objPen = New Pen(Color.Red, 2 * ScreenScaler)
							objRect = New Rectangle(objProps.X - objProps.Width / 2, objProps.Y - objProps.Height / 2, objProps.Width, objProps.Height)
							g.DrawRectangle(objPen, objRect)
							DragOverObjectID = SelectedDisplayObject.ObjectID
							objPen.Dispose()
							g.Dispose()
							Exit Sub
						End If
					End If
				Next
			End If
		End If
		g.Dispose()

		' Only when no object name is shown yet are the size and a proposed name filled in; an
		' empty page proposes "Object 1", otherwise GetNextObjectID looks across every page.
		If txtSelectedObjectName.Text = "" Then
			txtSelectedControlHeight.Text = DragObj.Height
			txtSelectedControlWidth.Text = DragObj.Width
			'Set the object name in the properties box
			NextObjectID = 1
			If CurrentPage.Objects.Count > 0 Then NextObjectID = GetNextObjectID(Pages)
			txtSelectedObjectName.Text = "Object " & NextObjectID
		End If
	End Sub

	Private Sub CMSObjectCopy_Click(sender As Object, e As EventArgs) Handles CMSObjectCopy.Click
		DoCopy()
	End Sub

	Private Sub CMSObjectCut_Click(sender As Object, e As EventArgs) Handles CMSObjectCut.Click
		DoCut()
	End Sub

	Private Sub CMSObjectPaste_Click(sender As Object, e As EventArgs) Handles CMSObjectPaste.Click
		DoPaste()
	End Sub

	''' <summary>
	''' Cut and copy flags are cleared so a later paste does not act on the objects just deleted.
	''' </summary>
	Private Sub CMSObjectDelete_Click(sender As Object, e As EventArgs) Handles CMSObjectDelete.Click
		DeleteSelectedObjects()
		SetPageTreeview()

		SelectionCut = False
		SelectionCopy = False
	End Sub

	''' <summary>
	''' With nothing selected the menu item is disabled instead of rotating; otherwise each selected
	''' object is rotated by its ID.
	''' </summary>
	Private Sub CMSObjectRotate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMSObjectRotate.Click
		If SelectedObjects.Count = 0 Then
			CMSObjectRotate.Enabled = False
			Exit Sub
		End If

		For i As Integer = 0 To SelectedObjects.Count - 1
			RotateObject(SelectedObjects(i).ObjectID)
		Next
	End Sub

	Private Sub CMSObject_Closed(sender As Object, e As ToolStripDropDownClosedEventArgs) Handles CMSObject.Closed
		'Needed because (for some odd reason) objects change size when dragging over them
		CMSObjectOpen = False
	End Sub

	Private Sub CMSObject_Opening(sender As Object, e As CancelEventArgs) Handles CMSObject.Opening
		'Needed because (for some odd reason) objects change size when dragging over them
		CMSObjectOpen = True
	End Sub


	''' <summary>
	''' The text box gets the chosen family and style at a fixed 8.25 points so it stays readable,
	''' while the chosen size goes to nudAddTextFontSize. Setting that value can raise its
	''' ValueChanged, which builds a font from the old AddTextFont, so AddTextFont is assigned from
	''' the dialog only afterwards and the image is rebuilt again.
	''' </summary>
	Private Sub btnAddTextSelectFont_Click(sender As Object, e As EventArgs) Handles btnAddTextSelectFont.Click
		Dim f As Font, origSize As Double
		FD1.Font = AddTextFont

		If FD1.ShowDialog = DialogResult.Cancel Then Exit Sub

		f = New Font(FD1.Font.FontFamily, 8.25, FD1.Font.Style, FD1.Font.Unit)
		origSize = FD1.Font.Size
		txtAddText.Font = f
		nudAddTextFontSize.Value = origSize

		AddTextFont = FD1.Font

		CreateTextImage()
	End Sub

	Private Sub btnAddTextSelectBorderColour_Click(sender As Object, e As EventArgs) Handles btnAddTextSelectBorderColour.Click
		If CD1.ShowDialog = DialogResult.Cancel Then Exit Sub
		AddTextBorderColour = CD1.Color
		CreateTextImage()
	End Sub

	Private Sub btnAddTextSelectFillColour_Click(sender As Object, e As EventArgs) Handles btnAddTextSelectFillColour.Click
		If CD1.ShowDialog = DialogResult.Cancel Then Exit Sub
		AddTextFillColour = CD1.Color
		CreateTextImage()
	End Sub

	''' <summary>
	''' CInt turns the list text into a size; family and style of the current font are kept.
	''' </summary>
	Private Sub cboAddTextFontSize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAddTextFontSize.SelectedIndexChanged
		AddTextFont = New Font(AddTextFont.FontFamily, CInt(cboAddTextFontSize.Text), AddTextFont.Style)
		CreateTextImage()
	End Sub

	''' <summary>
	''' Rebuilds the single preview box in pnlAddTextImage from txtAddText and the current font and
	''' colours; it does nothing while bLoading is set and leaves the panel empty when the text is
	''' empty.
	''' </summary>
	Public Sub CreateTextImage()
		Dim b As Bitmap, pb As PictureBox

		If bLoading Then Exit Sub

		' The controls are copied to an array before Clear so that each one, and its image, can
		' still be disposed afterwards.
		Dim oldControls(pnlAddTextImage.Controls.Count - 1) As Control
		pnlAddTextImage.Controls.CopyTo(oldControls, 0)
		pnlAddTextImage.Controls.Clear()
		For Each oldControl As Control In oldControls
			If TypeOf oldControl Is PictureBox AndAlso CType(oldControl, PictureBox).Image IsNot Nothing Then CType(oldControl, PictureBox).Image.Dispose()
			oldControl.Dispose()
		Next

		If txtAddText.Text = "" Then Exit Sub

		b = CreateBitmapFromText(txtAddText.Text, AddTextFont, AddTextBorderColour, AddTextFillColour)

		pb = New PictureBox
		pb.Height = b.Height
		pb.Width = b.Width
		pb.BorderStyle = BorderStyle.FixedSingle
		pb.Image = b
		pb.SizeMode = PictureBoxSizeMode.StretchImage
		' The "ST_" or "AT_" prefix matches cases in Picture1_DragDrop, chosen by the active-text
		' radio button.
		pb.Name = "ST_"
		If rbActive.Checked Then pb.Name = "AT_"
		' The box is scaled by ScreenScaler with StretchImage so the preview matches the page
		' scale, then centred; a 50x20 bitmap at scaler 2 becomes 100x40 and sits 50 pixels in on
		' a 200-wide panel.
		pb.Width = pb.Width * ScreenScaler
		pb.Height = pb.Height * ScreenScaler
		pb.Left = (pnlAddTextImage.Width - pb.Width) / 2
		pb.Top = (pnlAddTextImage.Height - pb.Height) / 2
		pnlAddTextImage.Controls.Add(pb)
		AddHandler pb.MouseDown, AddressOf MouseDownHandler

	End Sub

	''' <summary>
	''' Returns a new bitmap that the caller owns. The string is laid out at the origin with
	''' typographic spacing, and the font size is used as the em height in bitmap pixels whatever
	''' unit the font was created in.
	''' </summary>
	Public Function CreateBitmapFromText(TextString As String, TextFont As Font, BorderColour As Color, FillColour As Color) As Bitmap
		Dim gpath As New System.Drawing.Drawing2D.GraphicsPath
		Dim g As System.Drawing.Graphics
		Dim boundries As RectangleF
		Dim b As Bitmap, p As Pen
		gpath.AddString(TextString, TextFont.FontFamily, TextFont.Style, TextFont.Size, New Point(0, 0), System.Drawing.StringFormat.GenericTypographic)

		boundries = gpath.GetBounds()
		' The path is drawn at its own coordinates, not shifted by the bounds' X and Y, so the
		' extra room keeps glyphs that start right of or below the origin inside the bitmap.
		' Bounds of 100x20 give a 110x28 bitmap. Empty bounds give a bitmap of at least one pixel
		' each way.
		b = New Bitmap(Math.Max(1, CInt(boundries.Width * 1.1)), Math.Max(1, CInt(boundries.Height * 1.4)))

		g = Graphics.FromImage(b)
		g.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias

		' A width of zero draws the outline one pixel wide whatever the transform.
		p = New Pen(BorderColour, 0)

		' The outline is drawn before the fill, so the fill covers the inner part of the outline
		' and only its outer edge shows.
		g.DrawPath(p, gpath)
		Using br As New SolidBrush(FillColour)
			g.FillPath(br, gpath)
		End Using
		p.Dispose()
		g.Dispose()
		gpath.Dispose()
		Return b
	End Function

	Private Sub txtAddText_TextChanged(sender As Object, e As EventArgs) Handles txtAddText.TextChanged
		CreateTextImage()
	End Sub

	Private Sub nudAddTextFontSize_ValueChanged(sender As Object, e As EventArgs) Handles nudAddTextFontSize.ValueChanged
		' The numeric value becomes the new size while family and style are kept, and the preview
		' is rebuilt.
		AddTextFont = New Font(AddTextFont.FontFamily, nudAddTextFontSize.Value, AddTextFont.Style)
		CreateTextImage()
	End Sub

	''' <summary>
	''' Cutting only marks the selection; the objects stay in place until DoPaste copies them and
	''' then deletes the originals. Unlike DoCopy, it enables only the context-menu paste item.
	''' </summary>
	Public Sub DoCut()
		SelectionCut = True
		SelectionCopy = False
		CMSObjectPaste.Enabled = True
		Picture1.ContextMenuStrip = CMSObject
		DrawPage()
	End Sub

	Public Sub DoCopy()
		SelectionCopy = True
		SelectionCut = False
		CMSObjectPaste.Enabled = True
		Picture1.ContextMenuStrip = CMSObject
		PasteEnable()
		DrawPage()
	End Sub

	''' <summary>
	''' Needs a non-empty selection. Each selected object may come from any page but is copied onto
	''' CurrentPage with a fresh ID from GetNextObjectID, a matching "Object n" name and its own
	''' copy of ObjectData, then moved to the last position shown in the mouse labels, so all pasted
	''' objects land on the same point.
	''' </summary>
	Public Sub DoPaste()
		Dim NewObject As TSObjectStruct, TempPage As TSPageStruct
		If IsNothing(SelectedObjects) Then
			Exit Sub
		End If

		If SelectedObjects.Count = 0 Then
			Exit Sub
		End If

		bChanges = True

		'Paste new item
		If lblMouseScreenPositionX.Text <> "" Then
			For i As Integer = 0 To SelectedObjects.Count - 1
				TempPage = GetPage(Pages, SelectedObjects(i).PageID)
				Dim CopiedObject As TSObjectStruct = GetObject(TempPage.Objects, SelectedObjects(i).ObjectID)
				NewObject = Nothing
				NewObject.ObjectType = CopiedObject.ObjectType
				NewObject.Height = CopiedObject.Height
				NewObject.Width = CopiedObject.Width
				NewObject.ObjectData = CopyList(CopiedObject.ObjectData)
				NewObject.ObjectID = GetNextObjectID(Pages)
				NewObject.ObjectName = "Object " & NewObject.ObjectID

				AddObject(CurrentPage.Objects, NewObject)
				MoveObjectTo(CurrentPage.Objects, NewObject.ObjectID, lblMouseScreenPositionX.Text, lblMouseScreenPositionY.Text)
			Next
		End If


		' A cut removes the originals after copying; SelectionCopy is left set so a copied
		' selection can be pasted again.
		If SelectionCut = True Then
			DeleteSelectedObjects()
			Picture1.ContextMenuStrip = Nothing
		End If

		SelectionCut = False
		DrawPage()
		SetPageTreeview()
	End Sub

	''' <summary>
	''' Both the main form's menu and the context menu are kept in step.
	''' </summary>
	Public Sub CutCopyEnable()
		frmMain.CutToolStripMenuItem.Enabled = True
		frmMain.CopyToolStripMenuItem.Enabled = True
		CMSObjectCut.Enabled = True
		CMSObjectCopy.Enabled = True
	End Sub

	''' <summary>
	''' Disabling also drops any pending cut or copy.
	''' </summary>
	Public Sub CutCopyDisable()
		frmMain.CutToolStripMenuItem.Enabled = False
		frmMain.CopyToolStripMenuItem.Enabled = False
		CMSObjectCut.Enabled = False
		CMSObjectCopy.Enabled = False
		SelectionCut = False
		SelectionCopy = False

	End Sub

	Public Sub PasteEnable()
		frmMain.PasteToolStripMenuItem.Enabled = True
		CMSObjectPaste.Enabled = True
	End Sub

	Public Sub PasteDisable()
		frmMain.PasteToolStripMenuItem.Enabled = False
		CMSObjectPaste.Enabled = False
	End Sub


	''' <summary>
	''' One step is taken at once, the direction is stored for the timer, and the timer starts;
	''' MouseUp stops it and restores the 500 ms interval so the next press waits that long before
	''' repeating.
	''' </summary>
	Private Sub btnSelectedObjectXInc_MouseDown(sender As Object, e As MouseEventArgs) Handles btnSelectedObjectXInc.MouseDown
		MoveSelectedObjects(1, 0)
		MoveX = 1 : MoveY = 0
		tmrMoveHold.Enabled = True
	End Sub

	Private Sub btnSelectedObjectXInc_MouseUp(sender As Object, e As MouseEventArgs) Handles btnSelectedObjectXInc.MouseUp
		tmrMoveHold.Enabled = False
		tmrMoveHold.Interval = 500
	End Sub

	Private Sub btnSelectedObjectXDec_MouseDown(sender As Object, e As MouseEventArgs) Handles btnSelectedObjectXDec.MouseDown
		MoveSelectedObjects(-1, 0)
		MoveX = -1 : MoveY = 0
		tmrMoveHold.Enabled = True
	End Sub

	Private Sub btnSelectedObjectXDec_MouseUp(sender As Object, e As MouseEventArgs) Handles btnSelectedObjectXDec.MouseUp
		tmrMoveHold.Enabled = False
		tmrMoveHold.Interval = 500
	End Sub

	Private Sub btnSelectedObjectYInc_MouseDown(sender As Object, e As MouseEventArgs) Handles btnSelectedObjectYInc.MouseDown
		MoveSelectedObjects(0, 1)
		MoveX = 0 : MoveY = 1
		tmrMoveHold.Enabled = True
	End Sub

	Private Sub btnSelectedObjectYInc_MouseUp(sender As Object, e As MouseEventArgs) Handles btnSelectedObjectYInc.MouseUp
		tmrMoveHold.Enabled = False
		tmrMoveHold.Interval = 500
	End Sub

	Private Sub btnSelectedObjectYDec_MouseDown(sender As Object, e As MouseEventArgs) Handles btnSelectedObjectYDec.MouseDown
		MoveSelectedObjects(0, -1)
		MoveX = 0 : MoveY = -1
		tmrMoveHold.Enabled = True
	End Sub

	Private Sub btnSelectedObjectYDec_MouseUp(sender As Object, e As MouseEventArgs) Handles btnSelectedObjectYDec.MouseUp
		tmrMoveHold.Enabled = False
		tmrMoveHold.Interval = 500
	End Sub

	''' <summary>
	''' After the first tick the interval drops to 100 ms, so holding a button repeats the stored
	''' move ten times a second.
	''' </summary>
	Private Sub tmrMoveHold_Tick(sender As Object, e As EventArgs) Handles tmrMoveHold.Tick
		tmrMoveHold.Interval = 100
		MoveSelectedObjects(MoveX, MoveY)
	End Sub

	''' <summary>
	''' CInt normalises the text, so "12.6" becomes "13"; setting Text raises this handler once more
	''' with unchanged text. Text that is not a number or does not fit Int16 is left as typed
	''' because the exception is swallowed, and only a single selected object is updated.
	''' </summary>
	Private Sub txtValueMin_TextChanged(sender As Object, e As EventArgs) Handles txtValueMin.TextChanged
		If txtValueMin.Text = "" Then Exit Sub
		Try
			txtValueMin.Text = CInt(txtValueMin.Text)
			If SelectedObjects.Count = 1 Then UpdateObjectMinValue(CurrentPage.PageID, SelectedObjects(0).ObjectID, txtValueMin.Text)
		Catch ex As Exception
		End Try
	End Sub

	Private Sub txtValueMax_TextChanged(sender As Object, e As EventArgs) Handles txtValueMax.TextChanged
		If txtValueMax.Text = "" Then Exit Sub
		Try
			txtValueMax.Text = CInt(txtValueMax.Text)
			If SelectedObjects.Count = 1 Then UpdateObjectMaxValue(CurrentPage.PageID, SelectedObjects(0).ObjectID, txtValueMax.Text)
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' The local CurrentPage hides the form's field, so the page is the one found by PageID. The
	''' Int16 is written high byte first from BitConverter's little-endian bytes: 300 is 0x012C,
	''' giving 0x01 then 0x2C. Slider minimum sits at bytes 15 and 16, bargraph minimum at 13 and
	''' 14, and other types are left unchanged.
	''' </summary>
	Public Sub UpdateObjectMinValue(PageID As UInt16, ObjectID As UInt16, Value As Int16)
		Dim b As Byte(), ObjectData As TSObjectStruct, CurrentPage As TSPageStruct

		CurrentPage = GetPage(Pages, PageID)

		If IsNothing(CurrentPage) Then
			Exit Sub
		End If

		ObjectData = GetObject(CurrentPage.Objects, ObjectID)

		If IsNothing(ObjectData) Then
			Exit Sub
		End If

		b = BitConverter.GetBytes(Value)

		If ObjectData.ObjectType = TSObjectType.Slider Then
			ObjectData.ObjectData(15) = b(1) : ObjectData.ObjectData(16) = b(0)
			Exit Sub
		End If

		If ObjectData.ObjectType = TSObjectType.Bargraph Then
			ObjectData.ObjectData(13) = b(1) : ObjectData.ObjectData(14) = b(0)
			Exit Sub
		End If

	End Sub

	''' <summary>
	''' Same byte order as the minimum; slider maximum is at bytes 17 and 18 and bargraph maximum at
	''' 15 and 16, two bytes after each minimum.
	''' </summary>
	Public Sub UpdateObjectMaxValue(PageID As UInt16, ObjectID As UInt16, Value As Int16)
		Dim b As Byte(), ObjectData As TSObjectStruct, CurrentPage As TSPageStruct

		CurrentPage = GetPage(Pages, PageID)

		If IsNothing(CurrentPage) Then
			Exit Sub
		End If

		ObjectData = GetObject(CurrentPage.Objects, ObjectID)

		If IsNothing(ObjectData) Then
			Exit Sub
		End If

		b = BitConverter.GetBytes(Value)

		If ObjectData.ObjectType = TSObjectType.Slider Then
			ObjectData.ObjectData(17) = b(1) : ObjectData.ObjectData(18) = b(0)
			Exit Sub
		End If

		If ObjectData.ObjectType = TSObjectType.Bargraph Then
			ObjectData.ObjectData(15) = b(1) : ObjectData.ObjectData(16) = b(0)
			Exit Sub
		End If
	End Sub

	''' <summary>
	''' Normalised and applied like the minimum and maximum boxes.
	''' </summary>
	Private Sub txtInitialValue_TextChanged(sender As Object, e As EventArgs) Handles txtInitialValue.TextChanged
		If txtInitialValue.Text = "" Then Exit Sub
		Try
			txtInitialValue.Text = CInt(txtInitialValue.Text)
			If SelectedObjects.Count = 1 Then UpdateObjectInitialValue(CurrentPage.PageID, SelectedObjects(0).ObjectID, txtInitialValue.Text)
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Initial value follows the maximum by two bytes: slider at 19 and 20, bargraph at 17 and 18.
	''' </summary>
	Public Sub UpdateObjectInitialValue(PageID As UInt16, ObjectID As UInt16, Value As Int16)
		Dim b As Byte(), ObjectData As TSObjectStruct, CurrentPage As TSPageStruct

		CurrentPage = GetPage(Pages, PageID)

		If IsNothing(CurrentPage) Then
			Exit Sub
		End If

		ObjectData = GetObject(CurrentPage.Objects, ObjectID)

		If IsNothing(ObjectData) Then
			Exit Sub
		End If

		b = BitConverter.GetBytes(Value)

		If ObjectData.ObjectType = TSObjectType.Slider Then
			ObjectData.ObjectData(19) = b(1) : ObjectData.ObjectData(20) = b(0)
			Exit Sub
		End If

		If ObjectData.ObjectType = TSObjectType.Bargraph Then
			ObjectData.ObjectData(17) = b(1) : ObjectData.ObjectData(18) = b(0)
			Exit Sub
		End If
	End Sub

	''' <summary>
	''' IgnoreHoldTimeUpdate lets code set the control without writing to objects. Each selected
	''' object is found by scanning every page and its objects, and the value times ten goes into
	''' one byte, so 1.5 is stored as 15 and the value must stay within 25.5 to fit. Buttons keep it
	''' at byte 13 and active text at byte 11; other types are ignored.
	''' </summary>
	Private Sub nudHoldTime_ValueChanged(sender As Object, e As EventArgs) Handles nudHoldTime.ValueChanged
		Dim ObjectPage As TSPageStruct, ObjectDetails As TSObjectStruct, SelectedObject As TSSelectedObjects
		If IsNothing(SelectedObjects) Then Exit Sub
		If IgnoreHoldTimeUpdate Then Exit Sub
		If SelectedObjects.Count > 0 Then
			For Each SelectedObject In SelectedObjects
				For Each ObjectPage In Pages
					If ObjectPage.PageID = SelectedObject.PageID Then
						For Each ObjectDetails In ObjectPage.Objects
							If ObjectDetails.ObjectID = SelectedObject.ObjectID Then
								If ObjectDetails.ObjectType = TSObjectType.Button Then
									ObjectDetails.ObjectData(13) = nudHoldTime.Value * 10
									bChanges = True
								End If
								If ObjectDetails.ObjectType = TSObjectType.ActiveText Then
									ObjectDetails.ObjectData(11) = nudHoldTime.Value * 10
									bChanges = True
								End If
							End If
						Next
					End If
				Next
			Next
		End If
	End Sub

	''' <summary>
	''' The page is redrawn and the grid spacing control is shown only while the grid is on.
	''' </summary>
	Private Sub chkGrid_CheckedChanged_1(sender As Object, e As EventArgs) Handles chkGrid.CheckedChanged
		DrawPage()

		If chkGrid.Checked = True Then
			udGrid.Visible = True
		Else
			udGrid.Visible = False
		End If
	End Sub

	Private Sub udGrid_ValueChanged_1(sender As Object, e As EventArgs) Handles udGrid.ValueChanged
		DrawPage()
	End Sub

	''' <summary>
	''' Each tab shows its own group; the system tab also rebuilds the device tree and
	''' included-object list, and the script tab resets the instruction fields and lists events.
	''' </summary>
	Private Sub TabControl2_Selected(sender As Object, e As TabControlEventArgs) Handles TabControl2.Selected
		Select Case e.TabPageIndex
			Case 0 'Page properties
				grpPageProperties.Visible = True
				grpSystemProperties.Visible = False
				grpScriptInstructions.Visible = False

			Case 1 'System properties
				grpSystemProperties.Visible = True
				grpPageProperties.Visible = False
				grpScriptInstructions.Visible = False
				SetSystemDesignObjects()
				mdTSSystemObjects.DisplaySystemObjectList(SystemObjects, lstIncludedObjects)
			Case 2 'Script instructions
				grpPageProperties.Visible = False
				grpSystemProperties.Visible = False
				grpScriptInstructions.Visible = True
				ResetScriptInstructions()
				DisplayEventList()
		End Select

	End Sub


	''' <summary>
	''' Rebuilds the "Devices" node as a manufacturer, device type and model tree from
	''' LibDataEthernet, keyed by "man:" and "type:" names so entries sharing a manufacturer or type
	''' share one node. It returns with no change if the Devices node is missing, and with it
	''' emptied if the library is empty.
	''' </summary>
	Public Sub SetSystemDesignObjects()
		Dim SNIndex As Integer, MTIndex As Integer, MIndex As Integer

		SNIndex = tvwSystemObjects.Nodes.IndexOfKey("Devices")
		If SNIndex = -1 Then Exit Sub
		tvwSystemObjects.Nodes(SNIndex).Nodes.Clear()

		If IsNothing(LibDataEthernet) Then Exit Sub
		If LibDataEthernet.Count = 0 Then Exit Sub

		Dim i As Integer, n As TreeNode

		For i = 0 To LibDataEthernet.Count - 1

			MTIndex = tvwSystemObjects.Nodes(SNIndex).Nodes.IndexOfKey("man:" & LibDataEthernet(i).Manufacturer)
			If MTIndex = -1 Then
				n = New TreeNode
				n.Name = "man:" & LibDataEthernet(i).Manufacturer
				n.Text = LibDataEthernet(i).Manufacturer
				tvwSystemObjects.Nodes(SNIndex).Nodes.Add(n)
				MTIndex = n.Index
			End If

			MIndex = tvwSystemObjects.Nodes(SNIndex).Nodes(MTIndex).Nodes.IndexOfKey("type:" & LibDataEthernet(i).DeviceType)
			If MIndex = -1 Then
				n = New TreeNode
				n.Name = "type:" & LibDataEthernet(i).DeviceType
				n.Text = LibDataEthernet(i).DeviceType
				tvwSystemObjects.Nodes(SNIndex).Nodes(MTIndex).Nodes.Add(n)
				MIndex = n.Index
			End If

			For j As Integer = 0 To LibDataEthernet(i).Models.Count - 1
				Dim DIndex As Integer = tvwSystemObjects.Nodes(SNIndex).Nodes(MTIndex).Nodes(MIndex).Nodes.IndexOfKey("model:" & LibDataEthernet(i).Models(j))
				If DIndex = -1 Then
					n = New TreeNode
					' Model node names carry the library entry and model indices, so the third
					' model of the second entry is named "model:1:2".
					n.Name = "model:" & i & ":" & j
					n.Text = LibDataEthernet(i).Models(j)
					tvwSystemObjects.Nodes(SNIndex).Nodes(MTIndex).Nodes(MIndex).Nodes.Add(n)
				End If
			Next

		Next

	End Sub
End Class
