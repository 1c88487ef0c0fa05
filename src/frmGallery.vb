''' <summary>
''' Manages a graphics gallery with two halves: local graphics folders browsed in a tree with image
''' previews, and named collections that can be downloaded from a server and installed or removed.
''' On load, the installed collection list is read from Collection.dat and a background worker
''' fetches the online index, which is parsed by the same ProcessCollectionData used for the local
''' file. The two collection lists share the same line format, which SaveCollectionData writes back
''' on closing, but only when an install or removal has set bColChanges. Local browsing runs through
''' tree node names that carry a two-letter type prefix and an underscore before the folder path,
''' which AfterSelect and the remove button strip to find the folder. List box indices are used
''' directly as indices into MyCollections and OnlineCollection, so every add or remove updates both
''' sides in step.
''' </summary>
Public Class frmGallery
    ''' <summary>
    ''' Set whenever local graphics or installed collections are added or removed, including after
    ''' the create dialog closes even when it added nothing.
    ''' </summary>
    Public bGraphicsChanged As Boolean = False
    ''' <summary>
    ''' Root folder holding the Backgrounds, Bars, Buttons, Indicators, Switches, Sliders and
    ''' Collection Previews subfolders; it must be assigned before any local list or install runs.
    ''' </summary>
    Public GraphicsFolder As String
    ''' <summary>
    ''' For online entries the preview and file paths hold server URLs; once InstallCollection has
    ''' run, they hold the local paths the files were saved to.
    ''' </summary>
    Structure strCollectionData
        Dim CollectionName As String
        Dim CollectionPreviewPath As String
        Dim CollectionFilePath As List(Of String)
    End Structure
    ''' <summary>
    ''' Kept in the same order as lstInstalledCollections so a selected index maps straight to an
    ''' entry.
    ''' </summary>
    Dim MyCollections As List(Of strCollectionData)
    ''' <summary>
    ''' Filled on the worker thread from the server index and stays Nothing if the download or parse
    ''' fails; its order matches lstAvailableCollections.
    ''' </summary>
    Dim OnlineCollection As List(Of strCollectionData)
    ''' <summary>
    ''' Only install and remove set this, and it decides whether closing the form rewrites
    ''' Collection.dat.
    ''' </summary>
    Dim bColChanges As Boolean = False

    Private Sub frmGallery_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Without the data file the list starts empty, so later adds and the save on close still
        ' work.
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\Collection.dat") Then
            MyCollections = LoadCollectionData(My.Application.Info.DirectoryPath & "\Collection.dat")
            DisplayInstalledCollections()
        Else
            MyCollections = New List(Of strCollectionData)()
        End If
        bw1.WorkerSupportsCancellation = True
        bw1.WorkerReportsProgress = False
        ' DoWork runs on a worker thread so the download does not block the form from showing.
        AddHandler bw1.DoWork, AddressOf OnlineCollectionIndexDownloadStart
        AddHandler bw1.RunWorkerCompleted, AddressOf OnlineCollectionIndexDownloadComplete
        bw1.RunWorkerAsync()

        ' SuperUser is not declared in this class; the create button is only revealed when it is
        ' True.
        If SuperUser = True Then
            btnCreate.Visible = True
        End If
    End Sub
    Private Sub frmGallery_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Save collection data.
        If bColChanges = True Then
            ' An empty list makes SaveCollectionData delete the file rather than write an empty
            ' one.
            SaveCollectionData(My.Application.Info.DirectoryPath & "\Collection.dat", MyCollections)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the background worker thread, so the list box is filled through Me.Invoke to get
    ''' back onto the UI thread; any exception leaves OnlineCollection unchanged.
    ''' </summary>
    Public Sub OnlineCollectionIndexDownloadStart()
        Try
            Dim j As New Net.WebClient()
            Dim sRead As String

            j.Proxy = Nothing
            ' Proxy is cleared above so the request goes direct rather than through the system
            ' proxy.
            sRead = j.DownloadString(My.Settings.DownloadServer & "/Graphics/GIndex.txt")

            If Not sRead = "" Then
                OnlineCollection = ProcessCollectionData(sRead)

                ' Display Collection Data
                If OnlineCollection.Count > 0 Then
                    Me.Invoke(New MethodInvoker(AddressOf DisplayAvailableCollections))
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub OnlineCollectionIndexDownloadComplete()

    End Sub

    ''' <summary>
    ''' Rebuilds the list in OnlineCollection order, which the selection handler relies on to index
    ''' back into it.
    ''' </summary>
    Public Sub DisplayAvailableCollections()
        lstAvailableCollections.Items.Clear()
        If OnlineCollection.Count > 0 Then
            For Each c As strCollectionData In OnlineCollection
                lstAvailableCollections.Items.Add(c.CollectionName)
            Next
        End If
    End Sub

    Public Sub DisplayInstalledCollections()
        lstInstalledCollections.Items.Clear()
        If MyCollections.Count = 0 Then Exit Sub

        For Each c As strCollectionData In MyCollections
            lstInstalledCollections.Items.Add(c.CollectionName)
        Next

    End Sub

    ''' <summary>
    ''' Any failure opening or reading the file yields an empty list rather than an exception.
    ''' </summary>
    Public Function LoadCollectionData(FilePath As String) As List(Of strCollectionData)
        Dim CollectionData As New List(Of strCollectionData)
        Try
            Dim sFile, sData As String
            Dim fs As New IO.StreamReader(FilePath)

            sFile = fs.ReadToEnd
            fs.Close()

            sData = sFile

            Return ProcessCollectionData(sData)

        Catch ex As Exception
            Return CollectionData
        End Try
    End Function

    ''' <summary>
    ''' Parses lines such as NAME=Blue, PREVIEW=..., FILE=... between &lt;COLLECTION&gt; and
    ''' &lt;/COLLECTION&gt; markers; for NAME=Blue, Mid from position 6 skips the five characters of
    ''' "NAME=" and yields Blue.
    ''' </summary>
    Public Function ProcessCollectionData(FileData As String) As List(Of strCollectionData)
        Dim sData As String = FileData
        ' Splitting on CR alone leaves a leading LF on each line of CRLF text, which the Replace
        ' inside the loop removes.
        Dim MyLines() As String = sData.Split(Chr(13))

        If MyLines.Count = 0 Then Return Nothing

        Dim CollectionData As New List(Of strCollectionData)
        Dim NewCollection As New strCollectionData()

        For Each l As String In MyLines
            l = l.Replace(vbCr, "").Replace(vbLf, "")
            If l = "<COLLECTION>" Then
                ' A fresh list per block keeps each collection's FILE entries separate, since the
                ' structure copy added to the result shares the list reference.
                NewCollection = New strCollectionData()
                NewCollection.CollectionFilePath = New List(Of String)
            ElseIf l = "</COLLECTION>" Then
                ' A block that never set a NAME line is dropped at its closing marker.
                If Not NewCollection.CollectionName = "" Then
                    CollectionData.Add(NewCollection)
                End If
            ElseIf Mid(l, 1, 4) = "NAME" Then
                NewCollection.CollectionName = Mid(l, 6)
            ElseIf Mid(l, 1, 7) = "PREVIEW" Then
                ' "PREVIEW=" is eight characters, so the value starts at position 9.
                NewCollection.CollectionPreviewPath = Mid(l, 9)
            ElseIf Mid(l, 1, 4) = "FILE" Then
                NewCollection.CollectionFilePath.Add(Mid(l, 6))
            End If
        Next

        Return CollectionData
    End Function

    ''' <summary>
    ''' Writes the same block format ProcessCollectionData reads, so a saved file reloads as the
    ''' same list, except that collections with no files are not written.
    ''' </summary>
    Public Function SaveCollectionData(FilePath As String, CollectionDataList As List(Of strCollectionData)) As Boolean
        If CollectionDataList.Count = 0 Then
            If IO.File.Exists(FilePath) Then
                IO.File.Delete(FilePath)
            End If
            ' With an empty list the file is removed and the function returns the Boolean default,
            ' False.
            Exit Function
        End If
        Try
            Using fl As New IO.StreamWriter(FilePath)
                For Each Collection As strCollectionData In CollectionDataList
                    If Collection.CollectionFilePath.Count > 0 Then
                        fl.WriteLine("<COLLECTION>")
                        fl.WriteLine("NAME=" & Collection.CollectionName)
                        fl.WriteLine("PREVIEW=" & Collection.CollectionPreviewPath)
                        For Each s As String In Collection.CollectionFilePath
                            fl.WriteLine("FILE=" & s)
                        Next
                        fl.WriteLine("</COLLECTION>")
                    End If
                Next
                fl.Close()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub btnCloseLocal_Click(sender As Object, e As EventArgs) Handles btnCloseLocal.Click
        Me.Close()
    End Sub
    Private Sub btnCollectionClose_Click(sender As Object, e As EventArgs) Handles btnCollectionClose.Click
        Me.Close()
    End Sub

#Region "Local Files"
    ''' <summary>
    ''' Clears and rebuilds the tree for the chosen category, shows the preview group sized for that
    ''' category's images, and previews the only entry at once when exactly one node results.
    ''' </summary>
    Private Sub lstLocalObjectType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLocalObjectType.SelectedIndexChanged
        tvwLocalObjectName.Nodes.Clear()
        btnRemoveLocal.Enabled = False
        If IsNothing(lstLocalObjectType.SelectedItem) Then
            btnCreateNew.Enabled = False
            Exit Sub
        End If
        grpPreviewSingle.Visible = False
        grpPreviewDouble.Visible = False
        grpPreviewTriple.Visible = False
        btnCreateNew.Enabled = True
        Select Case lstLocalObjectType.SelectedItem
            Case "Backgrounds"
                GetBackgroundFileList()
                grpPreviewSingle.Visible = True
                pbLocalSingle.Image = Nothing
                If tvwLocalObjectName.Nodes.Count = 1 Then
                    ' Background nodes are named "BG_" plus the folder path, so Mid from position
                    ' 4 strips the prefix.
                    LoadBackgroundImage(Mid(tvwLocalObjectName.Nodes(0).Name, 4))
                End If
            Case "Bars"
                GetLocalFileList(GraphicsFolder & "\Bars\", "BR")
                grpPreviewDouble.Visible = True
                lblDouble1.Text = "Empty"
                lblDouble2.Text = "Full"
                pbLocalDouble1.Image = Nothing
                pbLocalDouble2.Image = Nothing
                If tvwLocalObjectName.Nodes.Count = 1 Then
                    ' Here the top-level node name is a bare folder path with no prefix, so it is
                    ' passed as it stands.
                    LoadBarImage(tvwLocalObjectName.Nodes(0).Name)
                End If
            Case "Buttons"
                GetLocalFileList(GraphicsFolder & "\Buttons\", "BT")
                grpPreviewDouble.Visible = True
                lblDouble1.Text = "Up"
                lblDouble2.Text = "Down"
                pbLocalDouble1.Image = Nothing
                pbLocalDouble2.Image = Nothing
                If tvwLocalObjectName.Nodes.Count = 1 Then
                    LoadButtonImage(tvwLocalObjectName.Nodes(0).Name)
                End If
            Case "Indicators"
                ' Indicators share the off/on image naming of switches, so both use
                ' LoadSwitchImage.
                GetLocalFileList(GraphicsFolder & "\Indicators\", "IN")
                grpPreviewDouble.Visible = True
                lblDouble1.Text = "Off"
                lblDouble2.Text = "On"
                pbLocalDouble1.Image = Nothing
                pbLocalDouble2.Image = Nothing
                If tvwLocalObjectName.Nodes.Count = 1 Then
                    LoadSwitchImage(tvwLocalObjectName.Nodes(0).Name)
                End If
            Case "Switches"
                GetLocalFileList(GraphicsFolder & "\Switches\", "SW")
                grpPreviewDouble.Visible = True
                lblDouble1.Text = "Off"
                lblDouble2.Text = "On"
                pbLocalDouble1.Image = Nothing
                pbLocalDouble2.Image = Nothing
                If tvwLocalObjectName.Nodes.Count = 1 Then
                    LoadSwitchImage(tvwLocalObjectName.Nodes(0).Name)
                End If
            Case "Sliders"
                GetLocalFileList(GraphicsFolder & "\Sliders\", "SL")
                grpPreviewTriple.Visible = True
                pbLocalTriple1.Image = Nothing
                pbLocalTriple2.Image = Nothing
                pbLocalTriple3.Image = Nothing
                If tvwLocalObjectName.Nodes.Count = 1 Then
                    LoadSliderImage(tvwLocalObjectName.Nodes(0).Name)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Each subfolder of Backgrounds becomes one flat node; a folder path ending in \Stars gives
    ''' the text Stars and the name BG_ followed by the full path.
    ''' </summary>
    Public Sub GetBackgroundFileList()
        tvwLocalObjectName.ShowPlusMinus = False

        Dim f As String, g() As String
        Dim n As TreeNode

        g = IO.Directory.GetDirectories(GraphicsFolder & "\Backgrounds\")

        If g.Count = 0 Then Exit Sub

        For Each f In g
            n = New TreeNode()
            n.Text = Mid(f, InStrRev(f, "\") + 1)
            n.Name = "BG_" & f
            tvwLocalObjectName.Nodes.Add(n)
        Next

        tvwLocalObjectName.Sort()

    End Sub
    ''' <summary>
    ''' Builds a two-level tree: each subfolder of FolderPath becomes a top-level node named by its
    ''' bare path, and each of its subfolders becomes a child named Index, an underscore and its
    ''' path, for example BR_ followed by the path for bars.
    ''' </summary>
    Public Sub GetLocalFileList(FolderPath As String, Index As String)
        tvwLocalObjectName.ShowPlusMinus = True

        Dim sOne As String, sFiles() As String
        Dim i As Integer, n As TreeNode, r() As String, y As String
        Dim x As TreeNode

        sFiles = IO.Directory.GetDirectories(FolderPath)

        If sFiles.Count = 0 Then Exit Sub

        For Each sOne In sFiles
            ' When no node with this key exists, a new top-level node is added and its index is
            ' used to hang the children below it.
            i = tvwLocalObjectName.Nodes.IndexOfKey("#" & sOne)
            If i = -1 Then
                n = New TreeNode()
                n.Text = Mid(sOne, InStrRev(sOne, "\") + 1)
                n.Name = sOne
                tvwLocalObjectName.Nodes.Add(n)
                i = n.Index
            End If
            r = IO.Directory.GetDirectories(sOne)
            If r.Count > 0 Then
                For Each y In r
                    x = New TreeNode()
                    x.Text = Mid(y, InStrRev(y, "\") + 1)
                    x.Name = Index & "_" & y
                    tvwLocalObjectName.Nodes(i).Nodes.Add(x)
                    tvwLocalObjectName.Nodes(i).Expand()
                Next
            End If
        Next

        tvwLocalObjectName.Sort()

    End Sub
    Private Sub tvwLocalObjectName_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvwLocalObjectName.AfterSelect
        If IsNothing(tvwLocalObjectName.SelectedNode) Then
            btnRemoveLocal.Enabled = False
            Exit Sub
        End If
        btnRemoveLocal.Enabled = True
        ' The first two characters of the node name choose the loader and everything from position
        ' 4 is the folder; a top-level category node whose path begins with none of these codes
        ' loads nothing.
        Dim ImageType As String = Mid(tvwLocalObjectName.SelectedNode.Name, 1, 2)
        Dim Folder As String = Mid(tvwLocalObjectName.SelectedNode.Name, 4)

        Select Case ImageType
            Case "BG"
                LoadBackgroundImage(Folder)
            Case "BR"
                LoadBarImage(Folder)
            Case "BT"
                LoadButtonImage(Folder)
            Case "IN"
                LoadSwitchImage(Folder)
            Case "SW"
                LoadSwitchImage(Folder)
            Case "SL"
                LoadSliderImage(Folder)
        End Select
    End Sub
    ''' <summary>
    ''' Copying into a new Bitmap lets the file stream close without the image depending on it.
    ''' Width is capped first, keeping the aspect ratio, then height: a 200x400 image with limits
    ''' 100x100 becomes 100x200, then 50x100. A 960x544 image with limits 480x272 becomes exactly
    ''' 480x272 after the first step. Any error returns Nothing.
    ''' </summary>
    Public Function LoadImageWithLimits(File As String, MaxX As Integer, MaxY As Integer) As Bitmap
        Try
            Dim img As Bitmap
            Using fs As New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read)
                Using tmp As Image = Image.FromStream(fs)
                    img = New Bitmap(tmp)
                End Using
            End Using
            Dim newBmp As Bitmap = img
            If img.Width > MaxX Then
                ' VB's / is floating-point division, so the ratio is not truncated; the result is
                ' rounded when it is stored in the Integer.
                Dim newHeight As Integer = img.Height / img.Width * MaxX
                newBmp = New Bitmap(MaxX, newHeight)
                Dim g2 As Graphics = Graphics.FromImage(newBmp)
                g2.DrawImage(img, 0, 0, newBmp.Width, newBmp.Height)
                g2.Dispose()
            End If
            If newBmp.Height > MaxY Then
                ' The ratio comes from the original image, so the aspect ratio of the first step's
                ' output does not carry rounding errors into this step.
                Dim newWidth As Integer = img.Width / img.Height * MaxY
                img = New Bitmap(newWidth, MaxY)
                Dim g2 As Graphics = Graphics.FromImage(img)
                g2.DrawImage(newBmp, 0, 0, img.Width, img.Height)
                g2.Dispose()
                Return img
            Else
                Return newBmp
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Sub LoadBackgroundImage(imagefolder As String)
        Dim files() As String = IO.Directory.GetFiles(imagefolder)
        For Each f As String In files
            ' Only the first file whose path contains 480x272 is shown; a folder with none leaves
            ' the preview empty.
            If f.Contains("480x272") Then
                pbLocalSingle.Image = LoadImageWithLimits(f, 480, 272)
                Exit Sub
            End If
        Next
    End Sub
    Public Sub LoadBarImage(imagefolder As String)
        ' This check matters because the single-entry shortcut passes a top-level folder path,
        ' which may not hold images directly.
        If Not IO.Directory.Exists(imagefolder) Then
            Exit Sub
        End If
        Dim files() As String = IO.Directory.GetFiles(imagefolder)
        pbLocalDouble1.Image = Nothing
        pbLocalDouble2.Image = Nothing
        For Each f As String In files
            ' The substring test runs on the full path, so a folder name containing empty or full
            ' also matches every file; the last match in listing order wins.
            If f.Contains("empty") Then
                pbLocalDouble1.Image = LoadImageWithLimits(f, pbLocalDouble1.Width, pbLocalDouble1.Height)
            End If
            If f.Contains("full") Then
                pbLocalDouble2.Image = LoadImageWithLimits(f, pbLocalDouble2.Width, pbLocalDouble2.Height)
            End If
        Next
    End Sub
    Public Sub LoadSliderImage(imagefolder As String)
        Dim files() As String = IO.Directory.GetFiles(imagefolder)
        pbLocalTriple1.Image = Nothing
        pbLocalTriple2.Image = Nothing
        pbLocalTriple3.Image = Nothing
        ' Each file is tested against all three names, so one file can fill more than one preview.
        For Each f As String In files
            If f.Contains("empty") Then
                pbLocalTriple1.Image = LoadImageWithLimits(f, pbLocalTriple1.Width, pbLocalTriple1.Height)
            End If
            If f.Contains("full") Then
                pbLocalTriple2.Image = LoadImageWithLimits(f, pbLocalTriple2.Width, pbLocalTriple2.Height)
            End If
            If f.Contains("handle") Then
                pbLocalTriple3.Image = LoadImageWithLimits(f, pbLocalTriple3.Width, pbLocalTriple3.Height)
            End If
        Next
    End Sub
    Public Sub LoadSwitchImage(imagefolder As String)
        Dim files() As String = IO.Directory.GetFiles(imagefolder)
        pbLocalDouble1.Image = Nothing
        pbLocalDouble2.Image = Nothing
        ' Matching is a substring test; the On test uses only the file name and skips names
        ' containing "off". When several files match, the last one listed wins.
        For Each f As String In files
            If f.Contains("off") Then
                pbLocalDouble1.Image = LoadImageWithLimits(f, pbLocalDouble1.Width, pbLocalDouble1.Height)
            End If
            If IO.Path.GetFileName(f).Contains("on") AndAlso Not IO.Path.GetFileName(f).Contains("off") Then
                pbLocalDouble2.Image = LoadImageWithLimits(f, pbLocalDouble2.Width, pbLocalDouble2.Height)
            End If
        Next
    End Sub
    Public Sub LoadButtonImage(imagefolder As String)
        Dim files() As String = IO.Directory.GetFiles(imagefolder)
        pbLocalDouble1.Image = Nothing
        pbLocalDouble2.Image = Nothing
        For Each f As String In files
            ' The tests use the full path and are not exclusive, so a path containing both up and
            ' down sets both previews.
            If f.Contains("up") Then
                pbLocalDouble1.Image = LoadImageWithLimits(f, pbLocalDouble1.Width, pbLocalDouble1.Height)
            End If
            If f.Contains("down") Then
                pbLocalDouble2.Image = LoadImageWithLimits(f, pbLocalDouble2.Width, pbLocalDouble2.Height)
            End If
        Next
    End Sub

    Private Sub btnCreate_Click(sender As Object, e As EventArgs) Handles btnCreate.Click

    End Sub
    Private Sub btnRemoveLocal_Click(sender As Object, e As EventArgs) Handles btnRemoveLocal.Click
        If IsNothing(tvwLocalObjectName.SelectedNode) Then Exit Sub
        ' Answering anything other than No continues to the deletion.
        If MsgBox("Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim file As String = tvwLocalObjectName.SelectedNode.Name
        If file = "" Then Exit Sub

        ' Strips the 3-character type prefix, when present, to get the folder, which is then
        ' deleted with all its contents. Category nodes already hold the bare folder path.
        If Mid(file, 3, 1) = "_" Then file = Mid(file, 4)
        IO.Directory.Delete(file, True)
        tvwLocalObjectName.SelectedNode.Remove()
        ' Clearing the selection and disabling the button stop a second click from acting on the
        ' removed node.
        tvwLocalObjectName.SelectedNode = Nothing
        btnRemoveLocal.Enabled = False
        bGraphicsChanged = True
        ClearLocalPreviewWindow()
    End Sub
    Public Sub ClearLocalPreviewWindow()
        pbLocalSingle.Image = Nothing
        pbLocalDouble1.Image = Nothing
        pbLocalDouble2.Image = Nothing
        pbLocalTriple1.Image = Nothing
        pbLocalTriple2.Image = Nothing
        pbLocalTriple3.Image = Nothing
    End Sub
    Private Sub btnCreateNew_Click(sender As Object, e As EventArgs) Handles btnCreateNew.Click
        ' The category name loses its last character (Buttons becomes Button) to match the
        ' dialog's singular type names, and the new object's root folder is handed over before
        ' showing it.
        Dim newgraphics As New frmNewGraphicObject
        Dim sType As String = lstLocalObjectType.SelectedItem
        sType = Mid(sType, 1, sType.Length - 1)
        newgraphics.cboObjectType.Text = sType
        newgraphics.GraphicsFolder = GraphicsFolder
        newgraphics.ShowDialog()
        If newgraphics.bFileAdded Then
            ' The handler is called directly with Nothing arguments only to rebuild the tree and
            ' previews, so it must not use sender or e.
            lstLocalObjectType_SelectedIndexChanged(Nothing, Nothing)
        End If
        bGraphicsChanged = True
    End Sub
#End Region

#Region "Collections"

    Private Sub lstInstalledCollections_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstInstalledCollections.SelectedIndexChanged
        If lstInstalledCollections.SelectedIndex = -1 Then
            btnRemoveCollection.Enabled = False
            Exit Sub
        End If
        btnRemoveCollection.Enabled = True
        ' An installed entry's preview path is local, so it is loaded from disk.
        ShowCollectionPreview(MyCollections(lstInstalledCollections.SelectedIndex).CollectionPreviewPath)
    End Sub

    Private Sub lstAvailableCollections_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAvailableCollections.SelectedIndexChanged
        If lstAvailableCollections.SelectedIndex = -1 Then
            btnAddCollection.Enabled = False
            Exit Sub
        End If
        btnAddCollection.Enabled = True
        ' An online entry's preview path is a URL, so ShowCollectionPreview downloads it.
        ShowCollectionPreview(OnlineCollection(lstAvailableCollections.SelectedIndex).CollectionPreviewPath)
    End Sub

    Private Sub btnRemoveCollection_Click(sender As Object, e As EventArgs) Handles btnRemoveCollection.Click
        If lstInstalledCollections.SelectedIndex = -1 Then Exit Sub
        If MsgBox("Are you sure you want to remove the " & lstInstalledCollections.SelectedItem & " collection from your machine?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        pbCollectionPreview.Image = Nothing
        Dim CollectionName As String = MyCollections(lstInstalledCollections.SelectedIndex).CollectionName

        ' The files go first; only on success are the list box entry and the matching
        ' MyCollections entry removed, keeping both in the same order.
        If RemoveCollection(MyCollections(lstInstalledCollections.SelectedIndex)) = False Then
            MsgBox("Failed to remove collection from your machine.")
            Exit Sub
        End If

        lstInstalledCollections.Items.RemoveAt(lstInstalledCollections.SelectedIndex)

        ' The entry is found again by name rather than by index, and only the first match is
        ' removed.
        If MyCollections.Count > 0 Then
            For i As Integer = 0 To MyCollections.Count - 1
                If MyCollections(i).CollectionName = CollectionName Then
                    MyCollections.RemoveAt(i)
                    Exit For
                End If
            Next
        End If

        bGraphicsChanged = True
    End Sub

    Private Sub btnAddCollection_Click(sender As Object, e As EventArgs) Handles btnAddCollection.Click
        If lstAvailableCollections.SelectedIndex = -1 Then Exit Sub

        Try
            ' Structures are copied by value, so ColToAdd is a separate copy and InstallCollection
            ' rewriting it leaves the OnlineCollection entry untouched.
            Dim ColToAdd As strCollectionData = OnlineCollection(lstAvailableCollections.SelectedIndex)

            ' Names must be unique among installed collections, since removal looks entries up by
            ' name.
            If MyCollections.Count > 0 Then
                For Each c As strCollectionData In MyCollections
                    If c.CollectionName = ColToAdd.CollectionName Then
                        MsgBox("A Collection with that name already exists on your machine.")
                        Exit Sub
                    End If
                Next
            End If

            ' Download the collection files, move to applicable folders, and add the collection to our collection list.
            If InstallCollection(ColToAdd) = False Then
                MsgBox("Failed to copy files, check internet connection and try again.")
                Exit Sub
            End If

            ' By now ColToAdd holds the local paths written by InstallCollection, which
            ' RemoveCollection later deletes.
            MyCollections.Add(ColToAdd)

            lstInstalledCollections.Items.Add(ColToAdd.CollectionName)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
        bGraphicsChanged = True
    End Sub
    ''' <summary>
    ''' Downloads the preview and every file, then on success replaces the caller's structure
    ''' through ByRef with a copy holding local paths; a missing name or an empty file list fails
    ''' before anything is downloaded.
    ''' </summary>
    Public Function InstallCollection(ByRef CollectionToInstall As strCollectionData) As Boolean
        If CollectionToInstall.CollectionFilePath.Count = 0 Then Return False
        If CollectionToInstall.CollectionName = "" Then Return False

        Dim NewCol As New strCollectionData
        NewCol.CollectionName = CollectionToInstall.CollectionName
        NewCol.CollectionFilePath = New List(Of String)

        Dim dlCol As New Net.WebClient()
        dlCol.Proxy = Nothing

        If Not IO.Directory.Exists(GraphicsFolder & "\Collection Previews") Then
            IO.Directory.CreateDirectory(GraphicsFolder & "\Collection Previews")
        End If

        Try
            Dim src As String = CollectionToInstall.CollectionPreviewPath
            ' The preview keeps its server file name: everything after the last slash of the URL.
            Dim fl As String = Mid(src, InStrRev(src, "/") + 1)
            Dim dst As String = GraphicsFolder & "\Collection Previews\" & fl
            ' IsInsideFolder stops a name containing .. from placing the download outside the
            ' previews folder.
            If Not IsInsideFolder(dst, GraphicsFolder & "\Collection Previews") Then Return False
            dlCol.DownloadFile(CollectionToInstall.CollectionPreviewPath, dst)
            NewCol.CollectionPreviewPath = dst
        Catch ex As Exception
            Return False
        End Try

        Try
            For Each f As String In CollectionToInstall.CollectionFilePath
                Dim lpos As Short = InStr(f, CollectionToInstall.CollectionName)
                ' URLs that do not contain the collection name are skipped and are not recorded in
                ' the installed entry.
                If lpos > 0 Then
                    lpos += CollectionToInstall.CollectionName.Length
                    Dim NewFileName As String = GraphicsFolder & Mid(f, lpos)
                    NewFileName = NewFileName.Replace("/", "\")
                    If Not IsInsideFolder(NewFileName, GraphicsFolder) Then Return False
                    ' The parent folder is created first because DownloadFile does not create
                    ' missing directories.
                    Dim newdir As String = Mid(NewFileName, 1, InStrRev(NewFileName, "\") - 1)
                    If Not IO.Directory.Exists(newdir) Then
                        IO.Directory.CreateDirectory(newdir)
                    End If
                    dlCol.DownloadFile(f, NewFileName)
                    NewCol.CollectionFilePath.Add(NewFileName)
                End If
            Next
        Catch ex As Exception
            Return False
        End Try

        bColChanges = True
        CollectionToInstall = NewCol

        Return True
    End Function
    ''' <summary>
    ''' The trailing backslash keeps a sibling such as Graphics2 from passing as inside Graphics,
    ''' and GetFullPath resolves .. segments before the case-insensitive prefix test.
    ''' </summary>
    Private Function IsInsideFolder(FilePath As String, BaseFolder As String) As Boolean
        Dim baseDir As String = IO.Path.GetFullPath(BaseFolder & "\")
        Dim fullPath As String = IO.Path.GetFullPath(FilePath)
        Return fullPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Deletes the preview file and the whole folder holding each recorded file, so other files in
    ''' those folders go too; a collection with no recorded files deletes nothing but still reports
    ''' success.
    ''' </summary>
    Public Function RemoveCollection(CollectionToRemove As strCollectionData) As Boolean
        Try
            If CollectionToRemove.CollectionFilePath.Count > 0 Then

                IO.File.Delete(CollectionToRemove.CollectionPreviewPath)
                For Each f As String In CollectionToRemove.CollectionFilePath
                    ' Cutting at the last backslash turns a file path into its containing folder.
                    f = Mid(f, 1, InStrRev(f, "\") - 1)
                    If IO.Directory.Exists(f) Then
                        IO.Directory.Delete(f, True)
                    End If
                Next
                bColChanges = True
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' URLs, recognised by a leading http, are downloaded into memory, and anything else is read
    ''' from disk; the wait cursor is reset after both success and error.
    ''' </summary>
    Public Sub ShowCollectionPreview(FilePath As String)
        pbCollectionPreview.Image = Nothing
        Cursor = Cursors.AppStarting
        Try
            If Mid(FilePath, 1, 4) = "http" Then
                ' This is off a webserver.
                Dim dlpic As New Net.WebClient()
                Dim PreviewImage As Bitmap = Image.FromStream(New IO.MemoryStream(dlpic.DownloadData(FilePath)))
                pbCollectionPreview.Image = PreviewImage
            Else
                Dim fs As New IO.FileStream(FilePath, IO.FileMode.Open, IO.FileAccess.Read)
                ' Copying into a new Bitmap lets the stream close without the image depending on
                ' it.
                pbCollectionPreview.Image = New Bitmap(Image.FromStream(fs))
                fs.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Cursor = Cursors.Default
    End Sub

#End Region
End Class
