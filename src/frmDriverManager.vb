Imports System.Net
Imports System.IO.Compression

Public Class frmDriverManager
    ''' <summary>
    ''' Parsed descriptors for every file in the downloaded package, in the order the entries were
    ''' read; NewList and UpdateList hold indexes into this list.
    ''' </summary>
    Dim DriverFiles As List(Of fstruct)
    ''' <summary>
    ''' Maps each row of lstUpdates to a DriverFiles index. Row k is shown by
    ''' DriverFiles(UpdateList(k)), so rows and entries must always be added and removed together at
    ''' the same position.
    ''' </summary>
    Dim UpdateList As List(Of Integer)
    ''' <summary>
    ''' Maps each row of lstNewDrivers to a DriverFiles index, kept in step with the list view the
    ''' same way UpdateList is.
    ''' </summary>
    Dim NewList As List(Of Integer)
    ''' <summary>
    ''' Set once a driver is installed, updated or removed; btnClose checks it to decide whether
    ''' LibraryLoadData must run before closing.
    ''' </summary>
    Dim bChanges As Boolean = False

    ''' <summary>
    ''' Running total of device models across installed drivers, shown in the group box title. It is
    ''' rebuilt by DisplayInstalledDrivers and adjusted by InstallDriver, UpdateDriver and
    ''' btnRemove.
    ''' </summary>
    Dim DeviceCount As Integer = 0

    ''' <summary>
    ''' Runs after FormClosing's cleanup, whichever way the form was closed (close button, failed
    ''' download or window close).
    ''' </summary>
    Private Sub frmDriverManager_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Reload library after closing so changes can remain made
        ReloadLibrary()
    End Sub

    ''' <summary>
    ''' Cleans up the download artefacts under the firmware folder: the zip file and the folder it
    ''' was extracted to.
    ''' </summary>
    Private Sub frmDriverManager_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            'Delete temp file if it is still there
            If My.Computer.FileSystem.FileExists(My.Settings.FirmwareFilePath & "\DSTemp.tmp") Then
                ' A failure to delete the zip is ignored, so a locked file never blocks closing;
                ' the folder deletion below reports its errors instead.
                Try
                    My.Computer.FileSystem.DeleteFile(My.Settings.FirmwareFilePath & "\DSTemp.tmp")
                Catch ex As Exception

                End Try
            End If

            'Delete library driver temp folder
            If My.Computer.FileSystem.DirectoryExists(My.Settings.FirmwareFilePath & "\Temp") Then
                ' DeleteAllContents removes the nested subfolders created during extraction along
                ' with their files.
                My.Computer.FileSystem.DeleteDirectory(My.Settings.FirmwareFilePath & "\Temp", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the asynchronous package download. The work continues in GotDriverPackage when the
    ''' download completes, so Refresh stays disabled until that method re-enables it.
    ''' </summary>
    Sub StartDownload()
        Dim webDownload As WebClient

        btnDriverManagerRefresh.Enabled = False

        'Delete temp file if it is still there
        If My.Computer.FileSystem.FileExists(My.Settings.FirmwareFilePath & "\DSTemp.tmp") Then
            ' A leftover zip from an earlier run must go first, because GotDriverPackage treats
            ' the mere existence of this file as proof that the download succeeded.
            Try
                My.Computer.FileSystem.DeleteFile(My.Settings.FirmwareFilePath & "\DSTemp.tmp")
            Catch ex As Exception

            End Try
        End If

        ' Without a network the form closes at once, which also runs the FormClosing cleanup.
        If My.Computer.Network.IsAvailable = False Then
            MsgBox("You must be connected to the internet.")

            Close()
        Else
            'Begin downloading
            webDownload = New WebClient()
            ' The handler ignores ev entirely. It disposes the client and hands over to
            ' GotDriverPackage, which judges the result only by whether the temp file exists.
            AddHandler webDownload.DownloadFileCompleted, Sub(s, ev)
                                                               CType(s, WebClient).Dispose()
                                                               GotDriverPackage()
                                                           End Sub

            ' Only errors raised while starting the download are caught here; failures during the
            ' transfer arrive through DownloadFileCompleted instead.
            Try
                webDownload.DownloadFileAsync(New Uri(frmMain.DriverPackageURL), My.Settings.FirmwareFilePath & "\DSTemp.tmp")

            Catch ex As Exception
                webDownload.Dispose()
                MsgBox("Error downloading driver package.")
                Me.Close()
                btnDriverManagerRefresh.Enabled = True
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Extracts the package into Temp, reads the header of each extracted file into a fstruct, then
    ''' sorts each driver into new, update, or already current by comparing it with the loaded
    ''' library lists.
    ''' </summary>
    Sub GotDriverPackage()
        'Stop if the file was not downloaded
        If My.Computer.FileSystem.FileExists(My.Settings.FirmwareFilePath & "\DSTemp.tmp") = False Then
            ' No temp file means the download did not produce a package, so the form closes
            ' instead of showing empty lists.
            Me.Close()
            btnDriverManagerRefresh.Enabled = True
            Exit Sub
        End If

        'Extract files

        'Delete library driver temp folder
        Try
            ' Temp must start empty, because the two-argument ExtractToFile throws if the
            ' destination file already exists.
            If My.Computer.FileSystem.DirectoryExists(My.Settings.FirmwareFilePath & "\Temp") Then
                My.Computer.FileSystem.DeleteDirectory(My.Settings.FirmwareFilePath & "\Temp", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        DriverFiles = New List(Of fstruct)

        ' ipath is the downloaded zip; opath is the extraction root, and its trailing backslash is
        ' relied on when entry names are appended to it.
        Dim ipath As String = My.Settings.FirmwareFilePath & "\DSTemp.tmp"
        Dim opath As String = My.Settings.FirmwareFilePath & "\Temp\"
        Dim entry As ZipArchiveEntry
        Dim file As System.IO.StreamReader
        Dim str_stream As System.IO.FileStream
        Dim line As String
        Dim driverdata As fstruct
        ' The Using block closes the archive before the zip file is deleted further down.
        Using zip As ZipArchive = ZipFile.OpenRead(ipath)
            For Each entry In zip.Entries

                ' Directory entries have an empty Name, so they are skipped here; their folders
                ' are created on demand from the file paths instead.
                If entry.Name = "" Then

                Else
                    'Extract
                    Dim NewFilename As String
                    ' The target path is opath with the entry's path appended, and zip forward
                    ' slashes become backslashes. For example, "serial/a.drv" becomes
                    ' "...\Temp\serial\a.drv".
                    NewFilename = System.IO.Path.Combine(opath & entry.FullName)
                    NewFilename = NewFilename.Replace("/", "\")
                    ' Entries whose resolved path leaves Temp, such as "../x.drv", are skipped and
                    ' never extracted.
                    If Not IsInsideFolder(opath, NewFilename) Then
                        Continue For
                    End If
                    ' sDir is everything before the last backslash, i.e. the folder that must
                    ' exist before the file can be written.
                    Dim sDir As String = Mid(NewFilename, 1, InStrRev(NewFilename, "\") - 1)
                    Dim sMsgBox As String
                    If Not My.Computer.FileSystem.DirectoryExists(sDir) Then
                        My.Computer.FileSystem.CreateDirectory(sDir)
                    End If

                    ZipFileExtensions.ExtractToFile(entry, NewFilename)


                    ' The extracted file is read back line by line. Each header value is taken by
                    ' Mid from a fixed character position, dropping a fixed-length prefix from the
                    ' line.
                    str_stream = New System.IO.FileStream(NewFilename, IO.FileMode.Open)
                    file = New System.IO.StreamReader(str_stream)

                    driverdata = New fstruct

                    'Assign data
                    'Filename
                    driverdata.Filename = entry.FullName.Replace("/", "\")

                    'Manufacturer
                    sMsgBox = file.ReadLine

                    ' The first line gives the manufacturer, keeping the text from character 14
                    ' on.
                    driverdata.Manufacturer = Mid(sMsgBox, 14)

                    'Type
                    line = file.ReadLine
                    ' At this point Type still holds the raw uppercase text; it is only changed to
                    ' mixed case after the whole header has been read.
                    driverdata.Type = Mid(line, 6)

                    'Version
                    line = file.ReadLine
                    ' The third line gives the version, keeping the text from character 9 on.
                    driverdata.Version = Mid(line, 9)

                    'Skip to Line 5
                    line = file.ReadLine

                    'Protocol
                    Dim protocol As String = ""
                    ' A protocol line is present only for SERIAL and ETHERNET drivers. For any
                    ' other type the read position stays put, so Device Type and Models come from
                    ' different line numbers depending on the type.
                    If driverdata.Type = "SERIAL" Then


                        ' For SERIAL the next line is taken as the protocol line; it is trimmed
                        ' below.
                        protocol = file.ReadLine


                    End If
                    If driverdata.Type = "ETHERNET" Then
                        ' ETHERNET headers also carry a protocol line at this position, read the
                        ' same way as for SERIAL.
                        protocol = file.ReadLine


                    End If
                    ' An empty or absent protocol line is stored as "". Otherwise the text from
                    ' character 10 on is kept.
                    If protocol <> "" Then
                        driverdata.Protocol = Mid(protocol, 10)
                    Else
                        driverdata.Protocol = protocol
                    End If

                    'Get port if its Ethernet
                    Dim port As String = ""
                    ' Only ETHERNET headers carry a port line, and it follows the protocol line.
                    If driverdata.Type = "ETHERNET" Then
                        ' This read consumes the line right after the protocol line, which the
                        ' port field depends on.
                        port = file.ReadLine


                    End If
                    ' An empty or absent port line is stored as "". Otherwise the text from
                    ' character 6 on is kept.
                    If port <> "" Then
                        driverdata.Port = Mid(port, 6)
                    Else
                        driverdata.Port = port
                    End If


                    'Device Type
                    line = file.ReadLine
                    ' Device type keeps the text from character 12 on.
                    driverdata.DeviceType = Mid(line, 12)

                    'Models
                    line = file.ReadLine
                    ' Models stays as a single comma-separated string here. PopulateModelList and
                    ' InstallDriver split it later.
                    driverdata.Models = Mid(line, 8)

                    'Correct driver type for formatting
                    If driverdata.Type = "SERIAL" Then
                        ' The library comparison below and the list view columns use "Serial" and
                        ' "Ethernet". Other types, such as "IR", are kept exactly as read.
                        driverdata.Type = "Serial"
                    End If
                    If driverdata.Type = "ETHERNET" Then
                        driverdata.Type = "Ethernet"
                    End If

                    'Add to list
                    DriverFiles.Add(driverdata)


                    'Close the file
                    file.Close()
                    ' Closing the reader already closes the stream beneath it, so both handles are
                    ' released before the next entry.
                    str_stream.Close()

                End If
            Next
        End Using

        'Delete downloaded temp file
        Try
            ' The zip is no longer needed once its contents sit in Temp; a failed delete is
            ' ignored and retried by StartDownload or FormClosing.
            My.Computer.FileSystem.DeleteFile(My.Settings.FirmwareFilePath & "\DSTemp.tmp")
        Catch ex As Exception

        End Try

        'Compare list with library and see if any new drivers exist
        UpdateList = New List(Of Integer)
        ' Both maps are rebuilt from scratch here, matching the list views that are filled in the
        ' same loop.
        NewList = New List(Of Integer)

        ' Each package driver is matched against the library list of its own type by full path:
        ' the library folder plus the driver's relative filename.
        If Not IsNothing(DriverFiles) Then
            For i As Integer = 0 To DriverFiles.Count - 1
                ' The same ListViewItem ends up in either lstUpdates or lstNewDrivers, or in
                ' neither when the versions are equal.
                Dim li As New ListViewItem
                Dim bnew As Boolean = False

                'Check if serial driver is new
                If DriverFiles(i).Type = "Serial" Then
                    If Not IsNothing(LibDataSerial) Then
                        For j As Integer = 0 To LibDataSerial.Count - 1
                            ' The comparison is an exact string match, so a library path and a
                            ' package path differing only in case or separator count as different
                            ' drivers.
                            If LibDataSerial(j).Filename = My.Settings.LibraryFilePath & "\" & DriverFiles(i).Filename Then

                                'Compare versions
                                If LibDataSerial(j).Version = DriverFiles(i).Version Then
                                    'Same, do nothing

                                Else
                                    'Different, Add to update list
                                    li.Text = Mid(DriverFiles(i).Filename, InStrRev(DriverFiles(i).Filename, "\") + 1)
                                    ' Update rows hold the name, the installed version and the
                                    ' package version, in that order. UpdateDriver later reads the
                                    ' third column back.
                                    li.SubItems.Add(LibDataSerial(j).Version)
                                    li.SubItems.Add(DriverFiles(i).Version)

                                    lstUpdates.Items.Add(li)
                                    ' Recording i at the same moment the row is added keeps row
                                    ' index and UpdateList position aligned.
                                    UpdateList.Add(i)

                                End If

                                ' bnew here means the driver was found in the library, whether or
                                ' not its version differs. So a driver with an equal version
                                ' appears in neither list.
                                bnew = True
                                ' Jumps past the remaining library entries and the new-driver
                                ' step; only the first path match counts.
                                GoTo NextDriver

                            End If
                        Next
                    End If

                    'Check if IR driver is new
                ElseIf DriverFiles(i).Type = "IR" Then
                    If Not IsNothing(LibDataIR) Then
                        For j As Integer = 0 To LibDataIR.Count - 1
                            ' Same path match as for serial drivers, against the IR library list.
                            If LibDataIR(j).Filename = My.Settings.LibraryFilePath & "\" & DriverFiles(i).Filename Then

                                'Compare versions
                                If LibDataIR(j).Version = DriverFiles(i).Version Then
                                    'Same, do nothing

                                Else
                                    'Different, Add to update list
                                    li.Text = Mid(DriverFiles(i).Filename, InStrRev(DriverFiles(i).Filename, "\") + 1)
                                    li.SubItems.Add(LibDataIR(j).Version)
                                    li.SubItems.Add(DriverFiles(i).Version)

                                    lstUpdates.Items.Add(li)
                                    UpdateList.Add(i)

                                End If

                                bnew = True
                                GoTo NextDriver

                            End If

                        Next
                    End If

                    'Check if Ethernet driver is new
                ElseIf DriverFiles(i).Type = "Ethernet" Then
                    If Not IsNothing(LibDataEthernet) Then
                        For j As Integer = 0 To LibDataEthernet.Count - 1
                            ' Same path match as for serial drivers, against the Ethernet library
                            ' list.
                            If LibDataEthernet(j).Filename = My.Settings.LibraryFilePath & "\" & DriverFiles(i).Filename Then

                                'Compare versions
                                If LibDataEthernet(j).Version = DriverFiles(i).Version Then
                                    'Same, do nothing

                                Else
                                    'Different, Add to update list
                                    li.Text = Mid(DriverFiles(i).Filename, InStrRev(DriverFiles(i).Filename, "\") + 1)
                                    li.SubItems.Add(LibDataEthernet(j).Version)
                                    li.SubItems.Add(DriverFiles(i).Version)

                                    lstUpdates.Items.Add(li)
                                    UpdateList.Add(i)

                                End If
                                bnew = True
                                GoTo NextDriver

                            End If

                        Next
                    End If

                End If

                'If haven't found a driver match, then it must be a new driver
                'Add to new driver list
                If bnew = False Then
                    ' New-driver rows hold the name, type and version. This is the same column
                    ' layout as lstInstalledDrivers, which lets NewDriver move the item across
                    ' unchanged.
                    li.Text = Mid(DriverFiles(i).Filename, InStrRev(DriverFiles(i).Filename, "\") + 1)
                    li.SubItems.Add(DriverFiles(i).Type)
                    li.SubItems.Add(DriverFiles(i).Version)

                    lstNewDrivers.Items.Add(li)
                    NewList.Add(i)

                End If

NextDriver:

            Next

        End If

        'Display installed drivers
        DisplayInstalledDrivers()

        ' Buttons are only switched on here, after a list has been filled. btnAll is enabled if
        ' either list has entries.
        If lstNewDrivers.Items.Count > 0 Then
            btnInstallAll.Enabled = True
            btnAll.Enabled = True
        End If
        If lstUpdates.Items.Count > 0 Then
            btnUpdateAll.Enabled = True
            btnAll.Enabled = True
        End If

        btnDriverManagerRefresh.Enabled = True

    End Sub

    ''' <summary>
    ''' Checks that target resolves to a location under baseFolder, after ".." segments are
    ''' resolved.
    ''' </summary>
    Private Function IsInsideFolder(baseFolder As String, target As String) As Boolean
        Try
            Dim fullBase As String = System.IO.Path.GetFullPath(baseFolder)
            ' The trailing separator stops a sibling folder from passing as a prefix. Without it,
            ' "...\Temp2\x" would start with "...\Temp".
            If Not fullBase.EndsWith(System.IO.Path.DirectorySeparatorChar) Then
                fullBase = fullBase & System.IO.Path.DirectorySeparatorChar
            End If
            Dim fullTarget As String = System.IO.Path.GetFullPath(target)
            ' The comparison ignores case. For example, base "...\Temp\" and target
            ' "...\Temp\..\x" resolve to "...\x", which fails the check.
            Return fullTarget.StartsWith(fullBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Any path that GetFullPath rejects counts as outside, so that entry is skipped rather
            ' than extracted.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds lstInstalledDrivers from the three library lists and recomputes DeviceCount from
    ''' scratch.
    ''' </summary>
    Sub DisplayInstalledDrivers()
        'Display all current device models
        'First serial, then IR
        lstInstalledDrivers.Items.Clear()
        ' Resetting to zero before summing makes this the authoritative count; InstallDriver and
        ' btnRemove only adjust it afterwards.
        DeviceCount = 0
        If Not IsNothing(LibDataSerial) Then
            For i As Integer = 0 To LibDataSerial.Count - 1
                'Format and add to list
                Dim li As New ListViewItem
                ' Only the file name after the last backslash is shown. Later lookups by name
                ' therefore compare against this same trimmed form.
                li.Text = Mid(LibDataSerial(i).Filename, InStrRev(LibDataSerial(i).Filename, "\") + 1)
                li.SubItems.Add("Serial")
                li.SubItems.Add(LibDataSerial(i).Version)

                lstInstalledDrivers.Items.Add(li)
                ' Library entries hold Models as a collection with a Count, unlike fstruct, whose
                ' Models is a comma-separated string.
                DeviceCount = DeviceCount + LibDataSerial(i).Models.Count

            Next
        End If

        If Not IsNothing(LibDataIR) Then
            For i As Integer = 0 To LibDataIR.Count - 1
                'Format and add to list
                Dim li As New ListViewItem
                li.Text = Mid(LibDataIR(i).Filename, InStrRev(LibDataIR(i).Filename, "\") + 1)
                li.SubItems.Add("IR")
                li.SubItems.Add(LibDataIR(i).Version)

                lstInstalledDrivers.Items.Add(li)
                DeviceCount = DeviceCount + LibDataIR(i).Models.Count

            Next
        End If


        If Not IsNothing(LibDataEthernet) Then
            For i As Integer = 0 To LibDataEthernet.Count - 1
                'Format and add to list
                Dim li As New ListViewItem
                li.Text = Mid(LibDataEthernet(i).Filename, InStrRev(LibDataEthernet(i).Filename, "\") + 1)
                li.SubItems.Add("Ethernet")
                li.SubItems.Add(LibDataEthernet(i).Version)

                lstInstalledDrivers.Items.Add(li)
                DeviceCount = DeviceCount + LibDataEthernet(i).Models.Count

            Next
        End If
        Me.DisplayDriverCount()
    End Sub

    ''' <summary>
    ''' index is a DriverFiles index, already translated through NewList or UpdateList by the
    ''' caller, not a list view row.
    ''' </summary>
    Sub DisplayNewDriverDetails(index As Integer)
        'Show driver details from the new driver package
        Me.PopulateModelList(DriverFiles(index).Models)

        lblFilename.Text = Mid(DriverFiles(index).Filename, InStrRev(DriverFiles(index).Filename, "\") + 1)

        lblDriverType.Text = DriverFiles(index).Type

    End Sub

    ''' <summary>
    ''' Splits the comma-separated string one piece at a time. "a,b,c" adds a, b and c; "a," adds a
    ''' and an empty entry; "" adds nothing.
    ''' </summary>
    Sub PopulateModelList(models As String)
        ' Display in order to models of driver
        lstModels.Items.Clear()
        If models = "" Then
            'No models entered yet
        Else
            ' InStr returns 0 when no comma remains, which ends the loop. The rest of the string
            ' then becomes the last item.
            Do While InStr(models, ",")
                lstModels.Items.Add(Mid(models, 1, InStr(models, ",") - 1))
                models = Mid(models, InStr(models, ",") + 1)
            Loop

            lstModels.Items.Add(models)
        End If

    End Sub

    ''' <summary>
    ''' Focus and selection changes share the same logic, so details show when the list is entered
    ''' with a row already selected.
    ''' </summary>
    Private Sub lstNewDrivers_GotFocus(sender As Object, e As EventArgs) Handles lstNewDrivers.GotFocus
        If lstNewDrivers.SelectedItems.Count = 0 Then
            btnInstallSelected.Enabled = False
        Else
            btnInstallSelected.Enabled = True
            ' The row index goes through NewList to reach the matching DriverFiles entry.
            Me.DisplayNewDriverDetails(NewList(lstNewDrivers.SelectedItems.Item(0).Index))
        End If

    End Sub

    Private Sub lstNewDrivers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstNewDrivers.SelectedIndexChanged
        If lstNewDrivers.SelectedItems.Count = 0 Then
            btnInstallSelected.Enabled = False
        Else
            btnInstallSelected.Enabled = True
            Me.DisplayNewDriverDetails(NewList(lstNewDrivers.SelectedItems.Item(0).Index))
        End If
    End Sub

    Private Sub lstUpdates_GotFocus(sender As Object, e As EventArgs) Handles lstUpdates.GotFocus
        If lstUpdates.SelectedItems.Count = 0 Then
            btnUpdateSelected.Enabled = False
        Else
            btnUpdateSelected.Enabled = True
            ' The row index goes through UpdateList to reach the matching DriverFiles entry.
            Me.DisplayNewDriverDetails(UpdateList(lstUpdates.SelectedItems.Item(0).Index))
        End If
    End Sub

    Private Sub lstUpdates_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstUpdates.SelectedIndexChanged
        If lstUpdates.SelectedItems.Count = 0 Then
            btnUpdateSelected.Enabled = False
        Else
            btnUpdateSelected.Enabled = True
            Me.DisplayNewDriverDetails(UpdateList(lstUpdates.SelectedItems.Item(0).Index))
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' If changes have been made, reload the library to finalize.
        If bChanges Then
            ' This runs only when something changed, before Close triggers the FormClosing cleanup
            ' and the FormClosed handler.
            LibraryLoadData()
        End If

        Me.Close()              ' Close window
    End Sub

    ''' <summary>
    ''' Enables Remove and shows details for the first selected installed driver whenever the list
    ''' gains focus.
    ''' </summary>
    Private Sub lstInstalledDrivers_GotFocus(sender As Object, e As EventArgs) Handles lstInstalledDrivers.GotFocus
        'Show driver details to user
        If lstInstalledDrivers.SelectedItems.Count = 0 Then
            btnRemove.Enabled = False
        Else
            btnRemove.Enabled = True
            Me.DisplayInstalledDriverDetails()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the GotFocus handler so the details follow the selection.
    ''' </summary>
    Private Sub lstInstalledDrivers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstInstalledDrivers.SelectedIndexChanged
        'Show driver details to user
        If lstInstalledDrivers.SelectedItems.Count = 0 Then
            btnRemove.Enabled = False
        Else
            btnRemove.Enabled = True
            Me.DisplayInstalledDriverDetails()
        End If

    End Sub

    ''' <summary>
    ''' Shows name, type and models for the first selected installed row. The row is matched back to
    ''' a library entry by file name within the list of its type.
    ''' </summary>
    Sub DisplayInstalledDriverDetails()

        'Start off with filename and driver type
        lblFilename.Text = lstInstalledDrivers.SelectedItems.Item(0).Text
        lblDriverType.Text = lstInstalledDrivers.SelectedItems.Item(0).SubItems(1).Text

        'Find matching driver in library to get model list
        'Clear old list
        lstModels.Items.Clear()

        ' Rows added by NewDriver during this session are not in the library lists yet, so no
        ' match is found and the model list stays empty.
        If lblDriverType.Text = "Serial" Then
            If IsNothing(LibDataSerial) Then
                Exit Sub
            Else
                'Find match
                For i As Integer = 0 To LibDataSerial.Count - 1
                    ' The first library entry whose trimmed file name equals the row text wins.
                    ' Same-named files in different subfolders cannot be told apart.
                    If Mid(LibDataSerial(i).Filename, InStrRev(LibDataSerial(i).Filename, "\") + 1) = lblFilename.Text Then

                        'Add models to list
                        For j As Integer = 0 To LibDataSerial(i).Models.Count - 1
                            lstModels.Items.Add(LibDataSerial(i).Models(j))
                        Next

                        Exit Sub
                    End If

                Next

            End If


        ElseIf lblDriverType.Text = "IR" Then
            If IsNothing(LibDataIR) Then
                Exit Sub
            Else
                'Find match
                For i As Integer = 0 To LibDataIR.Count - 1
                    If Mid(LibDataIR(i).Filename, InStrRev(LibDataIR(i).Filename, "\") + 1) = lblFilename.Text Then
                        'Add models to list
                        For j As Integer = 0 To LibDataIR(i).Models.Count - 1
                            lstModels.Items.Add(LibDataIR(i).Models(j))
                        Next

                        Exit Sub
                    End If

                Next

            End If

        ElseIf lblDriverType.Text = "Ethernet" Then
            'Find match
            If IsNothing(LibDataEthernet) Then
                Exit Sub
            Else

                For i As Integer = 0 To LibDataEthernet.Count - 1
                    If Mid(LibDataEthernet(i).Filename, InStrRev(LibDataEthernet(i).Filename, "\") + 1) = lblFilename.Text Then
                        'Add models to list
                        For j As Integer = 0 To LibDataEthernet(i).Models.Count - 1
                            lstModels.Items.Add(LibDataEthernet(i).Models(j))
                        Next

                        Exit Sub
                    End If

                Next

            End If

        Else
            'No valid driver type
            'Do nothing
        End If

    End Sub

    ''' <summary>
    ''' id is a row index in lstNewDrivers; NewList(id) translates it to the DriverFiles entry to
    ''' install.
    ''' </summary>
    Sub NewDriver(id As Integer)
        'Install new driver to install at id in list
        Dim li As ListViewItem
        'Add to library and installed drivers list
        'Remove from new drivers list
        li = lstNewDrivers.Items.Item(id)

        ' The item must leave lstNewDrivers before it is added elsewhere, since a ListViewItem can
        ' belong to only one ListView at a time.
        lstNewDrivers.Items.Item(id).Remove()
        lstInstalledDrivers.Items.Add(li)
        'Install in library
        InstallDriver(NewList(id))

        'Remove id from new id list
        NewList.RemoveAt(id)

    End Sub

    ''' <summary>
    ''' id is a row index in lstUpdates. The row is read, the install runs through UpdateList(id),
    ''' and both row and map entry are removed at the same position.
    ''' </summary>
    Sub UpdateDriver(id As Integer)
        'Install updated driver at id in list
        'Add to library
        'Remove from update list
        'Install in library


        'Update in installed models list instead of adding/removing it
        For i As Integer = 0 To lstInstalledDrivers.Items.Count - 1
            'Find matching driver
            If lstInstalledDrivers.Items.Item(i).Text = lstUpdates.Items.Item(id).Text Then
                'Then check type matches
                If lstInstalledDrivers.Items.Item(i).SubItems(1).Text = DriverFiles(UpdateList(id)).Type Then
                    'Then update Version number
                    lstInstalledDrivers.Items.Item(i).SubItems(2).Text = lstUpdates.Items.Item(id).SubItems(2).Text
                End If
            End If
        Next

        'Then remove it from update list
        lstUpdates.Items.Item(id).Remove()

        'Install in library
        Dim old As Integer
        ' InstallDriver adds the driver's model count, but an update replaces models already
        ' counted. Restoring the saved total keeps DeviceCount unchanged.
        old = DeviceCount
        InstallDriver(UpdateList(id))
        DeviceCount = old

        'Remove id from update id list
        UpdateList.RemoveAt(id)

    End Sub

    ''' <summary>
    ''' id is a DriverFiles index. The extracted file is copied from Temp to the same relative path
    ''' under the library folder, overwriting any existing file.
    ''' </summary>
    Sub InstallDriver(id As Integer)
        'Install the driver in the id
        Dim srcFile As String = My.Settings.LibraryFilePath & "\" & DriverFiles(id).Filename
        Dim sDir As String

        ' Missing intermediate folders of the driver's relative path are created before the copy.
        sDir = Mid(srcFile, 1, InStrRev(srcFile, "\") - 1)
        'Create directory if it doesnt exist
        If Not My.Computer.FileSystem.DirectoryExists(sDir) Then
            My.Computer.FileSystem.CreateDirectory(sDir)
        End If
        'Copy file from temp extracted download location into location in library
        My.Computer.FileSystem.CopyFile(My.Settings.FirmwareFilePath & "\Temp" & "\" & DriverFiles(id).Filename, srcFile, True)
        'Increase device count
        DeviceCount = DeviceCount + DriverFiles(id).Models.Split(","c).Length

        'Notify there were changes made
        bChanges = True

        ' Sorting keeps moved-in rows in order with the rest; the installed rows' indexes are not
        ' referenced elsewhere.
        lstInstalledDrivers.Sort()

        Me.DisplayDriverCount()

    End Sub


    Private Sub btnInstallSelected_Click(sender As Object, e As EventArgs) Handles btnInstallSelected.Click
        'Stop if no item selected
        If lstNewDrivers.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        'Call to install the driver
        NewDriver(lstNewDrivers.SelectedItems(0).Index)

    End Sub

    ''' <summary>
    ''' Installs run from the last row back to row 0. NewDriver removes row i and NewList(i), which
    ''' shifts only rows above i.
    ''' </summary>
    Private Sub btnInstallAll_Click(sender As Object, e As EventArgs) Handles btnInstallAll.Click
        'Stop if there are no items
        'Go backwards to avoid it screwing up any data
        If lstNewDrivers.Items.Count = 0 Then
            Exit Sub
        End If

        ' With three rows, ids 2, 1 and 0 are used in turn, and each is still valid when its turn
        ' comes.
        For i As Integer = lstNewDrivers.Items.Count - 1 To 0 Step -1

            'Call to install the driver
            NewDriver(i)

        Next

    End Sub

    Private Sub btnUpdateSelected_Click(sender As Object, e As EventArgs) Handles btnUpdateSelected.Click
        'Stop if no item selected
        If lstUpdates.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        'Call to install the driver
        UpdateDriver(lstUpdates.SelectedItems(0).Index)

    End Sub

    Private Sub btnUpdateAll_Click(sender As Object, e As EventArgs) Handles btnUpdateAll.Click
        'Stop if there are no items
        'Go backwards to avoid it screwing up any data
        If lstUpdates.Items.Count = 0 Then
            Exit Sub
        End If

        ' Runs backwards for the same reason as in btnInstallAll, because UpdateDriver removes row
        ' i and UpdateList(i).
        For i As Integer = lstUpdates.Items.Count - 1 To 0 Step -1
            'Call to install the driver
            UpdateDriver(i)

        Next

    End Sub

    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click
        'Install and Update all
        btnInstallAll_Click(sender, e)
        ' New installs run first. Both loops only remove rows from their own list, so the order
        ' does not affect which drivers get installed.
        btnUpdateAll_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Deletes every selected installed driver's library file and removes its row. lblFilename and
    ''' lblDriverType double as the working name and type for each row.
    ''' </summary>
    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        'Stop if no item selected
        Dim bErrorNote As Boolean = False


        If lstInstalledDrivers.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        If MsgBox("Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        'Call to remove the driver
        'Remove from model list and delete it
        Dim FN As String
        ' The loop runs backwards because removing SelectedItems(n) shrinks the selection and
        ' would shift later indexes.
        For n As Integer = lstInstalledDrivers.SelectedItems.Count - 1 To 0 Step -1

            lblFilename.Text = lstInstalledDrivers.SelectedItems.Item(n).Text
            lblDriverType.Text = lstInstalledDrivers.SelectedItems.Item(n).SubItems(1).Text
            ' Kept so the count can be restored if the file delete below fails.
            Dim oldCount As Integer = DeviceCount

            'Delete from library
            FN = ""
            If lblDriverType.Text = "Serial" Then
                If IsNothing(LibDataSerial) Then
                    ' Exiting here skips the remaining rows and leaves bChanges and the count
                    ' title untouched.
                    Exit Sub
                Else
                    'Find match
                    For i As Integer = 0 To LibDataSerial.Count - 1
                        ' The library path is found from the trimmed file name, as in
                        ' DisplayInstalledDriverDetails; the first match is used.
                        If Mid(LibDataSerial(i).Filename, InStrRev(LibDataSerial(i).Filename, "\") + 1) = lblFilename.Text Then

                            'Match found
                            FN = LibDataSerial(i).Filename

                            'Decrease device count
                            DeviceCount = DeviceCount - LibDataSerial(i).Models.Count

                            'Leave loop
                            Exit For
                        End If
                    Next
                End If


            ElseIf lblDriverType.Text = "IR" Then
                If IsNothing(LibDataIR) Then
                    Exit Sub
                Else

                    'Find match
                    For i As Integer = 0 To LibDataIR.Count - 1
                        If Mid(LibDataIR(i).Filename, InStrRev(LibDataIR(i).Filename, "\") + 1) = lblFilename.Text Then
                            'Match found
                            FN = LibDataIR(i).Filename

                            'Decrease device count
                            DeviceCount = DeviceCount - LibDataIR(i).Models.Count

                            'Leave loop
                            Exit For
                        End If
                    Next

                End If

            ElseIf lblDriverType.Text = "Ethernet" Then
                'Find match
                If IsNothing(LibDataEthernet) Then
                    Exit Sub
                Else


                    'Find match
                    For i As Integer = 0 To LibDataEthernet.Count - 1
                        If Mid(LibDataEthernet(i).Filename, InStrRev(LibDataEthernet(i).Filename, "\") + 1) = lblFilename.Text Then
                            'Match found
                            FN = LibDataEthernet(i).Filename

                            'Decrease device count
                            DeviceCount = DeviceCount - LibDataEthernet(i).Models.Count

                            'Leave loop
                            Exit For
                        End If
                    Next
                End If
            Else
                'No valid driver type
                'Do nothing
            End If


            'Delete file and remove from list
            Try
                ' FN stays empty when no library entry matched, as for a driver installed in this
                ' session. The message is shown once per click and the row is still removed.
                If Not FN = "" Then
                    My.Computer.FileSystem.DeleteFile(FN)
                Else
                    If bErrorNote = False Then
                        MsgBox("You need to close and re-open the driver manager before you can delete this file.")
                        bErrorNote = True
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
                DeviceCount = oldCount
                ' On a failed delete the count is restored and the row is kept, skipping the
                ' removal below.
                Continue For
            End Try
            lstInstalledDrivers.SelectedItems.Item(n).Remove()

        Next

        bChanges = True
        Me.DisplayDriverCount()

    End Sub

    Private Sub frmDriverManager_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The download starts only once the form is visible, so the empty form is shown while it
        ' runs.
        StartDownload()
    End Sub

    Sub DisplayDriverCount()
        'add number of devices added to title
        grpInstalledDrivers.Text = "Installed Drivers (" & DeviceCount & ")"
    End Sub


    ''' <summary>
    ''' Clears the extraction folder, reloads the library and empties all three lists. The download
    ''' then refills them through GotDriverPackage.
    ''' </summary>
    Private Sub btnDriverManagerRefresh_Click(sender As Object, e As EventArgs) Handles btnDriverManagerRefresh.Click
        Try
            'Delete library driver temp folder
            If My.Computer.FileSystem.DirectoryExists(My.Settings.FirmwareFilePath & "\Temp") Then
                My.Computer.FileSystem.DeleteDirectory(My.Settings.FirmwareFilePath & "\Temp", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' The library must be current before the download completes, since GotDriverPackage
        ' compares against the library lists and redraws the installed drivers from them.
        ReloadLibrary()

        lstNewDrivers.Items.Clear()
        lstUpdates.Items.Clear()
        lstInstalledDrivers.Items.Clear()

        StartDownload()

    End Sub

    Private Sub frmDriverManager_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
