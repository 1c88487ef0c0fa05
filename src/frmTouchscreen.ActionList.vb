' Builds the touchscreen form's action picker and event script editor, and turns a picked action
' into an encoded script step. DisplayActionList fills tvwActionList from Pages and SystemObjects.
' Each selectable node's Name holds "#" plus a four-digit hex action ID, and page, object,
' system-object or library indexes are either appended to that Name or held in the parent node's
' Name. tvwActionList_AfterSelect parses that Name back to prepare the attributes box, and
' btnScriptAdd turns the current selection into a TSScriptData step through AddEventScriptEntry,
' appending it to SelectedTSEventScript. ShowEventScript must select or create that script first,
' because adding returns False while it is Nothing. After each add or remove, bChanges is set and
' the list is redrawn from the re-decoded script.
Partial Public Class frmTouchscreen
    Inherits Form

    ''' <summary>
    ''' Rebuilds the whole action tree from the current Pages and SystemObjects, so it must be
    ''' called again after either changes. Groups appear only when something of their kind exists,
    ''' and group positions are remembered in ii, jj, kk and nn so that later children can be added
    ''' under the right root node.
    ''' </summary>
    Public Sub DisplayActionList()
        Dim NewNode As TreeNode
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim ll As Integer
        Dim mm As Integer
        Dim nn As Integer
        Dim TSDevice As TSSystemObjectProperties
        Dim LDE As Integer
        Dim ComItem As Integer
        Dim ParentNode As TreeNode
        Dim cn As Integer
        Dim Ckey As String
        Dim t As Integer
        Dim CmdToParse As String
        Dim NewCkey As String
        Dim TempNode As TreeNode
        Dim CIn As Integer
        Dim TimerIdx As Integer
        Dim VarIdx As Integer


        ' Old nodes are dropped first, so repeated calls never duplicate groups.
        tvwActionList.Nodes.Clear()
        ii = -1
        ' Hex gives "F00", and PadLeft makes it "0F00", so the node Name is "#0F00". AfterSelect
        ' later reads characters 2 to 5 of the Name as this hexadecimal ID.
        NewNode = MakeTreeNode("Screen Control", "#" & Hex(&HF00).PadLeft(4, "0"))
        tvwActionList.Nodes.Add(NewNode)
        ii = NewNode.Index

        NewNode = MakeTreeNode("Screen On", "#" & Hex(&HF01).PadLeft(4, "0"))
        tvwActionList.Nodes(ii).Nodes.Add(NewNode)

        NewNode = MakeTreeNode("Screen Off", "#" & Hex(&HF02).PadLeft(4, "0"))
        tvwActionList.Nodes(ii).Nodes.Add(NewNode)

        NewNode = MakeTreeNode("Screen Timeout", "#" & Hex(&HF03).PadLeft(4, "0"))
        tvwActionList.Nodes(ii).Nodes.Add(NewNode)

        ' Page Control has no children; the target page is taken from cboPageAction when the step
        ' is added, not from the tree.
        NewNode = MakeTreeNode("Page Control", "#" & Hex(&H100).PadLeft(4, "0"))
        tvwActionList.Nodes.Add(NewNode)

        ' jj stays -1 until the first page that has objects, so the "Page Objects" group is
        ' created at most once and not at all when every page is empty.
        jj = -1
        For ll = 0 To Pages.Count - 1
            ' Reset for each page, so every page with objects gets its own node and pages without
            ' objects get none.
            kk = -1
            If Pages.Item(ll).Objects.Count > 0 Then
                If jj = -1 Then
                    NewNode = MakeTreeNode("Page Objects", "#" & Hex(&H600).PadLeft(4, "0"))
                    tvwActionList.Nodes.Add(NewNode)
                    jj = NewNode.Index
                End If

                If kk = -1 Then
                    ' The page index follows "P", e.g. page 1 gives "#0600P1". AfterSelect reads
                    ' it from position 7 of the grandparent of a value or text action.
                    NewNode = MakeTreeNode(Pages.Item(ll).PageName, "#" & Hex(&H600).PadLeft(4, "0") & "P" & ll)
                    tvwActionList.Nodes(jj).Nodes.Add(NewNode)
                    kk = NewNode.Index
                End If

                For mm = 0 To Pages.Item(ll).Objects.Count - 1
                    ' The object's index within its page follows "O", e.g. "#0600O3". Position 7
                    ' of this Name is read back as the object index.
                    NewNode = MakeTreeNode(Pages.Item(ll).Objects(mm).ObjectName, "#" & Hex(&H600).PadLeft(4, "0") & "O" & mm)
                    tvwActionList.Nodes(jj).Nodes(kk).Nodes.Add(NewNode)
                    ' Action children depend only on ObjectType and carry no indexes themselves;
                    ' their page and object come from this node and its parent.
                    AddObjectActionsToTreeview(NewNode, Pages.Item(ll).Objects(mm).ObjectType)
                Next
            End If
        Next

        NewNode = MakeTreeNode("Delay", "#" & Hex(&H204).PadLeft(4, "0"))
        tvwActionList.Nodes.Add(NewNode)

        ' Each index stays -1 unless its group node is created below, and the Select Case further
        ' down adds children to these groups by index.
        nn = -1
        ii = -1
        jj = -1
        kk = -1

        ' The Devices group exists only if at least one serial or IR device is present.
        If SystemObjects.FindIndex(Function(match As TSSystemObject) match.ObjectType = TSObjectType.SerialDevice Or match.ObjectType = TSObjectType.IRDevice) <> -1 Then
            NewNode = MakeTreeNode("Devices", "#" & Hex(&H300).PadLeft(4, "0"))
            tvwActionList.Nodes.Add(NewNode)
            nn = NewNode.Index
        End If

        If SystemObjects.FindIndex(Function(match As TSSystemObject) match.ObjectType = TSObjectType.Timer) <> -1 Then
            NewNode = MakeTreeNode("Timers", "#" & Hex(&H200).PadLeft(4, "0"))
            tvwActionList.Nodes.Add(NewNode)
            ii = NewNode.Index
        End If

        ' Start and Stop sit directly under this group and carry no object index.
        If SystemObjects.FindIndex(Function(match As TSSystemObject) match.ObjectType = TSObjectType.TemperatureSensor) <> -1 Then
            NewNode = MakeTreeNode("Temperature Sensor", "#" & Hex(&H400).PadLeft(4, "0"))
            tvwActionList.Nodes.Add(NewNode)
            jj = NewNode.Index
            NewNode = MakeTreeNode("Start", "#" & Hex(&H401).PadLeft(4, "0"))
            tvwActionList.Nodes(jj).Nodes.Add(NewNode)
            NewNode = MakeTreeNode("Stop", "#" & Hex(&H402).PadLeft(4, "0"))
            tvwActionList.Nodes(jj).Nodes.Add(NewNode)
        End If

        If SystemObjects.FindIndex(Function(match As TSSystemObject) match.ObjectType = TSObjectType.GlobalVariableDigital Or match.ObjectType = TSObjectType.GlobalVariableAnalog Or match.ObjectType = TSObjectType.GlobalVariableString) <> -1 Then
            NewNode = MakeTreeNode("Variables", "#" & Hex(&H500).PadLeft(4, "0"))
            tvwActionList.Nodes.Add(NewNode)
            kk = NewNode.Index
        End If

        ' Every system object gets a candidate node named "SID" plus its list index, e.g. "SID4".
        ' It is attached only in the cases that add it, and AddEventScriptEntry reads the index
        ' back from position 4 of a parent's Name.
        If SystemObjects.Count > 0 Then
            For ComItem = 0 To SystemObjects.Count - 1
                NewNode = MakeTreeNode(SystemObjects.Item(ComItem).ObjectName, "SID" & ComItem)

                TSDevice = GetSystemObjectProperties(SystemObjects.Item(ComItem))

                ' Each branch attaches the node under a group created above (32 under Devices via
                ' nn, 34 under Timers via ii, 33 under Variables via kk). Other types leave
                ' NewNode unattached.
                Select Case SystemObjects.Item(ComItem).ObjectType
                    ' Objects of this type get no node of their own.
                    Case 35
                    Case 32
                        ' A device node is added only when its library entry has command names, so
                        ' devices without commands do not appear.
                        If LibDataEthernet(TSDevice.LDEIndex).CommandNames.Count > 0 Then
                            tvwActionList.Nodes(nn).Nodes.Add(NewNode)
                            LDE = NewNode.Index

                            For CIn = 0 To LibDataEthernet(TSDevice.LDEIndex).CommandNames.Count - 1
                                ' Command names containing "Request" or "Return" are left out of
                                ' the picker.
                                If LibDataEthernet(TSDevice.LDEIndex).CommandNames(CIn).Contains("Request") = False And LibDataEthernet(TSDevice.LDEIndex).CommandNames(CIn).Contains("Return") = False Then
                                    ParentNode = tvwActionList.Nodes(nn).Nodes(LDE)
                                    TempNode = ParentNode
                                    CmdToParse = LibDataEthernet(TSDevice.LDEIndex).CommandNames(CIn)
                                    ' Folder keys are prefixed with the library index, so the same
                                    ' path under different libraries produces distinct keys.
                                    NewCkey = "LDE" & TSDevice.LDEIndex
                                    ' Splits the name on "/". Each segment before the last becomes
                                    ' a folder node, and the remainder left in CmdToParse becomes
                                    ' the leaf text. For "Input/Set/Absolute" with LDEIndex 2, the
                                    ' folders are keyed "LDE2|Input" and "LDE2|Input|Set", and the
                                    ' leaf is "Absolute".
                                    Do
                                        t = InStr(CmdToParse, "/")
                                        If t > 0 Then
                                            Ckey = Mid(CmdToParse, 1, t - 1)
                                            CmdToParse = Mid(CmdToParse, t + 1)
                                            NewCkey = NewCkey & "|" & Ckey
                                            ' An existing folder with the same accumulated key is
                                            ' reused, so commands that share a prefix merge into
                                            ' one branch instead of duplicating it.
                                            cn = TempNode.Nodes.IndexOfKey(NewCkey)
                                            If cn = -1 Then
                                                NewNode = New TreeNode
                                                NewNode.Name = NewCkey
                                                NewNode.Text = Ckey
                                                TempNode.Nodes.Add(NewNode)
                                                TempNode = NewNode
                                            Else
                                                TempNode = TempNode.Nodes(cn)
                                            End If
                                        Else
                                            Exit Do
                                        End If
                                    Loop

                                    ' A leaf named exactly "Absolute" becomes a set-value action
                                    ' (&H302); any other leaf becomes a send-command action
                                    ' (&H301). With ComItem 4, LDEIndex 2 and CIn 7, the name is
                                    ' "#0302|S4|L2|C7".
                                    If CmdToParse = "Absolute" Then
                                        NewCkey = "#" & Hex(&H302).PadLeft(4, "0") & "|S" & ComItem & "|L" & TSDevice.LDEIndex & "|C" & CIn
                                    Else
                                        NewCkey = "#" & Hex(&H301).PadLeft(4, "0") & "|S" & ComItem & "|L" & TSDevice.LDEIndex & "|C" & CIn
                                    End If
                                    ' Added by key and text, so the encoded Name is what
                                    ' AfterSelect and AddEventScriptEntry parse back.
                                    TempNode.Nodes.Add(NewCkey, CmdToParse)
                                End If
                            Next

                        End If

                    Case 34
                        ' Start and Stop carry no index; AddEventScriptEntry takes the timer from
                        ' this parent node's "SID" Name.
                        tvwActionList.Nodes(ii).Nodes.Add(NewNode)
                        TimerIdx = NewNode.Index
                        NewNode = MakeTreeNode("Start", "#" & Hex(&H201).PadLeft(4, "0"))
                        tvwActionList.Nodes(ii).Nodes(TimerIdx).Nodes.Add(NewNode)
                        NewNode = MakeTreeNode("Stop", "#" & Hex(&H202).PadLeft(4, "0"))
                        tvwActionList.Nodes(ii).Nodes(TimerIdx).Nodes.Add(NewNode)
                        ' Set Interval is offered only for timers whose Interval is non-zero. Its
                        ' Name appends the system object index after "_", e.g. "#0203_5", which
                        ' AfterSelect reads from position 7.
                        If TSDevice.Interval <> 0 Then
                            NewNode = MakeTreeNode("Set Interval", "#" & Hex(&H203).PadLeft(4, "0") & "_" & ComItem)
                            tvwActionList.Nodes(ii).Nodes(TimerIdx).Nodes.Add(NewNode)
                        End If
                    Case 33
                        tvwActionList.Nodes(kk).Nodes.Add(NewNode)
                        VarIdx = NewNode.Index
                        ' The subtype decides the action: 2 gives &H502, 1 gives &H501, and 3
                        ' gives &H503 plus a Toggle (&H504). Any other subtype leaves the variable
                        ' node without children.
                        If SystemObjects.Item(ComItem).ObjectSubType = 2 Then
                            NewNode = MakeTreeNode("Set", "#" & Hex(&H502).PadLeft(4, "0") & "_" & ComItem)
                            tvwActionList.Nodes(kk).Nodes(VarIdx).Nodes.Add(NewNode)
                        ElseIf SystemObjects.Item(ComItem).ObjectSubType = 1 Then
                            NewNode = MakeTreeNode("Set", "#" & Hex(&H501).PadLeft(4, "0") & "_" & ComItem)
                            tvwActionList.Nodes(kk).Nodes(VarIdx).Nodes.Add(NewNode)
                        ElseIf SystemObjects.Item(ComItem).ObjectSubType = 3 Then
                            NewNode = MakeTreeNode("Set", "#" & Hex(&H503).PadLeft(4, "0") & "_" & ComItem)
                            tvwActionList.Nodes(kk).Nodes(VarIdx).Nodes.Add(NewNode)
                            NewNode = MakeTreeNode("Toggle", "#" & Hex(&H504).PadLeft(4, "0") & "_" & ComItem)
                            tvwActionList.Nodes(kk).Nodes(VarIdx).Nodes.Add(NewNode)
                        End If
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds the actions allowed for one page object, chosen by its ObjectType. Show and Hide are
    ''' always added. For example, Type 5 yields Show, Hide, Enable, Disable and Set Text.
    ''' </summary>
    Public Sub AddObjectActionsToTreeview(ByVal TN As TreeNode, ByVal Type As UInt16)
        Dim CN As TreeNode

        CN = MakeTreeNode("Show", "#" & Hex(&H601).PadLeft(4, "0"))
        TN.Nodes.Add(CN)
        CN = MakeTreeNode("Hide", "#" & Hex(&H602).PadLeft(4, "0"))
        TN.Nodes.Add(CN)
        ' Types 3, 4, 5, 7 and 8 can be enabled and disabled; the other types cannot.
        If Type = 3 Or Type = 4 Or Type = 5 Or Type = 7 Or Type = 8 Then
            CN = MakeTreeNode("Enable", "#" & Hex(&H603).PadLeft(4, "0"))
            TN.Nodes.Add(CN)
            CN = MakeTreeNode("Dsiable", "#" & Hex(&H604).PadLeft(4, "0"))
            TN.Nodes.Add(CN)
        End If

        If Type = 8 Then
            CN = MakeTreeNode("Turn On", "#" & Hex(&H605).PadLeft(4, "0"))
            TN.Nodes.Add(CN)
            CN = MakeTreeNode("Turn Off", "#" & Hex(&H606).PadLeft(4, "0"))
            TN.Nodes.Add(CN)
            CN = MakeTreeNode("Toggle State", "#" & Hex(&H607).PadLeft(4, "0"))
            TN.Nodes.Add(CN)
        End If

        ' Types 6 and 7 both show "Set Value" but use different action IDs (&H609 and &H608),
        ' which AddEventScriptEntry encodes the same way.
        If Type = 6 Then
            CN = MakeTreeNode("Set Value", "#" & Hex(&H609).PadLeft(4, "0"))
            TN.Nodes.Add(CN)
        End If

        If Type = 7 Then
            CN = MakeTreeNode("Set Value", "#" & Hex(&H608).PadLeft(4, "0"))
            TN.Nodes.Add(CN)
        End If
        If Type = 5 Then
            CN = MakeTreeNode("Set Text", "#" & Hex(&H60A).PadLeft(4, "0"))
            TN.Nodes.Add(CN)
        End If
    End Sub

    ''' <summary>
    ''' Resets the picker to an empty state with both script buttons disabled, so no step can be
    ''' added or removed until a new tree and selection exist.
    ''' </summary>
    Public Sub ClearActionList()
        tvwActionList.Nodes.Clear()
        ClearAttributesBox()
        btnScriptAdd.Enabled = False
        btnScriptRemove.Enabled = False
    End Sub

    ''' <summary>
    ''' Prepares the attributes box for the chosen action by parsing the node Name. Only Names
    ''' beginning with "#" are actions; "SID" device nodes and "LDE" folder nodes clear the box and
    ''' disable adding.
    ''' </summary>
    Private Sub tvwActionList_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvwActionList.AfterSelect
        Dim ActionID As UInt16
        Dim PageID As UInt16
        Dim ObjectID As UInt16
        Dim PON As TreeNode
        Dim PN As TreeNode
        Dim CmdString As String
        Dim ComItem As UInt16
        Dim LDEItem As UInt16
        Dim AttData As strAbsoluteCommandData
        Dim Temp As UInt16

        If IsNothing(tvwActionList.SelectedNode) Then
            ClearAttributesBox()
            btnScriptAdd.Enabled = False
            Exit Sub
        End If

        If Mid(tvwActionList.SelectedNode.Name, 1, 1) <> "#" Then
            ClearAttributesBox()
            btnScriptAdd.Enabled = False
            Exit Sub
        End If

        Try
            ' Cleared before parsing, so only a &H302 selection leaves command limits for
            ' AddEventScriptEntry to use.
            SelectedAbsoluteCommandData = Nothing

            ' Characters 2 to 5 are read as hexadecimal, e.g. "#0203_5" gives &H203. Group nodes
            ' such as "#0600P1" also pass this step and fall through to the final Else.
            ActionID = Convert.ToUInt16(Mid(tvwActionList.SelectedNode.Name, 2, 4), 16)

            If ActionID = &H203 Then 'Set Object Interval
                ' Position 7 of "#0203_5" is "5", the SystemObjects index of the timer whose data
                ' fills the box.
                SetAttributesBox(ActionID, SystemObjects(Mid(tvwActionList.SelectedNode.Name, 7)).ObjectData.ToArray)
            ElseIf ActionID = &H609 Or ActionID = &H608 Or ActionID = &H60A Then
                ' Value and text action nodes carry no indexes, so the object index comes from the
                ' parent ("#0600O3" gives 3) and the page index from the grandparent ("#0600P1"
                ' gives 1).
                PON = tvwActionList.SelectedNode.Parent
                ObjectID = Mid(PON.Name, 7)
                PN = PON.Parent
                PageID = Mid(PN.Name, 7)
                SetAttributesBox(ActionID, Pages.Item(PageID).Objects.Item(ObjectID).ObjectData.ToArray)
            ElseIf ActionID = &H302 Then
                ' For "#0302|S4|L2|C7", text from position 8 is "4|L2|C7". Each later step skips
                ' past "|" and the letter after it, giving 4, then 2, then 7 as the command index.
                CmdString = Mid(tvwActionList.SelectedNode.Name, 8)
                ComItem = Mid(CmdString, 1, InStr(CmdString, "|", CompareMethod.Binary) - 1)
                CmdString = Mid(CmdString, InStr(CmdString, "|", CompareMethod.Binary) + 2)
                LDEItem = Mid(CmdString, 1, InStr(CmdString, "|", CompareMethod.Binary) - 1)
                Temp = Mid(CmdString, InStr(CmdString, "|", CompareMethod.Binary) + 2)
                ' The command string is decoded for its minimum and maximum, which bound the value
                ' scroll bar; the result is kept in SelectedAbsoluteCommandData for the later
                ' encoding step.
                AttData = DecodeAbsoluteCommand(LibDataEthernet(LDEItem).CommandStrings(Temp))
                SelectedAbsoluteCommandData = AttData
                lblAttributeValueMin.Text = CType(AttData.MinimumValue, String)
                lblAttributeValueMax.Text = CType(AttData.MaximumValue, String)
                scrAttributeValue.Minimum = AttData.MinimumValue
                scrAttributeValue.Maximum = AttData.MaximumValue
                SetAttributesBox(ActionID, Nothing)
            Else
                SetAttributesBox(ActionID, Nothing)
            End If
        Catch ex As Exception
            ' Any parse or lookup failure just empties the attributes box; btnScriptAdd is not
            ' changed here.
            ClearAttributesBox()
        End Try

    End Sub

    Public Sub ClearScript()
        lstScript.Items.Clear()
    End Sub

    ''' <summary>
    ''' Shows the script for an event and argument pair, creating an empty one when none exists.
    ''' Only the first match in Scripts is used.
    ''' </summary>
    Public Sub ShowEventScript(ByVal EventID As UInt16, ByVal ArgID As UInt16)
        Dim TE As clsTSDataFileEntry
        Dim ES As clsTSDataFileEntry

        SelectedTSEventScript = Nothing
        ' Reset here; only the overload below sets it again, after a successful decode.
        SelectedTSEventScriptData = Nothing

        If Scripts.Count > 0 Then
            For Each ES In Scripts
                If ES.Word1 = EventID And ES.Word2 = ArgID Then
                    SelectedTSEventScript = ES
                    ShowEventScript(ES)
                    Exit Sub
                End If
            Next
        End If

        'Create New
        TE = New clsTSDataFileEntry
        ' A new entry is keyed by the event and argument words, with ID1 &H80, ID2 1 and no data
        ' bytes.
        TE.Word1 = EventID
        TE.Word2 = ArgID
        TE.ID1 = &H80
        TE.ID2 = 1
        TE.DataBytes = New List(Of Byte)
        TE.DataLength = 0
        ' The new entry is appended to Scripts, so a later call with the same pair finds it
        ' instead of creating another.
        Scripts.Add(TE)
        SelectedTSEventScript = TE
        lstScript.Items.Clear()
    End Sub

    ''' <summary>
    ''' Redraws lstScript from the decoded steps of one script. Rows are added in step order, so a
    ''' list index is also the step's position, which is what the remove handler passes on.
    ''' </summary>
    Public Sub ShowEventScript(ByVal EventScript As clsTSDataFileEntry)
        Dim SD As List(Of TSScriptData)
        Dim TSD As TSScriptData

        lstScript.Items.Clear()
        SD = GetEventScriptData(EventScript)
        ' When decoding yields Nothing, the list stays empty and SelectedTSEventScriptData keeps
        ' its previous value.
        If IsNothing(SD) = True Then
            Exit Sub
        End If
        SelectedTSEventScriptData = SD

        If SD.Count > 0 Then
            For Each TSD In SD
                lstScript.Items.Add(GetTSScriptText(TSD.ID, TSD.Data))
            Next
        End If
    End Sub

    ''' <summary>
    ''' On failure the add button is disabled. On success the change flag is set and the list is
    ''' rebuilt from the stored script, so it shows the step as it was encoded.
    ''' </summary>
    Private Sub btnScriptAdd_Click(sender As Object, e As EventArgs) Handles btnScriptAdd.Click
        If AddEventScriptEntry() = False Then
            btnScriptAdd.Enabled = False
            Exit Sub
        End If
        bChanges = True
        ShowEventScript(SelectedTSEventScript)
    End Sub

    ''' <summary>
    ''' Removing is possible only while a row is selected.
    ''' </summary>
    Private Sub lstScript_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstScript.SelectedIndexChanged
        If lstScript.SelectedIndex = -1 Then
            btnScriptRemove.Enabled = False
        Else
            btnScriptRemove.Enabled = True
        End If
    End Sub

    Private Sub btnScriptRemove_Click(sender As Object, e As EventArgs) Handles btnScriptRemove.Click
        If lstScript.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' The selected list indices are passed as step positions, following the row order kept by
        ' ShowEventScript.
        RemoveFromEventScript(SelectedTSEventScript, lstScript.SelectedIndices)

        bChanges = True
        ShowEventScript(SelectedTSEventScript)
    End Sub

    ''' <summary>
    ''' Encodes the current selection as one script step. Multi-byte numbers are stored most
    ''' significant byte first: BitConverter yields little-endian bytes on Windows, hence the
    ''' reversals. Returns False when there is no script, no encoding for the ID, missing input, or
    ''' AddToEventScript refuses. Delay text that cannot be converted also returns False.
    ''' </summary>
    Public Function AddEventScriptEntry() As Boolean
        Dim TD As TSScriptData
        Dim PageID As UInt16
        Dim ObjectID As UInt16
        Dim DelayTime As UInt16
        Dim D32 As Byte()
        Dim ObjectStuff As UInt16
        Dim DelayStuff As UInt32
        Dim CmdString As Byte()
        Dim D16 As Byte()
        Dim Btemp As Byte()
        Dim CmdStrLen As UInt16
        Dim LDEItem As Integer
        Dim SysObject As Integer
        Dim CmdOther As String
        Dim CmdNum As Integer
        Dim TempSting As String
        Dim CurrentCommand As UInt16
        Dim Temp16s As Int16
        Dim B16() As Byte
        Dim OtherData() As Byte
        Dim B32() As Byte

        If IsNothing(SelectedTSEventScript) = True Then
            Return False
        End If

        TD = New TSScriptData
        ' Defaults to the selected tree action ID; only page control replaces it.
        TD.ID = SelectedTSActionID

        Select Case SelectedTSActionID
            Case &H100 'page ctrl
                ' The tree offers &H100, but the step is stored as &H101 with a two-byte page ID.
                TD.ID = &H101
                TD.Length = 2
                PageID = GetPageID(Pages, cboPageAction.Text)
                ' A page ID of 0 from GetPageID is refused.
                If PageID = 0 Then
                    Return False
                End If
                ' For page 5, the bytes 05 00 are reversed to 00 05.
                TD.Data = BitConverter.GetBytes(PageID)
                Array.Reverse(TD.Data)
            Case &H201 'start
                ' The selected Start or Stop node has no index, so the timer comes from its
                ' parent's "SID" Name, e.g. "SID3" gives index 3.
                ObjectID = SystemObjects(Mid(tvwActionList.SelectedNode.Parent.Name, 4)).ObjectID
                TD.Data = BitConverter.GetBytes(ObjectID)
                Array.Reverse(TD.Data)
                TD.Length = 2
            Case &H202 'stop
                ObjectID = SystemObjects(Mid(tvwActionList.SelectedNode.Parent.Name, 4)).ObjectID
                TD.Data = BitConverter.GetBytes(ObjectID)
                Array.Reverse(TD.Data)
                TD.Length = 2
            Case &H203 'set interval
                ' ObjectStuff is a UInt16, so D32 holds two bytes despite its name. Likewise D16
                ' holds the four bytes of the UInt32 interval.
                ObjectStuff = SystemObjects(Mid(tvwActionList.SelectedNode.Parent.Name, 4)).ObjectID
                D32 = BitConverter.GetBytes(ObjectStuff)
                Array.Reverse(D32)
                Try
                    DelayStuff = CType(txtActionDelayTime.Text, UInt32)
                Catch ex As Exception
                    Return False
                End Try
                D16 = BitConverter.GetBytes(DelayStuff)
                Array.Reverse(D16)
                ' Seven bytes: object ID (2, high first), interval (4, high first) and unit index
                ' (1). An interval of 1000 gives 00 00 03 E8 in bytes 2 to 5.
                TD.Data = New Byte(6) {}
                Array.Copy(D32, 0, TD.Data, 0, 2)
                Array.Copy(D16, 0, TD.Data, 2, 4)
                TD.Data(6) = cboActionDelayUnit.SelectedIndex
                TD.Length = 7
            Case &H204 'delay
                ' Three bytes: unit index, then the delay high byte first. A delay of 300 (&H12C)
                ' gives 01 2C after the unit byte.
                TD.Data = New Byte(2) {}
                TD.Data(0) = cboActionDelayUnit.SelectedIndex
                ' Text that is not 0 to 65535 refuses the step.
                Try
                    DelayTime = CType(txtActionDelayTime.Text, UInt16)
                Catch ex As Exception
                    Return False
                End Try
                Btemp = BitConverter.GetBytes(DelayTime)
                TD.Data(1) = Btemp(1)
                TD.Data(2) = Btemp(0)
                TD.Length = 3
            Case &H301 'send port command
                ' For "#0301|S4|L2|C7" this parses SysObject 4, LDEItem 2 and CmdNum 7, in the
                ' same way as the &H302 branch of AfterSelect.
                CmdOther = Mid(tvwActionList.SelectedNode.Name, 8)
                SysObject = Mid(CmdOther, 1, InStr(CmdOther, "|") - 1)
                CmdOther = Mid(CmdOther, InStr(CmdOther, "|") + 2)
                LDEItem = Mid(CmdOther, 1, InStr(CmdOther, "|") - 1)
                CmdOther = Mid(CmdOther, InStr(CmdOther, "|") + 2)
                CmdNum = CType(CmdOther, Integer)
                CmdString = Hex2ByteArray(LibDataEthernet(LDEItem).CommandStrings(CmdNum))
                ' Byte(n + 4) has n + 5 elements: a five-byte header followed by the command
                ' bytes. A three-byte command gives eight bytes, with the length 00 03 in bytes 3
                ' and 4.
                TD.Data = New Byte(CmdString.Length + 4) {}
                TD.Data(0) = SystemObjects(SysObject).ObjectID
                TD.Data(1) = nudAttributeSendCommandRepeat.Value
                ' The Decimal quotient is rounded when it is stored as a Byte, halves to even; a
                ' repeat of 25 gives 2.
                TD.Data(2) = (nudAttributeSendCommandRepeat.Value / 10)
                CmdStrLen = CmdString.Length()
                OtherData = BitConverter.GetBytes(CmdStrLen)
                TD.Data(3) = OtherData(1)
                TD.Data(4) = OtherData(0)
                Array.Copy(CmdString, 0, TD.Data, 5, CmdStrLen)
                TD.Length = TD.Data.Length()
            Case &H302 'set object value
                ' Only the number after "|S" (the system object index) is read here; the command's
                ' limits come from SelectedAbsoluteCommandData set in AfterSelect.
                TempSting = Mid(tvwActionList.SelectedNode.Name, 8)
                CurrentCommand = Mid(TempSting, 1, InStr(TempSting, "|") - 1)

                ' If no source radio button is checked, OtherData stays one zero byte.
                ReDim OtherData(0)
                If rbnObjectValueByNumber.Checked = True Then
                    ReDim OtherData(2)
                    OtherData(0) = 1
                    ' Mode 1 is followed by the scroll value as a signed 16-bit number, high byte
                    ' first; -2 gives 01 FF FE.
                    Temp16s = scrAttributeValue.Value
                    B16 = BitConverter.GetBytes(Temp16s)
                    OtherData(1) = B16(1)
                    OtherData(2) = B16(0)
                ElseIf rbnObjectValueByObject.Checked Then
                    ReDim OtherData(4)
                    OtherData(0) = 2
                    ' Mode 2 is followed by four bytes, high first, from the ID list entry
                    ' matching the selected combo row.
                    B32 = BitConverter.GetBytes(ActionObjectPageAndObjectIDList.Item(cboObjectValueObjects.SelectedIndex))
                    Array.Reverse(B32)
                    Array.Copy(B32, 0, OtherData, 1, 4)
                ElseIf rbnObjectValueByVariable.Checked Then
                    If ActionVariableObjectIDList.Count = 0 Then
                        Return False
                    End If
                    ReDim OtherData(1)
                    OtherData(0) = 3
                    ' Mode 3 is followed by one byte, a variable ID that is found by the same
                    ' combo index.
                    OtherData(1) = ActionVariableObjectIDList.Item(cboObjectValueObjects.SelectedIndex)
                End If

                ' The target is the system object parsed above, with fixed arguments 1 and 0.
                TD.Data = CreateTSAbsoluteCommandData(SystemObjects.Item(CurrentCommand).ObjectID, 1, 0, SelectedAbsoluteCommandData, OtherData)
                TD.Length = TD.Data.Length()

            Case &H401 'start temp sensor
                ' These actions need no data; Data stays unset and the length is 0.
                TD.Length = 0
            Case &H402 'stop temp sensor
                TD.Length = 0
            Case &H601 'object show
                ' All object actions from &H601 to &H607 store the four bytes from
                ' GetActionObjectIDBytes unchanged.
                TD.Data = GetActionObjectIDBytes()
                TD.Length = 4
            Case &H602 'object hide
                TD.Data = GetActionObjectIDBytes()
                TD.Length = 4
            Case &H603 'object enable
                TD.Data = GetActionObjectIDBytes()
                TD.Length = 4
            Case &H604 'object disable
                TD.Data = GetActionObjectIDBytes()
                TD.Length = 4
            Case &H605
                TD.Data = GetActionObjectIDBytes()
                TD.Length = 4
            Case &H606
                TD.Data = GetActionObjectIDBytes()
                TD.Length = 4
            Case &H607
                TD.Data = GetActionObjectIDBytes()
                TD.Length = 4
            Case &H609 '--sliders, settext, and radial gauges --
                ' Value and text actions take their bytes from helper builders, and a Nothing
                ' result refuses the step.
                TD.Data = GetActionObjectValueChangeData()
                If IsNothing(TD.Data) Then
                    Return False
                End If
                TD.Length = TD.Data.Length
            Case &H608
                TD.Data = GetActionObjectValueChangeData()
                If IsNothing(TD.Data) Then
                    Return False
                End If
                TD.Length = TD.Data.Length
            Case &H60A
                TD.Data = GetActionObjectTextChangeData()
                If IsNothing(TD.Data) Then
                    Return False
                End If
                TD.Length = TD.Data.Length
            Case &H501
                TD.Data = GetActionVariableValueSetData()
                If IsNothing(TD.Data) Then
                    Return False
                End If
                TD.Length = TD.Data.Length
            Case &H502
                TD.Data = GetActionVariableTextSetData()
                If IsNothing(TD.Data) Then
                    Return False
                End If
                TD.Length = TD.Data.Length
            Case &H503
                TD.Data = GetActionVariableValueSetData()
                If IsNothing(TD.Data) Then
                    Return False
                End If
                TD.Length = TD.Data.Length
            Case &H504
                ' Toggle stores only the one-byte variable ID.
                TD.Data = New Byte(0) {}
                TD.Data(0) = GetActionVariableID()
                TD.Length = 1
            Case &HF01
                TD.Length = 0
            Case &HF02
                TD.Length = 0
            Case &HF03
                TD.Length = 0
            ' Group nodes such as &H600, &H300 or &H400 have no encoding and end up here.
            Case Else
                Return False
        End Select

        ' The step is kept only if AddToEventScript accepts it; otherwise the whole add reports
        ' failure.
        If AddToEventScript(SelectedTSEventScript, TD) = False Then
            Return False
        End If

        Return True
    End Function

End Class
