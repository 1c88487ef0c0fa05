' Drives the touchscreen editor's action-attribute panel: when a script action is selected,
' SetAttributesBox clears the panel through ClearAttributesBox, shows the group boxes that action
' needs, sets the help text and fills the controls from the action's stored data bytes.
' Radio-button and checkbox handlers then call SetObjectValueAttributeWindow,
' SetVariableValueWindow or the SetObjectTextBy* methods. These rebuild the combo boxes from Pages
' or SystemObjects, along with ID lists whose indexes match the combo items, and enable
' btnScriptAdd only once a usable choice exists. The rest of the class works out memory usage and
' encodes the system settings. It also opens the network, system-settings and gallery windows and
' writes their results back into TSSystem, TSSettings and bChanges.
Partial Public Class frmTouchscreen
    Inherits Form

Public Sub SetAttributesBox(ByVal ActionID As UShort, ByVal Data() As Byte) 'sets what attributes are shown once an action is selected
    ' Clearing must come first, because ClearAttributesBox hides every group and sets
    ' SelectedTSActionID back to 0; the assignment two lines down would be lost if the order were
    ' swapped.
    Call ClearAttributesBox()
    btnScriptAdd.Enabled = True
    SelectedTSActionID = ActionID 'enables remove next
    ' Each ID with no Case here gets nothing: the panel stays cleared and the help text is left as
    ' it was.
    Select Case ActionID
        '------------------------------------------------page select attributes
        Case &H100S 'page select
            grpAttributePageSelect.Visible = True
            Call SetScriptInstructionText(2)
            '------------------------------------------------screen attributes
        Case &H200S 'screen on
            Call SetScriptInstructionText(4)
        Case &H201S 'screen off
            Call SetScriptInstructionText(4)
        Case &H202S 'screen on timeout
            Call SetScriptInstructionText(4)
        Case &H203S 'set screen brightness
            Call SetScriptInstructionText(4)
            grpAttributeDelay.Visible = True
            '------------------------------------------------delay attributes
        Case &H204S 'script delay
            grpAttributeDelay.Visible = True
            ' A delay can't be added without a time, so the add button starts disabled until
            ' txtActionDelayTime_TextChanged sees text.
            If txtActionDelayTime.Text = "" Then btnScriptAdd.Enabled = False
            ' Falls back to unit index 2 only when no unit has been chosen yet, so a unit picked
            ' earlier is kept.
            If cboActionDelayUnit.SelectedIndex = -1 Then cboActionDelayUnit.SelectedIndex = 2
            Call SetScriptInstructionText(3)
            '------------------------------------------------timer attributes
        Case &H300S 'start timer
            Call SetScriptInstructionText(7)
        Case &H301S 'stop timer
            grpAttributeSendCommand.Visible = True
            Call SetScriptInstructionText(7)
        Case &H302S 'set timer
            ' These two radio buttons are hidden only for this action; ClearAttributesBox makes
            ' them visible again on the next selection.
            rbnObjectValueIncrement.Visible = False
            rbnObjectValueDecrement.Visible = False
            grpObjectValue.Visible = True
            Call SetScriptInstructionText(7)
        Case &H600S 'show attributes
            Call SetScriptInstructionText(8)
        Case &H601S 'hide attributes
            Call SetScriptInstructionText(8)
        Case &H602S 'enable attributes
            Call SetScriptInstructionText(8)
        Case &H603S 'disable attributes
            Call SetScriptInstructionText(8)
        Case &H604S 'set value attributes
            Call SetScriptInstructionText(8)
        Case &H605S
            Call SetScriptInstructionText(8)
        Case &H606S
            Call SetScriptInstructionText(8)
        Case &H609S 'set value by object or number
            Call SetScriptInstructionText(8)
            grpObjectValue.Visible = True
        Case &H608S 'toggle state
            Call SetScriptInstructionText(8)
            grpObjectValue.Visible = True
        Case &H60AS 'set text by attributes
            Call SetScriptInstructionText(8)
            grpAttributeText.Visible = True
            '-------------------------- variables -------------------------------
        Case &H500S 'set variable true/false
            Call SetScriptInstructionText(6)
        Case &H502S 'set variable text
            grpAttributeText.Visible = True
            Call SetScriptInstructionText(6)
        Case &H501S ' set variable value
            grpVariableValue.Visible = True
            ' False gives the numeric, object, variable and step modes; the toggle action below
            ' passes True, which shows only the true/false checkboxes.
            Call SetVariableValueWindow(False)
            Call SetScriptInstructionText(6)
        Case &H503S 'toggle variable true /false
            grpVariableValue.Visible = True
            Call SetVariableValueWindow(True)
            Call SetScriptInstructionText(6)
            '-------------------------- time and date -------------------------------
        Case &HF00S ' set date
            Call SetScriptInstructionText(1)
        Case &HF01S ' set time
            Call SetScriptInstructionText(1)
        Case &HF02S ' advance date
            Call SetScriptInstructionText(1)
        Case &HF03S 'advanced time
            Call SetScriptInstructionText(1)
            '--------------------------- temperature -------------------------
        Case &H400S 'start monitor
            Call SetScriptInstructionText(5)
        Case &H401S 'stop monitor
            Call SetScriptInstructionText(5)
        Case &H402S 'read temp
            Call SetScriptInstructionText(5)
    End Select

    ' Rebuilds the page list every time so that renamed or added pages appear, while trying to
    ' keep the index the user had before.
    If grpAttributePageSelect.Visible = True Then 'set the cbo active
        Dim cboIndex As Integer = cboPageAction.SelectedIndex
        If cboIndex = -1 Then cboIndex = 0
        cboPageAction.Items.Clear()
        For Each TSPage As mdTSPageHandlers.TSPageStruct In Pages
            cboPageAction.Items.Add(TSPage.PageName)
        Next
        If cboPageAction.Items.Count > 0 Then
            Try
                ' An old index past the end of the rebuilt list throws, and the Catch falls back
                ' to 0. Example: index 3 was selected but only two pages remain, so index 0 is
                ' selected.
                cboPageAction.SelectedIndex = cboIndex
            Catch ex As Exception
                cboPageAction.SelectedIndex = 0 ' no page selected, choose the first
            End Try
        End If

    End If
    ' Data is Nothing for a newly chosen action, which leaves the controls at their current
    ' values; stored script entries pass their bytes here.
    If Not IsNothing(Data) Then
        ' The flag is raised while the controls are filled from stored bytes and lowered once the
        ' Select ends.
        bUpdatingAttributeData = True
        Select Case ActionID
            Case &H203UI 'delay
                ' Expects exactly five bytes: a 32-bit time read from offset 0, then byte 4 used
                ' directly as the unit combo index. Any other length leaves the delay controls
                ' untouched.
                If Data.Length = 5 Then
                    Dim DelayTime As UInteger = GetU32ValueFromByteArray(Data, 0)
                    txtActionDelayTime.Text = DelayTime
                    cboActionDelayUnit.SelectedIndex = Data(4)
                End If

            Case &H60AUI 'set text by...
                ' Byte 9 holds the text length and the text starts at byte 10. Data must be longer
                ' than 9 bytes so that the length byte exists.
                If Data.Length > 9 Then
                    If Data(9) = 0 Then
                        txtObjectTextByText.Text = ""
                    Else
                        txtObjectTextByText.Text = GetStringFromByteList(Data.ToList, 10, Data(9))
                    End If
                End If
            Case &H301UI ' send command
                nudAttributeSendCommandRepeat.Value = Data(1)
                ' The stored interval is scaled by 10 for display, so a stored 5 shows as 50.
                nudAttributeSendCommandInterval.Value = Data(2) * 10
            Case &H609UI ' set value by object or number
                ' Reads signed 16-bit values at offsets 13 and 15 and passes them as (min, max,
                ' value). The value is equal to the minimum, so it always lies inside the range
                ' being set.
                Dim SizeI As Short = GetS16ValueFromByteList(Data.ToList, &HDUI)
                Dim ObjectI As Short = GetS16ValueFromByteList(Data.ToList, &HFUI)
                SetAttributeValueBox(SizeI, ObjectI, SizeI)
                Call SetObjectValueAttributeWindow()
            Case &H608UI 'toggle
                ' The toggle entry keeps its two values at offsets 15 and 17, which become the
                ' scrollbar's minimum and maximum, and the thumb starts at the minimum.
                Dim MinV As Short = GetS16ValueFromByteList(Data.ToList, &HFUI)
                Dim MaxV As Short = GetS16ValueFromByteList(Data.ToList, &H11UI)
                SetAttributeValueBox(MinV, MaxV, MinV)
                Call SetObjectValueAttributeWindow()
        End Select
        bUpdatingAttributeData = False
    End If
End Sub

''' <summary>
''' Sets Minimum and Maximum before Value, so the value is checked against the new range and not the
''' old one. Setting Value can raise ValueChanged, which writes the number into lblSetObjectValueTo;
''' the last line then resets that label to the bare prompt.
''' </summary>
Public Sub SetAttributeValueBox(ByVal MinValue As Short, ByVal MaxValue As Short, ByVal Value As Short)
    scrAttributeValue.Minimum = MinValue
    scrAttributeValue.Maximum = MaxValue
    scrAttributeValue.Value = Value
    lblAttributeValueMin.Text = MinValue
    lblAttributeValueMax.Text = MaxValue
    lblSetObjectValueTo.Text = "Set value to -"
End Sub

''' <summary>
''' Hides every optional group and the min/max labels. It also restores the increment and decrement
''' radio buttons that the set-timer case hides, so each selection starts from the same base state.
''' </summary>
Public Sub ClearAttributesBox()
    grpAttributePageSelect.Visible = False
    grpAttributeDelay.Visible = False
    grpObjectValue.Visible = False
    grpAttributeText.Visible = False
    grpAttributeSendCommand.Visible = False
    grpVariableValue.Visible = False
    lblAttributeValueMax.Visible = False
    lblAttributeValueMin.Visible = False
    rbnObjectValueIncrement.Visible = True
    rbnObjectValueDecrement.Visible = True
    SelectedTSActionID = 0
End Sub

''' <summary>
''' Does nothing until a script is loaded. An index outside SelectedTSEventScriptData throws, and
''' the empty Catch swallows it, leaving the panel as it was.
''' </summary>
Public Sub ShowScriptEntryAttributes(ByVal Index As UInt16) 'shows the attributes of the selected action
    If IsNothing(SelectedTSEventScriptData) Then Exit Sub
    Try
        Me.SetAttributesBox(SelectedTSEventScriptData(Index).ID, SelectedTSEventScriptData(Index).Data)
    Catch ex As Exception ' no action selected

    End Try
End Sub

Private Sub txtActionDelayTime_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtActionDelayTime.KeyPress ' user limited to numbers on text box
    ' Lets through backspace (code 8) and the digits 0–9 (codes 48–57) and drops every other key.
    ' Pasted text is not filtered here; the TextChanged handler below caps the number.
    If Asc(e.KeyChar) <> 8 Then
        If (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) Then
            e.Handled = True
        End If
    End If
End Sub

Private Sub txtActionDelayTime_TextChanged(sender As Object, e As EventArgs) Handles txtActionDelayTime.TextChanged
    If txtActionDelayTime.Text = "" Then
        btnScriptAdd.Enabled = False
    Else
        ' The text is compared numerically, so "70000" is replaced by "65535". That replacement
        ' fires TextChanged again, which then passes the check and enables the add button.
        If txtActionDelayTime.Text > 65535 Then
            txtActionDelayTime.Text = 65535
        End If
        btnScriptAdd.Enabled = True
    End If
End Sub

Private Sub scrAttributValue_ValueChanged(sender As Object, e As EventArgs) Handles scrAttributeValue.ValueChanged 'shows the selected value
    lblSetObjectValueTo.Text = "Set value to - " & scrAttributeValue.Value
End Sub

Private Sub rbnObjectValueByObject_CheckedChanged(sender As Object, e As EventArgs) Handles rbnObjectValueByObject.CheckedChanged
    Call SetObjectValueAttributeWindow()
End Sub

Private Sub rbnObjectValueByNumber_CheckedChanged(sender As Object, e As EventArgs) Handles rbnObjectValueByNumber.CheckedChanged
    Call SetObjectValueAttributeWindow()
End Sub

Private Sub rbnObjectValueIncrement_CheckedChanged(sender As Object, e As EventArgs) Handles rbnObjectValueIncrement.CheckedChanged
    Call SetObjectValueAttributeWindow()
End Sub

Private Sub rbnObjectValueDecrement_CheckedChanged(sender As Object, e As EventArgs) Handles rbnObjectValueDecrement.CheckedChanged
    Call SetObjectValueAttributeWindow()
End Sub

Private Sub cboObjectValueObjects_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboObjectValueObjects.SelectedIndexChanged
    If Not cboObjectValueObjects.Text = "" Then btnScriptAdd.Enabled = True
End Sub

''' <summary>
''' Hides the offset box and object combo first, then each checked mode shows only its own controls.
''' The checks are separate Ifs run in order, so the label text set by a later check replaces any
''' set by an earlier one.
''' </summary>
Public Sub SetObjectValueAttributeWindow() 'shows the correct items in the set object value frame
    txtSetObjectValueOffset.Visible = False
    cboObjectValueObjects.Visible = False

    If rbnObjectValueByNumber.Checked = True Then
        lblAttributeValueMin.Visible = True
        lblAttributeValueMax.Visible = True
        scrAttributeValue.Visible = True
        ' Shows the current scrollbar value right away, because ValueChanged only fires when the
        ' value changes.
        lblSetObjectValueTo.Text = "Set value to - " & scrAttributeValue.Value
    Else
        lblAttributeValueMin.Visible = False
        lblAttributeValueMax.Visible = False
        scrAttributeValue.Visible = False
    End If
    If rbnObjectValueByObject.Checked = True Then
        lblSetObjectValueTo.Text = "Select Object"
        ' The list is rebuilt in step with the combo items, so a combo index can be used directly
        ' as an index into ActionObjectPageAndObjectIDList.
        ActionObjectPageAndObjectIDList = New List(Of UInt32)
        cboObjectValueObjects.Items.Clear()
        cboObjectValueObjects.Text = ""
        If Pages.Count > 0 Then
            For Each Page As mdTSPageHandlers.TSPageStruct In Pages
                If Page.Objects.Count > 0 Then
                    For Each ObjectX As mdTSPageHandlers.TSObjectStruct In Page.Objects
                        If ObjectX.ObjectType = &H6UI Or ObjectX.ObjectType = &H7UI Then ' int and bargraph
                            cboObjectValueObjects.Items.Add(Page.PageName & " " & ObjectX.ObjectName)
                            ' Packs the page ID into the upper 16 bits and the object ID into the
                            ' lower 16. Example: page 2, object 5 gives 2 × 65536 + 5 = 131077.
                            ActionObjectPageAndObjectIDList.Add(CType((Page.PageID * 65536 + ObjectX.ObjectID), UInt32))
                        End If
                    Next
                End If
            Next
        End If
        cboObjectValueObjects.Visible = True
        ' Refilling the combo clears its selection, so adding is blocked until
        ' cboObjectValueObjects_SelectedIndexChanged sees a non-empty choice.
        btnScriptAdd.Enabled = False
    End If
    If rbnObjectValueByVariable.Checked = True Then
        lblSetObjectValueTo.Text = "Select Variable"
        ActionVariableObjectIDList = New List(Of Byte)
        cboObjectValueObjects.Items.Clear()
        cboObjectValueObjects.Text = ""
        If SystemObjects.Count > 0 Then
            For SysObjectIndex As Integer = 0 To SystemObjects.Count - 1
                With SystemObjects.Item(SysObjectIndex)
                    ' Only system objects of type 33 with subtype 1 are listed, and their IDs go
                    ' into ActionVariableObjectIDList at the same positions as the combo items.
                    If .ObjectType = 33 Then
                        If SystemObjects.Item(SysObjectIndex).ObjectSubType = 1 Then 'variables subtype is 1
                            cboObjectValueObjects.Items.Add(SystemObjects.Item(SysObjectIndex).ObjectName)
                            ActionVariableObjectIDList.Add(SystemObjects.Item(SysObjectIndex).ObjectID)
                        End If
                    End If

                End With
            Next
        End If

        cboObjectValueObjects.Visible = True
        btnScriptAdd.Enabled = False
    End If
    If rbnObjectValueIncrement.Checked = True Then
        lblSetObjectValueTo.Text = "Increment by -"
        txtSetObjectValueOffset.Visible = True
    End If
    If rbnObjectValueDecrement.Checked = True Then
        lblSetObjectValueTo.Text = "Decrement by -"
        txtSetObjectValueOffset.Visible = True
    End If
End Sub

''' <summary>
''' ClearAttributesBox hides the min/max labels, so they are shown again here when the group
''' reappears with the number mode already checked.
''' </summary>
Private Sub grpObjectValue_VisibleChanged(sender As Object, e As EventArgs) Handles grpObjectValue.VisibleChanged
    If rbnObjectValueByNumber.Checked = True Then
        lblAttributeValueMin.Visible = True
        lblAttributeValueMax.Visible = True
    End If
End Sub

''' <summary>
''' CheckedChanged fires on both the radio button being checked and the one being unchecked, so one
''' change of mode refreshes the window twice; each refresh rebuilds from scratch, so the result is
''' the same.
''' </summary>
Private Sub rbnVariableValueByNumber_CheckedChanged(sender As Object, e As EventArgs) Handles rbnVariableValueByNumber.CheckedChanged
    Call SetVariableValueWindow(False)

End Sub

Private Sub rbnVariableValueIncrement_CheckedChanged(sender As Object, e As EventArgs) Handles rbnVariableValueIncrement.CheckedChanged
    Call SetVariableValueWindow(False)
End Sub

Private Sub rbnVariableValueDecrement_CheckedChanged(sender As Object, e As EventArgs) Handles rbnVariableValueDecrement.CheckedChanged
    Call SetVariableValueWindow(False)
End Sub

Private Sub rbnVariableValueByObject_CheckedChanged(sender As Object, e As EventArgs) Handles rbnVariableValueByObject.CheckedChanged
    Call SetVariableValueWindow(False)
End Sub

Private Sub rbnVariableValueByVariable_CheckedChanged(sender As Object, e As EventArgs) Handles rbnVariableValueByVariable.CheckedChanged
    Call SetVariableValueWindow(False)
End Sub

''' <summary>
''' In the IsBool mode the add button is always enabled, because one of the true/false checkboxes is
''' always meant to be set. The ElseIf chain makes the first checked radio button win; if none is
''' checked, both inputs stay hidden.
''' </summary>
Public Sub SetVariableValueWindow(ByVal IsBool As Boolean) 'displays items in the set variable value box
    lblVariableValueText.Text = "Set value to -"
    txtVariableValue.Visible = False
    cboVariableValueObjects.Visible = False
    If IsBool Then
        chkVariableValueFalse.Visible = True
        chkVariableValueTrue.Visible = True
        rbnVariableValueByObject.Visible = False
        rbnVariableValueByVariable.Visible = False
        rbnVariableValueDecrement.Visible = False
        rbnVariableValueIncrement.Visible = False
        rbnVariableValueByNumber.Visible = False
        btnScriptAdd.Enabled = True
    Else
        chkVariableValueFalse.Visible = False
        chkVariableValueTrue.Visible = False
        rbnVariableValueByObject.Visible = True
        rbnVariableValueByVariable.Visible = True
        rbnVariableValueDecrement.Visible = True
        rbnVariableValueIncrement.Visible = True
        rbnVariableValueByNumber.Visible = True
        If rbnVariableValueByNumber.Checked Then
            txtVariableValue.Visible = True
            btnScriptAdd.Enabled = True
        ElseIf rbnVariableValueByObject.Checked Then
            lblVariableValueText.Text = "Select Object -"
            VariableValueByObjectIDList = New List(Of UInt32)
            cboVariableValueObjects.Items.Clear()
            cboVariableValueObjects.Text = ""
            If Pages.Count > 0 Then
                For Each Page As mdTSPageHandlers.TSPageStruct In Pages
                    If Page.Objects.Count > 0 Then
                        For Each ObjectX As mdTSPageHandlers.TSObjectStruct In Page.Objects
                            If ObjectX.ObjectType = &H6UI Or ObjectX.ObjectType = &H7UI Then ' int and bargraph
                                cboVariableValueObjects.Items.Add(Page.PageName & " " & ObjectX.ObjectName)
                                ' Uses the same page-upper and object-lower packing as the
                                ' object-value list, so page 1, object 3 gives 65539.
                                VariableValueByObjectIDList.Add(CType((Page.PageID * 65536 + ObjectX.ObjectID), UInt32))
                            End If
                        Next
                    End If
                Next
            End If
            btnScriptAdd.Enabled = False
            cboVariableValueObjects.Visible = True
        ElseIf rbnVariableValueByVariable.Checked Then
            lblVariableValueText.Text = "Select Variable -"
            VariableValueByVariableIDList = New List(Of UShort)
            cboVariableValueObjects.Items.Clear()
            cboVariableValueObjects.Text = ""
            If SystemObjects.Count > 0 Then
                For SysObjectIndex As Integer = 0 To SystemObjects.Count - 1
                    With SystemObjects.Item(SysObjectIndex)
                        If .ObjectType = 33 Then
                            If SystemObjects.Item(SysObjectIndex).ObjectSubType = 1 Then 'variables subtype is 1
                                cboVariableValueObjects.Items.Add(SystemObjects.Item(SysObjectIndex).ObjectName)
                                VariableValueByVariableIDList.Add(SystemObjects(SysObjectIndex).ObjectID)
                            End If
                        End If
                    End With
                Next
            End If
            btnScriptAdd.Enabled = False
            cboVariableValueObjects.Visible = True
        ElseIf rbnVariableValueIncrement.Checked Then
            lblVariableValueText.Text = "Increment by -"
            ' Each switch into a step mode resets the step to 1, so a value typed earlier is
            ' replaced.
            txtVariableValue.Text = "1"
            txtVariableValue.Visible = True
            btnScriptAdd.Enabled = True
        ElseIf rbnVariableValueDecrement.Checked Then
            lblVariableValueText.Text = "Decrement by -"
            txtVariableValue.Text = "1"
            txtVariableValue.Visible = True
            btnScriptAdd.Enabled = True
        End If
    End If
End Sub

Private Sub cboVariableValueObjects_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboVariableValueObjects.SelectedIndexChanged
    If Not cboVariableValueObjects.Text = "" Then btnScriptAdd.Enabled = True
End Sub

''' <summary>
''' The two checkboxes act as a pair. Each change sets the other checkbox to the opposite value, and
''' the echo stops because setting a checkbox to the value it already has raises no further event.
''' </summary>
Private Sub chkVariableValueFalse_CheckedChanged(sender As Object, e As EventArgs) Handles chkVariableValueFalse.CheckedChanged
    chkVariableValueTrue.Checked = Not chkVariableValueFalse.Checked
End Sub

Private Sub chkVariableValueTrue_CheckedChanged(sender As Object, e As EventArgs) Handles chkVariableValueTrue.CheckedChanged
    chkVariableValueFalse.Checked = Not chkVariableValueTrue.Checked
End Sub

Private Sub rbnObjectTextByVariable_CheckedChanged(sender As Object, e As EventArgs) Handles rbnObjectTextByVariable.CheckedChanged
    If rbnObjectTextByVariable.Checked Then
        txtObjectTextByText.Visible = False
        cboObjectTextByObjectList.Visible = True
        lblObjectTextByLabel.Text = "Set text to variable -"
        SetObjectTextByVariableList()
    End If
End Sub

Private Sub rbnObjectTextByObject_CheckedChanged(sender As Object, e As EventArgs) Handles rbnObjectTextByObject.CheckedChanged
    If rbnObjectTextByObject.Checked Then
        txtObjectTextByText.Visible = False
        cboObjectTextByObjectList.Visible = True
        lblObjectTextByLabel.Text = "Set text to object -"
        SetObjectTextByObjectList()
    End If
End Sub

Private Sub rbnObjectTextByText_CheckedChanged(sender As Object, e As EventArgs) Handles rbnObjectTextByText.CheckedChanged
    If rbnObjectTextByText.Checked Then
        txtObjectTextByText.Visible = True
        cboObjectTextByObjectList.Visible = False
        lblObjectTextByLabel.Text = "Set text to -"
    End If
End Sub

''' <summary>
''' The temperature mode needs no input, so the label is hidden; it is shown again when this radio
''' button is unchecked and another mode takes over.
''' </summary>
Private Sub rbnObjectTextByTemperature_CheckedChanged(sender As Object, e As EventArgs) Handles rbnObjectTextByTemperature.CheckedChanged
    If rbnObjectTextByTemperature.Checked Then
        txtObjectTextByText.Visible = False
        cboObjectTextByObjectList.Visible = False
        lblObjectTextByLabel.Visible = False
    Else
        lblObjectTextByLabel.Visible = True
    End If
End Sub

Private Sub rbnObjectTextByTime_CheckedChanged(sender As Object, e As EventArgs) Handles rbnObjectTextByTime.CheckedChanged
    If rbnObjectTextByTime.Checked Then
        txtObjectTextByText.Visible = False
        cboObjectTextByObjectList.Visible = True
        lblObjectTextByLabel.Text = "Select format -"
        SetObjectTextByTimeList()
    End If
End Sub

''' <summary>
''' Lists objects of types 5, 6, 7 and 8 from every page. ObjectTextByObjectIDList holds the packed
''' page/object IDs at the same indexes as the combo items.
''' </summary>
Public Sub SetObjectTextByObjectList()
    cboObjectTextByObjectList.Items.Clear()
    cboObjectTextByObjectList.Text = ""
    ObjectTextByObjectIDList = New List(Of UInt32)
    If Pages.Count = 0 Then Exit Sub
    For PageIndex As Integer = 0 To Pages.Count - 1
        With Pages.Item(PageIndex)
            If .Objects.Count > 0 Then
                For ObjectIndex As Integer = 0 To Pages.Item(PageIndex).Objects.Count - 1
                    With Pages(PageIndex).Objects.Item(ObjectIndex)
                        If .ObjectType = 5S Or .ObjectType = 7S Or .ObjectType = 6 Or .ObjectType = 8 Then
                            ObjectTextByObjectIDList.Add(CType((Pages(PageIndex).PageID * 65536 + .ObjectID), UInt32))
                            cboObjectTextByObjectList.Items.Add(Pages(PageIndex).PageName & " " & .ObjectName)
                        End If
                    End With
                Next
            End If
        End With
    Next
End Sub

''' <summary>
''' Unlike the variable lists above, this one takes every system object of type 33 without checking
''' the subtype.
''' </summary>
Public Sub SetObjectTextByVariableList()
    cboObjectTextByObjectList.Items.Clear()
    cboObjectTextByObjectList.Text = ""
    ObjectTextByVariableIDList = New List(Of UShort)
    If SystemObjects.Count > 0 Then
        For SysObjectIndex As Integer = 0 To SystemObjects.Count - 1
            If SystemObjects(SysObjectIndex).ObjectType = 33 Then
                ObjectTextByVariableIDList.Add(SystemObjects(SysObjectIndex).ObjectID)
                cboObjectTextByObjectList.Items.Add(SystemObjects(SysObjectIndex).ObjectName)
            End If
        Next
    End If
End Sub

''' <summary>
''' No ID list goes with these entries, so the combo index itself identifies the chosen format.
''' </summary>
Public Sub SetObjectTextByTimeList()
    cboObjectTextByObjectList.Items.Clear()
    cboObjectTextByObjectList.Text = ""
    cboObjectTextByObjectList.Items.Add("HH:MM")
    cboObjectTextByObjectList.Items.Add("HH:MM:SS")
    cboObjectTextByObjectList.Items.Add("DD/MM/YYYY")
End Sub

''' <summary>
''' Adds a base of 10 to the usage reported for the system, scripts, objects and used images, then
''' shows it as a percentage of 4194304 rounded to one decimal. Example: a total of 2097152 shows
''' 50%; any total above the divisor turns the label red.
''' </summary>
Public Function CalculateUsage() As Integer
    Dim MemoryUsage As ULong = 10 'system 
    MemoryUsage += TSSystem.GetMemoryUsage
    MemoryUsage += GetEventScriptUsage(Scripts)
    MemoryUsage += GetObjectMemoryUsage(Pages)
    MemoryUsage += CreateUsedImageList(Pages, Images, UsedImages)
    Dim MemPcnt As Double = Math.Round((MemoryUsage / 4194304) * 100, 1)
    lblUsage.Text = "Memory Usage = " & MemPcnt & "%"
    If MemPcnt > 100 Then lblUsage.ForeColor = Color.Red Else lblUsage.ForeColor = Color.Black
    Return MemoryUsage
End Function

Private Sub btnNetworkSettings_Click(sender As Object, e As EventArgs) Handles btnNetworkSettings.Click
    ' Only one network settings window is allowed at a time, because it is the shared default
    ' instance of frmNetworkSettings and a second Show would reuse that same window.
    If IsNetworkSettingsOpen() Then
        MsgBox("Network settings window already open, please finish this operation first.")
        Exit Sub
    End If
    frmNetworkSettings.NetworkSettings = TSSystem.NetworkSettings
    frmNetworkSettings.CallingForm = Me
    frmNetworkSettings.MdiParent = frmMain
    frmNetworkSettings.Show()
End Sub

Public Sub ApplyNetworkSettings()
    ' Copies back whatever the shared network settings window currently holds. Nothing here checks
    ' whether that window was confirmed or cancelled.
    TSSystem.NetworkSettings = frmNetworkSettings.NetworkSettings
End Sub

Private Sub btnSystemSettings_Click(sender As Object, e As EventArgs) Handles btnSystemSettings.Click
    ' A start page ID of 0 is taken as settings that were never set up. InitSystemSettings reads
    ' Pages(0), so at least one page must exist when that happens.
    If TSSettings.StartPageID = 0 Then Call InitSystemSettings()
    Dim frmTSS As New frmTSSettings
    frmTSS.Settings = TSSettings
    ' The page name and ID lists are rebuilt in the same order, so index n in each refers to the
    ' same page.
    frmTSS.Settings.PageNameList = New List(Of String)
    frmTSS.Settings.PageIDList = New List(Of UShort)
    If Pages.Count > 0 Then
        For Each Page As mdTSPageHandlers.TSPageStruct In Pages
            frmTSS.Settings.PageNameList.Add(Page.PageName)
            frmTSS.Settings.PageIDList.Add(Page.PageID)
        Next
    End If
    frmTSS.MdiParent = MdiParent
    frmTSS.StartPosition = FormStartPosition.CenterScreen
    frmTSS.CalledFrom = Me
    frmTSS.Show()
End Sub

Public Sub SaveSystemSettings(ByVal NewSet As frmTSSettings.TSSystemSettings)
    ' bChanges is set only when the new settings differ by Equals, so reopening the dialog and
    ' closing it unchanged marks nothing as modified.
    If TSSettings.Equals(NewSet) = False Then
        TSSettings = NewSet
        bChanges = True
    End If
End Sub

Public Sub InitSystemSettings()
    TSSettings = New frmTSSettings.TSSystemSettings
    ' Defaults to the first page in Pages, with a timeout of 10 and a brightness of 100.
    TSSettings.StartPageID = Pages(0).PageID
    TSSettings.ScreenTimeout = 10
    TSSettings.ScreenBrightness = 100
End Sub

''' <summary>
''' Emits entries with ID2 2 (start page in Word2, no data), 3 (timeout in VAL0) and 4 (brightness
''' in VAL0). A fourth entry, ID2 5, carrying the password string and its length, is added only when
''' the password is not empty.
''' </summary>
Public Function EncodeSystemSettings() As List(Of clsTSDataFileEntry)
    Dim NewTSSettings As New List(Of clsTSDataFileEntry)
    Dim ID2Data As New clsTSDataFileEntry
    ID2Data.ID2 = &H2UI
    ID2Data.Word2 = TSSettings.StartPageID
    ID2Data.DataLength = 0
    NewTSSettings.Add(ID2Data)
    ID2Data = New clsTSDataFileEntry
    ID2Data.ID2 = &H3UI
    ID2Data.VAL0 = TSSettings.ScreenTimeout
    NewTSSettings.Add(ID2Data)

    ID2Data = New clsTSDataFileEntry
    ID2Data.ID2 = &H4UI
    ID2Data.VAL0 = TSSettings.ScreenBrightness

    NewTSSettings.Add(ID2Data)
    If Not TSSettings.Password = "" Then
        ID2Data = New clsTSDataFileEntry
        ID2Data.ID2 = &H5UI
        ID2Data.DataLength = TSSettings.Password.Length
        ID2Data.DataString = TSSettings.Password
        NewTSSettings.Add(ID2Data)
    End If
    Return NewTSSettings
End Function

Private Sub btnOpenGallery_Click(sender As Object, e As EventArgs) Handles btnOpenGallery.Click
    Dim frmG As New frmGallery
    frmG.GraphicsFolder = My.Settings.GraphicsFilePath
    ' The gallery is modal, so bGraphicsChanged is read only after it closes; a change re-runs the
    ' tab-selected handler with Nothing arguments to refresh what the tab shows.
    frmG.ShowDialog()
    If frmG.bGraphicsChanged Then
        Call TabControl1_Selected(Nothing, Nothing)
    End If
End Sub

Public Sub ResetScriptInstructions()
    Call SetScriptInstructionText(0)
End Sub

''' <summary>
''' An InstructionCode with no matching Case leaves lblHelpText unchanged.
''' </summary>
Public Sub SetScriptInstructionText(ByVal InstructionCode As UInteger)
    Select Case InstructionCode
        Case 0 'default
            lblHelpText.Text = "Selecting from the list of available scripts in the left hand column allows you to view the actions for that event in the middle column." & vbNewLine & vbNewLine _
                            & "Actions can then be selected from the right hand column and added to the script by clicking the add button." & vbNewLine & vbNewLine _
                            & "Clicking on the minus button will remove the selected action(s) from the active script."
        Case 1 'screen
            lblHelpText.Text = "Screen on - Turn the backlight permanently on." & vbNewLine & vbNewLine _
                            & "Screen off - Turn the backlight permanently off." & vbNewLine & vbNewLine _
                            & "Screen Timeout - Sets the backlight to remain on for the period of time specified in the settings dialog."
        Case 2 'page action
            lblHelpText.Text = "Select the new page to be displayed from the drop down list."
        Case 3 'delay
            lblHelpText.Text = "Halt a script for a period of time, no new scripts will be run during this time."
        Case 4 'timer
            lblHelpText.Text = "Start - Starts the selected timer." & vbNewLine & vbNewLine _
                            & "Stop - Stops the selected timer." & vbNewLine & vbNewLine _
                            & "Set Interval - Sets the period of repetition for the selected timer."
        Case 5 'temperatur
            lblHelpText.Text = "Start - Starts monitoring the temperature sensor and report change events." & vbNewLine & vbNewLine _
                                & "Stop = Stop monitoring the temperature sensor."
        Case 6 ' variables
            lblHelpText.Text = "Set - Sets the value of a variable to a number, string or other sources such as object values, temperature value or current time." & vbNewLine & vbNewLine _
                              & "Toggle - Toggles the value of a boolean variable between True and False."
        Case 7 ' send command / data
            lblHelpText.Text = "Control external devices by selecting the required function.  A repeat count and interval between intervals can also be set."
        Case 8 ' object
            lblHelpText.Text = "Control the properties or screen objects -" & vbNewLine & vbNewLine _
                            & "Show / Hide - Sets whether an object is displayed or not." & vbNewLine & vbNewLine _
                            & "Enable / Disable - Determine whether an event is raised when the object is pressed or notSet Value - Sets the value of a bargraph or slider object." & vbNewLine & vbNewLine _
                            & "Set Text - Sets the text of an active text object." & vbNewLine & vbNewLine _
                            & "Turn On / Off - Sets the state of an indicator or switch object." & vbNewLine & vbNewLine _
                            & "Toggle State - Flips the state of an indicator or switch object."
    End Select
End Sub

End Class
