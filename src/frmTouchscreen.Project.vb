Imports System.IO

Partial Public Class frmTouchscreen
	Inherits System.Windows.Forms.Form

#Region "Form Routines"
	''' <summary>
	''' Builds fresh project state, then either creates a blank "Page 1" or loads TSFilePath.
	''' SetModelData runs before any layout because SetDrawingWindow reads ScreenWidth, ScreenHeight
	''' and GotRotary.
	''' </summary>
	Private Sub frmTouchScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'this si run upon loading of the form
		TSSystem = New clsTSSystem
		TSSettings = Nothing
		TSSystem.NewNetworkConfig()
		' An unset or missing graphics folder falls back to "Device Suite\Graphics" under My
		' Documents.
		If Directory.Exists(My.Settings.GraphicsFilePath) = False Then My.Settings.GraphicsFilePath = ""
		If My.Settings.GraphicsFilePath = "" Then
			My.Settings.GraphicsFilePath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Device Suite\Graphics"
		End If
		' Each form load starts with empty lists, which LoadData or AddNewPageToPageList then
		' fill.
		Pages = New List(Of TSPageStruct)
		Images = New List(Of TSImageStruct)
		SystemObjects = New List(Of TSSystemObject)
		SelectedObjects = New List(Of mdTSObjects.TSSelectedObjects)
		Scripts = New List(Of clsTSDataFileEntry)
		SetModelData()
		If TSFilePath = "" Then
			AddNewPageToPageList(Pages, "Page 1", PageTypes.PageType_Normal)
		Else
			LoadData(TSFilePath)
			SelectPage(1)
		End If
		' A StartPageID of 0 is taken to mean no settings were read, so InitSystemSettings
		' supplies them.
		If TSSettings.StartPageID = 0 Then InitSystemSettings()
		Picture1.AllowDrop = True
		SetPageTreeview()
		ClearSelectedObjectProperties()
		SetDrawingWindow()
		ShowBackgroundsTab()
		' A rejected password leaves the form minimised, and frmTouchscreen_Shown then closes it.
		If bPasswordError Then Me.WindowState = FormWindowState.Minimized
	End Sub
	''' <summary>
	''' Offers one save prompt when bChanges is set; choosing No discards the edits.
	''' MainProjectDisable runs whether or not the user saved.
	''' </summary>
	Private Sub frmTouchscreen_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
		If bChanges Then
			Dim R As MsgBoxResult = MsgBox("You have unsaved changes, would you like to save them now?", vbYesNo)
			If R = vbYes Then DoSave()
		End If
		frmMain.MainProjectDisable()
	End Sub
	''' <summary>
	''' Re-lays out all three work areas on every resize. The text preview is regenerated only while
	''' the tab at index 2 is selected.
	''' </summary>
	Private Sub frmTouchscreen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		SetDrawingWindow()
		SetSystemObjectWindow()
		SetScriptingWindow()
		If TabControl1.SelectedIndex = 2 Then CreateTextImage()
	End Sub

	Private Sub frmTouchscreen_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		' bChanges is cleared first so FormClosing does not offer to save a file that was never
		' unlocked.
		If bPasswordError Then
			bChanges = False
			Me.Close()
			Return
		End If
		' Clearing bLoading here also covers a load that ended in an exception, where LoadData
		' leaves it True.
		bLoading = False
		SelectPage(1)
	End Sub

	Private Sub frmTouchscreen_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = Keys.Delete Then
			' The cursor is converted to SplitCentre.Panel1 client coordinates to compare with
			' Picture1.Bounds, so Delete acts only while the pointer is over the page image.
			If Picture1.Bounds.Contains(SplitCentre.Panel1.PointToClient(Cursor.Position)) Then
				DeleteSelectedObjects()
				SetPageTreeview()
			End If
		End If
	End Sub
	Private Sub frmTouchscreen_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
		' Refreshes the edit commands: cut and copy need a selection, and paste needs a pending
		' cut or copy.
		If SelectedObjects.Count > 0 Then
			CutCopyEnable()
		Else
			CutCopyDisable()
		End If
		If SelectionCopy Or SelectionCut Then
			PasteEnable()
		Else
			PasteDisable()
		End If
	End Sub
#End Region

#Region "Set the window sizes"
	''' <summary>
	''' Fits the model screen into TabControl2 minus a 35-pixel margin on each side and 30 pixels
	''' for labels. It scales by width first, then by height if that overflows.
	''' </summary>
	Sub SetDrawingWindow()
		'#################################################################################################
		'Purpose: set the position and sizes of the controls in the window
		'         depending upon its size
		'
		Dim IdealW As Integer
		Dim IdealH As Integer
		Dim iWidth As Integer = TabControl2.Width
		Dim iHeight As Integer = TabControl2.Height - 26
		Dim ScreenW As Integer = ScreenWidth
		Dim ScreenH As Integer = ScreenHeight
		Dim OX As Integer = 35
		Dim OY As Integer = 30
		Dim BackgroundR As UInteger
		Dim L As UInteger
		'use the space available minus margins (35) and labels (30)
		Try
			' The widened ScreenW leaves an extra quarter of the width, which becomes Picture2's
			' width below.
			If TSModel = "TS35V" Then
				'the screen is very wide, so to keep the window narrower, show it scaled down
				ScreenW *= 5 / 4
			End If
			' Example for TS35V in an 800 x 600 tab: ScreenW is 400 and iHeight 574, so
			' ScreenScaler = (800-70)/400 = 1.825. The 438-pixel height fits within 474, so
			' Picture1 is 584 x 438 at left 35, top 68, and Picture2 is (400-320)*1.825 = 146
			' wide.
			ScreenScaler = (iWidth - OX * 2) / ScreenW
			If (ScreenScaler * ScreenHeight > (iHeight - (OX * 2 + OY))) Then
				ScreenScaler = (iHeight - OX * 2 - OY) / ScreenH
			End If
			' Top and Left centre using the widened ScreenW, so on TS35V the screen and dial are
			' centred together.
			Picture1.Top = CType((iHeight - (ScreenH * ScreenScaler)) / 2, Integer)
			Picture1.Left = CType((iWidth - (ScreenW * ScreenScaler)) / 2, Integer)
			' Picture1 uses the real screen size, not ScreenW, so on TS35V the dial fills the
			' remaining scaled width.
			Picture1.Width = CType((ScreenWidth * ScreenScaler), Integer)
			Picture1.Height = CType((ScreenHeight * ScreenScaler), Integer)
			If GotRotary = False Then
				Picture2.Visible = False
			End If
			If TSModel = "TS35V" Then
				'show the rotary dial
				Picture2.Visible = True
				Picture2.Top = Picture1.Top
				Picture2.Left = Picture1.Left + Picture1.Width + 1
				Picture2.Height = Picture1.Height
				Picture2.Width = CType((ScreenW - ScreenWidth) * ScreenScaler, Integer)
			End If
			' A row 6 pixels below the screen image, shared by the grid controls and the mouse
			' position readout.
			BackgroundR = Picture1.Top + Picture1.Height + 6

			'position the grid checkboxes
			chkGrid.Left = Picture1.Left
			chkGrid.Top = BackgroundR
			udGrid.Top = BackgroundR - 1
			udGrid.Left = chkGrid.Left + 93

			lblPanelType.Text = TSModel & " (" & CStr(ScreenWidth) & " x " & CStr(ScreenHeight) & ")"
			lblPanelType.Left = CType((tpDesign.Width / 2) - (lblPanelType.Width / 2), Integer)
			lblPanelType.Top = Picture1.Top - 14

			'position the labels and current position values
			lblMouseScreenPositionX.Top = BackgroundR
			lblMouseScreenPositionY.Top = BackgroundR
			lblMouseScreenPositionXLabel.Top = BackgroundR
			lblMouseScreenPositionYLabel.Top = BackgroundR
			' Centres the X/Y readout: the labels sit at 0 and 50 and the values at 12 and 62
			' pixels from a point 49 left of centre.
			L = CType((tpDesign.Width / 2) - 49, UInteger)
			lblMouseScreenPositionXLabel.Left = L
			lblMouseScreenPositionX.Left = CType(L + 12, UInteger)
			lblMouseScreenPositionYLabel.Left = CType(L + 50, UInteger)
			lblMouseScreenPositionY.Left = CType(L + 62, UInteger)
			tvwPages.Height = SplitLeft.Panel1.Height - 30
		Catch ex As Exception

		End Try

	End Sub
	''' <summary>
	''' Splits the tab into two equal columns around a 60-pixel gap. The Add and Remove buttons sit
	''' in that gap, 40 above and 10 below the vertical centre.
	''' </summary>
	Sub SetSystemObjectWindow()
		'#################################################################################################
		'Purpose: set the position and sizes of the controls in the window
		'         depending upon its size
		'
		Dim w As Integer = TabControl2.Width
		Dim h As Integer = TabControl2.Height
		tvwSystemObjects.Height = h - 60
		tvwSystemObjects.Width = CType((w / 2) - 30, Integer)
		lstIncludedObjects.Height = h - 60
		lstIncludedObjects.Left = CType((w / 2) + 30, Integer)
		lblIncludedSystemObjects.Left = lstIncludedObjects.Left
		lstIncludedObjects.Width = w - lstIncludedObjects.Left - 12

		btnAddSystemObject.Left = CType(((w / 2) - 15), Integer)
		btnAddSystemObject.Top = CType(((h / 2) - 40), Integer)
		btnRemoveSystemObject.Left = CType(((w / 2) - 15), Integer)
		btnRemoveSystemObject.Top = CType(((h / 2) + 10), Integer)
	End Sub
	''' <summary>
	''' Anchors the action list and attributes group to a 194-pixel right column and places
	''' grpControls 40 pixels further left. lstScript stretches to 6 pixels short of grpControls,
	''' and the event caption font is refitted because lblSelectedEvent takes lstScript's width.
	''' </summary>
	Sub SetScriptingWindow()
		'#################################################################################################
		'Purpose: set the position and sizes of the controls in the window
		'         depending upon its size
		'
		Dim w As Integer = TabControl2.Width
		Dim h As Integer = TabControl2.Height
		grpAttributes.Top = h - 196
		grpAttributes.Left = w - 194

		tvwActionList.Left = w - 194
		tvwActionList.Height = h - 224

		grpControls.Left = w - 234
		grpControls.Top = CType(((h / 2) - (grpControls.Height / 2)), Integer)

		lblScriptActions.Left = tvwActionList.Left + 1
		tvwEventList.Height = h - 60
		lstScript.Width = grpControls.Left - 6 - lstScript.Left
		lstScript.Height = h - 60

		lblSelectedEvent.Left = lstScript.Left + 1
		lblSelectedEvent.Width = lstScript.Width

		CheckSelectedEventFontSize()
	End Sub
	''' <summary>
	''' Holds the last font CheckSelectedEventFontSize created, so it can be disposed when replaced.
	''' </summary>
	Private SelectedEventFont As Font
	''' <summary>
	''' Starts from lblScriptActions' font on each call, then steps a bold copy down by 0.25 point
	''' until the label's preferred width fits or the size reaches 0.25. Text that fits at 7.5 point
	''' takes three passes (8.0, 7.75, 7.5), and each superseded font it made is disposed.
	''' </summary>
	Sub CheckSelectedEventFontSize()
		Dim fontsize As Single = 8.25
		lblSelectedEvent.Font = lblScriptActions.Font
		If SelectedEventFont IsNot Nothing Then SelectedEventFont.Dispose()
		SelectedEventFont = Nothing
		While lblSelectedEvent.PreferredWidth > lblSelectedEvent.Width AndAlso fontsize > 0.25
			fontsize -= 0.25
			Dim f As New Font(lblSelectedEvent.Font.FontFamily, fontsize, FontStyle.Bold)
			lblSelectedEvent.Font = f
			If SelectedEventFont IsNot Nothing Then SelectedEventFont.Dispose()
			SelectedEventFont = f
		End While
	End Sub
	Sub SetModelData()
		' Sets the pixel size of each supported panel model; only TS35V has the rotary dial. An
		' unknown model closes the form.
		Select Case TSModel
			Case "TS24"
				ScreenWidth = 240
				ScreenHeight = 320
				GotRotary = False
			Case "TS35V"
				ScreenWidth = 320
				ScreenHeight = 240
				GotRotary = True
			Case "TS43"
				ScreenWidth = 480
				ScreenHeight = 272
				GotRotary = False
			Case Else
				Me.Close()
		End Select
	End Sub
#End Region

#Region "Save and load routines"
	''' <summary>
	''' load a file
	''' </summary>
	''' <param name="fn"></param>
	''' <remarks></remarks>
	Sub LoadData(fn As String)
		' Reads a series of entries, each a 10-byte header whose DataLength gives the number of
		' data bytes that follow. The first header carries only the model. After that, ID1 picks
		' the area (0 settings and system objects, 16 network, 32 page objects, 48 images, 128
		' scripts), and for 0, ID2 picks the setting. Script entries are kept as read so SaveData
		' can write them back.
		Dim iSR As FileStream = Nothing
		Try
			bLoading = True
			Dim ds As clsTSDataFileEntry
			Dim MV As Boolean
			Dim Rsp As String
			If My.Computer.FileSystem.FileExists(fn) Then
				iSR = File.OpenRead(fn)
				ds = New clsTSDataFileEntry
				' Cleared so that a file with no password entry ends with an empty password.
				TSSettings.Password = ""
				'the first entry must be the model type
				iSR.Read(ds.Header, 0, 10)
				TSModel = TSSystem.DecodeModelHeader(ds.Header)
				'get the rest of the file
				Do While iSR.Position < iSR.Length
					MV = False
					'get the data header
					ds = New clsTSDataFileEntry
					iSR.Read(ds.Header, 0, 10)
					'get the data package
					If ds.DataLength <> 0 Then
						' A DataLength past the end of the file means the file is cut short or in
						' another format. The exception reaches the Catch below and is shown as a
						' message.
						If ds.DataLength > iSR.Length - iSR.Position Then
							iSR.Close()
							Throw New InvalidDataException("The file is not a valid Device Suite file.")
						End If
						ReDim ds.Data(ds.DataLength - 1)
						iSR.Read(ds.Data, 0, CType(ds.DataLength, Integer))
					End If

					Select Case ds.ID1
						Case 0
							Select Case ds.ID2
								Case 2
									TSSettings.StartPageID = ds.Word2
								Case 3
									TSSettings.ScreenTimeout = ds.VAL0
								Case 4
									TSSettings.ScreenBrightness = ds.VAL0
								Case 5
									TSSettings.Password = ds.DataString
									' The typed text must match exactly. A mismatch sets
									' bPasswordError, stops reading after this entry and makes the
									' form minimise and close.
									Rsp = InputBox("Password -", "Protected File")
									If Rsp <> TSSettings.Password Then
										MsgBox("Incorrect password.")
										bPasswordError = True
										MV = True
									End If
								Case 32
									DecodeSystemObject(SystemObjects, ds)
								Case 33
									DecodeSystemObject(SystemObjects, ds)
								Case 34
									DecodeSystemObject(SystemObjects, ds)
								Case 35
									DecodeSystemObject(SystemObjects, ds)
								Case 128
									DecodeSystemObject(SystemObjects, ds)
							End Select
						Case 16
							TSSystem.DecodeNetworkSetting(ds)
						Case 32
							DecodePageObject(Pages, ds)
						Case 48
							DecodeImage(Images, ds)
						Case 128
							Scripts.Add(ds)
					End Select
					If MV Then Exit Do
				Loop
				iSR.Close()
				iSR.Dispose()
			End If
			' Reached only when no exception occurred.
			bLoading = False
		Catch ex As Exception
			If iSR IsNot Nothing Then iSR.Dispose()
			MsgBox(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' save a file
	''' </summary>
	''' <param name="fn"></param>
	''' <remarks></remarks>
	Sub SaveData(ByVal fn As String)

		Dim ds As clsTSDataFileEntry
		Dim SW As FileStream

		' Keeps one backup: "Name.dsf" is copied over any earlier "Name_bak.dsf" before the
		' original is deleted and rewritten.
		If My.Computer.FileSystem.FileExists(fn) Then
			My.Computer.FileSystem.CopyFile(fn, fn.Replace(".dsf", "_bak.dsf"), True)
			My.Computer.FileSystem.DeleteFile(fn)
		End If
		SW = File.OpenWrite(fn)
		Try
			'the first data MUST be the Model type
			ds = TSSystem.EncodeModelHeader(TSModel)
			SW.Write(ds.Header, 0, 10)
			'the second data MUST be the system settings data
			Dim SystemSettingsChunk As List(Of clsTSDataFileEntry) = EncodeSystemSettings()
			WriteChunk(SW, SystemSettingsChunk)
			'the third must be the system objects
			Dim SystemObjectsChunk As List(Of clsTSDataFileEntry) = EncodeSystemObjects(SystemObjects)
			WriteChunk(SW, SystemObjectsChunk)
			'and the fourth must be the network settings data
			Dim NetworkConfigChunk As List(Of clsTSDataFileEntry) = TSSystem.EncodeNetworkSettings()
			WriteChunk(SW, NetworkConfigChunk)
			'and the fifth must be the page data
			Dim PagesChunk As List(Of clsTSDataFileEntry) = EncodePageObjects(Pages)
			WriteChunk(SW, PagesChunk)
			'and the sixth must be the script data
			RemoveEmptyScripts()
			WriteChunk(SW, Scripts)
			'get the used images
			CreateUsedImageList(Pages, Images, UsedImages)

			'and the seventh must be the image data
			Dim ImagesChunk As List(Of clsTSDataFileEntry) = EncodeImages(UsedImages, Images)
			WriteChunk(SW, ImagesChunk)

			' The title shows the part of the path after the last backslash.
			TSFileName = Mid(fn, InStrRev(fn, "\") + 1)
			TSFilePath = fn
			Me.Text = TSFileName
		Finally
			' Finally closes the stream even when encoding throws. That exception then propagates
			' past the bChanges reset, so unsaved changes still prompt.
			SW.Close()
		End Try
		bChanges = False
	End Sub
	'write the data
	Private Sub WriteChunk(ByRef SW As FileStream, ByRef Chunk As List(Of clsTSDataFileEntry))
		'get each section - SystemObjects, Networking and Pages and write it to file
		'check that this chunk has been decoded - return if not
		If IsNothing(Chunk) Then Return
		If IsNothing(SW) Then Return
		'each section is put together in order of: 
		'model, system settings, system objects, network settings, page data, script, image data
		'the chunk data is a series of clsTSDataFileEntry, so write out in sequence
		For Each ds In Chunk
			'write the header
			SW.Write(ds.Header, 0, 10)
			'if there is data, write it out
			If ds.DataLength > 0 Then
				' Data is written only for a positive DataLength, matching LoadData, which reads
				' data only when the length is nonzero.
				SW.Write(ds.Data, 0, ds.DataLength)
			End If
		Next
	End Sub

	Sub DoSave()
		' With no saved path, saving falls back to Save As.
		If TSFilePath = "" Then
			DoSaveAs()
		Else
			SaveData(TSFilePath)
		End If
	End Sub

	Sub DoSaveAs()
		SFD1.InitialDirectory = My.Settings.ProjectFilePath
		SFD1.Filter = "Device Suite Files|*.dsf"
		If TSFileName = "" Then
			SFD1.FileName = ""
		Else
			SFD1.FileName = Mid(TSFileName, InStrRev(TSFileName, "\") + 1)
		End If
		' Cancel returns without saving, so bChanges and TSFilePath are unchanged.
		If SFD1.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
		SaveData(SFD1.FileName)
	End Sub
	Sub RemoveEmptyScripts()
		If IsNothing(Scripts) Then Return
		' Walks backwards so RemoveAt does not shift entries still to be checked.
		For n = Scripts.Count - 1 To 0 Step -1
			If Scripts(n).ID1 = 128 And Scripts(n).ID2 = 1 And Scripts(n).DataLength = 0 Then
				Scripts.RemoveAt(n)
			End If
		Next
	End Sub

#End Region

#Region "Page routines"
	''' <summary>
	''' Finds the page by a linear search on PageID. With no pages, CurrentPage becomes Nothing and
	''' the editor controls hide; if no page has the ID, CurrentPage keeps its previous value.
	''' DrawPage runs in every case.
	''' </summary>
	Sub SelectPage(ByVal PageID As Integer)
		If Pages.Count = 0 Then
			PageID = -1
			CurrentPage = Nothing
		Else
			For Each p As TSPageStruct In Pages
				If p.PageID = PageID Then
					CurrentPage = p
					Exit For
				End If
			Next
		End If
		If IsNothing(CurrentPage) Then
			Picture1.Visible = False
			Picture2.Visible = False
			udGrid.Visible = False
			chkGrid.Visible = False
			lblPageLayout.Text = "Page Layout"
		Else
			Picture1.Visible = True
			If GotRotary Then Picture2.Visible = True
			lblPageLayout.Text = "Page Layout - " & CurrentPage.PageName
			chkGrid.Visible = True
			If chkGrid.Checked Then udGrid.Visible = True
		End If
		DrawPage()
	End Sub

	Sub SetPageProperties(ByVal PageID As Integer)
		' Only CurrentPage decides whether the background controls are enabled.
		If IsNothing(CurrentPage) Then
			btnSelectBackgroundImage.Enabled = False
			lblBackgroundImageName.Visible = False
		Else
			btnSelectBackgroundImage.Enabled = True
			lblBackgroundImageName.Visible = True
		End If
	End Sub

	Sub SetBackground(ByVal Filename As String)
		' The old background goes through RemoveImageTest before the new file is loaded and its ID
		' stored. EditPage writes the changed CurrentPage back into Pages.
		RemoveImageTest(Pages, Images, CurrentPage.BackgroundID)
		Dim ImageID As Integer = LoadImage(Images, Filename)
		CurrentPage.BackgroundID = ImageID
		EditPage(Pages, CurrentPage.PageID, CurrentPage)
		DrawPage()
		bChanges = True
		' The first background chosen names the theme, so "...\Blue.png" gives "Blue"; later
		' backgrounds leave ThemeName as it is.
		If ThemeName = "" Then
			ThemeName = Mid(Filename, InStrRev(Filename, "\") + 1)
			ThemeName = Mid(ThemeName, 1, InStrRev(ThemeName, ".") - 1)
		End If
	End Sub

	Sub AddButtonToPage(ByVal PageID As Integer, ByVal UpImageFilename As String)
		Dim ObjectData As List(Of Byte)
		Dim DownImageID As Integer
		Dim Files() As String
		Dim NewObject As TSObjectStruct
		Dim ObjectID As Integer
		Dim Folder As String
		Dim UpImageID As Integer = LoadImage(Images, UpImageFilename)
		DownImageID = 0
		' Folder is the pressed image's path up to and including the last separator, with either
		' slash accepted.
		Folder = Mid(UpImageFilename, 1, InStrRev(UpImageFilename.Replace("\", "/"), "/"))
		Files = Directory.GetFiles(Folder)
		' The first file in that folder whose name starts with "down." becomes the second image;
		' with none, DownImageID stays 0.
		For Each ImageFile As String In Files
			If ImageFile.Replace("\", "/").Contains("/down.") Then
				DownImageID = LoadImage(Images, ImageFile)
				Exit For
			End If
		Next
		' GetNextObjectID is given the whole Pages list, not just the target page.
		ObjectID = GetNextObjectID(Pages)
		' Position and size come from the selected-control text boxes; CUShort throws if a box is
		' empty, not numeric or outside 0 to 65535.
		ObjectData = CreateButtonObject(New TSObjectProperties With {
			.X = CUShort(txtSelectedControlX.Text),
			.Y = CUShort(txtSelectedControlY.Text),
			.Width = CUShort(txtSelectedControlWidth.Text),
			.Height = CUShort(txtSelectedControlHeight.Text),
			.Image1ID = UpImageID,
			.Image2ID = DownImageID,
			.Active = True,
			.Visible = True,
			.HoldPeriod = Convert.ToByte(nudHoldTime.Value)})
		NewObject = New TSObjectStruct
		NewObject.ObjectID = ObjectID
		NewObject.ObjectName = txtSelectedObjectName.Text
		' Object type codes used here: 3 button, 4 static text, 5 active text, 6 bargraph, 7
		' slider.
		NewObject.ObjectType = 3
		NewObject.ObjectData = ObjectData
		With GetPage(Pages, PageID)
			' When AddObject refuses, nothing is selected or redrawn and bChanges is not set.
			If Not AddObject(.Objects, NewObject) Then Exit Sub
			SelectObject(PageID, ObjectID)
			DrawPage()
			bChanges = True
		End With
	End Sub

	Sub AddStaticTextToPage(ByVal PageID As Integer)
		' Needs the rendered preview, a PictureBox as the panel's first control; without one,
		' nothing is added.
		If pnlAddTextImage.Controls.Count = 0 Then Return
		Dim ObjectData As List(Of Byte)
		Dim ImageID As Integer
		Dim NewObject As TSObjectStruct
		Dim ObjectID As Integer
		Dim TextImage As PictureBox = CType(pnlAddTextImage.Controls(0), PictureBox)
		' The preview bitmap is stored as a new image, so static text is drawn from a picture
		' rather than a font.
		ImageID = AddImage(Images, CType(TextImage.Image, Bitmap))
		ObjectID = GetNextObjectID(Pages)
		ObjectData = CreateStaticTextObject(New TSObjectProperties With {
			.X = CUShort(txtSelectedControlX.Text),
			.Y = CUShort(txtSelectedControlY.Text),
			.Width = CUShort(txtSelectedControlWidth.Text),
			.Height = CUShort(txtSelectedControlHeight.Text),
			.Image1ID = ImageID,
			.Active = False,
			.Visible = True,
			.HoldPeriod = Convert.ToByte(nudHoldTime.Value)})
		NewObject = New TSObjectStruct
		NewObject.ObjectID = ObjectID
		NewObject.ObjectName = "Object " & CStr(ObjectID)
		NewObject.ObjectType = 4
		NewObject.ObjectData = ObjectData
		With GetPage(Pages, PageID)
			If Not AddObject(.Objects, NewObject) Then Exit Sub
			SelectObject(PageID, ObjectID)
			DrawPage()
			bChanges = True
		End With
	End Sub

	Sub AddBargraphToPage(ByVal PageID As Integer, ByVal FolderName As String)
		Dim ObjectData As List(Of Byte)
		Dim FirstImageID As Integer, SecondImageID As Integer
		Dim NewObject As TSObjectStruct
		Dim ObjectID As Integer
		LoadBargraphImages(Images, FolderName, FirstImageID, SecondImageID)
		ObjectID = GetNextObjectID(Pages)
		' Bargraphs start with a range of 0 to 100 and a value of 0.
		ObjectData = CreateBargraphObject(New TSObjectProperties With {
			.X = CUShort(txtSelectedControlX.Text),
			.Y = CUShort(txtSelectedControlY.Text),
			.Width = CUShort(txtSelectedControlWidth.Text),
			.Height = CUShort(txtSelectedControlHeight.Text),
			.Image1ID = FirstImageID,
			.Image2ID = SecondImageID,
			.Active = True,
			.Visible = True,
			.MinValue = 0,
			.MaxValue = 100,
			.InitialValue = 0})
		NewObject = New TSObjectStruct
		NewObject.ObjectID = ObjectID
		NewObject.ObjectName = txtSelectedObjectName.Text
		NewObject.ObjectType = 6
		NewObject.ObjectData = ObjectData
		With GetPage(Pages, PageID)
			If Not AddObject(.Objects, NewObject) Then Exit Sub
			SelectObject(PageID, ObjectID)
			DrawPage()
			bChanges = True
		End With
	End Sub

	Sub AddSliderToPage(ByVal PageID As Integer, ByVal FolderName As String)
		Dim ObjectData As List(Of Byte)
		Dim FirstImageID As Integer, SecondImageID As Integer
		Dim NewObject As TSObjectStruct
		Dim ObjectID As Integer
		Dim ThirdImageID As Integer
		LoadSliderImages(Images, FolderName, FirstImageID, SecondImageID, ThirdImageID)
		ObjectID = GetNextObjectID(Pages)
		' The slider also records the third image's width and height, read from Images after
		' LoadSliderImages returns its ID.
		ObjectData = CreateSliderObject(New TSObjectProperties With {
			.X = CUShort(txtSelectedControlX.Text),
			.Y = CUShort(txtSelectedControlY.Text),
			.Width = CUShort(txtSelectedControlWidth.Text),
			.Height = CUShort(txtSelectedControlHeight.Text),
			.Image1ID = FirstImageID,
			.Image2ID = SecondImageID,
			.Image3ID = ThirdImageID,
			.Image3Width = GetImage(Images, ThirdImageID).Width,
			.Image3Height = GetImage(Images, ThirdImageID).Height,
			.Active = True,
			.Visible = True,
			.MinValue = 0,
			.MaxValue = 100,
			.InitialValue = 0})
		NewObject = New TSObjectStruct
		NewObject.ObjectID = ObjectID
		NewObject.ObjectName = txtSelectedObjectName.Text
		NewObject.ObjectType = 7
		NewObject.ObjectData = ObjectData
		With GetPage(Pages, PageID)
			If Not AddObject(.Objects, NewObject) Then Exit Sub
			SelectObject(PageID, ObjectID)
			DrawPage()
			bChanges = True
		End With
	End Sub

	Sub AddActiveTextToPage(ByVal PageID As Integer)
		If pnlAddTextImage.Controls.Count = 0 Then Return
		Dim ObjectData As List(Of Byte)
		Dim NewObject As TSObjectStruct
		Dim ObjectID As Integer = GetNextObjectID(Pages)
		Dim Props As TSObjectProperties
		Props = New TSObjectProperties
		Props.X = CUShort(txtSelectedControlX.Text)
		Props.Y = CUShort(txtSelectedControlY.Text)
		Props.FontSize = Convert.ToByte(nudAddTextFontSize.Value)
		' When the combo box is visible, its size overrides the numeric up-down value.
		If cboAddTextFontSize.Visible Then Props.FontSize = CInt(cboAddTextFontSize.Text)
		Props.Active = True
		Props.Visible = True
		Props.InitialString = txtAddText.Text
		Props.InitialStringLength = txtAddText.Text.Length
		' The combo's index is what reaches CreateActiveTextObject, so reordering its items
		' changes the stored alignment.
		Props.Alignment = cboAddTextAlignment.SelectedIndex
		Props.Colour = AddTextFillColour
		ObjectData = CreateActiveTextObject(Props)
		NewObject = New TSObjectStruct
		NewObject.ObjectID = ObjectID
		NewObject.ObjectName = "Object " & CStr(ObjectID)
		NewObject.ObjectType = 5
		NewObject.ObjectData = ObjectData
		' Follows the same add sequence as the other object kinds, using a local page variable
		' instead of With.
		Dim Page As TSPageStruct = GetPage(Pages, PageID)
		If Not AddObject(Page.Objects, NewObject) Then Return
		SelectObject(PageID, ObjectID)
		DrawPage()
		bChanges = True
	End Sub
#End Region

End Class
