' Lets the user browse and edit library driver files for three link types: Serial, IR and
' Ethernet. Choosing a protocol, manufacturer and device type cascades through
' SetManufacturerList, SetDeviceTypeList and SetModelList over the Library lists. Picking a model
' loads the matching entry of LibDataSerial, LibDataIR or LibDataEthernet into the fields and into
' a command tree. In that tree each node's Text is the shown name, its Name is the command string,
' and "#" marks a group. Edits set bSaveChanges and enable Save; SaveLibraryFile writes the driver
' as key=value lines, and btnSave_Click then reloads and refreshes the cascade. For IR,
' LearnCommand drives a capture device on Serial2 and turns its reply into a hex string in
' txtCommand, which the text handlers store into the selected node.
Imports System.IO
Imports System.IO.Compression
Public Class frmLibrary
    ''' <summary>
    ''' Unsaved-edit flag, always set together with btnSave.Enabled. It is cleared by a successful
    ''' save or delete, by answering No to the save prompt on a model change, and by a confirmed
    ''' close button. While it is set, changing model, starting a new driver or closing asks first.
    ''' </summary>
    Dim bSaveChanges As Boolean = False
    ''' <summary>
    ''' COM port of the IR learner, filled by FindIRLearner on the first Learn click and reused
    ''' after that; emptied when the device gives an unexpected reply to the capture start, so the
    ''' next click searches again.
    ''' </summary>
    Dim IRLearnerPort As String
    ''' <summary>
    ''' Full path of the driver file being edited. Empty means the fields hold a driver with no file
    ''' yet, so SaveLibraryFile builds the path from the library folder, manufacturer, protocol
    ''' folder and the name shown in lblFilename.
    ''' </summary>
    Dim CurrentFilePath As String
    ''' <summary>
    ''' Raised only while Load sets the serial combo defaults, so GotChanges ignores those settings.
    ''' </summary>
    Private bLoading As Boolean
    ''' <summary>
    ''' Set by tvwCommandList_AfterSelect while it writes the formatted command into txtCommand, so
    ''' txtCommand_TextChanged neither writes that text back into the node nor marks the driver
    ''' changed.
    ''' </summary>
    Private UpdateTextBox As Boolean = False

    Private Sub frmLibrary_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs only once FormClosing has let the close go ahead, so the main form's LibraryOpen
        ' flag is cleared and the reload happens only for a window that is really closing.
        frmMain.LibraryOpen = False
        ReloadLibrary()
    End Sub

    ''' <summary>
    ''' Keeps the window position. A user close with unsaved changes asks first; btnClose_Click
    ''' asks before closing and clears the flag.
    ''' </summary>
    Private Sub frmLibrary_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close the user starts gets the prompt; a close for another reason, such as
        ' Windows shutting down, goes ahead without asking.
        If bSaveChanges AndAlso e.CloseReason = CloseReason.UserClosing Then
            Dim r As MsgBoxResult = MsgBox("You have unsaved changes, are you sure you wish to close?", MsgBoxStyle.YesNo)
            If r = MsgBoxResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' Reached only when the close was not cancelled, so a window that stays open does not
        ' store its position.
        My.Settings.LibraryTop = Me.Top
        My.Settings.LibraryLeft = Me.Left
    End Sub

    Private Sub frmLibrary_Load(sender As Object, e As EventArgs) Handles Me.Load
        bLoading = True
        ' Defaults for the serial link fields; a loaded serial driver later overwrites them from
        ' its Protocol entries.
        cboBaud.SelectedIndex = 3
        cboParity.SelectedIndex = 0
        cboData.SelectedIndex = 1
        cboStop.SelectedIndex = 0
        bLoading = False
    End Sub

    ''' <summary>
    ''' First stage of the cascade from protocol to manufacturer to device type to model. It refills
    ''' cboManufacturer from the Library list of the current protocol and leaves "Select" as the
    ''' shown text. If that list does not exist, it stops before touching the device type and model
    ''' lists.
    ''' </summary>
    Public Sub SetManufacturerList()
        cboManufacturer.Items.Clear()
        cboManufacturer.Text = "Select"
        If cboProtocol.Text = "Serial" Then
            If IsNothing(Library.SerialLib) Then
                Exit Sub
            End If
            ' One item is added per list entry, with no filtering of repeated names.
            For j = 0 To Library.SerialLib.Count - 1
                cboManufacturer.Items.Add(Library.SerialLib(j).Manufacturer)
            Next

        ElseIf cboProtocol.Text = "IR" Then
            If IsNothing(Library.IRLib) Then
                Exit Sub
            End If
            For j = 0 To Library.IRLib.Count - 1
                cboManufacturer.Items.Add(Library.IRLib(j).Manufacturer)
            Next
        ElseIf cboProtocol.Text = "Ethernet" Then
            If IsNothing(Library.EthernetLib) Then
                Exit Sub
            End If
            For j = 0 To Library.EthernetLib.Count - 1
                cboManufacturer.Items.Add(Library.EthernetLib(j).Manufacturer)
            Next
        End If

        ' With exactly one manufacturer, setting SelectedIndex raises
        ' cboManufacturer_SelectedIndexChanged, which runs SetDeviceTypeList. Otherwise
        ' SetDeviceTypeList is called directly, so the lower lists are rebuilt for the still
        ' unselected manufacturer. An empty list also takes the direct path and ends with empty
        ' device type and model lists.
        If cboManufacturer.Items.Count = 1 Then
            cboManufacturer.SelectedIndex = 0
        Else
            SetDeviceTypeList()
        End If

    End Sub

    ''' <summary>
    ''' Second stage: lists each distinct DeviceType in the DevLib of the first entry whose
    ''' Manufacturer equals cboManufacturer's text. For DevLib types Projector, Display, Projector,
    ''' the combo gets Projector and Display, in that order.
    ''' </summary>
    Public Sub SetDeviceTypeList()
        cboDeviceType.Items.Clear()
        cboDeviceType.Text = "Select"
        Dim j, k, l As Integer
        Dim AddItem As Boolean
        If cboProtocol.Text = "Serial" Then
            For j = 0 To Library.SerialLib.Count - 1
                If Library.SerialLib(j).Manufacturer = cboManufacturer.Text Then
                    AddItem = False
                    For l = 0 To Library.SerialLib(j).DevLib.Count - 1
                        ' AddItem starts true and is cleared when any item already listed equals
                        ' this type, so the first occurrence wins and the order follows DevLib.
                        If cboDeviceType.Items.Count = 0 Then
                            AddItem = True
                        Else
                            AddItem = True
                            For k = 0 To cboDeviceType.Items.Count - 1
                                If cboDeviceType.Items(k) = Library.SerialLib(j).DevLib(l).DeviceType Then
                                    AddItem = False
                                    Exit For
                                End If
                            Next
                        End If
                        If AddItem Then
                            cboDeviceType.Items.Add(Library.SerialLib(j).DevLib(l).DeviceType)
                        End If
                    Next
                    ' Stops at the first matching manufacturer entry, so device types from a later
                    ' entry with the same name are not listed.
                    Exit For
                End If

            Next
        ElseIf cboProtocol.Text = "IR" Then
            ' Same distinct-type scan as the serial branch, over IRLib.
            For j = 0 To Library.IRLib.Count - 1
                If Library.IRLib(j).Manufacturer = cboManufacturer.Text Then
                    AddItem = False
                    For l = 0 To Library.IRLib(j).DevLib.Count - 1
                        If cboDeviceType.Items.Count = 0 Then
                            AddItem = True
                        Else
                            AddItem = True
                            For k = 0 To cboDeviceType.Items.Count - 1
                                If cboDeviceType.Items(k) = Library.IRLib(j).DevLib(l).DeviceType Then
                                    AddItem = False
                                    Exit For
                                End If
                            Next
                        End If
                        If AddItem Then
                            cboDeviceType.Items.Add(Library.IRLib(j).DevLib(l).DeviceType)
                        End If
                    Next
                    Exit For
                End If
            Next
        ElseIf cboProtocol.Text = "Ethernet" Then
            ' Same distinct-type scan again, over EthernetLib.
            For j = 0 To Library.EthernetLib.Count - 1
                If Library.EthernetLib(j).Manufacturer = cboManufacturer.Text Then
                    AddItem = False
                    For l = 0 To Library.EthernetLib(j).DevLib.Count - 1
                        If cboDeviceType.Items.Count = 0 Then
                            AddItem = True
                        Else
                            AddItem = True
                            For k = 0 To cboDeviceType.Items.Count - 1
                                If cboDeviceType.Items(k) = Library.EthernetLib(j).DevLib(l).DeviceType Then
                                    AddItem = False
                                    Exit For
                                End If
                            Next
                        End If
                        If AddItem Then
                            cboDeviceType.Items.Add(Library.EthernetLib(j).DevLib(l).DeviceType)
                        End If
                    Next
                    Exit For
                End If
            Next

        End If
        ' Same single-item rule as in SetManufacturerList. One type is selected, which raises
        ' cboDeviceType_SelectedIndexChanged and so runs SetModelList; otherwise the model list is
        ' rebuilt directly.
        If cboDeviceType.Items.Count = 1 Then
            cboDeviceType.SelectedIndex = 0
        Else
            SetModelList()
        End If

    End Sub

    ''' <summary>
    ''' Last stage: fills lstModels with the Model of each DevLib entry whose DeviceType matches.
    ''' Unlike SetDeviceTypeList, it takes these from every manufacturer entry with the chosen name,
    ''' not just the first.
    ''' </summary>
    Public Sub SetModelList()
        lstModels.Items.Clear()


        Dim j, k As Integer
        If cboProtocol.Text = "Serial" Then
            For j = 0 To Library.SerialLib.Count - 1
                If Library.SerialLib(j).Manufacturer = cboManufacturer.Text Then
                    For k = 0 To Library.SerialLib(j).DevLib.Count - 1
                        If Library.SerialLib(j).DevLib(k).DeviceType = cboDeviceType.Text Then
                            lstModels.Items.Add(Library.SerialLib(j).DevLib(k).Model)
                        End If
                    Next
                End If
            Next
        ElseIf cboProtocol.Text = "IR" Then
            For j = 0 To Library.IRLib.Count - 1
                If Library.IRLib(j).Manufacturer = cboManufacturer.Text Then
                    For k = 0 To Library.IRLib(j).DevLib.Count - 1
                        If Library.IRLib(j).DevLib(k).DeviceType = cboDeviceType.Text Then
                            lstModels.Items.Add(Library.IRLib(j).DevLib(k).Model)
                        End If
                    Next
                End If
            Next


        ElseIf cboProtocol.Text = "Ethernet" Then
            For j = 0 To Library.EthernetLib.Count - 1
                If Library.EthernetLib(j).Manufacturer = cboManufacturer.Text Then
                    For k = 0 To Library.EthernetLib(j).DevLib.Count - 1
                        If Library.EthernetLib(j).DevLib(k).DeviceType = cboDeviceType.Text Then
                            lstModels.Items.Add(Library.EthernetLib(j).DevLib(k).Model)
                        End If
                    Next
                End If
            Next


        End If
        ' Setting Sorted sorts the items already added, so the list is alphabetical whatever the
        ' library order.
        lstModels.Sorted = True
    End Sub

    ''' <summary>
    ''' Shows only the settings group of the chosen protocol. Learn is turned on only for IR, and
    ''' SetButtons narrows it again once a node is picked. The cascade then restarts from the
    ''' manufacturer list.
    ''' </summary>
    Private Sub cboProtocol_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProtocol.SelectedIndexChanged

        If cboProtocol.Text = "Serial" Then
            grpIRProtocol.Visible = False
            grpEthernetProtocol.Visible = False
            grpSerialProtocol.Visible = True
            btnLearnCommand.Enabled = False
        ElseIf cboProtocol.Text = "IR" Then
            grpSerialProtocol.Visible = False
            grpEthernetProtocol.Visible = False
            grpIRProtocol.Visible = True
            btnLearnCommand.Enabled = True

        ElseIf cboProtocol.Text = "Ethernet" Then
            grpSerialProtocol.Visible = False
            grpIRProtocol.Visible = False
            grpEthernetProtocol.Visible = True
            btnLearnCommand.Enabled = False
        End If
        SetManufacturerList()
    End Sub

    Private Sub cboManufacturer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboManufacturer.SelectedIndexChanged
        SetDeviceTypeList()
    End Sub

    Private Sub cboDeviceType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDeviceType.SelectedIndexChanged
        SetModelList()
    End Sub

    ''' <summary>
    ''' Loads the driver that lists the chosen model into the editing fields. A pending edit is
    ''' offered for saving first. Answering No discards the edit by clearing the flag, while a save
    ''' that fails its checks leaves the flag set.
    ''' </summary>
    Private Sub lstModels_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstModels.SelectedIndexChanged
        If bSaveChanges Then
            Dim r As MsgBoxResult = MsgBox("You have unsaved changes to this driver file, would you like to save them now?", MsgBoxStyle.YesNo)
            If r = MsgBoxResult.Yes Then
                SaveLibraryFile()
            Else
                bSaveChanges = False
                btnSave.Enabled = False
            End If

        End If

        Dim sel As String = lstModels.SelectedItem
        ' A cleared selection gives Nothing, which VB's string = treats as equal to "", so nothing
        ' is loaded.
        If sel = "" Then
            Exit Sub
        End If

        ' Cleared before the search, so when no driver matches, the filename label shows an empty
        ' name and a later save builds a new path.
        CurrentFilePath = ""
        Dim j, k As Integer


        Dim idx As Integer = -1

        If cboProtocol.Text = "Serial" Then
            ' Matches the model name among drivers of the chosen manufacturer. Exit For leaves
            ' only the inner loop, so the last driver listing the model is shown.
            For j = 0 To LibDataSerial.Length - 1
                For k = 0 To LibDataSerial(j).Models.Count - 1
                    If LibDataSerial(j).Models(k) = lstModels.SelectedItem AndAlso LibDataSerial(j).Manufacturer = cboManufacturer.Text Then
                        idx = j
                        Exit For
                    End If
                Next
            Next
            If idx > -1 Then
                txtManufacturer.Text = LibDataSerial(idx).Manufacturer
                txtDeviceType.Text = LibDataSerial(idx).DeviceType
                lblCodeset.Text = "Codeset = " & (LibDataSerial(idx).Codeset)
                ' Protocol(0) to Protocol(3) are used as baud, parity letter, data bits and stop
                ' bits, the order in which SaveLibraryFile writes them.
                cboBaud.Text = LibDataSerial(idx).Protocol(0)
                Dim sParity As String = LibDataSerial(idx).Protocol(1)
                ' Only n, o and e are mapped; any other letter leaves cboParity showing its
                ' previous value.
                If sParity = "n" Then
                    cboParity.Text = "None"
                End If
                If sParity = "o" Then
                    cboParity.Text = "Odd"
                End If
                If sParity = "e" Then
                    cboParity.Text = "Even"
                End If
                cboData.Text = LibDataSerial(idx).Protocol(2)
                cboStop.Text = LibDataSerial(idx).Protocol(3)
                lblVersion.Text = "Version = " & LibDataSerial(idx).Version
                CurrentFilePath = LibDataSerial(idx).Filename
                lstModelList.Items.Clear()
                For j = 0 To LibDataSerial(idx).Models.Count - 1
                    lstModelList.Items.Add(LibDataSerial(idx).Models(j))
                Next
                ' Command names and command strings are parallel lists, and DisplayCommands pairs
                ' them by index.
                DisplayCommands(LibDataSerial(idx).CommandNames, LibDataSerial(idx).CommandStrings)
            End If
        ElseIf cboProtocol.Text = "IR" Then
            For j = 0 To LibDataIR.Length - 1
                For k = 0 To LibDataIR(j).Models.Count - 1
                    If LibDataIR(j).Models(k) = lstModels.SelectedItem AndAlso LibDataIR(j).Manufacturer = cboManufacturer.Text Then
                        idx = j
                        Exit For
                    End If
                Next
            Next
            If idx > -1 Then
                txtManufacturer.Text = LibDataIR(idx).Manufacturer
                txtDeviceType.Text = LibDataIR(idx).DeviceType
                lblCodeset.Text = "Codeset = " & (LibDataIR(idx).Codeset)
                lblVersion.Text = "Version = " & LibDataIR(idx).Version
                CurrentFilePath = LibDataIR(idx).Filename
                lstModelList.Items.Clear()
                For j = 0 To LibDataIR(idx).Models.Count - 1
                    lstModelList.Items.Add(LibDataIR(idx).Models(j))
                Next
                DisplayCommands(LibDataIR(idx).CommandNames, LibDataIR(idx).CommandStrings)

            End If

        ElseIf cboProtocol.Text = "Ethernet" Then
            For j = 0 To LibDataEthernet.Length - 1
                For k = 0 To LibDataEthernet(j).Models.Count - 1
                    If LibDataEthernet(j).Models(k) = lstModels.SelectedItem AndAlso LibDataEthernet(j).Manufacturer = cboManufacturer.Text Then
                        idx = j
                        Exit For
                    End If
                Next
            Next
            If idx > -1 Then
                txtManufacturer.Text = LibDataEthernet(idx).Manufacturer
                txtDeviceType.Text = LibDataEthernet(idx).DeviceType
                lblCodeset.Text = "Codeset = " & (LibDataEthernet(idx).Codeset)
                lblVersion.Text = "Version = " & LibDataEthernet(idx).Version
                CurrentFilePath = LibDataEthernet(idx).Filename
                ' Protocol(0) picks TCP or UDP, and Protocol(1) is the port, matching the PROTOCOL
                ' and PORT lines SaveLibraryFile writes. Any other value leaves the radio buttons
                ' as they were.
                If LibDataEthernet(idx).Protocol(0) = "TCP" Then rbnEthernetTCP.Checked = True
                If LibDataEthernet(idx).Protocol(0) = "UDP" Then rbnEthernetUDP.Checked = True
                txtEthernetPort.Text = LibDataEthernet(idx).Protocol(1)
                lstModelList.Items.Clear()
                For j = 0 To LibDataEthernet(idx).Models.Count - 1
                    lstModelList.Items.Add(LibDataEthernet(idx).Models(j))
                Next
                DisplayCommands(LibDataEthernet(idx).CommandNames, LibDataEthernet(idx).CommandStrings)
            End If
        End If

        ' Keeps only the text after the last backslash: for C:\Lib\Mfr\IR\Mfr_1.dsl, InStrRev
        ' finds the final backslash and Mid returns Mfr_1.dsl. With an empty path, InStrRev gives
        ' 0 and the label shows no name.
        lblFilename.Text = "Filename = " & Mid(CurrentFilePath, InStrRev(CurrentFilePath, "\") + 1)
        txtCommand.Text = ""
        ' Processes pending window messages so the refilled controls repaint before SetButtons
        ' runs.
        Application.DoEvents()


        SetButtons()

    End Sub

    ''' <summary>
    ''' Rebuilds tvwCommandList from parallel lists of names and command strings. "/" separators in
    ''' a name give up to two levels of grouping. "Power/On" puts On under group Power, and
    ''' "Input/HDMI/1" puts 1 under subgroup HDMI of group Input. Groups are created on first use
    ''' and found again by exact text. A null or empty name list leaves the tree empty.
    ''' </summary>
    Public Sub DisplayCommands(ByVal lst As List(Of String), cmd As List(Of String))
        tvwCommandList.Nodes.Clear()
        If IsNothing(lst) Then
            Exit Sub
        End If
        If lst.Count = 0 Then
            Exit Sub
        End If

        For j = 0 To lst.Count - 1
            Dim node As New TreeNode
            node.Text = lst(j)
            ' cmd is read at the same index, so it needs at least as many entries as lst.
            node.Name = cmd(j)
            ' InStr returns a 1-based position or 0, and any nonzero result counts as True here.
            If InStr(node.Text, "/") Then
                Dim ParentName As String = Mid(node.Text, 1, InStr(node.Text, "/") - 1)
                node.Text = Mid(node.Text, InStr(node.Text, "/") + 1)
                Dim idx As Integer = -1
                If tvwCommandList.Nodes.Count > 0 Then
                    For k = 0 To tvwCommandList.Nodes.Count - 1
                        If tvwCommandList.Nodes(k).Text = ParentName Then
                            idx = k
                            Exit For
                        End If
                    Next
                End If
                ' A new group's Index is its position among the top-level nodes, which is how the
                ' code below reaches it.
                If idx = -1 Then
                    Dim Xnode As New TreeNode
                    Xnode.Text = ParentName
                    Xnode.Name = "#"
                    tvwCommandList.Nodes.Add(Xnode)
                    idx = Xnode.Index
                End If
                ' A second "/" in the remainder makes a subgroup. Any further "/" stay in the
                ' shown name, so "A/B/C/D" gives a leaf with text C/D under A and then B.
                If InStr(node.Text, "/") Then
                    Dim ParentName2 As String = Mid(node.Text, 1, InStr(node.Text, "/") - 1)
                    node.Text = Mid(node.Text, InStr(node.Text, "/") + 1)
                    Dim idx2 As Integer = -1
                    If tvwCommandList.Nodes(idx).Nodes.Count > 0 Then
                        For k = 0 To tvwCommandList.Nodes(idx).Nodes.Count - 1
                            If tvwCommandList.Nodes(idx).Nodes(k).Text = ParentName2 Then
                                idx2 = k
                                Exit For
                            End If
                        Next
                    End If
                    If idx2 = -1 Then
                        Dim Xnode2 As New TreeNode
                        Xnode2.Text = ParentName2
                        Xnode2.Name = "#"
                        tvwCommandList.Nodes(idx).Nodes.Add(Xnode2)
                        idx2 = Xnode2.Index
                    End If
                    tvwCommandList.Nodes(idx).Nodes(idx2).Nodes.Add(node)
                Else
                    tvwCommandList.Nodes(idx).Nodes.Add(node)
                End If
            Else
                tvwCommandList.Nodes.Add(node)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the selected node's command for editing. Drivers.Format receives the raw Name and the
    ''' protocol in upper case (SERIAL, IR or ETHERNET). A result of "#" is shown as an empty box.
    ''' </summary>
    Private Sub tvwCommandList_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvwCommandList.AfterSelect
        ' SetButtons runs first, so the buttons match the new node even when the node is a group
        ' with no command.
        SetButtons()
        Dim comstr As String = tvwCommandList.SelectedNode.Name
        Dim newstr As String = ""
        newstr = Drivers.Format(comstr, cboProtocol.Text.ToUpper)
        If newstr = "#" Then newstr = ""

        UpdateTextBox = True
        txtCommand.Text = newstr
        UpdateTextBox = False

        ' Only a real command is copied to frmDataCapture, along with the link settings of the
        ' current protocol. For IR, the header is also decoded into this form's labels.
        If newstr <> "" Then
            frmDataCapture.txtTx.Text = newstr
            If cboProtocol.Text = "IR" Then
                frmDataCapture.rbnIR.Checked = True
                DecodeIR()
            ElseIf cboProtocol.Text = "Serial" Then
                frmDataCapture.rbnSerial.Checked = True
                frmDataCapture.cboBaud.Text = cboBaud.Text
                frmDataCapture.cboParity.Text = cboParity.Text
                frmDataCapture.cboData.Text = cboData.Text
                frmDataCapture.cboStop.Text = cboStop.Text
            ElseIf cboProtocol.Text = "Ethernet" Then
                frmDataCapture.rbnEthernet.Checked = True
                If rbnEthernetTCP.Checked Then
                    frmDataCapture.cboIPProtocol.Text = "TCP"
                ElseIf rbnEthernetUDP.Checked Then
                    frmDataCapture.cboIPProtocol.Text = "UDP"
                End If

                frmDataCapture.txtIPPort.Text = txtEthernetPort.Text

            End If
        End If


    End Sub


    ''' <summary>
    ''' Reads the IR header from txtCommand. Spaces are removed, and the second, third and fourth
    ''' four-digit hex groups become the carrier and two burst counts. For "0000 006D 0022 0002":
    ''' 006D is 109, and 1000 / (109 * 0.241246) is about 38.03, stored in an Integer as 38. The
    ''' labels show 38KHz, 34 and 2.
    ''' </summary>
    Public Sub DecodeIR()
        Dim str As String = Replace(txtCommand.Text, " ", "")

        Dim str1 As String = ""
        Dim str2 As String = ""
        Dim str3 As String = ""

        ' The ten-character test counts spaces, while the groups are cut from the copy without
        ' them. Shorter text leaves all three values empty.
        If txtCommand.Text.Length >= 10 AndAlso txtCommand.Text <> "" Then
            str1 = Mid(str, 5, 4)
            str2 = Mid(str, 9, 4)
            str3 = Mid(str, 13, 4)

            ' Assigning the Integer back to a String shows the burst counts in decimal.
            str2 = CInt("&h" & str2)
            str3 = CInt("&h" & str3)
            Dim x As Integer = CInt("&h" & str1)
            x = 1000 / (x * 0.241246)
            str1 = CStr(x) & "KHz"
        End If
        lblCarrier.Text = "Carrier Frequency = " & str1
        lblBurst1.Text = "Burst 1 Count = " & str2
        lblBurst2.Text = "Burst 2 Count = " & str3

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If bSaveChanges Then
            Dim r As MsgBoxResult = MsgBox("You have unsaved changes, are you sure you wish to close?", MsgBoxStyle.YesNo)
            If r = MsgBoxResult.No Then Exit Sub
            bSaveChanges = False
        End If
        Try
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' After saving and LibraryLoadData, the combo texts are compared with the edited fields to
    ''' rebuild only as much of the cascade as needed. The model list is rebuilt when manufacturer
    ''' and device type still match, the device type list when only the manufacturer matches, and
    ''' everything else from the manufacturer list.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SaveLibraryFile()
        LibraryLoadData()
        If cboManufacturer.Text = txtManufacturer.Text Then
            If cboDeviceType.Text = txtDeviceType.Text Then
                SetModelList()
            Else
                SetDeviceTypeList()
            End If
        Else
            SetManufacturerList()
        End If
    End Sub

    ''' <summary>
    ''' Adds a model name to the driver being edited. It needs a manufacturer in the fields and a
    ''' non-empty name. A name is refused when it is already in this driver's list, or in any loaded
    ''' driver of the same manufacturer in the current protocol. The check reads the loaded data, so
    ''' a name removed from this driver but not yet saved is still refused.
    ''' </summary>
    Private Sub btnModelAdd_Click(sender As Object, e As EventArgs) Handles btnModelAdd.Click
        If txtManufacturer.Text = "" Then Exit Sub
        Dim str As String = InputBox("Enter new model name.", "Add new model")
        If str = "" Then Exit Sub
        If lstModelList.Items.Count > 0 Then
            For j = 0 To lstModelList.Items.Count - 1
                If lstModelList.Items(j) = str Then
                    MsgBox("A Model with that name already exists, delete the existing model first.")
                    Exit Sub
                End If
            Next
        End If

        If cboProtocol.Text = "Serial" Then
            Dim j, k As Integer
            For j = 0 To LibDataSerial.Count - 1
                If LibDataSerial(j).Manufacturer = txtManufacturer.Text Then
                    For k = 0 To LibDataSerial(j).Models.Count - 1
                        If LibDataSerial(j).Models(k) = str Then
                            MsgBox("A Model with that name already exists, delete the existing model first.")
                            Exit Sub
                        End If
                    Next
                End If

            Next
        ElseIf cboProtocol.Text = "IR" Then
            Dim j, k As Integer
            For j = 0 To LibDataIR.Count - 1
                If LibDataIR(j).Manufacturer = txtManufacturer.Text Then
                    For k = 0 To LibDataIR(j).Models.Count - 1
                        If LibDataIR(j).Models(k) = str Then
                            MsgBox("A Model with that name already exists, delete the existing model first.")
                            Exit Sub
                        End If
                    Next
                End If

            Next

        ElseIf cboProtocol.Text = "Ethernet" Then
            Dim j, k As Integer
            For j = 0 To LibDataEthernet.Count - 1
                If LibDataEthernet(j).Manufacturer = txtManufacturer.Text Then
                    For k = 0 To LibDataEthernet(j).Models.Count - 1
                        If LibDataEthernet(j).Models(k) = str Then
                            MsgBox("A Model with that name already exists, delete the existing model first.")
                            Exit Sub
                        End If
                    Next
                End If

            Next

        End If

        ' Only the list changes here; the name reaches the file on the next save, which writes
        ' lstModelList as the MODELS line.
        lstModelList.Items.Add(str)
        bSaveChanges = True
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Removes the selected model from this driver's list. With no selection, SelectedItem is
    ''' Nothing, which equals "" and ends the handler.
    ''' </summary>
    Private Sub btnModelRemove_Click(sender As Object, e As EventArgs) Handles btnModelRemove.Click
        If txtManufacturer.Text = "" Then Exit Sub
        If lstModelList.Items.Count = 0 Then
            Exit Sub
        End If
        If lstModelList.SelectedItem = "" Then Exit Sub
        lstModelList.Items.Remove(lstModelList.SelectedItem)
        bSaveChanges = True
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes the edited driver to disk as key=value lines. Manufacturer, device type and at least
    ''' one model are required. An empty command tree is an error for a new driver, but for an
    ''' existing file it prompts to delete that file. A driver with no file gets its path built
    ''' first, and an existing file at that path needs confirmation to overwrite. A successful write
    ''' or delete clears bSaveChanges and disables Save.
    ''' </summary>
    Public Sub SaveLibraryFile()
        Dim Errmsg As Boolean = False

        If txtManufacturer.Text = "" Then
            Errmsg = True
        End If

        If txtDeviceType.Text = "" Then
            Errmsg = True
        End If

        If lstModelList.Items.Count = 0 Then
            Errmsg = True
        End If

        If tvwCommandList.Nodes.Count = 0 Then
            If CurrentFilePath <> "" Then
                Dim r As MsgBoxResult = MsgBox("There are no commands in this driver file, would you like to delete it?", MsgBoxStyle.YesNo)
                If r = MsgBoxResult.No Then
                    Exit Sub
                Else
                    Try
                        My.Computer.FileSystem.DeleteFile(CurrentFilePath)
                        ' After the file is deleted, its protocol folder and then the manufacturer
                        ' folder above it are removed only when GetFiles finds no files. With
                        ' ThrowIfDirectoryNonEmpty, a folder that still has subfolders makes the
                        ' delete throw, which lands in the catch.
                        Dim folder As String = Mid(CurrentFilePath, 1, InStrRev(CurrentFilePath, "\") - 1)
                        If My.Computer.FileSystem.GetFiles(folder).Count = 0 Then
                            My.Computer.FileSystem.DeleteDirectory(folder, FileIO.DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
                            folder = Mid(folder, 1, InStrRev(folder, "\") - 1)
                            If My.Computer.FileSystem.GetFiles(folder).Count = 0 Then
                                My.Computer.FileSystem.DeleteDirectory(folder, FileIO.DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox("Unable to delete file.")
                    End Try

                    ' The fields are reset to an empty driver, and the list cascade is rebuilt
                    ' from the manufacturer level.
                    SetManufacturerList()
                    txtManufacturer.Text = ""
                    txtDeviceType.Text = ""
                    lstModelList.Items.Clear()
                    lblFilename.Text = "Filemane ="
                    lblCodeset.Text = "Codeset = "
                    lblVersion.Text = "Version = "
                    txtEthernetPort.Text = ""
                    rbnEthernetTCP.Checked = True
                    bSaveChanges = False
                    btnSave.Enabled = False
                    Exit Sub
                End If

            Else
                Errmsg = True
            End If

        End If

        If Errmsg Then
            MsgBox("Unable to save, please make sure all fields have valid data then try again.")
            Exit Sub
        End If


        ' For a new driver the path is LibraryFilePath, then the manufacturer, then RS232, IR or
        ' Ethernet, then the file name.
        If CurrentFilePath = "" Then
            CurrentFilePath = My.Settings.LibraryFilePath & "\" & txtManufacturer.Text & "\"

            If cboProtocol.Text = "Serial" Then
                CurrentFilePath = CurrentFilePath & "RS232\"
            ElseIf cboProtocol.Text = "IR" Then
                CurrentFilePath = CurrentFilePath & "IR\"
            ElseIf cboProtocol.Text = "Ethernet" Then
                CurrentFilePath = CurrentFilePath & "Ethernet\"
            End If

            ' A failure to create the folder, for example from characters not allowed in a path,
            ' cancels the save and clears the path so the next attempt builds it again.
            If Not (My.Computer.FileSystem.DirectoryExists(CurrentFilePath)) Then
                Try
                    My.Computer.FileSystem.CreateDirectory(CurrentFilePath)
                Catch ex As Exception
                    MsgBox("Error creating new directory.  Make sure the manufacturer name does not create illegal file characters.")
                    CurrentFilePath = ""
                    Exit Sub
                End Try

            End If
            ' The file name is taken back out of lblFilename as the text after its "= ".
            CurrentFilePath = CurrentFilePath & Mid(lblFilename.Text, InStr(lblFilename.Text, "=") + 2)
            ' Dir returns the file name when the file exists and "" when it does not.
            If Dir(CurrentFilePath) <> "" Then
                Dim r As MsgBoxResult = MsgBox("File already exisits, overwrite?", MsgBoxStyle.YesNo)
                If r = MsgBoxResult.No Then
                    CurrentFilePath = ""
                    Exit Sub
                End If
            End If

        End If

        ' False opens the file for overwriting, so every save rewrites the whole driver.
        Dim sw As New StreamWriter(CurrentFilePath, False)
        sw.WriteLine("MANUFACTURER=" & txtManufacturer.Text)
        sw.WriteLine("TYPE=" & cboProtocol.Text.ToUpper)
        ' Version and codeset are the text after the last space of their labels, so "Version =
        ' 1.00" gives 1.00.
        sw.WriteLine("VERSION=" & Mid(lblVersion.Text, InStrRev(lblVersion.Text, " ") + 1))
        sw.WriteLine("CODESET=" & Mid(lblCodeset.Text, InStrRev(lblCodeset.Text, " ") + 1))

        Dim str As String
        If cboProtocol.Text = "Serial" Then
            ' With baud 9600, parity None, 8 data bits and 1 stop bit, this writes
            ' PROTOCOL=9600,n,8,1.
            str = "PROTOCOL=" & cboBaud.Text & ","
            If cboParity.Text = "None" Then
                str &= "n,"
            End If
            If cboParity.Text = "Even" Then
                str &= "e,"
            End If
            If cboParity.Text = "Odd" Then
                str &= "o,"
            End If
            str &= cboData.Text & "," & cboStop.Text
            sw.WriteLine(str)

        End If

        ' Ethernet drivers get PROTOCOL=TCP or PROTOCOL=UDP, then a PORT line from
        ' txtEthernetPort.
        If cboProtocol.Text = "Ethernet" Then
            str = "PROTOCOL="
            If rbnEthernetTCP.Checked Then
                str &= "TCP"

            End If
            If rbnEthernetUDP.Checked Then
                str &= "UDP"
            End If
            sw.WriteLine(str)
            str = "PORT=" & txtEthernetPort.Text
            sw.WriteLine(str)


        End If

        sw.WriteLine("DEVICETYPE=" & txtDeviceType.Text)

        ' Models are joined with commas and no trailing comma, for example MODELS=A100,A200.
        str = "MODELS="
        Dim j, k, l, m As Integer
        If lstModelList.Items.Count > 0 Then
            For j = 0 To lstModelList.Items.Count - 1
                str &= lstModelList.Items(j)
                If j <> lstModelList.Items.Count - 1 Then
                    str &= ","
                End If
            Next
        End If
        sw.WriteLine(str)

        ' Each leaf is written as its path of shown names joined by "/", with its Name after "=",
        ' the form DisplayCommands splits apart. On under group Power becomes Power/On=<command>.
        ' A group or subgroup with no children is written as a leaf carrying its "#" name.
        For k = 0 To tvwCommandList.Nodes.Count - 1
            Dim cmdname As String = tvwCommandList.Nodes(k).Text
            If tvwCommandList.Nodes(k).Nodes.Count <> 0 Then
                For l = 0 To tvwCommandList.Nodes(k).Nodes.Count - 1
                    Dim cmdname2 As String = "/" & tvwCommandList.Nodes(k).Nodes(l).Text
                    If tvwCommandList.Nodes(k).Nodes(l).Nodes.Count <> 0 Then
                        For m = 0 To tvwCommandList.Nodes(k).Nodes(l).Nodes.Count - 1
                            Dim cmdname3 As String = "/" & tvwCommandList.Nodes(k).Nodes(l).Nodes(m).Text
                            sw.WriteLine(cmdname & cmdname2 & cmdname3 & "=" & tvwCommandList.Nodes(k).Nodes(l).Nodes(m).Name)
                        Next
                    Else
                        sw.WriteLine(cmdname & cmdname2 & "=" & tvwCommandList.Nodes(k).Nodes(l).Name)
                    End If
                Next
            Else
                sw.WriteLine(cmdname & "=" & tvwCommandList.Nodes(k).Name)
            End If
        Next
        sw.WriteLine("ENDCODESET")
        sw.Close()
        ' The combos take the edited names, which btnSave_Click then compares with the text boxes
        ' to decide how much of the cascade to rebuild.
        cboManufacturer.Text = txtManufacturer.Text
        cboDeviceType.Text = txtDeviceType.Text
        bSaveChanges = False
        btnSave.Enabled = False

    End Sub

    ''' <summary>
    ''' Enables the tree editing buttons for the selected node. With no selection, only Add Group is
    ''' on. A node named "#" at level 0 or 1 counts as a group: it can be removed or take commands,
    ''' but Remove Command stays off. A named node, and any node at level 2 or deeper, counts as a
    ''' command that can also be removed.
    ''' </summary>
    Public Sub SetButtons()
        If IsNothing(tvwCommandList.Nodes) Then Exit Sub
        If IsNothing(tvwCommandList.SelectedNode) Then
            btnAddGroup.Enabled = True
            btnAddSubGroup.Enabled = False
            btnRemoveGroup.Enabled = False
            btnAddCommand.Enabled = False
            btnRemoveCommand.Enabled = False
            btnLearnCommand.Enabled = False
            Exit Sub
        End If

        Dim valid As Boolean = False
        If tvwCommandList.SelectedNode.Level = 0 Then
            If tvwCommandList.SelectedNode.Name <> "#" Then
                valid = True
            End If
        ElseIf tvwCommandList.SelectedNode.Level = 1 Then
            If tvwCommandList.SelectedNode.Name <> "#" Then
                valid = True
            End If
        Else
            valid = True
        End If
        If Not valid Then
            btnAddSubGroup.Enabled = False
            btnRemoveGroup.Enabled = True
            btnAddGroup.Enabled = True
            btnAddCommand.Enabled = True
            btnRemoveCommand.Enabled = False
        Else
            btnAddSubGroup.Enabled = False
            btnRemoveGroup.Enabled = True
            btnAddGroup.Enabled = True
            btnAddCommand.Enabled = True
            btnRemoveCommand.Enabled = True
        End If

        ' Learn follows Remove Command, so it is on only for a selected command while the protocol
        ' is IR.
        If btnRemoveCommand.Enabled And cboProtocol.Text = "IR" Then
            btnLearnCommand.Enabled = True
        Else
            btnLearnCommand.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A new group goes at the top level with Name "#", so SetButtons and AfterSelect treat it as a
    ''' container. Selecting it raises AfterSelect, which updates the buttons.
    ''' </summary>
    Private Sub btnAddGroup_Click(sender As Object, e As EventArgs) Handles btnAddGroup.Click
        Dim str As String = InputBox("Enter new group name.")
        If str = "" Then Exit Sub
        Dim node As New TreeNode
        node.Text = str
        node.Name = "#"
        tvwCommandList.Nodes.Add(node)
        tvwCommandList.SelectedNode = node
        bSaveChanges = True
        btnSave.Enabled = True
    End Sub

    Private Sub btnRemoveGroup_Click(sender As Object, e As EventArgs) Handles btnRemoveGroup.Click
        ' Removing a node also removes its children, so confirmation is asked only when there are
        ' some. This handler removes whatever node is selected, command or group.
        If tvwCommandList.SelectedNode.Nodes.Count <> 0 Then
            Dim r As MsgBoxResult = MsgBox("Removing this groupd will also remove all items within it.  Are you sure?", MsgBoxStyle.YesNo)
            If r = MsgBoxResult.No Then Exit Sub
        End If
        tvwCommandList.SelectedNode.Remove()
        bSaveChanges = True
        btnSave.Enabled = True
    End Sub

    Private Sub btnAddSubGroup_Click(sender As Object, e As EventArgs) Handles btnAddSubGroup.Click
        Dim str As String = InputBox("Enter new sub group name.")
        If str = "" Then Exit Sub
        Dim node As New TreeNode
        node.Text = str
        node.Name = "#"
        ' The sub group is added under the selected node, which is expanded so the new node shows,
        ' and the new node becomes the selection.
        tvwCommandList.SelectedNode.Nodes.Add(node)
        tvwCommandList.SelectedNode.Expand()

        tvwCommandList.SelectedNode = node
        bSaveChanges = True
        btnSave.Enabled = True

    End Sub

    ''' <summary>
    ''' A selected group receives the command as a child, and a selected command gets it as a
    ''' sibling under the same parent. No selection, or a top-level command whose Parent is Nothing,
    ''' throws inside the Try and shows the message instead. The new node's Name starts empty and is
    ''' filled when a command is typed or learned into txtCommand.
    ''' </summary>
    Private Sub btnAddCommand_Click(sender As Object, e As EventArgs) Handles btnAddCommand.Click
        Dim str As String = InputBox("Enter new command name.")
        If str = "" Then Exit Sub
        Dim node As New TreeNode
        Try
            node.Text = str
            tvwCommandList.SelectedNode.Expand()

            If tvwCommandList.SelectedNode.Name = "#" Then
                tvwCommandList.SelectedNode.Nodes.Add(node)
            Else
                tvwCommandList.SelectedNode.Parent.Nodes.Add(node)
            End If

            tvwCommandList.SelectedNode = node
            bSaveChanges = True
            btnSave.Enabled = True
        Catch ex As Exception
            MsgBox("You need to select the group to add the command to first.")
        End Try
    End Sub

    Private Sub btnRemoveCommand_Click(sender As Object, e As EventArgs) Handles btnRemoveCommand.Click
        ' Confirmation is asked every time, and the selected node is removed together with any
        ' children.
        Dim r As MsgBoxResult = MsgBox("Are you sure?", MsgBoxStyle.YesNo)
        If r = MsgBoxResult.No Then Exit Sub
        tvwCommandList.SelectedNode.Remove()
        bSaveChanges = True
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Finds the learner port once, opens Serial2 on it if it is not already open, and starts
    ''' LearnCommand with the button disabled while capturing. If opening fails, the port is closed
    ''' again.
    ''' </summary>
    Private Sub btnLearnCommand_Click(sender As Object, e As EventArgs) Handles btnLearnCommand.Click
        If IRLearnerPort = "" Then FindIRLearner()
        If IRLearnerPort <> "" Then
            Try
                If Not (Serial2.IsOpen) Then
                    Serial2.PortName = IRLearnerPort
                    Serial2.Open()
                End If
            Catch ex As Exception
                Serial2.Close()
            End Try

            btnLearnCommand.Enabled = False
            LearnCommand()
        End If
    End Sub

    ''' <summary>
    ''' Takes the COM port of the first device in SerialDevices whose ProductCode equals 100. When
    ''' none matches, the user is told and the port stays empty, so btnLearnCommand_Click starts no
    ''' capture.
    ''' </summary>
    Public Sub FindIRLearner()
        If SerialDevices.Count > 0 Then
            For j = 0 To SerialDevices.Count - 1
                If SerialDevices(j).ProductCode = 100 Then
                    IRLearnerPort = SerialDevices(j).ComPort
                    Exit Sub
                End If
            Next
        End If
        MsgBox("IR capture device not found, make sure it is connected to your computer and try again.")
        IRLearnerPort = ""
    End Sub

    ''' <summary>
    ''' Captures an IR command from the learner on Serial2 and puts it into txtCommand. DoCom sends
    ''' IRC, and the reply left in rxstr picks the path. ACK means the device sends a finished code;
    ''' READY means raw timing records follow and are decoded here; anything else is a failure. The
    ''' decoded form is 0000, a carrier word, the counts of one-time and repeating pairs, then the
    ''' width and signal pairs, all as four-digit hex.
    ''' </summary>
    Public Sub LearnCommand()

        cboProtocol.Text = "IR"

        ' Starting header for the READY path; the ACK path replaces the whole string with the
        ' device's own text.
        Dim cmdstr As String = "0000 "
        Dim txBuff As New List(Of String)
        Dim rxstr As String = ""
        frmProgrammer.DoCom(Serial2, "IRC", rxstr, 1000)
        ' READY falls through to the raw capture in the Try block below.
        If rxstr = "READY" Then
        ElseIf rxstr = "ACK" Then
            Dim timer As New Stopwatch
            Dim rxbuff(0) As Byte
            timer.Start()
            Dim btstr As String
            ' Polls every 100 ms for up to 10 seconds. After the first bytes arrive it waits 250
            ' ms more, so the rest of the code is in the buffer before a single read takes it all.
            While timer.ElapsedMilliseconds < 10000
                System.Threading.Thread.Sleep(100)
                If Serial2.BytesToRead > 0 Then
                    System.Threading.Thread.Sleep(250)
                    ReDim rxbuff(Serial2.BytesToRead - 1)
                    Serial2.Read(rxbuff, 0, rxbuff.Length)

                    btstr = ""
                    ' Bytes are paired into four-digit hex groups, each followed by a space, so 00
                    ' 6D 00 22 becomes "006D 0022 ".
                    For j = 0 To rxbuff.Length - 1 Step 2
                        btstr &= Hex(rxbuff(j)).PadLeft(2, "0")
                        btstr &= Hex(rxbuff(j + 1)).PadLeft(2, "0") & " "
                    Next
                    cmdstr = btstr
                    GoTo X
                End If
            End While
            ' IRT is sent to the device before giving up, and the port is then closed.
            frmProgrammer.DoCom(Serial2, "IRT", rxstr, 1000)
            MsgBox("Capture timed out.")
            Try
                Serial2.Close()
            Catch ex As Exception
            End Try

            btnLearnCommand.Enabled = True
            Exit Sub
        Else
            MsgBox("Unable to start capture device.  Unplug and try again.")
            ' Forgetting the port makes the next Learn click search SerialDevices again.
            IRLearnerPort = ""
            Try
                Serial2.Close()
            Catch ex As Exception

            End Try

            btnLearnCommand.Enabled = True
            Exit Sub
        End If

        Try
            ' Raw capture state. bursts holds the record indexes where a long gap was seen;
            ' burstslengths and burstssignals hold the width and scaled signal of each record;
            ' leftover holds a partial record carried into the next chunk. capturestart is reset
            ' on every chunk, so the time limits below count from the last data received.
            Dim CaptureAttempts As Integer = 3
            Dim capturestart As Date = Now
            Dim DataEnd As Boolean = False
            Dim Validstart As Boolean = True
            Dim burstslengths As New List(Of Integer)
            Dim burstssignals As New List(Of Integer)
            Dim bytesProcessed As Integer = 0
            Dim frequency As Integer
            Dim signal As Integer = -1
            Dim currentburstwidth As Integer = -1
            Dim bursts As New List(Of Integer)
            Dim carrier As Integer
            Dim burstsignal As Integer
            Dim leftover As New List(Of Byte)

            While Not DataEnd

                ' Each pass reads whatever is waiting; an empty buffer only checks the time
                ' limits.
                Dim bytestoread As Byte = Serial2.BytesToRead
                If bytestoread <> 0 Then
                    bytesProcessed = 0
                    capturestart = Now
                    Dim rxbuff(bytestoread) As Byte
                    Serial2.Read(rxbuff, 0, bytestoread)
                    ' For super users, the raw hex of every chunk is kept and written to ir.txt
                    ' after a successful capture.
                    If SuperUser Then
                        txBuff.Add(Converters.ByteArray2HexString(rxbuff, 0, bytestoread))
                    End If
                    ' A record left incomplete by the previous chunk is placed ahead of this one.
                    Dim datalen As Integer = leftover.Count + bytestoread
                    If leftover.Count > 0 Then
                        Dim merged(datalen) As Byte
                        leftover.CopyTo(merged)
                        Array.Copy(rxbuff, 0, merged, leftover.Count, bytestoread)
                        rxbuff = merged
                        leftover.Clear()
                    End If

                    ' The first chunk must hold at least four header bytes. It starts FF FF for
                    ' 2-byte signal fields or FF FE for 4-byte ones, and bytes 2 and 3 give the
                    ' carrier value.
                    If Validstart Then
                        Validstart = False
                        If bytestoread < 4 Then
                            IRErrorHandler("Invalid data length received.")
                            Exit Sub
                        End If
                        If rxbuff(0) = &HFF And rxbuff(1) = &HFF Then
                            signal = 1
                        End If
                        If rxbuff(0) = &HFF And rxbuff(1) = &HFE Then
                            signal = 2
                        End If
                        If signal = -1 Then
                            IRErrorHandler("Invalid data received.")
                            Exit Sub
                        End If
                        ' Worked through for a header value of 0x0190 (400): 400 * 0.66 = 264, and
                        ' Fix(10000 / 264) = 37. Then carrier = 1000 / 37, about 27.03, stored as
                        ' 27. Fix(1000 / 37 / 0.241246) = 112 is written as 0070. A scaled value
                        ' over 10000 makes the Fix result 0, which is replaced by 37.
                        frequency = (rxbuff(2) * 256 + rxbuff(3))

                        frequency = frequency * 0.66
                        frequency = Fix(10000 / frequency)
                        If frequency = 0 Then frequency = 37
                        carrier = 1000 / frequency
                        frequency = Fix(1000 / frequency / 0.241246)


                        cmdstr &= (Hex(frequency).ToString.PadLeft(4, "0") & " ")

                        ' bytesProcessed skips 4 header bytes in 2-byte mode and 6 in 4-byte mode,
                        ' and GoTo CY then parses whatever else the first chunk holds.
                        If signal = 1 Then bytesProcessed = 4
                        If signal = 2 Then bytesProcessed = 6
                        GoTo CY
                    End If

' Each burst record is a 2-byte width, then a 2- or 4-byte signal, high byte first. bytesProcessed
' restarts at 0 for every chunk read, and an incomplete record at the end of a chunk waits in leftover.
HL:                 Dim width As Integer = rxbuff(bytesProcessed) * 256 + rxbuff(bytesProcessed + 1)
                    burstslengths.Add(width)
                    bytesProcessed += 2
                    If signal = 1 Then
                        burstsignal = rxbuff(bytesProcessed) * 256 + rxbuff(bytesProcessed + 1)
                        bytesProcessed += 2
                    ElseIf signal = 2 Then
                        burstsignal = rxbuff(bytesProcessed) * 16777216 + rxbuff(bytesProcessed + 1) * 65536 + rxbuff(bytesProcessed + 2) * 256 + rxbuff(bytesProcessed + 3)
                        bytesProcessed += 4
                    End If
                    ' The signal is scaled by 0.66 and divided by the carrier, each result rounded
                    ' into an Integer. A raw 400 with carrier 27 gives 264, then 9.78, stored as
                    ' 10.
                    burstsignal = burstsignal * 0.66

                    burstsignal = (burstsignal / carrier)
                    burstssignals.Add(burstsignal)

                    ' From the third record on, the first signal seen starts a running maximum.
                    ' After that, a signal more than eight times the maximum marks a gap and
                    ' records its index, while a smaller one above the maximum raises it. With
                    ' CaptureAttempts at 3, the fourth gap ends the capture.
                    If burstssignals.Count > 2 Then
                        If currentburstwidth <> -1 Then
                            If burstsignal > currentburstwidth * 8 Then
                                bursts.Add(burstssignals.Count - 1)
                                If bursts.Count = CaptureAttempts + 1 Then
                                    DataEnd = True
                                End If
                            ElseIf burstsignal > currentburstwidth Then
                                currentburstwidth = burstsignal
                            End If
                        Else
                            currentburstwidth = burstsignal
                        End If
                    End If

' A full record needs 2 + signal * 2 bytes: 4 in 2-byte mode and 6 in 4-byte mode. While that many
' bytes remain, the next record is parsed; a shorter tail goes to leftover for the next chunk.
CY:                 If bytesProcessed < datalen Then
                        If datalen - bytesProcessed >= 2 + signal * 2 Then
                            GoTo HL
                        End If
                        For i As Integer = bytesProcessed To datalen - 1
                            leftover.Add(rxbuff(i))
                        Next
                    End If
                End If

                ' Validstart is false once the first chunk has been handled. From then on, more
                ' than two quiet seconds end the capture normally; before it, only the ten-second
                ' limit applies, and it ends in an error.
                If (DateDiff(DateInterval.Second, capturestart, Now) > 2 And Not Validstart) Then DataEnd = True

                If (DateDiff(DateInterval.Second, capturestart, Now) > 10) Then
                    IRErrorHandler("Capture timed out.")
                    btnLearnCommand.Enabled = True
                    Exit Sub
                End If
            End While
            Dim str1 As String = ""
            ' IRD is sent to the device once capture ends, before the records are analysed.
            frmProgrammer.DoCom(Serial2, "IRD", str1, 100)

            ' No gap means no frame boundary was found, so no command can be built.
            If bursts.Count = 0 Then
                IRErrorHandler("Error capturing data, please try again.")
                btnLearnCommand.Enabled = True
                Exit Sub
            End If
            Dim same As Boolean = True
            Dim bursts2 As New List(Of String)
            Dim bursts3 As New List(Of String)
            ' With a single gap, every record becomes a one-time pair and no repeat section is
            ' built.
            If bursts.Count = 1 Then
                If burstslengths.Count > 0 Then
                    For j = 0 To burstslengths.Count - 1
                        bursts2.Add(Hex(burstslengths(j)).ToString.PadLeft(4, "0") & " " & Hex(burstssignals(j)).ToString.PadLeft(4, "0"))
                    Next
                End If

            Else
                If bursts.Count <> CaptureAttempts + 1 Then
                    IRErrorHandler("Error capturing data, please try again.")
                    btnLearnCommand.Enabled = True
                    Exit Sub
                Else
                    ' Checks that the gaps are evenly spaced: gaps at 10, 20, 30 and 40 give 20/2,
                    ' 30/3 and 40/4, all equal to 10. Only when they are not evenly spaced are
                    ' records 0 to bursts(0) kept as a one-time section.
                    For j = 1 To CaptureAttempts
                        If bursts(j) / (j + 1) <> bursts(0) Then
                            same = False
                        End If
                    Next
                    If same = False Then
                        For j = 0 To bursts(0)
                            bursts2.Add(Hex(burstslengths(j)).ToString.PadLeft(4, "0") & " " & Hex(burstssignals(j)).ToString.PadLeft(4, "0"))
                        Next
                    End If
                    Try
                        ' The repeat section is the records after one gap up to the next, each
                        ' pair averaged over three frames. With gaps at 10, 20 and 30, k runs from
                        ' 1 to 10, and pair k averages records 10+k, 20+k and 30+k. An index past
                        ' the last record throws and reports a capture error.
                        For k = 1 To bursts(1) - bursts(0)
                            Dim x As Integer = 0
                            Dim y As Integer = 0
                            For j = 0 To CaptureAttempts - 1
                                x = x + burstslengths(bursts(j) + k)
                                y = y + burstssignals(bursts(j) + k)
                            Next
                            x = x / CaptureAttempts
                            y = y / CaptureAttempts
                            bursts3.Add(Hex(x).ToString.PadLeft(4, "0") & " " & Hex(y).ToString.PadLeft(4, "0"))
                        Next
                    Catch ex As Exception
                        IRErrorHandler("Error capturing data, please try again.")
                        btnLearnCommand.Enabled = True
                        Exit Sub

                    End Try

                End If
            End If
            ' After "0000" and the carrier come the count of one-time pairs, the count of repeat
            ' pairs, then the pairs. For example, "0000 0070 0000 000A 0010 000A ..." has no
            ' one-time pairs and ten repeat pairs.
            cmdstr &= Hex(bursts2.Count).ToString.PadLeft(4, "0") & " "
            cmdstr &= (Hex(bursts3.Count).ToString.PadLeft(4, "0"))
            For j = 0 To bursts2.Count - 1
                cmdstr = cmdstr & " " & bursts2(j).ToString.PadLeft(4, "0")
            Next
            For j = 0 To bursts3.Count - 1
                cmdstr = cmdstr & " " & bursts3(j).ToString.PadLeft(4, "0")
            Next

        Catch ex As Exception
            IRErrorHandler("Error capturing data, please try again.")
            btnLearnCommand.Enabled = True
            Exit Sub
        End Try

X:
        ' Setting the text runs txtCommand_TextChanged with UpdateTextBox false. When a command
        ' node is selected, the learned string without spaces becomes its Name and the driver is
        ' marked changed.
        txtCommand.Text = cmdstr
        frmDataCapture.txtTx.Text = cmdstr
        frmDataCapture.rbnIR.Checked = True
        My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
        DecodeIR()

        ' Writing ir.txt replaces any earlier copy. txBuff is empty on the ACK path, so only raw
        ' captures produce the file.
        If SuperUser And txBuff.Count > 0 Then
            Dim sw As New StreamWriter(My.Settings.LibraryFilePath & "\ir.txt", False)
            For j = 0 To txBuff.Count - 1
                sw.WriteLine(txBuff(j))
            Next
            sw.Close()
        End If

        btnLearnCommand.Enabled = True
    End Sub

    ''' <summary>
    ''' Used when a raw capture fails. If the port is still open, it sends IRS and closes the port,
    ''' ignoring errors, then shows the message.
    ''' </summary>
    Public Sub IRErrorHandler(ByVal msg As String)
        Dim str As String = ""
        If Serial2.IsOpen Then
            Try
                frmProgrammer.DoCom(Serial2, "IRS", str, 1000)
                Serial2.Close()
            Catch ex As Exception
            End Try
        End If

        MsgBox(msg)
    End Sub

    ''' <summary>
    ''' Any character key marks the driver changed, without comparing the old and new text.
    ''' </summary>
    Private Sub txtManufacturer_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtManufacturer.KeyPress
        bSaveChanges = True
        btnSave.Enabled = True
    End Sub

    Private Sub txtDeviceType_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDeviceType.KeyPress
        bSaveChanges = True
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs when the command box loses focus and stores its text, without spaces and upper-cased,
    ''' as the selected command node's Name; groups and an empty selection are left alone. Text
    ''' containing ', ", [ or ] is stored without the digit check. Anything else must be all hex
    ''' digits, or a message appears and nothing is stored. "0a 1B" is stored as 0A1B.
    ''' </summary>
    Private Sub txtCommand_LostFocus(sender As Object, e As EventArgs) Handles txtCommand.LostFocus
        '  This code is to look for a character that should not be in the command string.

        If IsNothing(tvwCommandList.SelectedNode) Then
            Exit Sub
        End If
        If tvwCommandList.SelectedNode.Name = "#" Then
            Exit Sub
        End If
        ' Writing the box back raises txtCommand_TextChanged when a carriage return was removed.
        txtCommand.Text = txtCommand.Text.Replace(vbCr, "")
        Dim str As String = ""

        If txtCommand.Text <> "" Then
            str = Replace(txtCommand.Text, " ", "").ToUpper
            '  Make sure there are no ' characters in the string, this is used for a defined constant so no driver code would have this.

            If InStr(txtCommand.Text, "'") = 0 Then
                If InStr(txtCommand.Text, """") = 0 Then
                    If InStr(txtCommand.Text, "[") = 0 Then
                        If InStr(txtCommand.Text, "]") = 0 Then
                            For j = 1 To str.Length
                                Dim v As Integer
                                Try
                                    v = CInt("&h" & Mid(str, j, 1))
                                Catch ex As Exception
                                    MsgBox("Invalid hexadecimal value.")
                                    Exit Sub
                                End Try
                            Next
                        End If
                    End If
                End If
            End If
        End If

        ' An unchanged Name leaves the flag alone, so just leaving the box does not mark the
        ' driver changed.
        If tvwCommandList.SelectedNode.Name = str Then
            Exit Sub
        End If

        tvwCommandList.SelectedNode.Name = str
        bSaveChanges = True
        btnSave.Enabled = True

    End Sub

    ''' <summary>
    ''' Starts a new driver for a manufacturer in the current protocol. A pending edit may be saved
    ''' first; answering No keeps the flag, which is set again below anyway. The new driver has no
    ''' file path, a free codeset, version 1.00, and an empty device type, model list and command
    ''' tree. Its file name is manufacturer_codeset.dsl, such as Mfr_2.dsl, which SaveLibraryFile
    ''' later reads back from lblFilename.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        If bSaveChanges Then
            Dim r As MsgBoxResult = MsgBox("You have unsaved changes to this driver file, would you like to save them now?", MsgBoxStyle.YesNo)
            If r = MsgBoxResult.Yes Then
                SaveLibraryFile()
            End If
        End If
        Dim mfr As String = InputBox("Enter manufacturer's name.", "New Driver")
        If mfr = "" Then Exit Sub
        CurrentFilePath = ""
        Dim codeset As Integer = 1

        ' Starts at 1 and steps up each time a driver of this manufacturer, in any protocol, has
        ' the current number, repeating until no driver has it. Codesets 1 then 2 give 3.
        Dim taken As Boolean = True
        Do While taken
            taken = False
            For j = 0 To LibDataSerial.Length - 1
                If LibDataSerial(j).Manufacturer = mfr Then
                    If LibDataSerial(j).Codeset = codeset Then
                        codeset = codeset + 1
                        taken = True
                    End If
                End If
            Next
            For j = 0 To LibDataIR.Length - 1
                If LibDataIR(j).Manufacturer = mfr Then
                    If LibDataIR(j).Codeset = codeset Then
                        codeset = codeset + 1
                        taken = True
                    End If
                End If
            Next
            For j = 0 To LibDataEthernet.Length - 1
                If LibDataEthernet(j).Manufacturer = mfr Then
                    If LibDataEthernet(j).Codeset = codeset Then
                        codeset = codeset + 1
                        taken = True
                    End If
                End If
            Next
        Loop

        lblCodeset.Text = "Codeset = " & (codeset)
        lblFilename.Text = "Filename = " & mfr & "_" & codeset & ".dsl"
        txtManufacturer.Text = mfr
        txtDeviceType.Text = ""
        txtDeviceType.Focus()
        lstModelList.Items.Clear()
        tvwCommandList.Nodes.Clear()
        lblVersion.Text = "Version = 1.00"
        txtEthernetPort.Text = ""
        txtCommand.Text = ""
        rbnEthernetTCP.Checked = True
        bSaveChanges = True
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Stores each edit as it is typed: once every character is a hex digit, the text without
    ''' spaces and upper-cased becomes the selected command's Name. Any other character, including
    ''' the ', ", [ and ] that txtCommand_LostFocus accepts, disables Save and leaves the Name
    ''' unchanged until focus leaves the box. Groups, an empty selection and UpdateTextBox all skip
    ''' the handler.
    ''' </summary>
    Private Sub txtCommand_TextChanged(sender As Object, e As EventArgs) Handles txtCommand.TextChanged
        If IsNothing(tvwCommandList.SelectedNode) Then
            Exit Sub
        End If
        If tvwCommandList.SelectedNode.Name = "#" Then
            Exit Sub
        End If
        If UpdateTextBox Then Exit Sub
        Dim str As String = ""

        If txtCommand.Text <> "" Then
            str = Replace(txtCommand.Text, " ", "").ToUpper

            For j = 1 To str.Length
                Dim v As Integer
                Try
                    v = CInt("&h" & Mid(str, j, 1))
                Catch ex As Exception
                    btnSave.Enabled = False
                    Exit Sub
                End Try
            Next
        End If


        If tvwCommandList.SelectedNode.Name = str Then
            Exit Sub
        End If

        tvwCommandList.SelectedNode.Name = str
        bSaveChanges = True
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared by the serial combo handlers; ignored while bLoading is set during Load.
    ''' </summary>
    Public Sub GotChanges()
        If bLoading Then
            Exit Sub
        End If
        bSaveChanges = True
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted is raised only when the user picks an item, so the values
    ''' lstModels_SelectedIndexChanged writes into these combos do not mark the driver changed.
    ''' </summary>
    Private Sub cboBaud_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboBaud.SelectionChangeCommitted
        GotChanges()
    End Sub

    Private Sub cboData_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboData.SelectionChangeCommitted
        GotChanges()

    End Sub

    Private Sub cboParity_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboParity.SelectionChangeCommitted
        GotChanges()
    End Sub

    Private Sub cboStop_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboStop.SelectionChangeCommitted
        GotChanges()
    End Sub


End Class
