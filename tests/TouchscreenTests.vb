Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Each test drives frmTouchscreen through its visible controls, and reaches its private fields and
''' protected mouse handlers through reflection where no public way exists.
''' </summary>
Public Class TouchscreenTests

    ''' <summary>
    ''' The name, position and size the next placed object takes, as a drop on the page sets them.
    ''' </summary>
    Private Shared Sub PlaceNextObject(Touchscreen As frmTouchscreen)
        Touchscreen.txtSelectedObjectName.Text = "B1"
        ' The object covers 100 to 140 on both axes, so a later click at 100,100 or 110,110 lands
        ' on it.
        Touchscreen.txtSelectedControlX.Text = "100"
        Touchscreen.txtSelectedControlY.Text = "100"
        Touchscreen.txtSelectedControlWidth.Text = "40"
        Touchscreen.txtSelectedControlHeight.Text = "40"
    End Sub

    ''' <summary>
    ''' Creates a new project with one button named B1 at 100,100 on page 1. The button's 40x40 red
    ''' up image is written into a fresh temp folder.
    ''' </summary>
    Private Shared Function NewProjectWithButton(Model As String) As frmTouchscreen
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        Using Up As New Bitmap(40, 40)
            Graphics.FromImage(Up).Clear(Color.Red)
            Up.Save(Path.Combine(Folder, "up.png"), Imaging.ImageFormat.Png)
        End Using
        Dim Touchscreen As New frmTouchscreen With {.TSModel = Model}
        Touchscreen.Show()
        PlaceNextObject(Touchscreen)
        ' The image path is built with a backslash, so it matches how the form is handed paths
        ' elsewhere in these tests.
        Touchscreen.AddButtonToPage(1, Folder & "\up.png")
        Return Touchscreen
    End Function

    <Fact>
    Public Sub SavedProjectReopensWithItsPagesAndObjects()
        Dim Touchscreen As frmTouchscreen = NewProjectWithButton("TS43")
        Dim First As String = Path.GetTempFileName() & ".dsf"
        ' Save, reopen from that file, then save again. If the second save matches the first byte
        ' for byte, loading restored everything that saving writes.
        Touchscreen.SaveData(First)

        ' The saved file is given through TSFilePath before Show, and the model comes from
        ' GetProductText rather than the literal used for the first form.
        Dim Reopened As New frmTouchscreen With {.TSModel = GetProductText(202), .TSFilePath = First}
        Reopened.Show()
        Dim Second As String = Path.GetTempFileName() & ".dsf"
        Reopened.SaveData(Second)

        Assert.Equal("Page 1", Reopened.tvwPages.Nodes(0).Text)
        Assert.Equal(File.ReadAllBytes(First), File.ReadAllBytes(Second))
    End Sub

    Private Shared Sub Mouse(Touchscreen As frmTouchscreen, Handler As String, Buttons As MouseButtons, X As Integer, Y As Integer)
        ' Callers pass page coordinates. These are multiplied by the form's private ScreenScaler
        ' to get Picture1 pixels, so a scaler of 2 turns 100,100 into 200,200.
        Dim Scaler As Single = CSng(GetType(frmTouchscreen).GetField("ScreenScaler", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Touchscreen))
        ' MouseMove reads the cursor itself.
        Cursor.Position = Touchscreen.Picture1.PointToScreen(New Point(CInt(X * Scaler), CInt(Y * Scaler)))
        ' Control's protected handler is invoked on Picture1, so the form's MouseDown, MouseMove
        ' and MouseUp code runs as it would for a real event.
        GetType(Control).GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Touchscreen.Picture1,
            {New MouseEventArgs(Buttons, 1, CInt(X * Scaler), CInt(Y * Scaler), 0)})
    End Sub

    ''' <summary>
    ''' A click is a left press and release at the same point, with no move between them.
    ''' </summary>
    Private Shared Sub Click(Touchscreen As frmTouchscreen, X As Integer, Y As Integer)
        Mouse(Touchscreen, "OnMouseDown", MouseButtons.Left, X, Y)
        Mouse(Touchscreen, "OnMouseUp", MouseButtons.Left, X, Y)
    End Sub

    <Fact>
    Public Sub DraggingAnObjectStoresItsNewPosition()
        Dim Touchscreen As frmTouchscreen = NewProjectWithButton("TS24")
        ' This drags B1 from inside its square at 100,100 to 150,130.
        Mouse(Touchscreen, "OnMouseDown", MouseButtons.Left, 100, 100)
        Mouse(Touchscreen, "OnMouseMove", MouseButtons.Left, 150, 130)
        Mouse(Touchscreen, "OnMouseUp", MouseButtons.Left, 150, 130)

        ' After the drag, a click on the old spot must select nothing, so the X box stays empty.
        Click(Touchscreen, 100, 100)
        Assert.Equal("", Touchscreen.txtSelectedControlX.Text)
        Click(Touchscreen, 150, 130)
        ' The X text must survive a round trip through CInt, so it is stored as a plain whole
        ' number.
        Assert.Equal(Touchscreen.txtSelectedControlX.Text, CStr(CInt(Touchscreen.txtSelectedControlX.Text)))
        ' The test accepts 10 either side of the drop point 150,130 instead of an exact value.
        Assert.InRange(CInt(Touchscreen.txtSelectedControlX.Text), 140, 160)
        Assert.InRange(CInt(Touchscreen.txtSelectedControlY.Text), 120, 140)

        ' A press on empty page at 5,5 and a release at 200,200 must leave B1 named as the
        ' selection.
        Mouse(Touchscreen, "OnMouseDown", MouseButtons.Left, 5, 5)
        Mouse(Touchscreen, "OnMouseUp", MouseButtons.Left, 200, 200)
        Assert.Equal("B1", Touchscreen.txtSelectedObjectName.Text)
    End Sub

    <Fact>
    Public Sub ButtonFromTheToolboxKeepsItsDownImageAfterSaveAndReopen()
        Dim Graphics As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim Round As String = Path.Combine(Graphics, "Buttons", "Blue", "Round")
        Directory.CreateDirectory(Round)
        For Each Name As String In {"up", "down"}
            Using Image As New Bitmap(40, 40)
                Image.Save(Path.Combine(Round, Name & ".png"), Imaging.ImageFormat.Png)
            End Using
        Next
        ' ShowButtonsTab reads its thumbnails from this setting, so it must point at the new
        ' folder first.
        Device_Suite.My.MySettings.Default.GraphicsFilePath = Graphics
        Dim Touchscreen As New frmTouchscreen With {.TSModel = "TS43"}
        Touchscreen.Show()
        ' Mid from character 4 drops the first three characters of the thumbnail's name, which
        ' leaves the path the page is given.
        Touchscreen.ShowButtonsTab()
        PlaceNextObject(Touchscreen)
        ' As Picture1_DragDrop does for a button thumbnail dropped on the page.
        Touchscreen.AddButtonToPage(1, Mid(Touchscreen.flpButtons.Controls(0).Name, 4))
        Dim Saved As String = Path.GetTempFileName() & ".dsf"
        Touchscreen.SaveData(Saved)

        Dim Reopened As New frmTouchscreen With {.TSModel = "TS43", .TSFilePath = Saved}
        Reopened.Show()
        ' 110,110 lies inside B1's square, 100 to 140, so this click selects it on the reopened
        ' page.
        Click(Reopened, 110, 110)
        Assert.Equal("B1", Reopened.txtSelectedObjectName.Text)
        ' Two entries in the private Images list mean both the up and down images came back after
        ' reopening.
        Dim Images As IList = GetType(frmTouchscreen).GetField("Images", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Reopened)
        Assert.Equal(2, Images.Count)
    End Sub

    <Fact>
    Public Sub NewGraphicObjectsAreStoredAsLabelled()
        ' Hex digits only, so no folder name holds "on" or "off".
        Dim Graphics As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Graphics)
        Dim Picked As New List(Of String)
        ' Color.Name gives Red.png and Lime.png, so Picked(0) is red and Picked(1) is lime.
        For Each Shade As Color In {Color.Red, Color.Lime}
            Picked.Add(Path.Combine(Graphics, Shade.Name & ".png"))
            Using Image As New Bitmap(40, 40)
                ' The type is written out in full because the local string Graphics hides
                ' Drawing.Graphics here.
                Drawing.Graphics.FromImage(Image).Clear(Shade)
                Image.Save(Picked.Last, Imaging.ImageFormat.Png)
            End Using
        Next
        For Each Kind As String In {"Background", "Indicator", "Switch"}
            Dim NewObject As New frmNewGraphicObject With {.GraphicsFolder = Graphics}
            NewObject.Show()
            NewObject.cboObjectType.Text = Kind
            NewObject.txtObjectName.Text = "Lamp"
            ' Slot 1 is the background or the Off image, slot 2 the On image.
            AnswerDialogs(Sub() NewObject.btnSelectImage1.PerformClick(), Picked(0) & "|Open")
            If Kind <> "Background" Then AnswerDialogs(Sub() NewObject.btnSelectImage2.PerformClick(), Picked(1) & "|Open")
            NewObject.btnOk.PerformClick()
            If Kind = "Background" Then
                ' Only a background is checked by its file on disk; indicators and switches are
                ' checked by how they draw.
                Assert.True(File.Exists(Path.Combine(Graphics, "Backgrounds", "Lamp", "480x272.png")))
            Else
                Dim Touchscreen As New frmTouchscreen With {.TSModel = "TS43"}
                Touchscreen.Show()
                PlaceNextObject(Touchscreen)
                ' Each one is placed at 100,100 with size 40 from the folder its kind was saved
                ' under, Indicators\Created or Switches\Created.
                If Kind = "Indicator" Then
                    Touchscreen.AddIndicatorToPage(1, Graphics & "\Indicators\Created\Lamp")
                Else
                    Touchscreen.AddSwitchToPage(1, Graphics & "\Switches\Created\Lamp")
                End If
                ' Placed objects start off.
                Assert.Equal(Color.Red.ToArgb, CType(Touchscreen.Picture1.Image, Bitmap).GetPixel(113, 117).ToArgb)
            End If
        Next
    End Sub

    <Fact>
    Public Sub ManualAddressWithoutGatewaySavesAndReopens()
        Dim Touchscreen As frmTouchscreen = NewProjectWithButton("TS43")
        Touchscreen.btnNetworkSettings.PerformClick()
        ' This is the default instance that the test expects the settings button to have opened.
        Dim Settings As frmNetworkSettings = Device_Suite.My.MyProject.Forms.frmNetworkSettings
        Settings.rbnManualIP.Checked = True
        Settings.txtIP.Text = "192.168.1.50"
        Settings.txtMask.Text = "255.255.255.0"
        Settings.txtGateway.Text = ""
        ' The window has no shown MDI parent here, so PerformClick would not reach it.
        GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Settings.btnNetworkOk, {EventArgs.Empty})
        Dim Saved As String = Path.GetTempFileName() & ".dsf"
        Touchscreen.SaveData(Saved)

        Dim Reopened As New frmTouchscreen With {.TSModel = "TS43", .TSFilePath = Saved}
        Reopened.Show()
        Reopened.btnNetworkSettings.PerformClick()
        ' It is read again because My.Forms hands out a new instance once the previous one has
        ' been disposed.
        Settings = Device_Suite.My.MyProject.Forms.frmNetworkSettings
        ' The stored IP bytes are turned back into dotted form, so the check shows the address
        ' survived a save and reopen with an empty gateway.
        Assert.Equal("192.168.1.50", IPByteArray2String(Settings.NetworkSettings.IP))
        ' Closing the form keeps this instance from carrying over into other tests.
        Settings.Close()
    End Sub

End Class
