' Runs the system-object editor of the touchscreen form. It ties together a tree of object
' templates, the list of objects included in the project, and property panels for the selected
' object. Objects enter the SystemObjects list only through CreateSystemObject, which is reached
' from the Add button or by dropping a dragged tree node's Name onto the list; the list is then
' redrawn and its last entry selected. Selecting an entry sets SelectedSystemObjectIndex, which
' every property reader and writer here uses to index SystemObjects, so list box positions and
' list indexes must stay aligned. Timer and variable panels are filled by Display methods and
' written back by Set methods or per-choice handlers on each control change.
' bUpdatingTimerProperties suppresses write-back while a timer is being displayed.
Option Strict Off
Option Explicit On

Partial Public Class frmTouchscreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drop target for tree drags. The text payload is the node Name passed to DoDragDrop in
    ''' tvwSystemObjects_MouseMove, so a drop behaves like the Add button without needing a tree
    ''' selection. Selecting the last entry raises SelectedIndexChanged, which loads that entry's
    ''' properties.
    ''' </summary>
    Private Sub lstIncludedObjects_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstIncludedObjects.DragDrop

        CreateSystemObject(e.Data.GetData(DataFormats.Text))
        DisplaySystemObjectList(SystemObjects, lstIncludedObjects)

        If lstIncludedObjects.Items.Count > 0 Then
            lstIncludedObjects.SelectedIndex = lstIncludedObjects.Items.Count - 1
        End If

    End Sub

    ''' <summary>
    ''' Accepts only text payloads, which is what the tree drag supplies; any other data shows the
    ''' no-drop cursor and is never delivered to DragDrop.
    ''' </summary>
    Private Sub lstIncludedObjects_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstIncludedObjects.DragEnter

        If (e.Data.GetDataPresent(DataFormats.Text)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Keeps SelectedSystemObjectIndex equal to the list box position. -1 serves as the
    ''' no-selection marker that the name handlers check before indexing SystemObjects.
    ''' </summary>
    Private Sub lstIncludedObjects_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstIncludedObjects.SelectedIndexChanged

        If lstIncludedObjects.SelectedItems.Count = 0 Then
            btnRemoveSystemObject.Enabled = False
            SelectedSystemObjectIndex = -1
            ClearSystemObjectProperties()
        Else
            btnRemoveSystemObject.Enabled = True
            SelectedSystemObjectIndex = lstIncludedObjects.SelectedIndex
            ShowSystemObjectProperties()
        End If

    End Sub

    ''' <summary>
    ''' Add is allowed for root nodes other than "Devices" and for deeper nodes whose Name contains
    ''' "model", the same rule MouseMove uses for dragging. A root node's Name goes straight to
    ''' CreateSystemObject, so it has to match one of its Select cases.
    ''' </summary>
    Private Sub tvwSystemObjects_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwSystemObjects.AfterSelect

        If e.Node.Level = 0 And e.Node.Name = "Devices" Then
            btnAddSystemObject.Enabled = False
        ElseIf e.Node.Level > 0 And (Not e.Node.Name.Contains("model")) Then
            btnAddSystemObject.Enabled = False
        Else
            btnAddSystemObject.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Arms the drag; MouseMove starts it on the next movement over a draggable node.
    ''' </summary>
    Private Sub tvwSystemObjects_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwSystemObjects.MouseDown

        SystemMouseDown = True

    End Sub

    Private Sub tvwSystemObjects_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwSystemObjects.MouseMove

        Dim ObjectNode As TreeNode

        ' The flag is cleared only after a drag has started, so moving over the "Devices" root or
        ' a non-model child leaves it armed. DoDragDrop blocks until the drop completes or is
        ' cancelled.
        If SystemMouseDown Then
            ObjectNode = tvwSystemObjects.GetNodeAt(e.X, e.Y)
            If IsNothing(ObjectNode) Then Exit Sub
            If ObjectNode.Level = 0 And ObjectNode.Name = "Devices" Then
                Exit Sub
            ElseIf ObjectNode.Level > 0 And (Not ObjectNode.Name.Contains("model")) Then
                Exit Sub
            End If
            tvwSystemObjects.DoDragDrop(ObjectNode.Name, DragDropEffects.All)
            SystemMouseDown = False
        End If

    End Sub

    Private Sub btnAddSystemObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSystemObject.Click

        ' With nothing selected there is nothing to add; AfterSelect has already disabled the
        ' button for nodes that cannot be added.
        If IsNothing(tvwSystemObjects.SelectedNode) Then
            Exit Sub
        End If
        bChanges = True
        Dim ObjectNode As TreeNode = tvwSystemObjects.SelectedNode

        CreateSystemObject(ObjectNode.Name)
        DisplaySystemObjectList(SystemObjects, lstIncludedObjects)
        If lstIncludedObjects.Items.Count > 0 Then
            lstIncludedObjects.SelectedIndex = lstIncludedObjects.Items.Count - 1
        End If

    End Sub

    Private Sub btnRemoveSystemObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSystemObject.Click

        ' The index is taken before the list is redrawn so the same position can be reselected
        ' afterwards. Removal relies on list box position matching the SystemObjects index. A
        ' failing RemoveAt is caught so the list is still redrawn.
        Dim SelectedIndex As Integer = lstIncludedObjects.SelectedIndex
        Dim ex As Exception

        bChanges = True
        Try
            SystemObjects.RemoveAt(lstIncludedObjects.SelectedIndex)
        Catch ex
        End Try
        DisplaySystemObjectList(SystemObjects, lstIncludedObjects)

        ' Setting SelectedIndex past the end throws, which happens when the last entry was
        ' removed. With three entries, removing index 2 leaves two, so index 2 fails and index 1
        ' is selected instead.
        If lstIncludedObjects.Items.Count > 0 Then
            Try
                lstIncludedObjects.SelectedIndex = SelectedIndex
            Catch ex
                lstIncludedObjects.SelectedIndex = lstIncludedObjects.Items.Count - 1
            End Try
        Else
            ' With no entries left there is nothing to reselect, so the state that
            ' SelectedIndexChanged would normally set is reset directly.
            btnRemoveSystemObject.Enabled = False
            SelectedSystemObjectIndex = -1
            ClearSystemObjectProperties()
        End If
        ' Usage is recalculated after removal, just as CreateSystemObject does after adding.
        CalculateUsage()

    End Sub

    ''' <summary>
    ''' Builds one TSSystemObject from a tree-node Name and passes it to AddSystemObject. Device
    ''' names have the form "model:&lt;device&gt;:&lt;model&gt;" and index into
    ''' Globals.LibDataEthernet. The plain names "Macro", "Variable", "Temperature" and "Timer"
    ''' select fixed templates. A name matching none of these still adds an object with default
    ''' fields.
    ''' </summary>
    Public Sub CreateSystemObject(ByVal ObjectName As String)

        Dim Properties As New TSSystemObjectProperties
        Dim NewObject As New TSSystemObject
        Dim ModelName As String
        Dim DeviceNum As Integer
        Dim ModelNum As Integer
        Dim i As UShort

        bChanges = True
        If IsNothing(SystemObjects) Then
            SystemObjects = New List(Of TSSystemObject)
        End If

        If ObjectName.Contains("model:") Then
            'A Device is being created
            ModelName = Mid(ObjectName, 7)
            ' Mid is 1-based, and the Mid from position 7 just above drops "model:". For
            ' "model:3:1", ModelName is "3:1", so DeviceNum takes the text before the colon (3)
            ' and ModelNum the text after it (1); both convert implicitly under Option Strict Off.
            DeviceNum = Mid(ModelName, 1, InStr(ModelName, ":") - 1)
            ModelNum = Mid(ModelName, InStr(ModelName, ":") + 1)
            Properties.LDEIndex = DeviceNum
            Properties.ModelIndex = ModelNum
            Properties.Manufacturer = Globals.LibDataEthernet(DeviceNum).Manufacturer
            Properties.Model = Globals.LibDataEthernet(DeviceNum).Models(ModelNum)
            ' Protocol(0) holds the transport name and Protocol(1) the port. "UDP" maps to 2 and
            ' any other value to 1, and protocol and port are copied into the object's sub-type
            ' and sub-value.
            If Globals.LibDataEthernet(DeviceNum).Protocol(0) = "UDP" Then
                Properties.Protocol = 2
            Else
                Properties.Protocol = 1
            End If
            Properties.Port = Globals.LibDataEthernet(DeviceNum).Protocol(1)
            Properties.DeviceCommands = New List(Of TSDeviceCommandData)
            NewObject.ObjectType = 32
            NewObject.ObjectSubType = Properties.Protocol
            NewObject.ObjectSubValue = Properties.Port
            NewObject.ObjectName = Properties.Model
            ' Makes the name unique with a counter suffix. Each clash renames to Model_i,
            ' increments i and jumps to SameName to rescan the whole list; a scan with no clash
            ' leaves through Exit Do. With "X" and "X_1" present, the scans give "X_1", then
            ' "X_2", then stop. The suffix is always appended to Properties.Model, not to the
            ' previous candidate.
            i = 1
            Do While (1 = 1)
                For j As Integer = 0 To SystemObjects.Count - 1
                    If SystemObjects.Item(j).ObjectName = NewObject.ObjectName Then
                        NewObject.ObjectName = Properties.Model & "_" & i
                        i = i + 1
                        GoTo SameName
                    End If
                Next
                Exit Do
SameName:
            Loop
            ' IDs come from GetNextSystemObjectID per object type (32 here), and the device data
            ' bytes are built by CreateDeviceObject from the collected Properties.
            NewObject.ObjectID = GetNextSystemObjectID(SystemObjects, 32)
            NewObject.ObjectData = CreateDeviceObject(Properties)
        Else
            Select Case ObjectName
                Case "Macro"
                    ' Macros start with an empty data list and take their display name from the
                    ' new ID.
                    NewObject.ObjectID = GetNextSystemObjectID(SystemObjects, 36)
                    NewObject.ObjectName = "Macro " & NewObject.ObjectID
                    NewObject.ObjectType = 36
                    NewObject.ObjectSubType = 0
                    NewObject.ObjectData = New List(Of Byte)
                Case "Variable"
                    ' A new variable starts as sub-type 1 with four zero bytes. This is the same
                    ' layout rbVariableNumber_Click writes and SetVariableProperties fills with a
                    ' 32-bit number.
                    NewObject.ObjectID = GetNextSystemObjectID(SystemObjects, 33)
                    NewObject.ObjectName = "Variable " & NewObject.ObjectID
                    NewObject.ObjectType = 33
                    NewObject.ObjectSubType = 1
                    NewObject.ObjectData = New List(Of Byte)
                    NewObject.ObjectData.Add(0)
                    NewObject.ObjectData.Add(0)
                    NewObject.ObjectData.Add(0)
                    NewObject.ObjectData.Add(0)
                Case "Temperature"
                    NewObject.ObjectID = 0
                    ' Only one temperature object is allowed. A second request shows a message and
                    ' returns before AddSystemObject, so nothing is added.
                    If SystemObjectTemperatureExists(SystemObjects) Then
                        MsgBox("Temperature object is already included.")
                        Exit Sub
                    End If
                    NewObject.ObjectType = 35
                    ' The sub-type is a flag byte: &H80 is always set, the Fahrenheit option adds
                    ' &H40, PT100 adds 1 and PT1000 adds 2. Fahrenheit with PT1000 gives &H80 +
                    ' &H40 + 2 = &HC2.
                    NewObject.ObjectSubType = &H80
                    If rbTempDegF.Checked Then
                        NewObject.ObjectSubType = NewObject.ObjectSubType + &H40
                    End If
                    If rbTempTypePT100.Checked Then
                        NewObject.ObjectSubType = NewObject.ObjectSubType + 1
                    End If
                    If rbTempTypePT1000.Checked Then
                        NewObject.ObjectSubType = NewObject.ObjectSubType + 2
                    End If
                    NewObject.ObjectName = "Temperature Sensor"
                Case "Timer"
                    ' These timer defaults (interval 1, units index 2, type 1) match what
                    ' ClearTimerObjectProperties puts in the controls. ObjectSubValue 1 is the
                    ' running state, which DisplayTimerObjectProperties shows as checked.
                    Properties.Interval = 1
                    Properties.IntervalUnits = 2
                    Properties.TimerType = 1
                    NewObject.ObjectID = GetNextSystemObjectID(SystemObjects, 34)
                    NewObject.ObjectName = "Timer " & NewObject.ObjectID
                    NewObject.ObjectType = 34
                    NewObject.ObjectSubType = 1
                    NewObject.ObjectSubValue = 1
                    NewObject.ObjectData = CreateTimerObject(Properties)
            End Select
        End If
        ' Every path reaches this point except the duplicate-temperature exit, and usage is
        ' recalculated after each addition.
        AddSystemObject(SystemObjects, NewObject)
        CalculateUsage()

    End Sub

    ''' <summary>
    ''' Requires SelectedSystemObjectIndex to be a valid index. All groups are hidden first so that
    ''' only the group matching ObjectType is left visible; type 36 and any other type show only the
    ''' name.
    ''' </summary>
    Public Sub ShowSystemObjectProperties()

        txtSystemObjectName.Enabled = True
        txtSystemObjectName.Text = SystemObjects(SelectedSystemObjectIndex).ObjectName
        grpDeviceProperties.Visible = False
        grpVariableProperties.Visible = False
        grpTimerProperties.Visible = False
        grpTemperatureProperties.Visible = False
        Select Case SystemObjects(SelectedSystemObjectIndex).ObjectType
            Case 32
                grpDeviceProperties.Visible = True
                DisplayDeviceProperties()
            Case 34
                grpTimerProperties.Visible = True
                DisplayTimerObjectProperties()
            Case 35
                grpTemperatureProperties.Visible = True
                ' Temperature objects keep their fixed name, so the name box is disabled for them.
                txtSystemObjectName.Enabled = False
                DisplayTemperatureProperties()
            Case 33
                grpVariableProperties.Visible = True
                DisplayVariableProperties()
        End Select

    End Sub

    ''' <summary>
    ''' Mirror of ShowSystemObjectProperties for the no-selection state.
    ''' </summary>
    Public Sub ClearSystemObjectProperties()

        txtSystemObjectName.Enabled = False
        txtSystemObjectName.Text = ""
        grpDeviceProperties.Visible = False
        grpVariableProperties.Visible = False
        grpTimerProperties.Visible = False
        grpTemperatureProperties.Visible = False

    End Sub

    Private Sub txtSystemObjectName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSystemObjectName.KeyDown

        ' Enter applies the name as if the update button were clicked; that handler ignores its
        ' arguments, so Nothing is passed.
        If e.KeyCode = Keys.Enter Then
            btnUpdateSystemObjectName_Click(sender, Nothing)
        End If

    End Sub

    Private Sub txtSystemObjectName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSystemObjectName.TextChanged

        ' -1 means no selection, and indexing SystemObjects with it would fail.
        If SelectedSystemObjectIndex = -1 Then Exit Sub

        ' The update button is shown only while the text differs from the stored name, and it is
        ' hidden again after an update.
        If txtSystemObjectName.Text <> SystemObjects(SelectedSystemObjectIndex).ObjectName Then
            btnUpdateSystemObjectName.Visible = True
        Else
            btnUpdateSystemObjectName.Visible = False
        End If

    End Sub

    Private Sub btnUpdateSystemObjectName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateSystemObjectName.Click

        If SelectedSystemObjectIndex = -1 Then Exit Sub

        ' "#" is stripped from the text, after telling the user, before the name is saved.
        If txtSystemObjectName.Text.Contains("#") Then
            MsgBox("You cannot use the # symbol as an object name.")
            txtSystemObjectName.Text = txtSystemObjectName.Text.Replace("#", "")
        End If
        ' When EditSystemObjectName returns False the stored name is unchanged, so the box is
        ' reset to it. The list is redrawn either way so that an accepted name appears in it.
        If EditSystemObjectName(SystemObjects, SelectedSystemObjectIndex, txtSystemObjectName.Text) = False Then
            txtSystemObjectName.Text = SystemObjects(SelectedSystemObjectIndex).ObjectName
        End If
        DisplaySystemObjectList(SystemObjects, lstIncludedObjects)
        btnUpdateSystemObjectName.Visible = False

    End Sub

    ''' <summary>
    ''' Rebuilds the selected timer's data from the current control values and stores it back into
    ''' SystemObjects. Every timer control handler calls it, so it runs on each edit.
    ''' </summary>
    Public Sub SetTimerObjectProperties()

        Dim Properties As New TSSystemObjectProperties
        Dim SystemObject As TSSystemObject
        Dim Days() As Byte
        Dim SumOfDays As Byte
        Dim ChosenDate As Date

        ' This flag is set while DisplayTimerObjectProperties fills the controls. Without the
        ' check, their change events would call this method and overwrite the object with
        ' half-loaded values.
        If bUpdatingTimerProperties Then Exit Sub

        If IsNothing(SystemObjects) Then Exit Sub
        SystemObject = SystemObjects(SelectedSystemObjectIndex)
        Properties = New TSSystemObjectProperties
        Properties.Interval = 0
        Properties.Daily = Nothing
        Properties.SingleDay = Nothing

        If rbTimerInterval.Checked Then
            ' An empty interval box leaves the stored timer unchanged until a value is typed; the
            ' text converts to a number implicitly.
            If txtTimerObjectInterval.Text = "" Then Exit Sub
            Properties.Interval = txtTimerObjectInterval.Text
            Properties.IntervalUnits = cboTimerObjectUnits.SelectedIndex
            SystemObject.ObjectSubType = 1
        ElseIf rbTimerDaily.Checked Then
            SystemObject.ObjectSubType = 2
            ' The days form a bit mask from Monday 1 up to Sunday 64, so Monday, Wednesday and
            ' Friday give 1 + 4 + 16 = 21. Daily then holds three bytes: mask, hour, minute.
            SumOfDays = 0
            If chkTimerObjectMonday.Checked Then
                SumOfDays = SumOfDays + 1
            End If
            If chkTimerObjectTuesday.Checked Then
                SumOfDays = SumOfDays + 2
            End If
            If chkTimerObjectWednesday.Checked Then
                SumOfDays = SumOfDays + 4
            End If
            If chkTimerObjectThursday.Checked Then
                SumOfDays = SumOfDays + 8
            End If
            If chkTimerObjectFriday.Checked Then
                SumOfDays = SumOfDays + 16
            End If
            If chkTimerObjectSaturday.Checked Then
                SumOfDays = SumOfDays + 32
            End If
            If chkTimerObjectSunday.Checked Then
                SumOfDays = SumOfDays + 64
            End If
            ReDim Days(2)
            Days(0) = SumOfDays
            Days(1) = dtTimerObjectDailyTime.Value.Hour
            Days(2) = dtTimerObjectDailyTime.Value.Minute
            Properties.Daily = Days
        ElseIf rbTimerDate.Checked Then
            ' Takes the date from one picker and the time from the other, with seconds set to
            ' zero.
            ChosenDate = New Date(dtTimerObjectDate.Value.Year, dtTimerObjectDate.Value.Month, dtTimerObjectDate.Value.Day,
                                  dtTimerObjectTime.Value.Hour, dtTimerObjectTime.Value.Minute, 0)
            Properties.SingleDay = ChosenDate
            SystemObject.ObjectSubType = 3
        End If

        ' SubValue 1 marks the timer as running and 0 as stopped.
        SystemObject.ObjectSubValue = 0
        If chkTimerObjectRunning.Checked Then
            SystemObject.ObjectSubValue = 1
        End If
        ' TimerType mirrors the sub-type (1 interval, 2 daily, 3 date) so that CreateTimerObject
        ' encodes the matching layout. If no mode button is checked, the previous sub-type is
        ' kept.
        Properties.TimerType = SystemObject.ObjectSubType
        SystemObject.ObjectData = CreateTimerObject(Properties)

        ' Writing back by index makes the list hold the updated value whether TSSystemObject is a
        ' structure or a class.
        SystemObjects(SelectedSystemObjectIndex) = SystemObject
        bChanges = True

    End Sub

    ''' <summary>
    ''' Loads the selected timer into the controls, reading its fields through
    ''' GetSystemObjectProperties. The controls are reset first so that values from a previously
    ''' shown timer do not remain.
    ''' </summary>
    Public Sub DisplayTimerObjectProperties()

        Dim SystemObject As TSSystemObject

        SystemObject = SystemObjects(SelectedSystemObjectIndex)
        Dim Properties As TSSystemObjectProperties = GetSystemObjectProperties(SystemObject)

        ' The flag must be set before any control changes and cleared at the end, or the change
        ' handlers would save the timer while it is half loaded.
        bUpdatingTimerProperties = True
        ClearTimerObjectProperties()

        If SystemObject.ObjectSubType = 1 Then
            rbTimerInterval.Checked = True
            txtTimerObjectInterval.Text = Properties.Interval
            cboTimerObjectUnits.SelectedIndex = Properties.IntervalUnits
        ElseIf SystemObject.ObjectSubType = 2 Then
            rbTimerDaily.Checked = True
            ' Only the time part of this value is shown, so the date is a fixed placeholder.
            Dim timeChosen As Date = New Date(2000, 1, 1, Properties.Daily(1), Properties.Daily(2), 0)
            Dim sumDays As Byte = Properties.Daily(0)
            ' Decodes the day mask from the highest bit down by subtracting each set bit. For 21:
            ' not above 63 or 31; above 15 gives Friday and leaves 5; not above 7; above 3 gives
            ' Wednesday and leaves 1; not above 1; above 0 gives Monday.
            If sumDays > 63 Then
                chkTimerObjectSunday.Checked = True
                sumDays = sumDays - 64
            End If
            If sumDays > 31 Then
                chkTimerObjectSaturday.Checked = True
                sumDays = sumDays - 32
            End If
            If sumDays > 15 Then
                chkTimerObjectFriday.Checked = True
                sumDays = sumDays - 16
            End If
            If sumDays > 7 Then
                chkTimerObjectThursday.Checked = True
                sumDays = sumDays - 8
            End If
            If sumDays > 3 Then
                chkTimerObjectWednesday.Checked = True
                sumDays = sumDays - 4
            End If
            If sumDays > 1 Then
                chkTimerObjectTuesday.Checked = True
                sumDays = sumDays - 2
            End If
            If sumDays > 0 Then
                chkTimerObjectMonday.Checked = True
            End If
            dtTimerObjectDailyTime.Value = timeChosen
        ElseIf Not IsNothing(Properties.SingleDay) Then
            rbTimerDate.Checked = True
            ' The date picker throws when given a value outside its allowed range, so such a
            ' stored date falls back to the current date and time.
            Try
                dtTimerObjectDate.Value = Properties.SingleDay
                dtTimerObjectTime.Value = Properties.SingleDay
            Catch ex As Exception
                dtTimerObjectDate.Value = Now
                dtTimerObjectTime.Value = Now
            End Try
        End If
        If SystemObject.ObjectSubValue = 0 Then
            chkTimerObjectRunning.Checked = False
        Else
            chkTimerObjectRunning.Checked = True
        End If
        bUpdatingTimerProperties = False

    End Sub

    ''' <summary>
    ''' Default control state: interval "1" and units index 2 match a new timer from
    ''' CreateSystemObject, all days are cleared and interval mode is selected.
    ''' </summary>
    Public Sub ClearTimerObjectProperties()

        txtTimerObjectInterval.Text = "1"
        cboTimerObjectUnits.SelectedIndex = 2
        chkTimerObjectMonday.Checked = False
        chkTimerObjectTuesday.Checked = False
        chkTimerObjectWednesday.Checked = False
        chkTimerObjectThursday.Checked = False
        chkTimerObjectFriday.Checked = False
        chkTimerObjectSaturday.Checked = False
        chkTimerObjectSunday.Checked = False
        rbTimerInterval.Checked = True

    End Sub

    ''' <summary>
    ''' Each timer control saves on change, and bUpdatingTimerProperties stops these calls from
    ''' saving while the timer is being displayed.
    ''' </summary>
    Private Sub txtTimerObjectInterval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTimerObjectInterval.TextChanged

        SetTimerObjectProperties()

    End Sub

    Private Sub cboTimerObjectUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTimerObjectUnits.SelectedIndexChanged

        SetTimerObjectProperties()

    End Sub

    Private Sub chkTimerObjectMonday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimerObjectMonday.CheckedChanged

        SetTimerObjectProperties()

    End Sub

    Private Sub chkTimerObjectTuesday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimerObjectTuesday.CheckedChanged

        SetTimerObjectProperties()

    End Sub

    Private Sub chkTimerObjectWednesday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimerObjectWednesday.CheckedChanged

        SetTimerObjectProperties()

    End Sub

    Private Sub chkTimerObjectThursday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimerObjectThursday.CheckedChanged

        SetTimerObjectProperties()

    End Sub

    Private Sub chkTimerObjectFriday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimerObjectFriday.CheckedChanged

        SetTimerObjectProperties()

    End Sub

    Private Sub chkTimerObjectSaturday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimerObjectSaturday.CheckedChanged

        SetTimerObjectProperties()

    End Sub

    Private Sub chkTimerObjectSunday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimerObjectSunday.CheckedChanged

        SetTimerObjectProperties()

    End Sub

    Private Sub dtTimerObjectDailyTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtTimerObjectDailyTime.ValueChanged

        SetTimerObjectProperties()

    End Sub

    Private Sub dtTimerObjectDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtTimerObjectDate.ValueChanged

        SetTimerObjectProperties()

    End Sub

    Private Sub dtTimerObjectTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtTimerObjectTime.ValueChanged

        SetTimerObjectProperties()

    End Sub

    ''' <summary>
    ''' The mode radio buttons and the running box use Click, which the user raises and setting
    ''' Checked in code does not, so only user choices trigger a save.
    ''' </summary>
    Private Sub rbTimerDaily_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbTimerDaily.Click

        SetTimerObjectProperties()

    End Sub

    Private Sub rbTimerInterval_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbTimerInterval.Click

        SetTimerObjectProperties()

    End Sub

    Private Sub rbTimerDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbTimerDate.Click

        SetTimerObjectProperties()

    End Sub

    Private Sub chkTimerObjectRunning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimerObjectRunning.Click

        SetTimerObjectProperties()

    End Sub

    Private Sub txtVariableNumberValue_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtVariableNumberValue.KeyUp

        ' The text is compared as a number under Option Strict Off and clamped to ±Int32.MaxValue
        ' before saving, so the Int32 conversion in SetVariableProperties fits. Typing 3000000000
        ' resets the box to 2147483647.
        If txtVariableNumberValue.Text = "" Then Exit Sub

        If txtVariableNumberValue.Text > Int32.MaxValue Then txtVariableNumberValue.Text = Int32.MaxValue
        If txtVariableNumberValue.Text < -Int32.MaxValue Then txtVariableNumberValue.Text = -Int32.MaxValue

        SetVariableProperties()

    End Sub

    Private Sub txtVariableNumberValue_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVariableNumberValue.KeyPress

        ' Only the digits 0–9 (codes 48–57) and backspace (8) are accepted; other keys are
        ' swallowed.
        If (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Controls visibility only; the stored data changes in the Click handler.
    ''' </summary>
    Private Sub rbVariableNumber_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbVariableNumber.CheckedChanged

        If rbVariableNumber.Checked Then
            txtVariableNumberValue.Visible = True
        Else
            txtVariableNumberValue.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Switching to number resets the data to four zero bytes, matching the 32-bit value
    ''' SetVariableProperties writes, then redisplays the variable.
    ''' </summary>
    Private Sub rbVariableNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbVariableNumber.Click

        If IsNothing(SystemObjects) Then Exit Sub
        Dim SystemObject As TSSystemObject

        SystemObject = SystemObjects(SelectedSystemObjectIndex)
        SystemObject.ObjectSubType = 1
        Dim iData As Byte() = {0, 0, 0, 0}
        SystemObject.ObjectData = iData.ToList
        SystemObjects(SelectedSystemObjectIndex) = SystemObject
        DisplayVariableProperties()

    End Sub

    Private Sub rbVariableBoolean_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbVariableBoolean.CheckedChanged

        If rbVariableBoolean.Checked Then
            chkVariableTrue.Visible = True
            chkVariableFalse.Visible = True
        Else
            chkVariableTrue.Visible = False
            chkVariableFalse.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Boolean variables use sub-type 3 and a single byte, which SetVariableProperties overwrites
    ''' in place at index 0.
    ''' </summary>
    Private Sub rbVariableBoolean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbVariableBoolean.Click

        If IsNothing(SystemObjects) Then Exit Sub
        Dim SystemObject As TSSystemObject

        SystemObject = SystemObjects(SelectedSystemObjectIndex)
        SystemObject.ObjectSubType = 3
        SystemObject.ObjectData = New List(Of Byte)
        SystemObject.ObjectData.Add(0)
        SystemObjects(SelectedSystemObjectIndex) = SystemObject
        DisplayVariableProperties()

    End Sub

    Private Sub rbVariableString_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbVariableString.CheckedChanged

        If rbVariableString.Checked Then
            lblVariableASCIILabel.Visible = True
            lblVariableHexLabel.Visible = True
            txtVariableHexString.Visible = True
            txtVariableASCIIString.Visible = True
        Else
            lblVariableASCIILabel.Visible = False
            lblVariableHexLabel.Visible = False
            txtVariableHexString.Visible = False
            txtVariableASCIIString.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' String variables use sub-type 2 and start with no bytes.
    ''' </summary>
    Private Sub rbVariableString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbVariableString.Click

        If IsNothing(SystemObjects) Then Exit Sub
        Dim SystemObject As TSSystemObject

        SystemObject = SystemObjects(SelectedSystemObjectIndex)
        SystemObject.ObjectSubType = 2
        SystemObject.ObjectData = New List(Of Byte)
        SystemObjects(SelectedSystemObjectIndex) = SystemObject
        DisplayVariableProperties()

    End Sub

    ''' <summary>
    ''' The ASCII and hex boxes mirror each other. The hex box is the one saved, so ASCII edits are
    ''' converted to hex first.
    ''' </summary>
    Private Sub txtVariableASCIIString_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtVariableASCIIString.KeyUp

        txtVariableHexString.Text = Converters.ASCII2HexString(txtVariableASCIIString.Text)
        SetVariableProperties()

    End Sub

    Private Sub txtVariableHexString_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtVariableHexString.KeyUp

        txtVariableASCIIString.Text = Converters.Hex2ASCIIString(txtVariableHexString.Text)
        SetVariableProperties()

    End Sub

    ''' <summary>
    ''' The two check boxes act as a single true/false choice: each click sets the other box to the
    ''' opposite value.
    ''' </summary>
    Private Sub chkVariableFalse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVariableFalse.Click

        chkVariableTrue.Checked = Not chkVariableFalse.Checked
        SetVariableProperties()

    End Sub

    Private Sub chkVariableTrue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVariableTrue.Click

        chkVariableFalse.Checked = Not chkVariableTrue.Checked
        SetVariableProperties()

    End Sub

    ''' <summary>
    ''' Writes the value editor matching the checked type button into the selected variable's data.
    ''' The number path converts the text implicitly and relies on the KeyPress and KeyUp handlers
    ''' to keep it to digits within range.
    ''' </summary>
    Public Sub SetVariableProperties()

        Dim SystemObject As TSSystemObject
        Dim iData() As Byte
        Dim ListData As List(Of Byte)

        If IsNothing(SystemObjects) Then Exit Sub
        SystemObject = SystemObjects(SelectedSystemObjectIndex)
        If rbVariableBoolean.Checked Then
            ' Edits the existing first byte rather than replacing the list, so the list must
            ' already hold one byte, as rbVariableBoolean_Click ensures.
            SystemObject.ObjectData(0) = 0
            If chkVariableTrue.Checked Then
                SystemObject.ObjectData(0) = 1
            End If
        ElseIf rbVariableNumber.Checked Then
            Dim inum As Int32 = txtVariableNumberValue.Text
            ' BitConverter returns the host's byte order, little-endian on usual Windows hosts.
            ' Reversing puts the most significant byte first, so 258 is stored as 0, 0, 1, 2.
            iData = BitConverter.GetBytes(inum)
            Array.Reverse(iData)
            SystemObject.ObjectData = iData.ToList
        ElseIf rbVariableString.Checked Then
            ListData = Globals.Hex2ByteArray(txtVariableHexString.Text).ToList
            SystemObject.ObjectData = ListData
        End If
        SystemObjects(SelectedSystemObjectIndex) = SystemObject
        bChanges = True

    End Sub

    ''' <summary>
    ''' Selects the type button and fills its editor from values decoded by
    ''' GetSystemObjectProperties. The Case values 3, 1 and 2 are the sub-types written by the
    ''' Boolean, number and string button handlers.
    ''' </summary>
    Public Sub DisplayVariableProperties()

        Dim SystemObject As TSSystemObject

        SystemObject = SystemObjects(SelectedSystemObjectIndex)
        Dim properties As TSSystemObjectProperties = GetSystemObjectProperties(SystemObject)

        Select Case properties.VariableType
            Case 3
                rbVariableBoolean.Checked = True
                ' Both boxes are set explicitly so that exactly one ends up checked.
                If properties.VariableInitialValue = 1 Then
                    chkVariableTrue.Checked = True
                    chkVariableFalse.Checked = False
                Else
                    chkVariableFalse.Checked = True
                    chkVariableTrue.Checked = False
                End If
            Case 1
                rbVariableNumber.Checked = True
                txtVariableNumberValue.Text = properties.VariableInitialValue
            Case 2
                rbVariableString.Checked = True
                ' The hex box is derived from the ASCII text so the two stay in step, as in the
                ' KeyUp handlers.
                txtVariableASCIIString.Text = properties.VariableInitialValue
                txtVariableHexString.Text = Converters.ASCII2HexString(properties.VariableInitialValue)
        End Select

    End Sub

    ''' <summary>
    ''' The IP octet boxes accept digits and backspace only, the same filter as the variable number
    ''' box.
    ''' </summary>
    Private Sub txtDeviceIP1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDeviceIP1.KeyPress

        If (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtDeviceIP2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDeviceIP2.KeyPress

        If (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtDeviceIP3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDeviceIP3.KeyPress

        If (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        End If

    End Sub

End Class
