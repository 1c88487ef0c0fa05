' Adds two editor actions: exporting artwork to a folder and launching the device programmer.
' Export asks for a folder and a name. It then writes either a snapshot of the whole display or
' the state images of the one selected object into a subfolder with that name. Programming first
' saves unsaved changes so the programmer reads the current project file, and it keeps the chosen
' device location in LastProgrammed between runs.
Imports System.IO
Imports System.IO.Ports
Imports System.Drawing.Drawing2D
Imports System.IO.Compression
Imports Device_Suite.mdMain
Imports Device_Suite.mdTSPageHandlers
Imports Device_Suite.mdTSActionHandlers
Imports Device_Suite.mdTSImageHandlers
Imports Device_Suite.mdTSSystemObjects
Imports Device_Suite.mdTSObjects

Partial Public Class frmTouchscreen
    Inherits System.Windows.Forms.Form

    '//==================================
    '// DECLARATIONS
    '//==================================

    '// Main data file path

    '// Change flags

    '// Screen properties - To be set when loaded

    '//Screen elements

    '//Last programmed device

    Private Sub btnExportObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportObject.Click
        ' Export handles at most one object, so a multiple selection does nothing.
        If SelectedObjects.Count > 1 Then
            Exit Sub
        End If

        Dim SavePath As String = Nothing
        Dim ObjectName As String

        FBD1.RootFolder = Environment.SpecialFolder.Personal

        ' DialogResult.Cancel and MsgBoxResult.Cancel share the value 2, so this test catches a
        ' cancelled folder dialog.
        If FBD1.ShowDialog() = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        If IO.Directory.Exists(FBD1.SelectedPath) = False Then
            Exit Sub
        End If

        SavePath = FBD1.SelectedPath

        '//Get object name
        ObjectName = InputBox("Enter object name.")
        ' InputBox returns an empty string when cancelled, so a cancel and a blank name both stop
        ' here.
        If ObjectName = "" Then
            Exit Sub
        End If

        ' Nothing converts to 0 here, so this branch runs when no object is selected.
        If SelectedObjects.Count = Nothing Then
            '//No object selected, so save current display as image
            IO.Directory.CreateDirectory(SavePath + "/" + ObjectName)
            ' The snapshot is named by the screen size, e.g. a width of 800 and a height of 480
            ' give 800x480.png.
            Picture1.Image.Save(SavePath + "/" + ObjectName + "/" + CStr(ScreenWidth) + "x" + CStr(ScreenHeight) + ".png", Imaging.ImageFormat.Png)
            Exit Sub
        End If

        '//Get selected object
        Dim PageID As UInt16 = SelectedObjects(0).PageID
        Dim Page As TSPageStruct = GetPage(Pages, PageID)
        Dim ObjectID As UInt16 = SelectedObjects(0).ObjectID
        Dim Object1 As TSObjectStruct = GetObject(Page.Objects, ObjectID)

        If IsNothing(Object1) = True Then
            Exit Sub
        End If

        Dim Properties As TSObjectProperties = GetObjectProperties(Object1)

        '//Now save object specific elements
        SavePath = SavePath + "/" + ObjectName
        IO.Directory.CreateDirectory(SavePath)

        ' Each type writes its images under fixed file names; other types, such as text objects,
        ' leave the new folder empty.
        Select Case Object1.ObjectType
            Case ObjectTypeButton
                '//Two state images
                GetImage(Images, Properties.Image1ID).Save(SavePath + "/up.png", Imaging.ImageFormat.Png)
                GetImage(Images, Properties.Image2ID).Save(SavePath + "/down.png", Imaging.ImageFormat.Png)

            Case ObjectTypeBargraph
                '//Two state images
                GetImage(Images, Properties.Image1ID).Save(SavePath + "/empty.png", Imaging.ImageFormat.Png)
                GetImage(Images, Properties.Image2ID).Save(SavePath + "/full.png", Imaging.ImageFormat.Png)

            Case ObjectTypeSlider
                '//Handle and bar images
                GetImage(Images, Properties.Image1ID).Save(SavePath + "/empty.png", Imaging.ImageFormat.Png)
                GetImage(Images, Properties.Image2ID).Save(SavePath + "/full.png", Imaging.ImageFormat.Png)
                GetImage(Images, Properties.Image3ID).Save(SavePath + "/handle.png", Imaging.ImageFormat.Png)

            Case ObjectTypeSwitch
                '//Two state images
                GetImage(Images, Properties.Image1ID).Save(SavePath + "/on.png", Imaging.ImageFormat.Png)
                GetImage(Images, Properties.Image2ID).Save(SavePath + "/off.png", Imaging.ImageFormat.Png)

        End Select

    End Sub

    Private Sub btnProgrammer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgrammer.Click

        ' The programmer gets only TSFilePath, so saving first makes it use the latest edits.
        If bChanges = True Then
            '//Save project if changes made
            DoSave()
        End If

        Dim frm As New frmProgrammer2
        frm.SelectedDeviceLocation = LastProgrammed
        frm.ProgramFilePath = TSFilePath
        frm.ShowDialog()

        ' Reading the location back lets the next run start on the same device; a form shown with
        ' ShowDialog is not disposed on close, hence the explicit Dispose.
        LastProgrammed = frm.SelectedDeviceLocation
        frm.Dispose()

    End Sub

End Class
