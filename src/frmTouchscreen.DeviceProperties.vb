' Edits the properties of the selected system object on a touchscreen editor form and builds the
' event tree used for scripting. Device fields (four IP octet boxes, a port box and a TCP/UDP
' choice) and temperature fields (sensor type and unit) are written into SystemObjects at
' SelectedSystemObjectIndex by the Set methods and read back into the controls by the Display
' methods. The flag bDisplayProperties stops the device handlers from writing back while the
' controls are being filled, and bChanges is raised after each write. DisplayEventList fills
' tvwEventList with group nodes and with leaf nodes whose names encode an event code and an object
' key in hex as #TTTT_XXXX. Selecting a leaf passes values parsed from that name to GetEventText
' and ShowEventScript, so the key format built here must match the parsing in GetEventText and
' tvwEventList_AfterSelect.
Imports System.Drawing.Printing

Partial Public Class frmTouchscreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets through only the digit characters (codes 48 to 57) and backspace (code 8); any other
    ''' key is marked handled so it never reaches the box, which keeps the CDbl conversion in the
    ''' TextChanged handler working on typed input.
    ''' </summary>
    Private Sub txtDeviceIP4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDeviceIP4.KeyPress
        If (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And Asc(e.KeyChar) <> 8 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same digit-and-backspace filter for the port box.
    ''' </summary>
    Private Sub txtDevicePort_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDevicePort.KeyPress
        If (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And Asc(e.KeyChar) <> 8 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Each octet handler follows the same steps: an empty box is ignored so clearing it writes
    ''' nothing, a value above 255 is clamped, three characters move focus to the next box, and the
    ''' result is stored through SetDeviceProperties.
    ''' </summary>
    Private Sub txtDeviceIP1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDeviceIP1.TextChanged
        If txtDeviceIP1.Text = "" Then Exit Sub
        ' Assigning Text raises TextChanged again, so typing 300 re-enters this handler with 255,
        ' which then moves focus and saves; the outer call then finishes and runs the same two
        ' steps a second time.
        If CDbl(txtDeviceIP1.Text) > 255 Then txtDeviceIP1.Text = 255
        ' Three characters is the longest valid octet, so focus jumps to the next box without the
        ' user tabbing.
        If txtDeviceIP1.Text.Length = 3 Then txtDeviceIP2.Select()
        SetDeviceProperties()
    End Sub
    Private Sub txtDeviceIP2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDeviceIP2.TextChanged
        If txtDeviceIP2.Text = "" Then Exit Sub
        If CDbl(txtDeviceIP2.Text) > 255 Then txtDeviceIP2.Text = 255
        If txtDeviceIP2.Text.Length = 3 Then txtDeviceIP3.Select()
        SetDeviceProperties()
    End Sub
    Private Sub txtDeviceIP3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDeviceIP3.TextChanged
        If txtDeviceIP3.Text = "" Then Exit Sub
        If CDbl(txtDeviceIP3.Text) > 255 Then txtDeviceIP3.Text = 255
        If txtDeviceIP3.Text.Length = 3 Then txtDeviceIP4.Select()
        SetDeviceProperties()
    End Sub
    Private Sub txtDeviceIP4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDeviceIP4.TextChanged
        If txtDeviceIP4.Text = "" Then Exit Sub
        If CDbl(txtDeviceIP4.Text) > 255 Then txtDeviceIP4.Text = 255
        ' The last octet hands focus on to the port box.
        If txtDeviceIP4.Text.Length = 3 Then txtDevicePort.Select()
        SetDeviceProperties()
    End Sub
    Private Sub txtDevicePort_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDevicePort.TextChanged
        If txtDevicePort.Text = "" Then Exit Sub
        ' Ports are clamped to 65535, the largest 16-bit value; this box never moves focus on its
        ' own because a port can have from one to five digits.
        If CDbl(txtDevicePort.Text) > 65535 Then txtDevicePort.Text = 65535
        SetDeviceProperties()
    End Sub
    ''' <summary>
    ''' SetDeviceProperties decides the protocol from rbDeviceTCP.Checked, so a change in the UDP
    ''' button's state is enough to rewrite it.
    ''' </summary>
    Private Sub rbDeviceUDP_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbDeviceUDP.CheckedChanged
        SetDeviceProperties()
    End Sub
    ''' <summary>
    ''' Copies the device boxes into the selected system object: the four octet texts go to
    ''' ObjectData(0) through ObjectData(3), the port text goes to ObjectSubValue, and the protocol
    ''' goes to ObjectSubType (1 for TCP, 2 otherwise).
    ''' </summary>
    Public Sub SetDeviceProperties()
        Dim Temp As TSSystemObject
        ' Set while DisplayDeviceProperties fills the controls; without this exit each assignment
        ' there would fire a handler and write half-loaded values back.
        If bDisplayProperties = True Then Exit Sub
        If IsNothing(SystemObjects) Then Exit Sub
        Try
            ' The element is read, changed and stored back at the same index; storing it back is
            ' what makes the change stick if TSSystemObject is a value type.
            Temp = SystemObjects(SelectedSystemObjectIndex)
            Temp.ObjectData(0) = txtDeviceIP1.Text
            Temp.ObjectData(1) = txtDeviceIP2.Text
            Temp.ObjectData(2) = txtDeviceIP3.Text
            Temp.ObjectData(3) = txtDeviceIP4.Text
            Temp.ObjectSubValue = txtDevicePort.Text
            If rbDeviceTCP.Checked = True Then Temp.ObjectSubType = 1 Else Temp.ObjectSubType = 2
            SystemObjects(SelectedSystemObjectIndex) = Temp
        Catch ex As Exception

        End Try
        ' Any exception during the copy, such as an index outside the list, is swallowed, and the
        ' changed flag is still raised afterwards.
        bChanges = True
    End Sub
    ''' <summary>
    ''' Loads the selected device into the controls. The stored IP comes through
    ''' GetSystemObjectProperties as a string with one character per octet, and each character's
    ''' code is that octet's value.
    ''' </summary>
    Public Sub DisplayDeviceProperties()
        ' Raised first so the TextChanged and CheckedChanged handlers fired by the assignments
        ' below leave SetDeviceProperties without writing; it is cleared again at the end.
        bDisplayProperties = True
        Dim TSDeviceProperties As TSSystemObjectProperties
        Dim TSDevice As TSSystemObject
        TSDevice = SystemObjects(SelectedSystemObjectIndex)
        TSDeviceProperties = GetSystemObjectProperties(TSDevice)
        ' Protocol 1 selects TCP; every other value shows as UDP.
        If TSDeviceProperties.Protocol = 1 Then rbDeviceTCP.Checked = True Else rbDeviceUDP.Checked = True
        txtDevicePort.Text = TSDeviceProperties.Port
        Try
            ' Asc of each character gives the octet number, so a first character with code 192
            ' shows as 192. If IP has fewer than four characters, Mid returns an empty string, Asc
            ' throws, and the Catch shows all four octets as 0.
            txtDeviceIP1.Text = Asc(Mid(TSDeviceProperties.IP, 1, 1))
            txtDeviceIP2.Text = Asc(Mid(TSDeviceProperties.IP, 2, 1))
            txtDeviceIP3.Text = Asc(Mid(TSDeviceProperties.IP, 3, 1))
            txtDeviceIP4.Text = Asc(Mid(TSDeviceProperties.IP, 4, 1))
        Catch ex As Exception
            txtDeviceIP1.Text = "0"
            txtDeviceIP2.Text = "0"
            txtDeviceIP3.Text = "0"
            txtDeviceIP4.Text = "0"
        End Try
        bDisplayProperties = False
    End Sub
    ''' <summary>
    ''' Empties all five boxes; because every TextChanged handler exits on empty text, clearing
    ''' writes nothing back to the selected object.
    ''' </summary>
    Public Sub ClearDeviceProperties()
        txtDeviceIP1.Text = ""
        txtDeviceIP2.Text = ""
        txtDeviceIP3.Text = ""
        txtDeviceIP4.Text = ""
        txtDevicePort.Text = ""
    End Sub
    ''' <summary>
    ''' These handlers use Click, which is not raised when DisplayTemperatureProperties sets Checked
    ''' in code, so showing a temperature object does not write it back.
    ''' </summary>
    Private Sub rbTempTypePT100_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbTempTypePT100.Click
        SetTemperatureProperties()
    End Sub
    Private Sub rbTempTypePT1000_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbTempTypePT1000.Click
        SetTemperatureProperties()
    End Sub
    Private Sub rbTempDegC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbTempDegC.Click
        SetTemperatureProperties()
    End Sub
    Private Sub rbTempDegF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbTempDegF.Click
        SetTemperatureProperties()
    End Sub
    ''' <summary>
    ''' Packs the temperature choices into one ObjectSubType byte. The low bits hold the sensor (1
    ''' for PT100, 2 for PT1000, 0 if neither is checked), 64 is added for Fahrenheit and 128 is
    ''' always added. PT1000 in Fahrenheit gives 2 + 64 + 128 = 194; PT100 in Celsius gives 129.
    ''' </summary>
    Public Sub SetTemperatureProperties()
        Dim Temp As TSSystemObject
        Dim ObjectSubTypeByte As Byte
        If IsNothing(SystemObjects) Then Exit Sub
        Temp = SystemObjects(SelectedSystemObjectIndex)
        ObjectSubTypeByte = 0
        If rbTempTypePT100.Checked = True Then ObjectSubTypeByte = 1
        If rbTempTypePT1000.Checked = True Then ObjectSubTypeByte = 2
        If rbTempDegF.Checked = True Then ObjectSubTypeByte = ObjectSubTypeByte + 64
        ' Bit 128 is set on every write, and DisplayTemperatureProperties strips it before
        ' decoding.
        ObjectSubTypeByte = ObjectSubTypeByte + 128
        Temp.ObjectSubType = ObjectSubTypeByte
        ' Stored back at the same index, as in SetDeviceProperties.
        SystemObjects(SelectedSystemObjectIndex) = Temp
        bChanges = True
    End Sub
    ''' <summary>
    ''' Reverses SetTemperatureProperties: 194 loses 128 to give 66, which is above 63, so
    ''' Fahrenheit is checked and 64 is removed, leaving 2 for PT1000.
    ''' </summary>
    Public Sub DisplayTemperatureProperties()
        Dim ObjectSubTypeByte As Byte
        If IsNothing(SystemObjects) Then Exit Sub
        ObjectSubTypeByte = CType(SystemObjects(SelectedSystemObjectIndex), TSSystemObject).ObjectSubType
        If ObjectSubTypeByte > 127 Then ObjectSubTypeByte = ObjectSubTypeByte - 128
        If ObjectSubTypeByte > 63 Then
            rbTempDegF.Checked = True
            ObjectSubTypeByte = ObjectSubTypeByte - 64
        Else
            rbTempDegC.Checked = True
        End If
        ' Values other than 1 or 2 leave both sensor buttons as they were.
        If ObjectSubTypeByte = 1 Then
            rbTempTypePT100.Checked = True
        ElseIf ObjectSubTypeByte = 2 Then
            rbTempTypePT1000.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Leaf nodes whose names start with # are events. Any other node, including the device return
    ''' nodes keyed SID…:REQ…:RET…, clears the action list, the attributes and the script.
    ''' </summary>
    Private Sub tvwEventList_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwEventList.AfterSelect
        Dim EventKey As String
        If IsNothing(tvwEventList.SelectedNode) Then Exit Sub
        If tvwEventList.SelectedNode.Nodes.Count = 0 And Mid(tvwEventList.SelectedNode.Name, 1, 1) = "#" Then
            ' The action list is built once and kept while the user moves between events; the Else
            ' branch clears it, so it is rebuilt on the next event.
            If tvwActionList.Nodes.Count = 0 Then DisplayActionList()
            lblSelectedEvent.Text = GetEventText(tvwEventList.SelectedNode.Name)
            CheckSelectedEventFontSize()
            lblSelectedEvent.Visible = True
            EventKey = tvwEventList.SelectedNode.Name
            ' Event names have the form #TTTT_XXXX in hex: characters 2 to 5 are the event code
            ' and characters 7 to 10 are the object key, so #0102_0005 gives event 258 (button
            ' Press) for object 5.
            ShowEventScript(Convert.ToUInt16(Mid(EventKey, 2, 4), 16), Convert.ToUInt16(Mid(EventKey, 7, 4), 16))
        Else
            tvwActionList.Nodes.Clear()
            ClearAttributesBox()
            ClearScript()
            btnScriptAdd.Enabled = False
            btnScriptRemove.Enabled = False
            lblSelectedEvent.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds tvwEventList from Pages and SystemObjects after clearing the action list and the
    ''' script. Group nodes carry plain keys such as GENERAL, PID&lt;n&gt; and DEVICES. Leaf event
    ''' nodes get a #TTTT_XXXX key, with the event code and the object key padded to four hex
    ''' digits.
    ''' </summary>
    Public Sub DisplayEventList()
        Dim NewNode As TreeNode
        Dim GeneralNodeIndex, ScreenNodeIndex, DevicesNodeIndex, TimersNodeIndex, TemperatureNodeIndex, VariablesNodeIndex, MacrosNodeIndex, PageIndex, PageNodeIndex, PageEventsNodeIndex As Integer
        Dim ButtonsNodeIndex, SlidersNodeIndex, SwitchesNodeIndex, ObjectIndex, ObjectEventsNodeIndex As Integer
        Dim ObjectIDKey, ObjectEventsIDKey, ObjectValueKey As String
        Dim SystemObjectIndex, SystemObjectEventsNodeIndex As Integer
        Dim SystemObjectEventsIDKey, SystemObjectEventsIDKey2, SystemObjectValueKey, SystemObjectValueKey2 As String
        Dim SystemObjectProperties As TSSystemObjectProperties

        Dim DeviceLDEDataList As List(Of TSDeviceCommandData)
        Dim DeviceLDEDataIndex, DeviceLDEDataReturnIndex As Integer

        ClearActionList()
        ClearScript()
        tvwEventList.Nodes.Clear()
        NewNode = MakeTreeNode("General", "GENERAL")
        tvwEventList.Nodes.Add(NewNode)
        GeneralNodeIndex = NewNode.Index
        NewNode = MakeTreeNode("Screen", "SCREEN_EVENTS")
        tvwEventList.Nodes(GeneralNodeIndex).Nodes.Add(NewNode)
        ScreenNodeIndex = NewNode.Index
        ' General events carry object key 0000; Screen On is 276, written 0114.
        NewNode = MakeTreeNode("On", "#" & Hex(276).PadLeft(4, "0"c) & "_" & Hex(0).PadLeft(4, "0"c))
        tvwEventList.Nodes(GeneralNodeIndex).Nodes(ScreenNodeIndex).Nodes.Add(NewNode)
        NewNode = MakeTreeNode("Off", "#" & Hex(277).PadLeft(4, "0"c) & "_" & Hex(0).PadLeft(4, "0"c))
        tvwEventList.Nodes(GeneralNodeIndex).Nodes(ScreenNodeIndex).Nodes.Add(NewNode)
        NewNode = MakeTreeNode("Page Changed", "#" & Hex(256).PadLeft(4, "0"c) & "_" & Hex(0).PadLeft(4, "0"c))
        tvwEventList.Nodes(GeneralNodeIndex).Nodes.Add(NewNode)

        For PageIndex = 0 To Pages.Count - 1
            NewNode = MakeTreeNode(Pages(PageIndex).PageName, "PID" & Pages(PageIndex).PageID)
            tvwEventList.Nodes.Add(NewNode)
            PageNodeIndex = NewNode.Index
            NewNode = MakeTreeNode("Page Events", "PID" & Pages(PageIndex).PageID & "_EVENTS")
            tvwEventList.Nodes(PageNodeIndex).Nodes.Add(NewNode)
            PageEventsNodeIndex = NewNode.Index

            ' Page Enter (267) and Exit (268) use the page ID as the object key, which
            ' GetEventText passes to GetPage.
            NewNode = MakeTreeNode("Enter", "#" & Hex(267).PadLeft(4, "0"c) & "_" & Hex(Pages(PageIndex).PageID).PadLeft(4, "0"c))
            tvwEventList.Nodes(PageNodeIndex).Nodes(PageEventsNodeIndex).Nodes.Add(NewNode)
            NewNode = MakeTreeNode("Exit", "#" & Hex(268).PadLeft(4, "0"c) & "_" & Hex(Pages(PageIndex).PageID).PadLeft(4, "0"c))
            tvwEventList.Nodes(PageNodeIndex).Nodes(PageEventsNodeIndex).Nodes.Add(NewNode)

            ' -1 marks a group node that was not created. Each group is created only when the page
            ' has at least one object of that type (3 buttons, 7 sliders, 8 switches), so the
            ' Select below only indexes a group that exists.
            ButtonsNodeIndex = -1
            SlidersNodeIndex = -1
            SwitchesNodeIndex = -1

            If Pages(PageIndex).Objects.FindIndex(Function(c) c.ObjectType = 3) <> -1 Then
                NewNode = MakeTreeNode("Buttons", "PID" & Pages(PageIndex).PageID & "_BUTTONS")
                tvwEventList.Nodes(PageNodeIndex).Nodes.Add(NewNode)
                ButtonsNodeIndex = NewNode.Index
            End If
            If Pages(PageIndex).Objects.FindIndex(Function(c) c.ObjectType = 7) <> -1 Then
                NewNode = MakeTreeNode("Sliders", "PID" & Pages(PageIndex).PageID & "_SLIDERS")
                tvwEventList.Nodes(PageNodeIndex).Nodes.Add(NewNode)
                SlidersNodeIndex = NewNode.Index
            End If
            If Pages(PageIndex).Objects.FindIndex(Function(c) c.ObjectType = 8) <> -1 Then
                NewNode = MakeTreeNode("Switches", "PID" & Pages(PageIndex).PageID & "_SWITCHES")
                tvwEventList.Nodes(PageNodeIndex).Nodes.Add(NewNode)
                SwitchesNodeIndex = NewNode.Index
            End If
            For ObjectIndex = 0 To Pages(PageIndex).Objects.Count - 1
                ' The object ID padded to four hex digits is the object key for every event node
                ' of a button, slider or switch.
                ObjectIDKey = Hex(Pages(PageIndex).Objects(ObjectIndex).ObjectID).PadLeft(4, "0"c)
                Select Case Pages(PageIndex).Objects(ObjectIndex).ObjectType
                    Case 3
                        NewNode = MakeTreeNode(Pages(PageIndex).Objects(ObjectIndex).ObjectName, "PID" & Pages(PageIndex).PageID & ":OID" & ObjectIDKey)
                        tvwEventList.Nodes(PageNodeIndex).Nodes(ButtonsNodeIndex).Nodes.Add(NewNode)
                        ObjectEventsIDKey = NewNode.Name
                        ObjectEventsNodeIndex = NewNode.Index
                        ' Buttons get Press, Release and Hold (258 to 260).
                        NewNode = MakeTreeNode("Press", "#" & Hex(258).PadLeft(4, "0"c) & "_" & ObjectIDKey)
                        tvwEventList.Nodes(PageNodeIndex).Nodes(ButtonsNodeIndex).Nodes(ObjectEventsNodeIndex).Nodes.Add(NewNode)
                        NewNode = MakeTreeNode("Release", "#" & Hex(259).PadLeft(4, "0"c) & "_" & ObjectIDKey)
                        tvwEventList.Nodes(PageNodeIndex).Nodes(ButtonsNodeIndex).Nodes(ObjectEventsNodeIndex).Nodes.Add(NewNode)
                        NewNode = MakeTreeNode("Hold", "#" & Hex(260).PadLeft(4, "0"c) & "_" & ObjectIDKey)
                        tvwEventList.Nodes(PageNodeIndex).Nodes(ButtonsNodeIndex).Nodes(ObjectEventsNodeIndex).Nodes.Add(NewNode)
                    Case 7
                        NewNode = MakeTreeNode(Pages(PageIndex).Objects(ObjectIndex).ObjectName, "PID" & Pages(PageIndex).PageID & ":OID" & Pages(PageIndex).Objects(ObjectIndex).ObjectID)
                        tvwEventList.Nodes(PageNodeIndex).Nodes(SlidersNodeIndex).Nodes.Add(NewNode)
                        ObjectValueKey = NewNode.Name
                        ObjectEventsNodeIndex = NewNode.Index
                        ' Sliders get a single Value Changed event (261).
                        NewNode = MakeTreeNode("Value Changed", "#" & Hex(261).PadLeft(4, "0"c) & "_" & ObjectIDKey)
                        tvwEventList.Nodes(PageNodeIndex).Nodes(SlidersNodeIndex).Nodes(ObjectEventsNodeIndex).Nodes.Add(NewNode)
                    Case 8
                        NewNode = MakeTreeNode(Pages(PageIndex).Objects(ObjectIndex).ObjectName, "PID" & Pages(PageIndex).PageID & ":OID" & Pages(PageIndex).Objects(ObjectIndex).ObjectID)
                        tvwEventList.Nodes(PageNodeIndex).Nodes(SwitchesNodeIndex).Nodes.Add(NewNode)
                        ObjectValueKey = NewNode.Name
                        ObjectEventsNodeIndex = NewNode.Index
                        ' Switches get On (272) and Off (273).
                        NewNode = MakeTreeNode("On", "#" & Hex(272).PadLeft(4, "0"c) & "_" & ObjectIDKey)
                        tvwEventList.Nodes(PageNodeIndex).Nodes(SwitchesNodeIndex).Nodes(ObjectEventsNodeIndex).Nodes.Add(NewNode)
                        NewNode = MakeTreeNode("Off", "#" & Hex(273).PadLeft(4, "0"c) & "_" & ObjectIDKey)
                        tvwEventList.Nodes(PageNodeIndex).Nodes(SwitchesNodeIndex).Nodes(ObjectEventsNodeIndex).Nodes.Add(NewNode)
                End Select
            Next
        Next

        ' System group nodes follow the same -1 rule and are added at top level in the order
        ' devices (32), timers (34), temperature (35), variables (33), macros (36).
        TemperatureNodeIndex = -1
        TimersNodeIndex = -1
        DevicesNodeIndex = -1
        VariablesNodeIndex = -1
        MacrosNodeIndex = -1

        If SystemObjects.FindIndex(Function(c) c.ObjectType = 32) <> -1 Then
            NewNode = MakeTreeNode("Devices", "DEVICES")
            tvwEventList.Nodes.Add(NewNode)
            DevicesNodeIndex = NewNode.Index
        End If
        If SystemObjects.FindIndex(Function(c) c.ObjectType = 34) <> -1 Then
            NewNode = MakeTreeNode("Timers", "TIMERS")
            tvwEventList.Nodes.Add(NewNode)
            TimersNodeIndex = NewNode.Index
        End If
        If SystemObjects.FindIndex(Function(c) c.ObjectType = 35) <> -1 Then
            NewNode = MakeTreeNode("Temperature", "TEMPERATURE")
            tvwEventList.Nodes.Add(NewNode)
            TemperatureNodeIndex = NewNode.Index
        End If
        If SystemObjects.FindIndex(Function(c) c.ObjectType = 33) <> -1 Then
            NewNode = MakeTreeNode("Variables", "VARIABLES")
            tvwEventList.Nodes.Add(NewNode)
            VariablesNodeIndex = NewNode.Index
        End If
        If SystemObjects.FindIndex(Function(c) c.ObjectType = 36) <> -1 Then
            NewNode = MakeTreeNode("Macros", "MACROS")
            tvwEventList.Nodes.Add(NewNode)
            MacrosNodeIndex = NewNode.Index
        End If

        For SystemObjectIndex = 0 To SystemObjects.Count - 1
            SystemObjectProperties = GetSystemObjectProperties(SystemObjects(SystemObjectIndex))
            With SystemObjects(SystemObjectIndex)
                ' The system object key is the type and the ID, each as two hex digits, so a
                ' variable (type 33) with ID 5 gives 2105; GetEventText splits it back into type
                ' 0x21 and ID 5. IDs must stay within 0 to 255 for the split to line up.
                SystemObjectValueKey2 = Hex(SystemObjects(SystemObjectIndex).ObjectType).PadLeft(2, "0"c)
                SystemObjectEventsIDKey2 = SystemObjectValueKey2
                With SystemObjects(SystemObjectIndex)
                    SystemObjectEventsIDKey2 = SystemObjectEventsIDKey2 & Hex(.ObjectID).PadLeft(2, "0"c)
                End With
                With SystemObjects(SystemObjectIndex)
                    Select Case .ObjectType
                        Case 36
                            With SystemObjects(SystemObjectIndex)
                                ' A macro node is itself the event leaf (278), with no event nodes
                                ' below it.
                                NewNode = MakeTreeNode(.ObjectName, "#" & Hex(278).PadLeft(4, "0"c) & "_" & SystemObjectEventsIDKey2)
                                tvwEventList.Nodes(MacrosNodeIndex).Nodes.Add(NewNode)
                            End With
                        Case 35
                            With SystemObjects(SystemObjectIndex)
                                NewNode = MakeTreeNode(.ObjectName, "SID" & SystemObjectIndex)
                                tvwEventList.Nodes(TemperatureNodeIndex).Nodes.Add(NewNode)
                            End With
                            SystemObjectValueKey = NewNode.Name
                            SystemObjectEventsNodeIndex = NewNode.Index
                            ' Every temperature object gets the same name, event 257 with object
                            ' key 0000, so selecting any of them opens the same event.
                            NewNode = MakeTreeNode("Value Changed", "#" & Hex(257).PadLeft(4, "0"c) & "_" & Hex(0).PadLeft(4, "0"c))
                            tvwEventList.Nodes(TemperatureNodeIndex).Nodes(SystemObjectEventsNodeIndex).Nodes.Add(NewNode)
                        Case 33
                            With SystemObjects(SystemObjectIndex)
                                NewNode = MakeTreeNode(.ObjectName, "SID" & SystemObjectIndex)
                                tvwEventList.Nodes(VariablesNodeIndex).Nodes.Add(NewNode)
                            End With
                            SystemObjectValueKey = NewNode.Name
                            SystemObjectEventsNodeIndex = NewNode.Index
                            ' Variable Value Changed is 275; with the example key above, its name
                            ' is #0113_2105.
                            NewNode = MakeTreeNode("Value Changed", "#" & Hex(275).PadLeft(4, "0"c) & "_" & SystemObjectEventsIDKey2)
                            tvwEventList.Nodes(VariablesNodeIndex).Nodes(SystemObjectEventsNodeIndex).Nodes.Add(NewNode)
                        Case 34
                            With SystemObjects(SystemObjectIndex)
                                NewNode = MakeTreeNode(.ObjectName, "SID" & SystemObjectIndex)
                                tvwEventList.Nodes(TimersNodeIndex).Nodes.Add(NewNode)
                            End With
                            SystemObjectValueKey = NewNode.Name
                            SystemObjectEventsNodeIndex = NewNode.Index
                            ' Timers get Elapsed, Enabled and Disabled (269 to 271).
                            NewNode = MakeTreeNode("Elapsed", "#" & Hex(269).PadLeft(4, "0"c) & "_" & SystemObjectEventsIDKey2)
                            tvwEventList.Nodes(TimersNodeIndex).Nodes(SystemObjectEventsNodeIndex).Nodes.Add(NewNode)
                            NewNode = MakeTreeNode("Enabled", "#" & Hex(270).PadLeft(4, "0"c) & "_" & SystemObjectEventsIDKey2)
                            tvwEventList.Nodes(TimersNodeIndex).Nodes(SystemObjectEventsNodeIndex).Nodes.Add(NewNode)
                            NewNode = MakeTreeNode("Disabled", "#" & Hex(271).PadLeft(4, "0"c) & "_" & SystemObjectEventsIDKey2)
                            tvwEventList.Nodes(TimersNodeIndex).Nodes(SystemObjectEventsNodeIndex).Nodes.Add(NewNode)
                        Case 32
                            With SystemObjects(SystemObjectIndex)
                                NewNode = MakeTreeNode(.ObjectName, "SID" & SystemObjectIndex)
                                tvwEventList.Nodes(DevicesNodeIndex).Nodes.Add(NewNode)
                            End With
                            SystemObjectEventsIDKey = NewNode.Name
                            SystemObjectEventsNodeIndex = NewNode.Index

                            ' Device child nodes come from the command list for the device's
                            ' LDEIndex: each command that has returns gets one node per return
                            ' name. These nodes are labelled request = return and keyed
                            ' SID<n>:REQ<i>:RET<j>. These names lack #, so selecting one clears
                            ' the script instead of opening an event.
                            DeviceLDEDataList = GetDeviceCommandData(SystemObjectProperties.LDEIndex)
                            If DeviceLDEDataList.Count > 0 Then
                                For DeviceLDEDataIndex = 0 To DeviceLDEDataList.Count - 1
                                    If DeviceLDEDataList(DeviceLDEDataIndex).ReturnIndex.Count > 0 Then
                                        For DeviceLDEDataReturnIndex = 0 To DeviceLDEDataList(DeviceLDEDataIndex).ReturnName.Count - 1
                                            NewNode = MakeTreeNode(DeviceLDEDataList(DeviceLDEDataIndex).RequestName & " = " & DeviceLDEDataList(DeviceLDEDataIndex).ReturnName(DeviceLDEDataReturnIndex), SystemObjectEventsIDKey & ":REQ" & DeviceLDEDataIndex & ":RET" & DeviceLDEDataReturnIndex)
                                            tvwEventList.Nodes(DevicesNodeIndex).Nodes(SystemObjectEventsNodeIndex).Nodes.Add(NewNode)
                                        Next
                                    End If
                                Next
                            End If

                    End Select
                End With
            End With
        Next
    End Sub
    ''' <summary>
    ''' Turns an event node name back into display text; names not starting with # and unknown event
    ''' codes give an empty string. The object key is read two ways: as one 16-bit ID for page and
    ''' page-object events, and as a type byte (characters 7 and 8) plus an ID byte (characters 9
    ''' and 10) for system-object events.
    ''' </summary>
    Public Function GetEventText(ByVal NodeName As String) As String
        Dim Event_Type As UShort
        Dim Object_ID As UShort
        Dim Object_Type As Byte
        Dim Object_SubType As Byte
        If Mid(NodeName, 1, 1) <> "#" Then Return ""
        Event_Type = Convert.ToUInt16(Mid(NodeName, 2, 4), 16)
        Object_ID = Convert.ToUInt16(Mid(NodeName, 7, 4), 16)
        Object_Type = Convert.ToByte(Mid(NodeName, 7, 2), 16)
        Object_SubType = Convert.ToByte(Mid(NodeName, 9, 2), 16)
        Select Case Event_Type
            Case 267
                Return GetPage(Pages, Object_ID).PageName & " - Enter"
            Case 268
                Return GetPage(Pages, Object_ID).PageName & " - Exit"
            Case 261
                Return GetObjectName(Pages, Object_ID) & " - Value Changed"
            Case 272
                Return GetObjectName(Pages, Object_ID) & " - On"
            Case 273
                Return GetObjectName(Pages, Object_ID) & " - Off"
            ' Temperature events carry key 0000, so the text names no object.
            Case 257
                Return "Temperature Changed"
            Case 275
                ' For #0113_2105 this looks up the system object of type 33 with ID 5 and appends
                ' Value Changed.
                Return GetSystemObjectName(SystemObjects, Object_Type, Object_SubType) & " - Value Changed"
            Case 269
                Return GetSystemObjectName(SystemObjects, Object_Type, Object_SubType) & " - Elapsed"
            Case 270
                Return GetSystemObjectName(SystemObjects, Object_Type, Object_SubType) & " - Enabled"
            Case 271
                Return GetSystemObjectName(SystemObjects, Object_Type, Object_SubType) & " - Disabled"
            Case 276
                Return "Screen On"
            Case 277
                Return "Screen Off"
            Case 256
                Return "Page Changed"
            ' Codes 262 to 266 are named here too, resolved through GetObjectName like the other
            ' page-object events.
            Case 264
                Return GetObjectName(Pages, Object_ID) & " - Text Changed"
            Case 265
                Return GetObjectName(Pages, Object_ID) & " - Active"
            Case 266
                Return GetObjectName(Pages, Object_ID) & " - Inactive"
            Case 262
                Return GetObjectName(Pages, Object_ID) & " - Visible"
            Case 263
                Return GetObjectName(Pages, Object_ID) & " - Invisible"
            Case 258
                Return GetObjectName(Pages, Object_ID) & " - Press"
            Case 259
                Return GetObjectName(Pages, Object_ID) & " - Release"
            Case 260
                Return GetObjectName(Pages, Object_ID) & " - Hold"
            Case 278
                Return "Macro - " & GetSystemObjectName(SystemObjects, Object_Type, Object_SubType)
        End Select
        Return ""
    End Function
End Class
