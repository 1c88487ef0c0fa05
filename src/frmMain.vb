' Hosts the application's MDI main window: it opens keypad, RSM4, touchscreen, library and tool
' child windows, and routes File and Edit menu commands to whichever project window is active,
' choosing the form by its Name. At startup, Load reads a registry flag, stored settings and
' command-line arguments, then restores the window layout. Shown starts two timers: one loads the
' driver library and any file named on the command line, the other starts a background index
' download. GetUpdates parses that index into FWDownload, fetches firmware files, and can hide or
' restore the menu. FWTimer escalates offline warnings until the program writes a registry flag
' and exits.
Imports System.IO
Imports System.Net

Public Class frmMain

    ''' <summary>
    ''' Each of these three flags is set to True when the matching single-instance window is first
    ''' created, and is then used to bring that window to the front instead of opening a second one.
    ''' Nothing in this class sets them back to False.
    ''' </summary>
    Public LibraryOpen As Boolean = False
    Public ProgrammerOpen As Boolean = False
    Public NetworkProgrammerOpen As Boolean = False

    ''' <summary>
    ''' Kept current by MdiChildActivate for the three project form types, and cleared when no child
    ''' window is active.
    ''' </summary>
    Public OpenFormName As String
    Public OpenForm As Form
    ''' <summary>
    ''' Filled in by GetUpdates from the index entry whose Product is "DRIVERS". The same step
    ''' enables the driver manager menu item.
    ''' </summary>
    Public DriverPackageURL As String

    ''' <summary>
    ''' Holds a command-line argument containing ".dsf". It is opened by tmrDriverLoad_Tick only
    ''' after the driver library has loaded.
    ''' </summary>
    Private FileToLoad As String = ""

    ''' <summary>
    ''' End stops the process at once, so FormClosing does not run on this path and the window
    ''' layout is not written to settings.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        End
    End Sub

    ''' <summary>
    ''' Keeps a single library window. A second request only brings the existing frmLibrary to the
    ''' front.
    ''' </summary>
    Private Sub OpenDriverToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenDriverToolStripMenuItem1.Click
        If LibraryOpen Then
            For Each childForm As Form In MdiChildren
                If TypeOf childForm Is frmLibrary Then childForm.BringToFront()
            Next
            Exit Sub
        End If
        Dim ChildWindow As New frmLibrary
        ChildWindow.MdiParent = Me
        ' A stored top of 0 counts as "never saved", so a window saved exactly at the top edge
        ' opens centred instead.
        If My.Settings.LibraryTop <> 0 Then
            ChildWindow.Top = My.Settings.LibraryTop
            ChildWindow.Left = My.Settings.LibraryLeft
        Else
            ChildWindow.StartPosition = FormStartPosition.CenterScreen
        End If
        ChildWindow.Show()
        LibraryOpen = True
    End Sub

    ''' <summary>
    ''' Bounds are stored only when the window is not maximised. A session closed while maximised
    ''' therefore keeps the last normal-state size and position for the next restore.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If WindowState = FormWindowState.Maximized Then
            My.Settings.frmMainMaximised = True
        Else
            My.Settings.frmMainMaximised = False
            My.Settings.frmMainHeight = Height
            My.Settings.frmMainWidth = Width
            My.Settings.frmMainLeft = Left
            My.Settings.frmMainTop = Top
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The order matters. The disable flags are applied first, then menu visibility and
    ''' command-line options, then geometry, and last the folders that dialogs and downloads rely
    ''' on.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Load the current DS session protection flag
        Try
            Dim val As String
            ' GetValue returns Nothing when the key or value is missing, and Nothing is not equal
            ' to "True", so the menu stays visible. Any registry read failure is ignored.
            val = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\DamageSession", "Protected", Nothing)
            If val = "True" Then
                DisableDS()
            End If
        Catch ex As Exception
        End Try

        Try
            ' KillMe is stored by GetUpdates when the index sends SYDS=DISABLE, so the menu stays
            ' hidden across restarts until an index with SYDS=ENABLE arrives.
            If My.Settings.KillMe Then
                DisableDS()
            End If

            ' The parent touchscreen menu is hidden only when all three flags are off. Otherwise
            ' each disabled model entry is hidden one by one.
            If Not TS43Enabled And Not TS35VEnabled And Not TS24Enabled Then
                TouchscreenControllersToolStripMenuItem.Visible = False
            End If

            If Not TS43Enabled Then
                TS43ToolStripMenuItem.Visible = False
            End If

            If Not TS35VEnabled Then
                TS35VToolStripMenuItem.Visible = False
            End If

            If Not TS24Enabled Then
                TS24ToolStripMenuItem.Visible = False
            End If

            If Not MPEnabled Then
                MPSeriesMenuItem.Visible = False
            End If

            If KPProEnabled Then
                KPProSeriesToolStripMenuItem.Visible = True
                MsgBox("Pro Mode Running")
            End If

            ' "-SYAdmin" sets DevMode only, while "-IBAdmin" also sets SuperUser. Any argument
            ' containing ".dsf" anywhere is kept as the file to open, and with several such
            ' arguments the last one wins.
            For Each Var As String In My.Application.CommandLineArgs
                If Var = "-SYAdmin" Then
                    DevMode = True
                    SuperUser = False
                ElseIf Var = "-IBAdmin" Then
                    DevMode = True
                    SuperUser = True
                ElseIf Var.Contains(".dsf") Then
                    FileToLoad = Var
                End If
            Next

            SystemDS.CheckFolders()

            ' Position is restored first and size only when not maximised. The minimum then
            ' applies in every case, so saved values of 0 x 0 (for example, with nothing stored
            ' yet) become 1000 x 700.
            Top = My.Settings.frmMainTop
            Left = My.Settings.frmMainLeft
            If My.Settings.frmMainMaximised Then
                WindowState = FormWindowState.Maximized
            Else
                Width = My.Settings.frmMainWidth
                Height = My.Settings.frmMainHeight
            End If
            If Width < 1000 Then Width = 1000
            If Height < 700 Then Height = 700

            ' A negative saved coordinate recentres the window on the primary working area. For
            ' example, a working width of 1920 and a Width of 1000 give Left = (1920 - 1000) / 2 =
            ' 460.
            If Left < 0 Or Top < 0 Then
                Left = (Screen.PrimaryScreen.WorkingArea.Width - Width) / 2
                Top = (Screen.PrimaryScreen.WorkingArea.Height - Height) / 2
            End If

            ' The project and firmware folders are created here because the Open dialog and the
            ' firmware downloads in GetUpdates use these paths directly.
            If Not IO.Directory.Exists(My.Settings.ProjectFilePath) Then
                MkDir(My.Settings.ProjectFilePath)
            End If
            If Not IO.Directory.Exists(My.Settings.FirmwareFilePath) Then
                MkDir(My.Settings.FirmwareFilePath)
            End If

            ' Cleared at startup, so nothing counts as already copied until a copy sets Valid
            ' again.
            CopyButtonAttributes.Valid = False

        Catch ex As Exception
            MsgBox("MainLoadError-" & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Matches the child's Name string rather than its type. Keypad windows set Undo from CanUndo
    ''' and leave Redo unchanged. Touchscreen windows disable both Undo and Redo.
    ''' </summary>
    Private Sub frmMain_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate

        ' This happens when the last child closes or when no child is active. The cached
        ' references are cleared so that nothing points at a closed form.
        If IsNothing(Me.ActiveMdiChild) Then
            Me.OpenFormName = ""
            Me.OpenForm = Nothing
            Exit Sub
        End If

        Select Case Me.ActiveMdiChild.Name
            Case "frmKeypad"
                Me.OpenFormName = Me.ActiveMdiChild.Name
                Me.OpenForm = Me.ActiveMdiChild
                Me.SaveToolStripMenuItem.Enabled = True
                Me.SaveAsToolStripMenuItem.Enabled = True
                Me.CloseToolStripMenuItem.Enabled = True
                Me.mnuEdit.Visible = True

                If CType(Me.ActiveMdiChild, frmKeypad).CanUndo Then
                    Me.UndoToolStripMenuItem.Enabled = True
                Else
                    Me.UndoToolStripMenuItem.Enabled = False
                End If

            Case "frmRSM4"
                Me.OpenFormName = Me.ActiveMdiChild.Name
                Me.OpenForm = Me.ActiveMdiChild
                Me.SaveToolStripMenuItem.Enabled = True
                Me.SaveAsToolStripMenuItem.Enabled = True
                Me.CloseToolStripMenuItem.Enabled = True
                Me.mnuEdit.Visible = False

            Case "frmTouchscreen"
                Me.OpenFormName = Me.ActiveMdiChild.Name
                Me.OpenForm = Me.ActiveMdiChild
                Me.SaveToolStripMenuItem.Enabled = True
                Me.SaveAsToolStripMenuItem.Enabled = True
                Me.CloseToolStripMenuItem.Enabled = True
                Me.mnuEdit.Visible = True

                Me.UndoToolStripMenuItem.Enabled = False
                Me.RedoToolStripMenuItem.Enabled = False
            ' Other children only hide the Edit menu. OpenFormName and OpenForm keep pointing at
            ' the last project form that was active.
            Case Else
                Me.mnuEdit.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Dispatches on the active child's Name. Children of any other kind are ignored.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        Select Case Me.ActiveMdiChild.Name
            Case "frmKeypad"
                CType(Me.ActiveMdiChild, frmKeypad).DoSave()

            Case "frmRSM4"
                CType(Me.ActiveMdiChild, frmRSM4).DoSave()

            Case "frmTouchscreen"
                CType(Me.ActiveMdiChild, frmTouchscreen).DoSave()

        End Select
    End Sub

    ''' <summary>
    ''' Uses the same Name-based dispatch as Save, calling each form's Save As routine.
    ''' </summary>
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Select Case Me.ActiveMdiChild.Name
            Case "frmKeypad"
                CType(Me.ActiveMdiChild, frmKeypad).DoSaveAs()

            Case "frmRSM4"
                CType(Me.ActiveMdiChild, frmRSM4).DoSaveAs()

            Case "frmTouchscreen"
                CType(Me.ActiveMdiChild, frmTouchscreen).DoSaveAs()

        End Select
    End Sub

    ''' <summary>
    ''' FileName is cleared before the dialog opens. If it is still empty afterwards, the dialog was
    ''' cancelled.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click


        OpenFileDialog1.InitialDirectory = My.Settings.ProjectFilePath
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Device Suite Files|*.dsf"
        OpenFileDialog1.ShowDialog()

        If OpenFileDialog1.FileName = "" Then
            Exit Sub
        End If

        FileOpenHandler(OpenFileDialog1.FileName)

    End Sub

   
    ''' <summary>
    ''' With no children open, this only greys out Close, Save and Save As. Otherwise it closes the
    ''' active child.
    ''' </summary>
    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        If Me.MdiChildren.Count = 0 Then
            CloseToolStripMenuItem.Enabled = False
            SaveAsToolStripMenuItem.Enabled = False
            SaveToolStripMenuItem.Enabled = False
        Else
            Me.ActiveMdiChild.Close()
        End If
    End Sub

    ''' <summary>
    ''' For keypad windows, Cut is a script copy followed by a script delete. Touchscreen windows
    ''' supply their own cut. Other kinds are ignored.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        Select Case Me.ActiveMdiChild.Name
            Case "frmKeypad"
                CType(Me.ActiveMdiChild, frmKeypad).DoScriptCopy()
                CType(Me.ActiveMdiChild, frmKeypad).DoScriptDelete()


            Case "frmTouchscreen"
                CType(Me.ActiveMdiChild, frmTouchscreen).DoCut()
        End Select
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Select Case Me.ActiveMdiChild.Name
            Case "frmKeypad"
                CType(Me.ActiveMdiChild, frmKeypad).DoScriptCopy()

            Case "frmTouchscreen"
                CType(Me.ActiveMdiChild, frmTouchscreen).DoCopy()
        End Select
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Select Case Me.ActiveMdiChild.Name
            Case "frmKeypad"
                CType(Me.ActiveMdiChild, frmKeypad).DoScriptPaste()

            Case "frmTouchscreen"
                CType(Me.ActiveMdiChild, frmTouchscreen).DoPaste()
        End Select
    End Sub

    ''' <summary>
    ''' Undo and Redo act only on keypad windows.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        Select Case Me.ActiveMdiChild.Name
            Case "frmKeypad"
                CType(Me.ActiveMdiChild, frmKeypad).DoUndo()
        End Select
    End Sub

    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem.Click
        Select Case Me.ActiveMdiChild.Name
            Case "frmKeypad"
                CType(Me.ActiveMdiChild, frmKeypad).DoRedo()
        End Select
    End Sub

    ''' <summary>
    ''' frmProgrammer.Name reads the default instance's Name, which equals the design-time name that
    ''' each new frmProgrammer also carries.
    ''' </summary>
    Private Sub OpenProgrammerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenProgrammerToolStripMenuItem.Click
        If ProgrammerOpen Then
            For Each childForm As Form In MdiChildren
                If childForm.Name = frmProgrammer.Name Then childForm.BringToFront()
            Next
            Exit Sub
        End If

        Dim frm As New frmProgrammer
        frm.MdiParent = Me
        frm.StartPosition = FormStartPosition.CenterScreen

        frm.Show()
        ProgrammerOpen = True
    End Sub

    ''' <summary>
    ''' Identifies the file type from bytes 4 and 5 of its 8-byte header, read as a big-endian
    ''' number. Values below 51 and 60-62 open a keypad window, 101 opens RSM4, and 200-202 open a
    ''' touchscreen window. Any other value does nothing. For example, bytes 4,5 = 0x00,0xC9 give
    ''' 201, which opens OpenTS. Bytes 0x01,0x05 give 261, which matches no range.
    ''' </summary>
    Sub FileOpenHandler(ByVal filename As String)
        Dim Modelname As String

        'Open file to determine what type of file it is.
        Dim filestream As System.IO.FileStream
        ' If the file cannot be opened, the exception goes to the caller. The startup caller in
        ' tmrDriverLoad_Tick swallows it.
        filestream = System.IO.File.OpenRead(filename)

        ' Files shorter than 8 bytes are rejected before the header is read.
        If filestream.Length < 8 Then
            filestream.Close()
            MsgBox("Invalid file.")
            Exit Sub
        End If

        ' The window title is the file name after the last backslash. A path with no backslash
        ' gives InStrRev 0, so the whole string is used.
        Modelname = Mid(filename, InStrRev(filename, "\") + 1)
        Dim ModelCode(7) As Byte
        Dim ModelCodeInt As Integer
        filestream.Read(ModelCode, 0, 8)
        filestream.Close()
        ModelCodeInt = ModelCode(4) * 256 + ModelCode(5)

        If ModelCodeInt < 51 Then
            ' In both keypad ranges byte 4 must be 0, so the low byte alone equals the full code
            ' passed to GetProductText.
            OpenKP(GetProductText(ModelCode(5)), Modelname, filename)
            Exit Sub
        End If
        If (ModelCodeInt > 59) And (ModelCodeInt < 63) Then
            OpenKP(GetProductText(ModelCode(5)), Modelname, filename)
            Exit Sub
        End If

        If ModelCodeInt = 101 Then
            OpenRSM4(Modelname, filename)
            Exit Sub
        End If

        If (ModelCodeInt > 199) And (ModelCodeInt < 203) Then
            ' OpenTS receives the full code and looks up the model text itself. The window is
            ' titled with the file name.
            OpenTS(Modelname, filename, ModelCodeInt)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Uses the default form instance, so repeated clicks show the same window again rather than
    ''' creating a new one.
    ''' </summary>
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        frmOptions.MdiParent = Me
        frmOptions.Show()
    End Sub

    ''' <summary>
    ''' Each New-keypad item opens an empty keypad for the given model string, titled "Untitled".
    ''' The empty file name skips LoadData.
    ''' </summary>
    Private Sub KP8VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP8VToolStripMenuItem.Click
        OpenKP("KP8V", "Untitled", "")
    End Sub

    Private Sub KP10ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP10ToolStripMenuItem.Click
        OpenKP("KP10", "Untitled", "")
    End Sub

    Private Sub KPM4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KPM4ToolStripMenuItem.Click
        OpenKP("KPM4", "Untitled", "")
    End Sub

    Private Sub KP4VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP4VToolStripMenuItem.Click
        OpenKP("KP4V", "Untitled", "")
    End Sub

    Private Sub KPM6ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KPM6ToolStripMenuItem.Click
        OpenKP("KPM6", "Untitled", "")
    End Sub

    Private Sub KP6ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP6ToolStripMenuItem.Click
        OpenKP("KP6", "Untitled", "")
    End Sub

    Private Sub KP6VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP6VToolStripMenuItem.Click
        OpenKP("KP6V", "Untitled", "")
    End Sub

    Private Sub RC1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenKP("RC1", "Untitled", "")
    End Sub

    Private Sub KP4NVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP4NVToolStripMenuItem.Click
        OpenKP("KP4NV", "Untitled", "")
    End Sub

    Private Sub KP10NVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP10NVToolStripMenuItem.Click
        OpenKP("KP10NV", "Untitled", "")
    End Sub

    ''' <summary>
    ''' Copies a .dsl driver into LibraryFilePath\Manufacturer\Type\. Both folder names come from
    ''' the file's first two lines, "MANUFACTURER=" and "TYPE=". If either prefix is missing, the
    ''' import is aborted.
    ''' </summary>
    Private Sub ImportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportToolStripMenuItem.Click
        Dim NewFileName As String
        Dim Manu As String
        Dim ComType As String
        Dim NewFilePath As String
        Dim OldFileName As String
        Dim OldFileContents As String

        Dim Arr() As String

        OpenFileDialog1.FileName = ""

        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        OpenFileDialog1.Filter = "Device Suite Library Files|*.dsl"
        OpenFileDialog1.Title = "Select library file to import"

        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            OldFileName = OpenFileDialog1.FileName
            NewFileName = OldFileName
            NewFileName = "\" & Path.GetFileName(NewFileName)
            NewFilePath = ""
            ComType = ""
            Manu = ""

            OldFileContents = My.Computer.FileSystem.ReadAllText(OldFileName)
            ' CR is dropped and the text split at LF, so files with LF or CRLF line ends give the
            ' same lines, without line-end characters.
            Arr = Split(Replace(OldFileContents, vbCr, ""), vbLf)
            Manu = Arr(0)
            If Mid(Manu, 1, 13) <> "MANUFACTURER=" Then
                MsgBox("Invalid driver file, import aborted.")
                Exit Sub
            End If

            Manu = Mid(Manu, 14)
            ' ToTitleCase capitalises words in mixed or lower case, so "foo bar" becomes "Foo
            ' Bar". Words that are entirely upper case are left as they are.
            Manu = Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(Manu)

            ComType = Arr(1)
            If Mid(ComType, 1, 5) <> "TYPE=" Then
                MsgBox("Invalid driver file, import aborted.")
                Exit Sub
            End If

            ComType = Mid(ComType, 6)
            ' SERIAL maps to the RS232 folder and ETHERNET to Ethernet. Any other TYPE value is
            ' used as the folder name unchanged.
            If ComType = "SERIAL" Then
                ComType = "RS232"
            End If
            If ComType = "ETHERNET" Then
                ComType = "Ethernet"
            End If

            ' NewFileName already begins with "\". For example, library C:\Lib with
            ' MANUFACTURER=foo, TYPE=SERIAL and file x.dsl gives C:\Lib\Foo\RS232\x.dsl.
            NewFilePath = My.Settings.LibraryFilePath & "\" & Manu & "\" & ComType & NewFileName
            ' The resolved target must lie under the library root. A MANUFACTURER or TYPE value
            ' containing ".." that climbs out of the root aborts the import. The trailing
            ' separator stops a sibling folder such as C:\Lib2 from matching C:\Lib.
            Dim LibraryRoot As String = Path.GetFullPath(My.Settings.LibraryFilePath & "\")
            If Not LibraryRoot.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                LibraryRoot &= Path.DirectorySeparatorChar
            End If
            If Not Path.GetFullPath(NewFilePath).StartsWith(LibraryRoot, StringComparison.OrdinalIgnoreCase) Then
                MsgBox("Invalid driver file, import aborted.")
                Exit Sub
            End If
            ' An existing file is deleted only after the user says yes, so the copy that follows
            ' never meets an existing target.
            If My.Computer.FileSystem.FileExists(NewFilePath) Then
                If MsgBox("This file arelady exists in your driver library, do you want to overwrite it?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                Else
                    My.Computer.FileSystem.DeleteFile(NewFilePath)
                End If
            End If

            My.Computer.FileSystem.CopyFile(OldFileName, NewFilePath)
            ' Reloads the library so the imported driver appears.
            LibraryLoadData()
        End If
    End Sub

    ''' <summary>
    ''' Copies a chosen library file to a location the user picks. File.Copy is called without
    ''' overwrite, so an existing target file ends in the failure message.
    ''' </summary>
    Private Sub ExportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToolStripMenuItem.Click
        Dim OrgFileName As String
        Dim ExportPath As String

        OpenFileDialog1.FileName = ""

        OpenFileDialog1.InitialDirectory = My.Settings.LibraryFilePath
        OpenFileDialog1.Filter = "Device Suite Library Files|*.dsl"
        OpenFileDialog1.Title = "Select library file to export"

        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            OrgFileName = OpenFileDialog1.FileName

            SaveFileDialog1.FileName = Path.GetFileName(OrgFileName)
            SaveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            SaveFileDialog1.Filter = "Device Suite Library Files|*.dsl"
            SaveFileDialog1.Title = "Select location to export to."

            If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                ExportPath = SaveFileDialog1.FileName
                Try
                    System.IO.File.Copy(OrgFileName, ExportPath)
                    MsgBox("Library file exported successfully.")
                Catch ex As Exception
                    MsgBox("Unable to export file.")
                End Try
            End If
        End If
    End Sub

    Private Sub DataConverterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataConverterToolStripMenuItem.Click
        frmDataConv.MdiParent = Me
        frmDataConv.Show()
    End Sub

    ''' <summary>
    ''' A saved top of 0 again means no stored position, so the window is centred.
    ''' </summary>
    Private Sub DataCaptureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataCaptureToolStripMenuItem.Click
        frmDataCapture.MdiParent = Me

        If My.Settings.DataCapTop <> 0 Then
            frmDataCapture.Top = My.Settings.DataCapTop
            frmDataCapture.Left = My.Settings.DataCapLeft
        Else
            frmDataCapture.StartPosition = FormStartPosition.CenterScreen
        End If

        frmDataCapture.Show()
    End Sub

    ''' <summary>
    ''' Show runs the keypad form's Load handler. DoEvents then processes pending window messages so
    ''' the form is fully set up before LoadData fills it from the file.
    ''' </summary>
    Public Sub OpenKP(ByVal Model As String, ByVal Title As String, ByVal filename As String)
        Dim ChildWindow As New frmKeypad
        ChildWindow.MdiParent = Me
        ChildWindow.kpModel = Model
        ChildWindow.StartPosition = FormStartPosition.CenterScreen
        ChildWindow.MinimizeBox = False
        ChildWindow.MaximizeBox = False
        ChildWindow.Text = Title
        ChildWindow.Show()

        Application.DoEvents()

        If filename <> "" Then
            ChildWindow.LoadData(filename)
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as OpenKP, but without the DoEvents pause before LoadData.
    ''' </summary>
    Public Sub OpenRSM4(ByVal title As String, ByVal filename As String)
        Dim ChildWindow As New frmRSM4
        ChildWindow.MdiParent = Me
        ChildWindow.StartPosition = FormStartPosition.CenterScreen
        ChildWindow.MinimizeBox = False
        ChildWindow.MaximizeBox = False
        ChildWindow.Text = title
        ChildWindow.Show()
        If filename <> "" Then
            ChildWindow.LoadData(filename)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other openers, this does not load the file directly. It sets TSFilePath and
    ''' TSModel before Show, and the touchscreen form reads them itself. An empty path means a new
    ''' project.
    ''' </summary>
    Public Sub OpenTS(ByVal title As String, ByVal filename As String, ByVal ModelID As Integer)
        Dim ChildWindow As New frmTouchscreen
        ChildWindow.MdiParent = Me
        ChildWindow.StartPosition = FormStartPosition.CenterScreen
        ChildWindow.MinimizeBox = True
        ChildWindow.MaximizeBox = True
        ChildWindow.Text = title

        ChildWindow.TSModel = GetProductText(ModelID)

        ChildWindow.TSFilePath = filename
        ChildWindow.Show()
    End Sub

    ''' <summary>
    ''' Parses the index text one CRLF-terminated line at a time. "Product_Setting=Value" lines
    ''' build up entries in FWDownload, SYDS lines toggle the menu, and "END" acts on the collected
    ''' entries and stops. A final line without CRLF makes InStr return 0, and the method exits
    ''' without reading that line.
    ''' </summary>
    Sub GetUpdates(ByVal reply As String)
        Dim URL As String = ""
        Dim DownloadClient As New WebClient
        Dim fileline As String
        Dim ln As Integer
        Dim Filename As String
        Dim Product As String
        Dim Setting As String
        Dim Value As String
        Dim Pos As Integer
        Dim a As Integer

        While Not reply = ""
            ' For example, with reply "A_REV=1" & vbCrLf & "END" & vbCrLf, ln is 8, fileline
            ' becomes "A_REV=1", and reply is left holding "END" plus its CRLF.
            ln = InStr(reply, vbCrLf)
            If ln = 0 Then Exit Sub
            fileline = Mid(reply, 1, ln - 1)
            reply = Mid(reply, ln + 2)

            ' For an entry with Prompt True, the application's own entry is checked for a newer
            ' version and the "DRIVERS" entry enables the driver manager. For an entry with Prompt
            ' False, its file is downloaded into the firmware folder when not already present.
            If fileline = "END" Then
                For i = 0 To FWDownload.Length - 1
                    If FWDownload(i).Prompt = True Then
                        If FWDownload(i).Product = "DeviceSuite" Then
                            ' The current version is the text after the last "v" in the window
                            ' caption, and the offered version is FW minus its first character.
                            ' They are compared as strings. For example, a caption ending "v1.2"
                            ' gives "1.2", and FW "v1.3" gives "1.3", which sorts higher, so the
                            ' label is shown.
                            Dim CurrentDSVersion As String = Mid(Me.Text, InStrRev(Me.Text, "v") + 1)
                            lblNewDeviceSuite.Visible = False
                            If Mid(FWDownload(i).FW, 2) > CurrentDSVersion Then
                                lblNewDeviceSuite.Text = "A new version of device suite is available, click here to download."
                                lblNewDeviceSuite.Visible = True
                            End If
                        ElseIf FWDownload(i).Product = "DRIVERS" Then
                            DriverPackageURL = FWDownload(i).URL
                            DriverManagerToolStripMenuItem.Enabled = True
                        End If
                    Else
                        URL = FWDownload(i).URL
                        ' The local name is the URL text after the last "/", with %20 turned into
                        ' a space. For example, ".../fw%20a.bin" becomes "fw a.bin". Dir returns
                        ' "" only when that file is absent.
                        Filename = (Mid(URL, InStrRev(URL, "/") + 1)).Replace("%20", " ")
                        If Dir(My.Settings.FirmwareFilePath & "/" & Filename) = "" Then
                            ' A single WebClient is shared by all firmware downloads. The loop
                            ' waits and pumps messages until the previous download finishes, so
                            ' files download one after another.
                            While DownloadClient.IsBusy
                                Application.DoEvents()
                            End While
                            DownloadClient.DownloadFileAsync(New Uri(URL), My.Settings.FirmwareFilePath & "/" & Filename)
                        End If

                    End If


                Next
                Exit While
            End If

            ' ENABLE only has an effect when KillMe was set. It clears and saves the flag, then
            ' shows the menu again.
            If fileline = "SYDS=ENABLE" Then
                If My.Settings.KillMe = True Then
                    My.Settings.KillMe = False
                    My.Settings.Save()
                    EnableDS()
                End If
            End If

            ' DISABLE stores KillMe so the next Load also hides the menu. It then hides the menu
            ' now and stops reading any further lines.
            If fileline = "SYDS=DISABLE" Then
                My.Settings.KillMe = True
                My.Settings.Save()
                Application.DoEvents()
                DisableDS()
                MsgBox("You are not authorised to use this software.")
                Exit Sub
            End If

            ' Product is the text before the first "_", Setting the text up to the first "=" after
            ' it, and Value the rest. For example, "ABC_CHECK=1F" gives "ABC", "CHECK" and "1F". A
            ' line with "_" but no "=" makes Mid throw, and the line is skipped by the empty
            ' Catch. A PROMPT value that CBool cannot convert is skipped the same way.
            If InStr(fileline, "_") <> 0 Then
                Try

                    Product = Mid(fileline, 1, InStr(fileline, "_") - 1)
                    fileline = Mid(fileline, InStr(fileline, "_") + 1)
                    Setting = Mid(fileline, 1, InStr(fileline, "=") - 1)
                    Value = Mid(fileline, InStr(fileline, "=") + 1)

                    Pos = -1
                    ' The array is created on the first entry. A product already present is
                    ' updated in place (the last match wins), and a new product is added at the
                    ' end by growing the array by one slot.
                    If IsNothing(FWDownload) Then
                        ReDim FWDownload(0)
                        Pos = 0
                    End If

                    If FWDownload.Length = 0 Then
                        ReDim FWDownload(0)
                        Pos = 0
                    End If

                    For a = 0 To FWDownload.Length - 1
                        If FWDownload(a).Product = Product Then Pos = a
                    Next

                    If Pos = -1 Then
                        Pos = FWDownload.Length
                        ReDim Preserve FWDownload(FWDownload.Length)
                    End If

                    FWDownload(Pos).Product = Product

                    If Setting = "REV" Then
                        FWDownload(Pos).FW = Value
                    End If
                    If Setting = "CHECK" Then
                        FWDownload(Pos).Check = Value
                    End If
                    If Setting = "PROMPT" Then
                        FWDownload(Pos).Prompt = CBool(Value)
                    End If
                    If Setting = "FILE" Then
                        FWDownload(Pos).URL = Value
                    End If


                Catch ex As Exception
                End Try
            End If
        End While

    End Sub

    ''' <summary>
    ''' Both timers start only after the window is first shown. This way the library load and the
    ''' update check happen once the main window is on screen.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        tmrDriverLoad.Enabled = True
        FWTimer.Enabled = True

    End Sub

    ''' <summary>
    ''' A one-shot timer. The index request runs asynchronously, so the day count here uses
    ''' LastWebCheck as it was before any reply arrives.
    ''' </summary>
    Private Sub FWTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FWTimer.Tick
        Dim LastWebCheckInt As Integer
        FWTimer.Enabled = False
        CheckForUpdates()

        ' Each run advances at most one warning stage. For example, at 200 days with stage 0, only
        ' the first message is shown and the stage becomes 1. Stage 4 repeats the countdown on
        ' days 171-180; at 175 days it reads "6 day(s)". After day 180, stage 4 moves to stage 5.
        LastWebCheckInt = DateDiff(DateInterval.Day, My.Settings.LastWebCheck, Now)
        ' A negative count means LastWebCheck lies in the future, for example after the clock was
        ' set back. It is reset to now and no warning is evaluated.
        If LastWebCheckInt < 0 Then
            My.Settings.LastWebCheck = Now
            My.Settings.Save()
        Else

            If LastWebCheckInt > 90 And My.Settings.WebCheckWarning = 0 Then
                MsgBox("Device Suite requires periodical checks to ensure the latest functionality, please connect to the internet and restart Device Suite.")
                My.Settings.WebCheckWarning = 1

            ElseIf LastWebCheckInt > 110 And My.Settings.WebCheckWarning = 1 Then
                MsgBox("Device Suite requires periodical checks to ensure the latest functionality, please connect to the internet and restart Device Suite.")
                My.Settings.WebCheckWarning = 2

            ElseIf LastWebCheckInt > 130 And My.Settings.WebCheckWarning = 2 Then
                MsgBox("Device Suite requires periodical checks to ensure the latest functionality, please connect to the internet and restart Device Suite.")
                My.Settings.WebCheckWarning = 3

            ElseIf LastWebCheckInt > 150 And My.Settings.WebCheckWarning = 3 Then
                MsgBox("Device Suite requires updating, please connect to the internet and restart program.")
                My.Settings.WebCheckWarning = 4

            ElseIf LastWebCheckInt > 170 And LastWebCheckInt < 181 And My.Settings.WebCheckWarning = 4 Then
                MsgBox("Device suite requires updating and will cease to operate in " & CStr(181 - LastWebCheckInt) & " day(s).  Please connect to the internet and restart device suite.")

            ElseIf LastWebCheckInt > 180 And My.Settings.WebCheckWarning = 4 Then
                My.Settings.WebCheckWarning = 5

            End If
            My.Settings.Save()

            ' Stage 5 writes Protected=True, which Load reads on later starts to hide the menu,
            ' and then ends the process. Registry errors are ignored, so the program still exits.
            If My.Settings.WebCheckWarning = 5 Then
                MsgBox("Please connect to the internet and restart Device Suite.")
                Try
                    If (IsNothing(My.Computer.Registry.CurrentUser.GetValue("DamageSession"))) Then
                        My.Computer.Registry.CurrentUser.CreateSubKey("DamageSession")
                    End If
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\DamageSession", "Protected", "True")
                Catch ex As Exception
                End Try
                End
            End If
        End If

    End Sub
    ''' <summary>
    ''' Runs BWStart on bw1's worker thread. The index reply itself arrives later through
    ''' GotIndexFIle.
    ''' </summary>
    Sub CheckForUpdates()
        bw1.WorkerSupportsCancellation = True
        bw1.WorkerReportsProgress = False
        AddHandler bw1.DoWork, AddressOf BWStart
        bw1.RunWorkerAsync()

    End Sub


    ''' <summary>
    ''' Only starts the asynchronous download and returns. Setting Proxy to Nothing makes WebClient
    ''' connect directly, without any proxy. Errors while starting the request are ignored; download
    ''' errors arrive in e.Error.
    ''' </summary>
    Sub BWStart(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim filename As String = My.Settings.DownloadServer & "/SY_Index2.txt"
        Dim IndexClient As New WebClient
        IndexClient.Proxy = Nothing
        Try
            If UseDevIndexFile Then filename = My.Settings.DownloadServer & "/Dev_Index.txt"
            AddHandler IndexClient.DownloadStringCompleted, AddressOf GotIndexFIle
            IndexClient.DownloadStringAsync(New Uri(filename))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' On a successful download the index is parsed first. Then the check time is recorded, the
    ''' warning stage is reset to 0, the registry flag is cleared, and a hidden menu is shown again.
    ''' If GetUpdates throws, none of this is recorded and the method returns False.
    ''' </summary>
    Function GotIndexFIle(ByVal sender As Object, ByVal e As System.Net.DownloadStringCompletedEventArgs) As Boolean

        If IsNothing(e.Error) Then

            Try
                GetUpdates(e.Result)
                My.Settings.LastWebCheck = Now
                My.Settings.WebCheckWarning = 0
                My.Settings.Save()

                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\DamageSession", "Protected", "False")
                If Not MenuStrip1.Visible Then EnableDS()
                Return True
            Catch ex As Exception
            End Try
        End If
        Return False

    End Function

    ''' <summary>
    ''' Takes the URL from the application's own index entry (the last match) and uses its file name
    ''' as the suggested save name. It then downloads to the chosen path in the background.
    ''' </summary>
    Private Sub lblNewDeviceSuite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNewDeviceSuite.Click
        Dim URL As String = ""
        Dim DownloadClient As WebClient
        Dim Savepath As String = ""


        Try
            'Find DS url
            For i = 0 To UBound(FWDownload)
                If FWDownload(i).Product = "DeviceSuite" Then
                    URL = FWDownload(i).URL
                    SaveFileDialog1.FileName = (Mid(URL, InStrRev(URL, "/") + 1)).Replace("%20", " ")
                End If
            Next
            If URL = "" Then Exit Sub

            SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
            SaveFileDialog1.Filter = "ZIP Files|*.zip"
            SaveFileDialog1.Title = "Select location"
            If Not SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub
            Savepath = SaveFileDialog1.FileName

        Catch ex As Exception
            MsgBox("Unknown error in download process.")
        End Try

        DownloadClient = New WebClient
        Try
            AddHandler DownloadClient.DownloadFileCompleted, AddressOf Client_DownloadCompleted
            DownloadClient.DownloadFileAsync(New Uri(URL), Savepath)
            lblNewDeviceSuite.Text = "Downloading File."
            lblNewDeviceSuite.Enabled = False
        Catch ex As Exception
            MsgBox("Error downloading file, make sure you are connected to the internet and try again.")
        End Try


    End Sub
    ''' <summary>
    ''' Has no parameters, which VB's relaxed delegate conversion allows for DownloadFileCompleted.
    ''' The timer hides the label on its first tick.
    ''' </summary>
    Private Sub Client_DownloadCompleted()
        lblNewDeviceSuite.Text = "Download Complete."
        DLMsgTimer.Enabled = True
    End Sub
    Private Sub DLMsgTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DLMsgTimer.Tick
        DLMsgTimer.Enabled = False
        lblNewDeviceSuite.Visible = False
    End Sub

    ''' <summary>
    ''' The "E" keypad items follow the same pattern: each opens an empty keypad with its own model
    ''' string.
    ''' </summary>
    Private Sub KP10EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP10EToolStripMenuItem.Click
        OpenKP("KP10E", "Untitled", "")
    End Sub

    Private Sub KP10NVEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP10NVEToolStripMenuItem.Click
        OpenKP("KP10NVE", "Untitled", "")
    End Sub

    Private Sub KP8VEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP8VEToolStripMenuItem.Click
        OpenKP("KP8VE", "Untitled", "")
    End Sub

    Private Sub KP6VEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP6VEToolStripMenuItem.Click
        OpenKP("KP6VE", "Untitled", "")
    End Sub

    Private Sub KP6EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP6EToolStripMenuItem.Click
        OpenKP("KP6E", "Untitled", "")
    End Sub

    Private Sub KPM6EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KPM6EToolStripMenuItem.Click
        OpenKP("KPM6E", "Untitled", "")
    End Sub

    Private Sub KP4NVEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP4NVEToolStripMenuItem.Click
        OpenKP("KP4NVE", "Untitled", "")
    End Sub

    Private Sub KP4VEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP4VEToolStripMenuItem.Click
        OpenKP("KP4VE", "Untitled", "")
    End Sub

    Private Sub KPM4EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KPM4EToolStripMenuItem.Click
        OpenKP("KPM4E", "Untitled", "")
    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FWTimer.Interval = 500
        FWTimer.Enabled = True


    End Sub

    Private Sub ChecksumCalculatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChecksumCalculatorToolStripMenuItem.Click
        frmChecksum.MdiParent = Me
        frmChecksum.StartPosition = FormStartPosition.CenterScreen
        frmChecksum.Show()
    End Sub

    ''' <summary>
    ''' Opens the default driver manager instance. Its menu item is enabled by GetUpdates once
    ''' DriverPackageURL is known.
    ''' </summary>
    Private Sub DriverManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DriverManagerToolStripMenuItem.Click
        frmDriverManager.MdiParent = Me
        frmDriverManager.StartPosition = FormStartPosition.CenterScreen

        frmDriverManager.Show()
    End Sub
    Private Sub A25WToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A25WToolStripMenuItem.Click
        frmAudio.MdiParent = Me
        frmAudio.Model = "1A-25W"
        frmAudio.Show()
    End Sub

    ''' <summary>
    ''' Refuses to open when no network is available. Otherwise it keeps a single instance, as the
    ''' programmer window does.
    ''' </summary>
    Private Sub NetworkProgrammerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetworkProgrammerToolStripMenuItem.Click
        If Not My.Computer.Network.IsAvailable Then
            MsgBox("No network connection detected.")
            Exit Sub
        End If
        If NetworkProgrammerOpen Then
            For Each childForm As Form In MdiChildren
                If childForm.Name = frmNetworkProgrammer.Name Then childForm.BringToFront()
            Next
            Exit Sub
        End If

        Dim frm As New frmNetworkProgrammer
        frm.MdiParent = Me
        frm.StartPosition = FormStartPosition.CenterScreen
        frm.Show()
        NetworkProgrammerOpen = True
    End Sub

    ''' <summary>
    ''' The touchscreen items pass codes 200-202, the same range FileOpenHandler sends to OpenTS,
    ''' with an empty title.
    ''' </summary>
    Private Sub TS43ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS43ToolStripMenuItem.Click
        OpenTS("TS43", "", 202)
    End Sub

    ''' <summary>
    ''' Hiding the menu strip is the whole disabled state. GotIndexFIle uses the strip's visibility
    ''' to decide whether to re-enable it.
    ''' </summary>
    Sub DisableDS()
        MenuStrip1.Visible = False
    End Sub
    Sub EnableDS()
        MenuStrip1.Visible = True
    End Sub

    Private Sub IRCodeGeneratorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IRCodeGeneratorToolStripMenuItem.Click
        frmIRCodeGenerator.MdiParent = Me
        frmIRCodeGenerator.StartPosition = FormStartPosition.CenterScreen
        frmIRCodeGenerator.Show()
    End Sub

    ''' <summary>
    ''' Runs the serial port change check on each tick.
    ''' </summary>
    Private Sub ComPortDetect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComPortDetect.Tick
        DetectSerialPortChanges()
    End Sub

    Private Sub RSM4ConfigurationToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSM4ConfigurationToolStripMenuItem.Click
        OpenRSM4("Untitled", "")
    End Sub


    Private Sub RC1ToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RC1ToolStripMenuItem.Click
        OpenKP("RC1", "Untitled", "")
    End Sub

    Private Sub tmrSearchNetwork_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SearchNetworkDevices()
    End Sub

    Private Sub TS24ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS24ToolStripMenuItem.Click
        OpenTS("TS24", "", 200)
    End Sub

    Private Sub TS35VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS35VToolStripMenuItem.Click
        OpenTS("TS35V", "", 201)
    End Sub

    Private Sub KPM4V2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KPM4V2ToolStripMenuItem.Click
        OpenKP("KPM4 v2", "Untitled", "")
    End Sub

    Private Sub KPM6V2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KPM6V2ToolStripMenuItem.Click
        OpenKP("KPM6 v2", "Untitled", "")
    End Sub

    ''' <summary>
    ''' A one-shot timer. The library load and the command-line file are wrapped separately, so a
    ''' library failure still lets the file open. Errors opening the file are ignored.
    ''' </summary>
    Private Sub tmrDriverLoad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDriverLoad.Tick
        tmrDriverLoad.Enabled = False

        Try
            LibraryLoadData()
        Catch ex As Exception
            MsgBox("Error loading driver library.")
        End Try
        Try
            If FileToLoad <> "" Then
                FileOpenHandler(FileToLoad)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Cut and Copy are always switched together, as are Undo and Redo in the pair below.
    ''' </summary>
    Sub MainCutCopyEnable()
        CutToolStripMenuItem.Enabled = True
        CopyToolStripMenuItem.Enabled = True
    End Sub

    Sub MainCutCopyDisable()
        CutToolStripMenuItem.Enabled = False
        CopyToolStripMenuItem.Enabled = False
    End Sub

    Sub MainUndoRedoEnable()
        UndoToolStripMenuItem.Enabled = True
        RedoToolStripMenuItem.Enabled = True
    End Sub

    Sub MainUndoRedoDisable()
        UndoToolStripMenuItem.Enabled = False
        RedoToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' A project window has closed: nothing is left to close, save, cut, copy or undo.
    ''' </summary>
    Sub MainProjectDisable()
        CloseToolStripMenuItem.Enabled = False
        SaveToolStripMenuItem.Enabled = False
        SaveAsToolStripMenuItem.Enabled = False
        MainCutCopyDisable()
        MainUndoRedoDisable()
    End Sub

    Private Sub KP4VPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP4VPToolStripMenuItem.Click
        OpenKP("KP4VP", "Untitled", "")
    End Sub

    Private Sub KP4NVPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP4NVPToolStripMenuItem.Click
        OpenKP("KP4NVP", "Untitled", "")
    End Sub

    Private Sub KP6VPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP6VPToolStripMenuItem.Click
        OpenKP("KP6VP", "Untitled", "")
    End Sub

    ''' <summary>
    ''' Despite the handler's name, this opens the model string "KP6P".
    ''' </summary>
    Private Sub KP6ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP6ToolStripMenuItem1.Click
        OpenKP("KP6P", "Untitled", "")
    End Sub

    Private Sub KP8VPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP8VPToolStripMenuItem.Click
        OpenKP("KP8VP", "Untitled", "")
    End Sub

    Private Sub KP10PToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP10PToolStripMenuItem.Click
        OpenKP("KP10P", "Untitled", "")
    End Sub

    Private Sub KP10NVPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KP10NVPToolStripMenuItem.Click
        OpenKP("KP10NVP", "Untitled", "")
    End Sub

    ''' <summary>
    ''' The MP items sit under MPSeriesMenuItem, which Load hides when MPEnabled is off.
    ''' </summary>
    Private Sub MP4ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MP4ToolStripMenuItem.Click
        OpenKP("MP4", "Untitled", "")
    End Sub

    Private Sub MP6ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MP6ToolStripMenuItem.Click
        OpenKP("MP6", "Untitled", "")
    End Sub

    Private Sub MP8ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MP8ToolStripMenuItem.Click
        OpenKP("MP8", "Untitled", "")
    End Sub
End Class
