' Finds networked devices, builds a list of targets and writes a compiled project image, firmware
' or web upgrades to them, or reads a device's project back into a file. Devices from the shared
' NetworkDevices list appear in a tree grouped by product. Checked, double-clicked or typed-in
' entries go into ProgramList, which DisplayProgramList mirrors in the list view. Programming
' needs CheckFile to fill tfData, then CheckIPSettings and CheckIPRange to accept its address
' settings, and then starts one background thread per device. Each worker copies its row and
' address from shared fields while the UI thread waits, and tmrUpdate calls TransferComplete once
' every ActiveConnections flag is clear.
Imports System.IO

Public Class frmNetworkProgrammer
    ''' <summary>
    ''' Discovered devices shown in the tree. tmrUpdate points this at NetworkDevices whenever the
    ''' counts differ, and AddNode looks tree nodes up in it by IP.
    ''' </summary>
    Private MyList As List(Of structNetworkDevices)

    ''' <summary>
    ''' Devices to program, one list view row each in the same order, so a row index is also an
    ''' index into this list; DoProductUpgrade relies on that.
    ''' </summary>
    Private ProgramList As List(Of structNetworkDevices)
    ''' <summary>
    ''' Empty means program the project open in the main window; otherwise it is the path of a
    ''' project file that CheckFile reads. The upload handler also sets it to the file it saves.
    ''' </summary>
    Private filename As String
    ''' <summary>
    ''' Project image sent to devices. It starts as one byte so Length checks work before any
    ''' project is loaded, and each worker clones it.
    ''' </summary>
    Private tfData() As Byte = New Byte(0) {}

    ''' <summary>
    ''' IPAddressMarker is the offset in tfData of the four start-address bytes, or -1.
    ''' IPAddressType is the value read from the settings record, or -1 when none was found.
    ''' CheckIPSettings sets both.
    ''' </summary>
    Private IPAddressMarker As Integer
    Private IPStartAddress() As Byte
    Private IPAddressType As Integer

    ''' <summary>
    ''' Handoff to DoNetworkProgram: a programming loop sets both fields, starts a worker, and waits
    ''' until the worker sets ThreadIndex to -1 after copying them.
    ''' </summary>
    Private ThreadIndex As Integer
    Private ThreadIP As String

    ''' <summary>
    ''' Together with ListFilename (the .dsn file last loaded), this decides whether
    ''' TransferComplete offers to save. Every list change in this file resets it to False.
    ''' </summary>
    Private ListChanged As Boolean
    Private ListFilename As String
    ''' <summary>
    ''' One flag per list row, True while that row's worker runs. A worker grows the array under
    ''' ActiveLock when its row lies beyond the end.
    ''' </summary>
    Private ActiveConnections() As Boolean = New Boolean(0) {}
    Private ActiveLock As New Object

    ''' <summary>
    ''' True from the start of a programming run until tmrUpdate finds no worker active and calls
    ''' TransferComplete.
    ''' </summary>
    Private Transferring As Boolean = False
    ''' <summary>
    ''' IP of the single device chosen in the tree or the list; read by btnUpload_Click.
    ''' </summary>
    Private UploadIP As String = ""

    ''' <summary>
    ''' Handoff to DoWebUpgrade. The worker copies and then clears these fields, and setting the
    ''' index to -1 releases the waiting loop in btnFirmwareUpdate_Click.
    ''' </summary>
    Private WebUpgradeIPAddress As String
    Private WebUpgradeFilename As String
    Private WebUpgradeIndex As Integer

    ''' <summary>
    ''' The same handoff, for DoProductUpgrade.
    ''' </summary>
    Private ProductUpgradeIPAddress As String
    Private ProductUpgradeFilename As String
    Private ProductUpgradeIndex As Integer

    ''' <summary>
    ''' Re-enables the main window's menu entry so the form can be opened again.
    ''' </summary>
    Private Sub frmNetworkProgrammer_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.NetworkProgrammerOpen = False
        frmMain.OpenProgrammerToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' Marks the form as open and disables its menu entry so a second copy can't be opened. A
    ''' search starts at once behind a "Searching..." placeholder; an exception from it is ignored
    ''' because tmrUpdate starts a new search while NetworkDevices is Nothing.
    ''' </summary>
    Private Sub frmNetworkProgrammer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        frmMain.NetworkProgrammerOpen = True
        frmMain.OpenProgrammerToolStripMenuItem.Enabled = False

        MyList = New List(Of structNetworkDevices)
        ProgramList = New List(Of structNetworkDevices)

        ' Enter searching node
        Dim searching As New TreeNode
        searching.Text = "Searching..."

        ' Checkboxes are off while only the placeholder shows, so it can't be ticked;
        ' DisplayDevices turns them back on when devices exist.
        tvwDiscovered.CheckBoxes = False
        tvwDiscovered.Nodes.Add(searching)

        Try
            SearchNetworkDevices()
        Catch ex As Exception

        End Try

        tmrUpdate.Enabled = True

        If SuperUser Then
            btnProgrammerTest.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Runs the end-of-transfer check and the tree refresh on each tick. While a transfer runs it
    ''' returns early if a worker is pending or any slot is active; otherwise it clears Transferring
    ''' and calls TransferComplete once, then goes on to the refresh.
    ''' </summary>
    Private Sub tmrUpdate_Tick(sender As Object, e As EventArgs) Handles tmrUpdate.Tick

        ' Make sure we aren't sending out a program.
        If Transferring Then
            ' Check activeconnections to see if anthing is still active

            ' A worker that has been started but has not yet marked its slot keeps the
            ' transfer open.
            If ThreadIndex <> -1 Then
                Exit Sub
            End If

            ' Any row still flagged as running keeps the transfer open until a later tick.
            For i As Integer = 0 To ActiveConnections.Count - 1
                If ActiveConnections(i) Then
                    Exit Sub
                End If
            Next

            ' If stuff is all finished then set transferring back to false.
            Transferring = False
            TransferComplete()
        End If

        ' The search fills NetworkDevices. While it is Nothing, each tick only starts another
        ' search.
        If IsNothing(NetworkDevices) Then
            ' Start search
            Try
                SearchNetworkDevices()
            Catch ex As Exception

            End Try
            Exit Sub
        End If

        If IsNothing(MyList) Then
            Exit Sub
        End If

        ' A change in count is the only sign of new discoveries checked here; MyList then refers
        ' to NetworkDevices and the tree is rebuilt. Changes that keep the count the same are not
        ' picked up.
        If MyList.Count <> NetworkDevices.Count Then
            MyList = NetworkDevices
            DisplayDevices()
        ElseIf Not MyList.Count = 0 And tvwDiscovered.Nodes.Count = 1 Then
            If tvwDiscovered.Nodes(0).Name = "NODEV" Then
                DisplayDevices()
            End If
        End If

        ' An empty tree, or one showing only the search placeholder, is rebuilt from MyList, which
        ' replaces it with devices or the NODEV node.
        If tvwDiscovered.Nodes.Count = 0 Then
            DisplayDevices()
        End If

        If tvwDiscovered.Nodes.Count = 1 Then
            If tvwDiscovered.Nodes(0).Text = "Searching..." Then
                DisplayDevices()
            End If
        End If
     
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from MyList: one top-level node per product code (Name is the code, Text
    ''' is the product name) and under it one child per IP. Nodes are recreated, so any ticks the
    ''' user set are lost on each rebuild. An empty MyList shows a single NODEV node and disables
    ''' the selection buttons.
    ''' </summary>
    Public Sub DisplayDevices()
        ' Clear current device list
        tvwDiscovered.Nodes.Clear()
        Dim NextNode As TreeNode
        Dim index As Integer = 0
        Dim pn As Integer

        If MyList.Count > 0 Then
            tvwDiscovered.CheckBoxes = True
            ' Add devices
            For i As Integer = 0 To MyList.Count - 1

                ' IndexOfKey matches the node Name, so all devices sharing a product code land
                ' under one parent. An IP already present under that parent is skipped, so the
                ' same IP listed twice with one product code gives one child.
                pn = tvwDiscovered.Nodes.IndexOfKey(MyList(i).ProductCode)
                If pn = -1 Then
                    ' Add Product node
                    NextNode = New TreeNode
                    NextNode.Text = MyList(i).ProductName
                    NextNode.Name = MyList(i).ProductCode
                    tvwDiscovered.Nodes.Add(NextNode)
                    ' Index of the node just added, so the child lookup below works on it.
                    pn = NextNode.Index
                End If

                ' Search for Matched IP
                index = tvwDiscovered.Nodes(pn).Nodes.IndexOfKey(MyList(i).IP)
                If index = -1 Then
                    NextNode = New TreeNode
                    NextNode.Name = MyList(i).IP
                    NextNode.Text = MyList(i).IP
                    If MyList(i).DeviceLabel <> "" Then
                        NextNode.Text = NextNode.Text & " - " & MyList(i).DeviceLabel
                    End If

                    tvwDiscovered.Nodes(pn).Nodes.Add(NextNode)
                End If
            Next

            btnSelectAll.Enabled = True
            btnSelectNone.Enabled = True
        Else
            NextNode = New TreeNode
            NextNode.Text = "No Devices Discovered."
            NextNode.Name = "NODEV"
            tvwDiscovered.Nodes.Add(NextNode)

            btnClearList.Enabled = False
            btnSelectAll.Enabled = False
            btnSelectNone.Enabled = False
        End If
        tvwDiscovered.ExpandAll()

    End Sub

    Private Sub btnNetworkProgramClose_Click(sender As Object, e As EventArgs)
        '' Close form
        Me.Close()

    End Sub

    Private Sub btnNetworkProgramSearch_Click(sender As Object, e As EventArgs) Handles btnNetworkProgramSearch.Click
        DoSearch()
    End Sub

    ''' <summary>
    ''' Clears the tree, shows the unchecked placeholder and starts a new search. Unlike the load
    ''' handler, it does not catch an exception from SearchNetworkDevices.
    ''' </summary>
    Public Sub DoSearch()
        ' Clear current device list
        tvwDiscovered.Nodes.Clear()

        ' Enter searching node
        Dim searching As New TreeNode
        tvwDiscovered.CheckBoxes = False
        searching.Text = "Searching..."

        tvwDiscovered.Nodes.Add(searching)

        ' Start search
        SearchNetworkDevices()

    End Sub

    ''' <summary>
    ''' Upload is enabled only when a device node (level 1) is selected; product nodes are level 0.
    ''' </summary>
    Private Sub tvwDiscovered_GotFocus(sender As Object, e As EventArgs) Handles tvwDiscovered.GotFocus
        btnUpload.Enabled = False

        If IsNothing(tvwDiscovered.SelectedNode) Then
            Exit Sub
        End If

        If tvwDiscovered.Nodes.Count = 0 Then
            Exit Sub
        End If

        If tvwDiscovered.SelectedNode.Level <> 1 Then
            Exit Sub
        End If

        btnUpload.Enabled = True
    End Sub

    ''' <summary>
    ''' Clicking a product node copies its checked state to all its device nodes; clicking a device
    ''' node changes only that node.
    ''' </summary>
    Private Sub tvwDiscovered_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles tvwDiscovered.NodeMouseClick

        If e.Node.Level <> 0 Then
            Exit Sub
        End If

        If e.Node.Nodes.Count <= 0 Then
            Exit Sub
        End If

        For n As Integer = 0 To e.Node.Nodes.Count - 1
            e.Node.Nodes(n).Checked = e.Node.Checked
        Next
    End Sub

    ''' <summary>
    ''' Cancels every column resize and keeps the current width, so the list view layout stays
    ''' fixed.
    ''' </summary>
    Private Sub lstProgramList_ColumnWidthChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles lstProgramList.ColumnWidthChanging
        e.Cancel = True
        e.NewWidth = lstProgramList.Columns(e.ColumnIndex).Width
    End Sub

    ''' <summary>
    ''' Adds every checked device node to ProgramList through AddNode, then redisplays the list.
    ''' Product nodes themselves are never added, and nothing happens while only the search
    ''' placeholder shows.
    ''' </summary>
    Private Sub btnDiscoverAdd_Click(sender As Object, e As EventArgs) Handles btnDiscoverAdd.Click
        Dim currentNode As TreeNode

        ' Add selected units to program list
        If tvwDiscovered.Nodes.Count = 0 Then
            Exit Sub
        End If

        If tvwDiscovered.Nodes.Count = 1 Then
            ' Nothing is connected
            If tvwDiscovered.Nodes(0).Text = "Searching..." Then
                Exit Sub
            End If
        End If

        For n As Integer = 0 To tvwDiscovered.Nodes.Count - 1

            If tvwDiscovered.Nodes(n).Nodes.Count > 0 Then

                For i As Integer = 0 To tvwDiscovered.Nodes(n).Nodes.Count - 1

                    ' Add selected unit
                    If tvwDiscovered.Nodes(n).Nodes(i).Checked = True Then

                        currentNode = tvwDiscovered.Nodes(n).Nodes(i)
                        AddNode(currentNode)
                    End If
                Next

            End If
        Next

        DisplayProgramList()
        ListChanged = False

    End Sub

    ''' <summary>
    ''' Finds the MyList entry whose IP equals the node's Name and appends it to ProgramList unless
    ''' an entry with that IP is already there, so an IP is never listed twice. The node must come
    ''' from the current tree, because it is matched against MyList.
    ''' </summary>
    Public Sub AddNode(ByVal AN As System.Windows.Forms.TreeNode)
        Dim DeviceIndex As Integer = -1
        Dim ListIndex As Integer

        ' Find index in MyList
        If MyList.Count > 0 Then
            For n As Integer = 0 To MyList.Count - 1
                If MyList(n).IP = AN.Name Then
                    DeviceIndex = n
                    Exit For
                End If
            Next
        End If

        ' Find index in ProgramList
        ListIndex = -1
        If ProgramList.Count > 0 Then
            For n As Integer = 0 To ProgramList.Count - 1
                If ProgramList(n).IP = MyList(DeviceIndex).IP Then
                    ListIndex = n
                    If ProgramList(n).MAC = MyList(DeviceIndex).MAC Then

                    End If

                End If
            Next
        End If

        If ListIndex = -1 Then
            ProgramList.Add(MyList(DeviceIndex))
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the list view from ProgramList in order, so row n always shows ProgramList(n).
    ''' Columns are IP, product, label, "v" plus firmware, "v" plus web firmware or blank, and a
    ''' status of "Idle". Program Selected starts disabled because the rebuild clears the selection.
    ''' </summary>
    Public Sub DisplayProgramList()
        lstProgramList.Items.Clear()

        If IsNothing(ProgramList) Then
            Exit Sub
        End If

        If ProgramList.Count = 0 Then
            btnProgramAll.Enabled = False
            btnProgramSelected.Enabled = False
            btnSaveProgramList.Enabled = False
            btnFirmwareUpdate.Visible = False
            btnExportProgramList.Enabled = False
            Exit Sub
        End If

        For n As Integer = 0 To ProgramList.Count - 1
            Dim newitem As New ListViewItem

            ' Lets the firmware cells be coloured on their own. btnFirmwareUpdate_Click later
            ' picks devices by their red cells, so the colour acts as state and not only as
            ' display.
            newitem.UseItemStyleForSubItems = False

            newitem.Text = ProgramList(n).IP
            newitem.SubItems.Add(ProgramList(n).ProductName)
            newitem.SubItems.Add(ProgramList(n).DeviceLabel)
            newitem.SubItems.Add("v" & ProgramList(n).FirmwareVersion)
            If ProgramList(n).IPFirmwareVersion <> "" Then
                newitem.SubItems.Add("v" & ProgramList(n).IPFirmwareVersion)
            Else
                newitem.SubItems.Add("")
            End If
            newitem.SubItems.Add("Idle")

            ' The firmware cell turns red when LatestKeypadFW is greater than the device's
            ' version, which also shows the update button. Only an empty list hides that button
            ' again.
            If ProgramList(n).LatestKeypadFW > ProgramList(n).FirmwareVersion Then
                ' Latest version is newer than current version
                newitem.SubItems(3).ForeColor = Color.Red
                btnFirmwareUpdate.Visible = True
            End If

            ' Spaces are removed before comparing (a device added by IP or from a saved list has
            ' neither version, read as ""), and the cell is only flagged when the device
            ' reported a web version.
            If (Replace(ProgramList(n).LatestIPFW, " ", "") > Replace(ProgramList(n).IPFirmwareVersion, " ", "")) Then
                ' Latest version is newer than current version
                If ProgramList(n).IPFirmwareVersion <> "" Then
                    newitem.SubItems(4).ForeColor = Color.Red
                    btnFirmwareUpdate.Visible = True
                End If
            End If
            lstProgramList.Items.Add(newitem)
        Next

        btnClearList.Enabled = True
        btnProgramAll.Enabled = True
        btnProgramSelected.Enabled = False
        btnSaveProgramList.Enabled = True
        btnExportProgramList.Enabled = True

    End Sub

    ''' <summary>
    ''' True when ProgramList already has an entry with this IP; False for an empty or missing list.
    ''' Manual adds use it so a typed address is not listed twice.
    ''' </summary>
    Public Function CheckDuplicateEntry(ByVal NewEntryIP As String) As Boolean
        If IsNothing(ProgramList) Then
            Return False
        End If

        For n As Integer = 0 To ProgramList.Count - 1
            If ProgramList(n).IP = NewEntryIP Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' CheckValidIPValue checks each IP box when it loses focus. Boxes 1-4 hold an address to add
    ''' by hand; boxes 5-8 hold the static start address.
    ''' </summary>
    Private Sub txtIP1_LostFocus(sender As Object, e As EventArgs) Handles txtIP1.LostFocus
        CheckValidIPValue(txtIP1)
    End Sub

    Private Sub txtIP2_LostFocus(sender As Object, e As EventArgs) Handles txtIP2.LostFocus
        CheckValidIPValue(txtIP2)
    End Sub

    Private Sub txtIP3_LostFocus(sender As Object, e As EventArgs) Handles txtIP3.LostFocus
        CheckValidIPValue(txtIP3)
    End Sub

    Private Sub txtIP4_LostFocus(sender As Object, e As EventArgs) Handles txtIP4.LostFocus
        CheckValidIPValue(txtIP4)
    End Sub

    Private Sub txtIP5_LostFocus(sender As Object, e As EventArgs) Handles txtIP5.LostFocus
        CheckValidIPValue(txtIP5)
    End Sub

    Private Sub txtIP6_LostFocus(sender As Object, e As EventArgs) Handles txtIP6.LostFocus
        CheckValidIPValue(txtIP6)
    End Sub

    Private Sub txtIP7_LostFocus(sender As Object, e As EventArgs) Handles txtIP7.LostFocus
        CheckValidIPValue(txtIP7)
    End Sub

    Private Sub txtIP8_LostFocus(sender As Object, e As EventArgs) Handles txtIP8.LostFocus
        CheckValidIPValue(txtIP8)
    End Sub

    ''' <summary>
    ''' Queries the device typed into boxes 1-4 and adds it to ProgramList. The button is disabled
    ''' and a wait cursor shown while the blocking exchange runs, and every path ends at Finished to
    ''' undo that. Errors go through AddIt, which closes the socket if it is open and shows msg.
    ''' </summary>
    Private Sub btnManualAdd_Click(sender As Object, e As EventArgs) Handles btnManualAdd.Click
        Dim msg As String = ""
        btnManualAdd.Enabled = False
        Cursor = Cursors.WaitCursor

        Dim IPAddress As String = txtIP1.Text & "." & txtIP2.Text & "." & txtIP3.Text & "." & txtIP4.Text
        Dim SocketHandle As Integer = TCPConnect(IPAddress, 55555)

        If SocketHandle = -1 Then
            msg = "Unable to connect to device."
            GoTo AddIt : ' Use this to avoid indentation
        End If

        ' Send "DSD?"
        Dim Message() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes("DSD?")
        TCPSend(SocketHandle, Message, 0, Message.Length)

        ' Receive DSD=Keypad v2.30|Model|Name
        Dim RCVMessage As String
        Dim bytesRcv As Integer
        Dim RX(0) As Byte
        ' Waits one second for the reply; -1 means nothing arrived.
        bytesRcv = TCPReceive(SocketHandle, RX, 1000)

        If bytesRcv = -1 Then
            msg = "Timeout occured retrieving data from remote host."
            GoTo AddIt : ' Use this to avoid indentation
        End If

        ' disconnect
        TCPDisconnect(SocketHandle)

        RCVMessage = System.Text.ASCIIEncoding.ASCII.GetString(RX)

        ' Check we have expected string
        If Mid(RCVMessage, 1, 4) <> "DSD=" Then
            msg = "Data Error."
            GoTo AddIt : ' Use this to avoid indentation
        End If

        ' Decode and verify response, extract Product and Name
        Dim newDevice As New structNetworkDevices
        newDevice.IP = IPAddress

        ' After the prefix, the reply holds product name, firmware version and label separated by
        ' "|". For example, "DSD=Alpha|1.20|Hall" gives "Alpha", "1.20" and "Hall". With a
        ' separator missing, InStr returns 0 and Mid gets a length of -1, which throws, so
        ' "Alpha|1.20" ends in "Data Error.".
        Try
            RCVMessage = Mid(RCVMessage, 5)
            newDevice.ProductName = Mid(RCVMessage, 1, InStr(RCVMessage, "|") - 1)
            newDevice.ProductCode = GetProductID(newDevice.ProductName)

            RCVMessage = Mid(RCVMessage, InStr(RCVMessage, "|") + 1)
            newDevice.FirmwareVersion = Mid(RCVMessage, 1, InStr(RCVMessage, "|") - 1)
        Catch ex As Exception
            msg = "Data Error."
            GoTo AddIt : ' Use this to avoid indentation
        End Try

        Try
            RCVMessage = Mid(RCVMessage, InStr(RCVMessage, "|") + 1)
            ' Only text after the second "|" becomes the label; an empty remainder, as in
            ' "Alpha|1.20|", leaves the label unset.
            If RCVMessage <> "" Then
                newDevice.DeviceLabel = RCVMessage
            End If
        Catch ex As Exception

        End Try

        ' Add device
        newDevice.MAC = GetMac(IPAddress)

        ' A duplicate IP is dropped without a message; the list is only redisplayed when something
        ' was added.
        If CheckDuplicateEntry(newDevice.IP) Then
        Else
            ' Add to list
            ProgramList.Add(newDevice)
            DisplayProgramList()
        End If

        ' Already disconnected, nothing to report
        GoTo Finished

AddIt:
        If SocketHandle <> -1 Then
            TCPDisconnect(SocketHandle)
        End If

        If msg <> "" Then
            MsgBox(msg, MsgBoxStyle.OkOnly, vbNullString)
        End If

Finished:
        Cursor = Cursors.Arrow
        btnManualAdd.Enabled = True
    End Sub

    ''' <summary>
    ''' Switches to the project open in the main window: an empty filename makes CheckFile compile
    ''' that project into tfData. Passing False keeps CheckFile silent, though CheckIPSettings still
    ''' reports missing network settings.
    ''' </summary>
    Private Sub btnCurrentProject_Click(sender As Object, e As EventArgs) Handles btnCurrentProject.Click
        lblProject.Text = "Current Project"
        filename = ""

        CheckFile(False)
        CheckIPSettings()

        btnCurrentProject.Enabled = False

    End Sub

    ''' <summary>
    ''' Picks a .dsf project file, shows the name after its last backslash, reads it into tfData and
    ''' loads its address settings so the IP controls match before programming. Cancel leaves
    ''' everything unchanged.
    ''' </summary>
    Private Sub btnSelectFile_Click(sender As Object, e As EventArgs) Handles btnSelectFile.Click
        Dim origproject As String = lblProject.Text

        ofd.Filter = "Device Suite Files|*.dsf"

        ofd.InitialDirectory = My.Settings.ProjectFilePath
        ofd.FileName = ""

        If ofd.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If


        filename = ofd.FileName

        If filename = "" Then
            lblProject.Text = origproject
        Else
            lblProject.Text = Mid(filename, InStrRev(filename, "\") + 1)
        End If

        btnCurrentProject.Enabled = True
        ' Read project file.
        CheckFile(False)
        CheckIPSettings()

    End Sub

    ''' <summary>
    ''' Delete removes each selected row's device from ProgramList by IP (first matching entry only)
    ''' and then rebuilds the view. The list view itself does not change until DisplayProgramList
    ''' runs, so the selection stays valid during the loop.
    ''' </summary>
    Private Sub lstProgramList_KeyDown(sender As Object, e As KeyEventArgs) Handles lstProgramList.KeyDown
        Dim thisIP As String

        ' Delete key
        If e.KeyCode = Keys.Delete Then
            If lstProgramList.SelectedItems.Count = 0 Then
                Exit Sub
            End If

            For n As Integer = lstProgramList.SelectedItems.Count - 1 To 0 Step -1
                ' Now this selected Item.
                thisIP = lstProgramList.SelectedItems(n).Text
                For i As Integer = 0 To ProgramList.Count - 1
                    If ProgramList(i).IP = thisIP Then
                        ProgramList.RemoveAt(i)
                        Exit For
                    End If
                Next
            Next
            DisplayProgramList()

        End If

        If ProgramList.Count = 0 Then
            btnUpload.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps the buttons in step with the selection: Program All needs rows, Program Selected needs
    ''' a selection, and Upload needs exactly one selected row, whose IP becomes UploadIP.
    ''' </summary>
    Private Sub lstProgramList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstProgramList.SelectedIndexChanged

        btnUpload.Enabled = False

        If lstProgramList.Items.Count = 0 Then
            btnProgramSelected.Enabled = False
            btnProgramAll.Enabled = False
            btnSaveProgramList.Enabled = False
            Exit Sub
        End If

        btnSaveProgramList.Enabled = True

        If lstProgramList.SelectedItems.Count = 0 Then
            btnProgramSelected.Enabled = False
            btnProgramAll.Enabled = True
            Exit Sub
        End If

        If lstProgramList.SelectedItems.Count = 1 Then
            UploadIP = lstProgramList.SelectedItems(0).Text
            btnUpload.Enabled = True

        End If

        btnProgramSelected.Enabled = True

    End Sub

    ''' <summary>
    ''' The start-address boxes show only for manual addressing; CheckIPSettings decides which radio
    ''' button is active.
    ''' </summary>
    Private Sub rbManualIP_CheckedChanged(sender As Object, e As EventArgs) Handles rbManualIP.CheckedChanged
        If rbManualIP.Checked = False Then
            lblIPStart.Visible = False
            txtIP5.Visible = False
            txtIP6.Visible = False
            txtIP7.Visible = False
            txtIP8.Visible = False
        Else
            lblIPStart.Visible = True
            txtIP5.Visible = True
            txtIP6.Visible = True
            txtIP7.Visible = True
            txtIP8.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the list view to a .dsn file through DoSave after a save dialog; an empty list only
    ''' disables the button.
    ''' </summary>
    Private Sub btnSaveProgramList_Click(sender As Object, e As EventArgs) Handles btnSaveProgramList.Click
        If lstProgramList.Items.Count = 0 Then
            btnSaveProgramList.Enabled = False
            Exit Sub
        End If

        Dim savefilename = ""

        sfd.Filter = "Device Suite Network Profile Files|*.dsn"
        sfd.InitialDirectory = My.Settings.ProjectFilePath
        sfd.FileName = ""
        If sfd.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        savefilename = sfd.FileName
        If savefilename = "" Then
            Exit Sub
        End If

        DoSave(savefilename)
    End Sub

    ''' <summary>
    ''' Writes one line per list view row as IP|product|label|firmware cell. The firmware text
    ''' already carries its "v", which btnLoadProgramList_Click strips on reading; web firmware, MAC
    ''' and status are not saved. Any write error shows a message and returns False.
    ''' TransferComplete also uses this to resave ListFilename.
    ''' </summary>
    Public Function DoSave(ByVal filename As String) As Boolean

        Try
            ' Write ProgramList to file in format.
            ' IPAddress|DeviceNumber|Name|Label
            Dim sw As New System.IO.StreamWriter(filename, False)
            Dim save As String
            For i As Integer = 0 To lstProgramList.Items.Count - 1
                save = lstProgramList.Items(i).SubItems(0).Text & "|" & lstProgramList.Items(i).SubItems(1).Text & "|" & lstProgramList.Items(i).SubItems(2).Text & "|" & lstProgramList.Items(i).SubItems(3).Text
                sw.WriteLine(save)
            Next
            sw.Close()

            Return True
        Catch ex As Exception
            MsgBox("Error saving data.")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Replaces ProgramList with the entries of a .dsn file, one per line in the DoSave layout. The
    ''' list is cleared first, so if a line lacks a "|" and Mid throws, the entries read so far stay
    ''' and ListFilename stays empty.
    ''' </summary>
    Private Sub btnLoadProgramList_Click(sender As Object, e As EventArgs) Handles btnLoadProgramList.Click
        Dim newfilename As String = ""

        ListFilename = ""

        ofd.Filter = "Device Suite Network Profile Files|*.dsn"
        ofd.InitialDirectory = My.Settings.ProjectFilePath
        ofd.FileName = ""
        If ofd.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        newfilename = ofd.FileName
        If newfilename = "" Then
            Exit Sub
        End If

        ' Reads and loads project data from newfilename
        Try
            Using sr As New System.IO.StreamReader(newfilename)
                Dim RX As String
                Dim index As Integer

                ProgramList.Clear()

                While Not sr.EndOfStream
                    RX = sr.ReadLine
                    Dim newItem As New structNetworkDevices

                    ' Extract IPAddress
                    index = InStr(RX, "|")
                    newItem.IP = Mid(RX, 1, index - 1)
                    RX = Mid(RX, index + 1)

                    ' Extract Product Name
                    index = InStr(RX, "|")
                    newItem.ProductName = Mid(RX, 1, index - 1)
                    RX = Mid(RX, index + 1)

                    ' Extract Name
                    index = InStr(RX, "|")
                    newItem.DeviceLabel = Mid(RX, 1, index - 1)
                    RX = Mid(RX, index + 1)

                    ' Extract Firmware
                    newItem.FirmwareVersion = Mid(RX, 2)
                    ' set remainder as firmware 

                    newItem.ProductCode = GetProductID(newItem.ProductName)
                    ProgramList.Add(newItem)
                End While

                sr.Close()
            End Using

            ListFilename = newfilename
        Catch ex As Exception
            MsgBox("Error loading data.")
        End Try

        DisplayProgramList()
        ListChanged = False

    End Sub

    ''' <summary>
    ''' Programs the selected rows. The checks run in a fixed order: CheckFile fills tfData,
    ''' CheckIPSettings finds the address type in it, and CheckIPRange checks that the selected
    ''' count fits. Any failure stops before a thread starts.
    ''' </summary>
    Private Sub btnProgramSelected_Click(sender As Object, e As EventArgs) Handles btnProgramSelected.Click
        Dim ThreadItem As Threading.Thread

        If lstProgramList.SelectedItems.Count = 0 Then
            btnProgramSelected.Enabled = False
            Exit Sub
        End If

        If CheckFile(True) = False Then
            Exit Sub
        End If

        If CheckIPSettings() = False Then
            Exit Sub
        End If

        If CheckIPRange(lstProgramList.SelectedItems.Count) = False Then
            Exit Sub
        End If

        btnProgramAll.Enabled = False
        btnProgramSelected.Enabled = False

        Transferring = True

        ' Workers start one at a time. ThreadIP and ThreadIndex are shared, so the next pair can't
        ' be written until the current worker has copied them and set ThreadIndex to -1. DoEvents
        ' keeps the UI thread pumping messages meanwhile, which the worker's Invoke status calls
        ' need before it gets that far.
        For n As Integer = 0 To lstProgramList.SelectedItems.Count - 1
            ThreadIP = lstProgramList.SelectedItems(n).Text
            ThreadIndex = lstProgramList.SelectedItems.Item(n).Index

            ThreadItem = New Threading.Thread(AddressOf DoNetworkProgram)
            ThreadItem.IsBackground = True
            ThreadItem.Start()

            While ThreadIndex <> -1
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            End While

        Next
    End Sub

    ''' <summary>
    ''' Same as Program Selected, but for every row. ThreadIndex is the row index, which
    ''' DoNetworkProgram uses for its status cell and its ActiveConnections slot.
    ''' </summary>
    Private Sub btnProgramAll_Click(sender As Object, e As EventArgs) Handles btnProgramAll.Click
        Dim ThreadItem As Threading.Thread

        If lstProgramList.Items.Count = 0 Then
            btnProgramAll.Enabled = False
            btnProgramSelected.Enabled = False
            Exit Sub
        End If

        If CheckFile(True) = False Then
            Exit Sub
        End If

        If CheckIPSettings() = False Then
            Exit Sub
        End If

        If CheckIPRange(lstProgramList.Items.Count) = False Then
            Exit Sub
        End If

        btnProgramAll.Enabled = False
        btnProgramSelected.Enabled = False

        Transferring = True

        For n As Integer = 0 To lstProgramList.Items.Count - 1

            ThreadIndex = n
            ThreadIP = lstProgramList.Items(n).Text

            ThreadItem = New Threading.Thread(AddressOf DoNetworkProgram)
            ThreadItem.IsBackground = True
            ThreadItem.Start()

            While ThreadIndex <> -1
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            End While

        Next

    End Sub

    ''' <summary>
    ''' Fills tfData with the project to program and returns True, or returns False. With no
    ''' filename, the project open in the main window is compiled into it when that window is a
    ''' frmKeypad; otherwise the IP radio buttons are locked to auto and, when msg is True, the user
    ''' is told. With a filename the whole file is read, and a read error returns False.
    ''' </summary>
    Public Function CheckFile(ByVal msg As Boolean) As Boolean
        ' Get filedata if it is selected
        Dim originalform As String = frmMain.OpenFormName
        Dim originaltab As Form = frmMain.OpenForm
        If filename = "" Then
            If originalform = "frmKeypad" Then
                ' Use existing open project
                DirectCast(originaltab, frmKeypad).compile(tfData)
                lblProject.Text = "Current Project"
            Else
                ' Check if originaltab is open (Incase user has selected current project but it's not open)
                If frmMain.OpenFormName = "frmKeypad" Then
                    DirectCast(frmMain.OpenForm, frmKeypad).compile(tfData)
                    lblProject.Text = "Current Project"
                Else
                    ' No data
                    rbAutoIP.Checked = True
                    rbAutoIP.Enabled = False
                    rbManualIP.Enabled = False

                    If msg Then
                        MsgBox("Nothing to program.")
                    End If
                    Return False
                End If
            End If
        Else
            Try
                ' Use project in filename
                Dim fs As FileStream = File.OpenRead(filename)
                ' Sized to the file length so tfData holds exactly the file's bytes.
                ReDim tfData(fs.Length - 1)
                fs.Read(tfData, 0, fs.Length)
                fs.Close()
            Catch ex As Exception
                If msg Then
                    MsgBox("Unable to read the selected project file.")
                End If
                Return False
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Walks tfData as records with an 8-byte header whose bytes 6-7 give the body length, high
    ''' byte first, so the next record starts at i + 8 + length. For example, at i = 0 with bytes 6
    ''' and 7 equal to 0 and 12, the next record is at 20. A record starting 10h 01h supplies the
    ''' type from its fourth byte; one starting 10h 02h marks its third byte as the start address.
    ''' </summary>
    Public Function CheckIPSettings() As Boolean
        Dim i As Integer

        ' Reset first so values from an earlier project never carry over to a project without
        ' settings.
        IPAddressType = -1
        IPAddressMarker = -1

        ' Under 8 bytes there is not even one record header, so this returns False without the
        ' message shown below.
        If tfData.Length < 8 Then
            ' No setting in this data (Probably no data either, but...)
            Return False
        End If

        i = 0

        Do While i < tfData.Length - 1
            If (tfData(i) = &H10) And (tfData(i + 1) = &H1) Then
                IPAddressType = tfData(i + 3)
            End If
            ' 1 = DHCP
            ' 2 = Static
            ' 3 = Auto
            If (tfData(i) = &H10) And (tfData(i + 1) = &H2) Then
                IPAddressMarker = i + 2
            End If

            i = i + 8 + (tfData(i + 6) * 256) + tfData(i + 7)

            ' The search stops once both values are found, or at once when the type is 1, which
            ' needs no start address.
            If (IPAddressMarker <> -1) And (IPAddressType <> -1) Then
                GoTo SettingsFound
            End If

            If IPAddressType = 1 Then
                GoTo SettingsFound
            End If
        Loop

        ' Not enough info for conversation
        MsgBox("There are no network configuration settings present, setup network settings first.")
        Return False

SettingsFound:
        ' Static addressing: the start address is copied out and manual mode is forced. The boxes
        ' are filled only when txtIP5 is empty, so an address the user typed survives later calls.
        If IPAddressType = 2 Then
            ' have start address.
            ReDim IPStartAddress(3)
            IPStartAddress(0) = tfData(IPAddressMarker + 0)
            IPStartAddress(1) = tfData(IPAddressMarker + 1)
            IPStartAddress(2) = tfData(IPAddressMarker + 2)
            IPStartAddress(3) = tfData(IPAddressMarker + 3)

            rbManualIP.Enabled = True
            rbManualIP.Checked = True
            rbAutoIP.Enabled = False

            If txtIP5.Text = "" Then
                txtIP5.Text = IPStartAddress(0)
                txtIP6.Text = IPStartAddress(1)
                txtIP7.Text = IPStartAddress(2)
                txtIP8.Text = IPStartAddress(3)
            End If
        Else
            ' Auto IP
            rbAutoIP.Enabled = True
            rbAutoIP.Checked = True
            rbManualIP.Enabled = False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True when the address scheme can serve count devices. Any type other than 1, 2 or 3
    ''' (including -1) returns False with no message.
    ''' </summary>
    Public Function CheckIPRange(ByVal count As Integer) As Boolean
        ' Check that we have enough ip addresses to do this programming
        ' Autoip will return true.
        ' Manual Marker will check for range

        If IPAddressType = 1 Then
            'DHCP so we should be fine 
            Return True
        End If

        If IPAddressType = 3 Then
            ' Auto IP should be fine.
            Return True
        End If

        'Check manual allocation range if setup
        If IPAddressType = 2 Then
            ' If not set take the default one from the data
            If txtIP8.Text = "" Then
                ' When txtIP8 is empty, the start address comes from tfData so CDbl below has a
                ' number to read.
                txtIP5.Text = tfData(IPAddressMarker + 0)
                txtIP6.Text = tfData(IPAddressMarker + 1)
                txtIP7.Text = tfData(IPAddressMarker + 2)
                txtIP8.Text = tfData(IPAddressMarker + 3)
            End If
            'Check if there are too many to fit
            If CDbl(txtIP8.Text) + count > 254 Then
                MsgBox("There are too many devices to fit in this IP range, reduce the number to be programmed.")
                Return False
            Else
                Return True
            End If

        End If

        Return False

    End Function

    ''' <summary>
    ''' Sets a cell's text, usually from a worker. Off the UI thread it runs itself again on the UI
    ''' thread through Invoke, which waits until the UI thread has done it; the row at index must
    ''' exist when the call lands.
    ''' </summary>
    Private Sub UpdateProgramList(ByVal index As Integer, ByVal item As Integer, ByVal message As String) 'Change listview text for current programming index
        If (lstProgramList.InvokeRequired) Then
            lstProgramList.Invoke(New UpdateProgramListInvoker(AddressOf UpdateProgramList), index, item, message)
        Else
            lstProgramList.Items(index).SubItems(item).Text = message
        End If
    End Sub

    ''' <summary>
    ''' Same marshalling for a cell's colour; the upgrade workers use it to reset red cells to
    ''' black.
    ''' </summary>
    Private Sub UpdateProgramListcolour(ByVal index As Integer, ByVal item As Integer, ByVal colour As Color) ' Change colour for listview index 
        If (lstProgramList.InvokeRequired) Then
            lstProgramList.Invoke(New UpdateProgramListColourInvoker(AddressOf UpdateProgramListcolour), index, item, colour)
        Else
            lstProgramList.Items(index).SubItems(item).ForeColor = colour
        End If
    End Sub

    ''' <summary>
    ''' Same marshalling for the IP cell in column 0.
    ''' </summary>
    Private Sub UpdateIP(ByVal index As Integer, ByVal ip As String)
        If (lstProgramList.InvokeRequired) Then
            lstProgramList.Invoke(New UpdateIPInvoker(AddressOf UpdateIP), index, ip)
        Else
            lstProgramList.Items(index).SubItems(0).Text = ip
        End If
    End Sub

    ''' <summary>
    ''' Worker for one row. It copies ThreadIndex and ThreadIP and clones tfData before the UI loop
    ''' moves on, then marks its slot and connects. It sends an erase and waits up to 10 seconds for
    ''' a three-byte ACK, streams the image in 48-byte blocks, and sends a reset. Status goes to
    ''' column 5; errorCode stays -1 only if every step succeeded. The slot is cleared on every exit
    ''' so tmrUpdate can end the transfer.
    ''' </summary>
    Public Sub DoNetworkProgram()
        ' Restore settings from the globals (yeah it's a pain doing it this way, but....)
        Dim myindex As Integer = ThreadIndex
        Dim myip As String = ThreadIP
        Dim mydata() As Byte = tfData.Clone
        Dim errorCode As Integer = -1

        ' Set indicator that im active (so looping thread can't escape early)
        If myindex >= ActiveConnections.Count Then
            SyncLock ActiveLock
                ReDim Preserve ActiveConnections(myindex)
            End SyncLock
        End If
        ActiveConnections(myindex) = True

        ' Connect
        UpdateProgramList(myindex, 5, "Connecting")

        Dim SocketHandle As Integer = TCPConnect(ThreadIP, 55555)
        ' Releases the UI loop only after the connect attempt, so the next device's worker starts
        ' only after this connect has succeeded or timed out.
        ThreadIndex = -1

        If SocketHandle = -1 Then
            ' Connect Failed
            UpdateProgramList(myindex, 5, "Failed to connect")
            SyncLock ActiveLock
                ActiveConnections(myindex) = False
            End SyncLock
            Exit Sub
        End If

        UpdateProgramList(myindex, 5, "Connected")
        ' Erase
        UpdateProgramList(myindex, 5, "Erasing")

        Dim Message() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes("ERP")
        Dim RX(0) As Byte

        TCPSend(SocketHandle, Message, 0, 3)
        ' The erase reply must be exactly three bytes reading ACK. A wrong length gives code 2 and
        ' other text gives code 1; both skip programming but still disconnect.
        If TCPReceive(SocketHandle, RX, 10000) <> 3 Then
            errorCode = 2
        ElseIf System.Text.ASCIIEncoding.ASCII.GetString(RX) <> "ACK" Then
            errorCode = 1
        Else
            '  Program
            ReDim Message(53)
            Dim imax As Integer
            Dim Pvalue() As Byte

            Dim percent As Integer

            UpdateProgramList(myindex, 5, "Programming")
            imax = 0

            ' Split ip address (incase we are doing auto programming)
            Dim fields As String()
            If IPAddressType = 2 Then
                fields = Split(myip, ".")
            End If

            ' Each 54-byte packet is a fixed three-byte command, a three-byte offset with the high
            ' byte first, and 48 data bytes; the final block is padded with 255.
            Message(0) = &H50
            Message(1) = &H47
            Message(2) = &H50
            While (imax < mydata.Length)
                ' For example, a 960-byte image at imax 480 shows "Programming 50%". The loop ends
                ' before a 100% figure is ever shown.
                percent = CInt((CDbl(imax) / mydata.Length) * 100)
                UpdateProgramList(myindex, 5, "Programming " & percent & "%")

                ' For example, imax 96 gives {96, 0, 0, 0}, so the offset bytes sent are 0, 0, 96.
                Pvalue = BitConverter.GetBytes(imax)

                ' Fix endienness (vb.net doesn't seem to use low byte lowest index - I.E.Bytes are little endian & ENET is big endian
                Message(3) = Pvalue(2)
                Message(4) = Pvalue(1)
                Message(5) = Pvalue(0)

                For z As Integer = 0 To 47

                    ' Extract firmware file
                    If ((imax + z) < mydata.Length) Then
                        Message(z + 6) = mydata(imax + z)
                    Else
                        Message(z + 6) = 255
                    End If
                Next


                TCPSend(SocketHandle, Message, 0, 54)
                ReDim RX(0)
                TCPReceive(SocketHandle, RX, 1000)

                ' Each block is judged by RX.Length after the receive, not by TCPReceive's return
                ' value. A length other than three gives code 4 and text other than ACK gives code
                ' 3; either jumps to Finish.
                If RX.Length <> 3 Then
                    ' Receive failure            
                    errorCode = 4
                    GoTo Finish
                Else
                    If System.Text.ASCIIEncoding.ASCII.GetString(RX) <> "ACK" Then
                        errorCode = 3
                        GoTo Finish
                    End If
                End If

                ' Advances by the 48 bytes just sent; an image that is not a multiple of 48 is
                ' padded in its final packet.
                imax = imax + 48

            End While

            ' Send reset command
            ReDim Message(2)
            Message(0) = &H52
            Message(1) = &H53
            Message(2) = &H54

            ' The reset reply gets the same length and ACK test, with codes 6 and 5.
            TCPSend(SocketHandle, Message, 0, 3)
            ReDim RX(0)
            TCPReceive(SocketHandle, RX, 1000)
            If RX.Length <> 3 Then
                errorCode = 6
            Else
                If System.Text.ASCIIEncoding.ASCII.GetString(RX) <> "ACK" Then
                    errorCode = 5
                End If
            End If
        End If

Finish:
        UpdateProgramList(myindex, 5, "Finishing")
        ' A failed disconnect overrides any earlier result with code 2, so even a fully sent image
        ' then reports "Download Failed".
        If Not TCPDisconnect(SocketHandle) Then
            ' Some kind of error
            errorCode = 2
        End If

        Select Case errorCode
            Case -1
                UpdateProgramList(myindex, 5, "Download Complete")
            Case Else
                UpdateProgramList(myindex, 5, "Download Failed")
        End Select

        ' Cleared under the same lock that guards the array resize in other workers.
        SyncLock ActiveLock
            ActiveConnections(myindex) = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' Empties ProgramList; DisplayProgramList then disables the buttons that need rows.
    ''' </summary>
    Private Sub btnClearList_Click(sender As Object, e As EventArgs) Handles btnClearList.Click
        ProgramList.Clear()
        DisplayProgramList()
    End Sub

    ''' <summary>
    ''' Called once per programming run by tmrUpdate. It offers to resave the .dsn file only when
    ''' the list came from one and ListChanged is set, then re-enables Program All, and also Program
    ''' Selected when rows are still selected.
    ''' </summary>
    Public Sub TransferComplete()
        ' This gets called when all upload/programming threads have finished.

        If ListFilename <> "" And ListChanged Then
            If MsgBox("IP addresses in your list have changed, do you want to save these changes now?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DoSave(ListFilename)
            End If
        End If

        btnProgramAll.Enabled = True
        If lstProgramList.SelectedItems.Count > 0 Then
            btnProgramSelected.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Ticks every product and device node. Setting Checked in code raises no mouse click, so the
    ''' children are set here directly.
    ''' </summary>
    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click
        For n As Integer = 0 To tvwDiscovered.Nodes.Count - 1
            tvwDiscovered.Nodes(n).Checked = True
            For i As Integer = 0 To tvwDiscovered.Nodes(n).Nodes.Count - 1
                tvwDiscovered.Nodes(n).Nodes(i).Checked = True
            Next
        Next
    End Sub

    Private Sub btnSelectNone_Click(sender As Object, e As EventArgs) Handles btnSelectNone.Click
        For n As Integer = 0 To tvwDiscovered.Nodes.Count - 1
            tvwDiscovered.Nodes(n).Checked = False
            For i As Integer = 0 To tvwDiscovered.Nodes(n).Nodes.Count - 1
                tvwDiscovered.Nodes(n).Nodes(i).Checked = False
            Next
        Next
    End Sub

    ''' <summary>
    ''' Reads a device's stored project back. It requests 48-byte blocks from address 0 upward,
    ''' appends each to Data, and stops at the first block whose bytes 32 to 47 are all FFh. Each
    ''' request gets six attempts with a 500 ms timeout before the upload is abandoned. The result
    ''' is saved as a .dsf file without its trailing padding and opened in the main window.
    ''' </summary>
    Private Sub btnUpload_Click(sender As Object, e As EventArgs) Handles btnUpload.Click


        If UploadIP = "" Then
            btnUpload.Enabled = False
            Exit Sub
        End If

        btnUpload.Enabled = False

        Dim IPAddress As String = UploadIP
        Dim SocketHandle As Integer = TCPConnect(IPAddress, 55555)

        If SocketHandle = -1 Then
            MsgBox("Unable to connect to device.")
            Exit Sub
        End If

        Dim finished As Boolean = False
        Dim message(5) As Byte
        Dim rcv() As Byte = New Byte(0) {}
        Dim Data() As Byte = New Byte(0) {}

        ' Read settings string
        message(0) = &H52
        message(1) = &H44
        message(2) = &H50
        message(3) = &H0
        message(4) = &H0
        message(5) = &H0

        Dim count As Integer = 0
        Dim index As Integer = 0
        Dim break As Boolean

        While finished = False

            count = 0
            Do While count <= 5
                TCPSend(SocketHandle, message, 0, 6)
                If TCPReceive(SocketHandle, rcv, 500) = -1 Then
                    count = count + 1
                Else
                    Exit Do
                End If
            Loop

            ' After six failed attempts the socket is closed and nothing is saved.
            If count > 5 Then
                MsgBox("Error uploading program.")
                TCPDisconnect(SocketHandle)
                Exit Sub
            End If

            ' ReDim Preserve to index + 48 makes the array one byte longer than the data copied,
            ' and the next block overwrites that spare byte. For example, after the second block
            ' index is 96 and Data has 97 bytes, with the last real byte at 95.
            ReDim Preserve Data(index + 48)
            Array.Copy(rcv, 0, Data, index, 48)
            index = index + 48
            break = True
            For n As Integer = 32 To 47
                If rcv(n) <> &HFF Then
                    break = False
                    Exit For
                End If
            Next

            If break = True Then
                finished = True
                Exit While
            End If

            ' Increment address
            Dim p() As Byte = BitConverter.GetBytes(index)
            message(3) = p(2)
            message(4) = p(1)
            message(5) = p(0)

        End While

        TCPDisconnect(SocketHandle)

        MsgBox("Upload Complete, click ok to save file.")

        ' Cleanup

        sfd.Filter = "Device Suite Files|*.dsf"
        sfd.InitialDirectory = My.Settings.ProjectFilePath
        sfd.FileName = ""
        ' The dialog result is not checked; an empty FileName after a cancel is what stops the
        ' save.
        sfd.ShowDialog()

        If sfd.FileName = "" Then
            Exit Sub
        End If

        ' This also leaves filename pointing at the saved file, so a later programming run uses it
        ' unless another project is chosen.
        filename = sfd.FileName

        Dim fs As FileStream = File.Create(filename)

        ' remove padding
        Dim datalen As Integer = Data.Length - 2
        Do While Data(datalen) = 255
            datalen = datalen - 1
        Loop

        fs.Write(Data, 0, datalen + 1)

        fs.Close()

        ' Open file in current
        frmMain.FileOpenHandler(filename)

    End Sub

    ''' <summary>
    ''' Selecting a device node makes its Name (the IP) the upload target; selecting a product node
    ''' disables Upload.
    ''' </summary>
    Private Sub tvwDiscovered_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvwDiscovered.AfterSelect
        btnUpload.Enabled = False
        If tvwDiscovered.Nodes.Count = 0 Then
            Exit Sub
        End If

        If tvwDiscovered.SelectedNode.Level <> 1 Then
            Exit Sub
        End If

        UploadIP = tvwDiscovered.SelectedNode.Name
        btnUpload.Enabled = True
    End Sub

    ''' <summary>
    ''' Double-clicking a device node adds just that device, subject to AddNode's duplicate check.
    ''' </summary>
    Private Sub tvwDiscovered_DoubleClick(sender As Object, e As EventArgs) Handles tvwDiscovered.DoubleClick
        If IsNothing(tvwDiscovered.SelectedNode) Then
            Exit Sub
        End If

        If tvwDiscovered.SelectedNode.Level <> 1 Then
            Exit Sub
        End If

        AddNode(tvwDiscovered.SelectedNode)
        DisplayProgramList()
        ListChanged = False
    End Sub

    ''' <summary>
    ''' Upgrades every row, or only the selected rows when any are selected, using the red cells set
    ''' by DisplayProgramList. A red column 4 starts a web upgrade through DoWebUpgrade, then a red
    ''' column 3 starts a firmware upgrade through DoProductUpgrade. A missing file marks the row
    ''' "File error" and moves on.
    ''' </summary>
    Private Sub btnFirmwareUpdate_Click(sender As Object, e As EventArgs) Handles btnFirmwareUpdate.Click
        If IsNothing(lstProgramList) Then
            Exit Sub
        End If

        Dim mymsg As String
        If lstProgramList.SelectedItems.Count = 0 Then
            mymsg = "This will upgrade all devices to the latest version, are you sure?"
            If MsgBox(mymsg, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            mymsg = "This will upgrade selected devices to the latest version, are you sure?"
            If MsgBox(mymsg, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Dim filename As String = ""
        Dim productfilename As String = ""

        ' Step through all devices to upgrade (loop as necessary)
        Dim nextthread As Threading.Thread

        For i As Integer = 0 To lstProgramList.Items.Count - 1
            If lstProgramList.Items(i).Selected = True Or lstProgramList.SelectedItems.Count = 0 Then

                ' Selected or All, so do the business.....
                ' Check for webpage upgrade
                If lstProgramList.Items(i).SubItems(4).ForeColor = Color.Red Then
                    filename = GetFirmwareFilename(102, GetLatestFirmwareVersion(102))
                    If filename = "" Then
                        lstProgramList.Items(i).SubItems(5).Text = "File error"
                        GoTo CheckProduct
                    End If

                    WebUpgradeFilename = filename
                    WebUpgradeIndex = i
                    WebUpgradeIPAddress = lstProgramList.Items(i).SubItems(0).Text

                    nextthread = New Threading.Thread(AddressOf DoWebUpgrade)
                    nextthread.IsBackground = True
                    nextthread.Start()

                    ' Waits only until DoWebUpgrade has copied the shared fields and set the index
                    ' to -1, not until the upgrade ends, so the product upgrade and later devices
                    ' can run alongside it.
                    While WebUpgradeIndex <> -1
                        Application.DoEvents()
                        Threading.Thread.Sleep(100)
                    End While

                End If

CheckProduct:
                If lstProgramList.Items(i).SubItems(3).ForeColor = Color.Red Then
                    ' The product firmware file is found by the product name in column 1 and the
                    ' latest version for that name's product ID.
                    productfilename = GetFirmwareFilename(lstProgramList.Items(i).SubItems(1).Text, GetLatestFirmwareVersion(GetProductID(lstProgramList.Items(i).SubItems(1).Text)))
                    If productfilename = "" Then
                        lstProgramList.Items(i).SubItems(5).Text = "File error"
                        GoTo NextDevice
                    End If

                    ProductUpgradeFilename = productfilename
                    ProductUpgradeIndex = i
                    ProductUpgradeIPAddress = lstProgramList.Items(i).SubItems(0).Text

                    nextthread = New Threading.Thread(AddressOf DoProductUpgrade)
                    nextthread.IsBackground = True
                    nextthread.Start()

                    While ProductUpgradeIndex <> -1
                        Application.DoEvents()
                        Threading.Thread.Sleep(100)
                    End While

                End If

            End If
NextDevice:

        Next

    End Sub

    ''' <summary>
    ''' Copies and clears the handoff fields; setting WebUpgradeIndex to -1 releases
    ''' btnFirmwareUpdate_Click. On success the web cell turns black and shows the latest version
    ''' with ".00" appended; on failure only the status cell changes.
    ''' </summary>
    Public Sub DoWebUpgrade()
        Dim filename As String
        Dim ip As String
        Dim index As Integer

        filename = WebUpgradeFilename
        WebUpgradeFilename = ""

        ip = WebUpgradeIPAddress
        WebUpgradeIPAddress = ""

        index = WebUpgradeIndex
        WebUpgradeIndex = -1

        If Web_Upgrade(ip, filename) Then
            UpdateProgramListcolour(index, 4, Color.Black)
            UpdateProgramList(index, 4, "v" & GetLatestFirmwareVersion(102) & ".00")
            UpdateProgramList(index, 5, "Update complete")
        Else
            UpdateProgramList(index, 5, "Update failed")
        End If
    End Sub

    ''' <summary>
    ''' Flashes new firmware into one device. The file is loaded into FirmwareData rows of 52 bytes;
    ''' six bytes from row 0 go into the final reset command and are replaced by FFh in the image.
    ''' The device then gets an unlock command, 50 erase commands, and per four rows an address,
    ''' four writes and an execute, then reset and reboot. Each command is tried up to five times; a
    ''' reply count of 3 counts as an answer, and a fifth miss jumps to DoFail.
    ''' </summary>
    Public Sub DoProductUpgrade()
        Dim filename As String
        Dim ip As String
        Dim index As Integer
        Dim FirmwareData(5120, 51) As Byte
        Dim FirmwareFilesize As Integer

        filename = ProductUpgradeFilename
        ProductUpgradeFilename = ""

        ip = ProductUpgradeIPAddress
        ProductUpgradeIPAddress = ""

        index = ProductUpgradeIndex
        ProductUpgradeIndex = -1

        FirmwareFilesize = LoadFirmwareFile(filename, FirmwareData)
        If FirmwareFilesize = -1 Then
            UpdateProgramList(index, 5, "File Error")
            Exit Sub
        End If

        ' Set start address in message to firmware file start address. (Should be $100000 - same as array start, so no change from array to message)
        Dim ResetMessage() As Byte = New Byte() {80, 74, 80, 0, 0, 0, 0, 0, 0}
        Dim Reset() As Byte
        Dim ESend() As Byte
        Reset = ResetMessage

        ' For example, row 0 columns 4 to 9 become Reset bytes 3 to 8.
        For n As Integer = 0 To 5
            Reset(n + 3) = FirmwareData(0, 4 + n)
            FirmwareData(0, 4 + n) = 255
        Next

        Dim SocketHandle As Integer
        ' Connect
        SocketHandle = TCPConnect(ip, 55555)

        If SocketHandle = -1 Then
            ' Connect Failed
            UpdateProgramList(index, 5, "Unable to connect")
            Exit Sub
        End If

        Dim rcv() As Byte = New Byte(64) {}
        Dim cnt As Integer = 0

        ' Erase Flash command data.
        Dim esdata() As Byte = New Byte() {69, 82, 77, 2, 164, 0}
        ESend = esdata

        ' Send block erase
        UpdateProgramList(index, 5, "Erasing")

        Do While cnt <> 5
            TCPSend(SocketHandle, ESend, 0, 6)
            If TCPReceive(SocketHandle, rcv, 500) = 3 Then
                Exit Do
            Else
                cnt = cnt + 1
            End If
        Loop

        If cnt = 5 Then
            GoTo DoFail
        End If

        ' Should be unlocked now
        ESend(3) = 0
        ESend(4) = 0
        ESend(5) = 0

        For n As Integer = 0 To 49
            cnt = 0

            Do While cnt <> 5
                TCPSend(SocketHandle, ESend, 0, 6)
                If TCPReceive(SocketHandle, rcv, 500) = 3 Then
                    Exit Do
                Else
                    cnt = cnt + 1
                End If
            Loop

            If cnt = 5 Then
                GoTo DoFail
            End If


            If (ESend(4) < 252) Then
                ESend(4) = ESend(4) + 4
            Else
                ESend(3) = ESend(3) + 1
                ESend(4) = 0
            End If
        Next

        ' Reset Address to start
        Dim wramessage() As Byte = New Byte() {87, 82, 65, 0, 0, 0}
        Dim wraend() As Byte = wramessage

        ' Set buffer start address
        Dim wrbmessage() As Byte = New Byte() {87, 82, 66, 1}
        Dim wrbsend() As Byte
        wrbsend = wrbmessage
        ReDim Preserve wrbsend(51)

        ' Execute flash and reset address.
        Dim wremessage() As Byte = New Byte() {87, 82, 69}
        Dim wresend() As Byte = wremessage

        ' Send Write buffer 0 with base address. (Rest of buffer is already $FF 
        Dim index2 As Integer = 0
        Dim pcnt As Integer
        ' Each pass covers four rows, n to n + 3, so with FirmwareFilesize 160 the status reads
        ' "Programming 25%" at n = 40. Because the bound is inclusive, the last pass starts at row
        ' FirmwareFilesize.
        For n As Integer = 0 To FirmwareFilesize Step 4
            ' Print stage 'Programming%)'

            UpdateProgramList(index, 5, "Programming " & Math.Round(n / FirmwareFilesize * 100, 2) & "%")

            ' Set Address
            cnt = 0
            Do
                TCPSend(SocketHandle, wraend, 0, 6)
                If TCPReceive(SocketHandle, rcv, 500) = 3 Then
                    Exit Do
                Else
                    cnt = cnt + 1
                End If

            Loop While cnt <> 5

            If cnt = 5 Then
                GoTo DoFail
            End If

            ' Send Buffer 1 - 4
            For pcnt = 1 To 4
                cnt = 0
                Do
                    ' Each 52-byte row is copied whole, so the row supplies every byte sent,
                    ' including the first four that wrbmessage had set.
                    For i As Integer = 0 To 51
                        wrbsend(i) = FirmwareData(n + (pcnt - 1), i)
                    Next
                    TCPSend(SocketHandle, wrbsend, 0, 52)
                    If TCPReceive(SocketHandle, rcv, 500) = 3 Then
                        Exit Do
                    Else
                        cnt = cnt + 1
                    End If
                Loop While cnt <> 5

                If cnt = 5 Then
                    GoTo DoFail
                End If
            Next

            ' Send Execute command.
            cnt = 0
            Do
                TCPSend(SocketHandle, wresend, 0, 3)
                If TCPReceive(SocketHandle, rcv, 500) = 3 Then
                    Exit Do
                Else
                    cnt = cnt + 1
                End If
            Loop While cnt <> 5

            If cnt = 5 Then
                GoTo DoFail
            End If

            ' After each execute the write address in bytes 3 to 5 advances by 80h: 00 00 00, 00
            ' 00 80, 00 01 00, 00 01 80.
            If wraend(5) = 0 Then
                wraend(5) = &H80
            Else
                wraend(5) = 0
                If wraend(4) < 255 Then
                    wraend(4) = wraend(4) + 1
                Else
                    wraend(4) = 0
                    wraend(3) = wraend(3) + 1
                End If
            End If

        Next

        UpdateProgramList(index, 5, "Finishing")

        cnt = 0

        ' Reset FPGA (Let keypad restart it cleanly)
        Do
            TCPSend(SocketHandle, Reset, 0, 9)
            If TCPReceive(SocketHandle, rcv, 500) = 3 Then
                Exit Do
            Else
                cnt = cnt + 1
            End If

        Loop While cnt <> 5

        If cnt = 5 Then
            GoTo DoFail
        End If

        ' Reboot device
        UpdateProgramList(index, 5, "Rebooting")
        cnt = 0

        Dim rbmessage() As Byte = New Byte() {82, 66, 84}
        Dim rbsend() As Byte = rbmessage


        TCPSend(SocketHandle, rbsend, 0, 3)
        If TCPReceive(SocketHandle, rcv, 1000) <> 3 Then
            ' Don't care if it responds or times out, should be rebooting now.

        End If

        TCPDisconnect(SocketHandle)

        ' Update Version number in data.
        Dim tmpitem As structNetworkDevices

        ' The entry is read, changed and written back so ProgramList itself holds the new version;
        ' the list view cell is then updated to match and turned black.
        tmpitem = ProgramList(index)
        tmpitem.FirmwareVersion = tmpitem.LatestKeypadFW
        ProgramList(index) = tmpitem

        UpdateProgramListcolour(index, 3, Color.Black)
        UpdateProgramList(index, 3, "v" & tmpitem.LatestKeypadFW)
        UpdateProgramList(index, 5, "Update Complete")
        Exit Sub

' The failure path closes the socket and reports. ProgramList and the red cell are left as they
' were, so the device is offered for upgrade again.
DoFail:
        TCPDisconnect(SocketHandle)
        UpdateProgramList(index, 5, "Update Failed")


    End Sub

    Private Sub btnExportProgramList_Click(sender As Object, e As EventArgs) Handles btnExportProgramList.Click
        Dim savefilename = ""

        If lstProgramList.Items.Count = 0 Then
            btnExportProgramList.Enabled = False
            Exit Sub
        End If

        sfd.Filter = "Text Files|*.txt"
        sfd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
        sfd.FileName = ""
        If sfd.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        savefilename = sfd.FileName
        If savefilename = "" Then
            Exit Sub
        End If

        ' Write ProgramList to file in text format.
        Try
            Dim sw As New System.IO.StreamWriter(savefilename, False)
            Dim save As String
            Dim padding As String

            save = "IP Address        MAC Address         Product        Name"
            sw.WriteLine(save)
            save = "======================================================================="
            sw.WriteLine(save)

            For i As Integer = 0 To ProgramList.Count - 1
                save = ProgramList(i).IP
                padding = Space(18 - save.Length)
                save = save & padding & ProgramList(i).MAC
                padding = Space(38 - save.Length)
                save = save & padding & ProgramList(i).ProductName
                ' Math.Max keeps Space from getting a negative count when the text already reaches
                ' past column 53.
                padding = Space(Math.Max(0, 53 - save.Length))
                save = save & padding & ProgramList(i).DeviceLabel
                sw.WriteLine(save)
            Next
            sw.Close()

            ' Open notepad
            Process.Start(savefilename)
        Catch ex As Exception
            MsgBox("Error saving data.")
        End Try

    End Sub

    ''' <summary>
    ''' Delegates matching the three cell-update helpers, which Invoke uses to run them on the UI
    ''' thread.
    ''' </summary>
    Private Delegate Sub UpdateProgramListInvoker(ByVal index As Integer, ByVal item As Integer, ByVal message As String) ' Add sub to invoke change to listview text

    Private Delegate Sub UpdateProgramListColourInvoker(ByVal index As Integer, ByVal item As Integer, ByVal colour As Color) ' Add sub to invoke change to listview 'Colour 

    Private Delegate Sub UpdateIPInvoker(ByVal index As Integer, ByVal ip As String)

    ''' <summary>
    ''' Shown only for SuperUser. Sends filename to the first ProgramList device through TS_Transfer
    ''' and shows the returned text; it uses list order, not the selection.
    ''' </summary>
    Private Sub btnProgrammerTest_Click(sender As Object, e As EventArgs) Handles btnProgrammerTest.Click
        Dim mymsg As String

        If ProgramList.Count = 0 Then
            MsgBox("Nothing selected to program.")
            Exit Sub
        End If

        mymsg = TS_Transfer(ProgramList(0).IP, filename)

        MsgBox(mymsg)

    End Sub
End Class
