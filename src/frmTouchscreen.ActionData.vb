' Builds the byte payloads for touchscreen script actions from the current state of the action
' editor controls, and turns stored payloads back into readable action text. The payload builders
' read the node selected in tvwActionList to find the target page/object or variable. They then
' read the radio buttons, combo boxes and text boxes to pick a mode byte and fill in the bytes
' that follow it. GetTSScriptText decodes the same layouts by script ID, so the byte offsets used
' in the builders and in the decoder must change together. Lookups go through the shared Pages and
' SystemObjects collections, and each combo box's SelectedIndex is used to index its matching ID
' list.
Partial Public Class frmTouchscreen
    Inherits System.Windows.Forms.Form

#Region "Actions"

    ''' <summary>
    ''' Returns a four-byte object ID. The page ID goes in the upper 16 bits and the object ID in
    ''' the lower 16 bits, with the most significant byte first after the reverse (on little-endian
    ''' hosts). For example, page ID 3 and object ID 5 give 0x00030005, which becomes bytes 00 03 00
    ''' 05. The selected tree node must be two levels below a page node, or the Parent chain fails.
    ''' </summary>
    Public Function GetActionObjectIDBytes() As Byte()
        Dim ObjectID As UInt32
        ' Mid(..., 7) drops the first six characters of the node name and parses the rest as an
        ' index. The grandparent node therefore gives the index into Pages, and the parent node
        ' gives the index into that page's Objects.
        Dim ActionPageIDNumber As UInt16 = CType(Mid(tvwActionList.SelectedNode.Parent.Parent.Name, 7), UInt16)
        Dim ActionObjectIDNumber As UInt16 = CType(Mid(tvwActionList.SelectedNode.Parent.Name, 7), UInt16)

        Dim ActionPage As TSPageStruct = Pages(ActionPageIDNumber)
        ObjectID = (ActionPage.PageID * 65536) + Pages(ActionPageIDNumber).Objects(ActionObjectIDNumber).ObjectID

        Dim Data As Byte() = BitConverter.GetBytes(ObjectID)
        Array.Reverse(Data)

        Return Data
    End Function
    ''' <summary>
    ''' Reads a 16-bit page ID and a 16-bit object ID at the given offsets and returns the page
    ''' name, a space, and the object name. GetTSScriptText passes 0 and 2 for a payload's own
    ''' target, and 5 and 7 (or 2 and 4) for a referenced object.
    ''' </summary>
    Public Function GetActionObjectPath(ByVal ObjIDBytes As Byte(), ByVal PageIDIndex As UInt16, ByVal ObjectIDIndex As UInt16) As String
        Dim TempObjIDBytes As List(Of Byte) = ObjIDBytes.ToList
        Dim ActionObjectName As String = GetPage(Pages, GetU16ValueFromByteList(TempObjIDBytes, PageIDIndex)).PageName
        ActionObjectName &= " " & GetObjectName(Pages, GetU16ValueFromByteList(TempObjIDBytes, ObjectIDIndex))
        Return ActionObjectName
        End Function
    ''' <summary>
    ''' Layout is four object-ID bytes, then a mode byte at index 4, then the mode's operand.
    ''' Returns Nothing when the chosen source list is empty or the offset text cannot be parsed, so
    ''' callers must handle Nothing.
    ''' </summary>
    Public Function GetActionObjectValueChangeData() As Byte()
        ' The default of 7 bytes fits the number and increment/decrement modes. By-object needs 9
        ' bytes (4 ID + mode + 4 target ID), and by-variable needs 6 bytes (4 ID + mode + 1
        ' variable ID).
        Dim Data(6) As Byte

        If rbnObjectValueByObject.Checked = True Then
            Data = New Byte(8) {}
        End If
        If rbnObjectValueByVariable.Checked = True Then
            Data = New Byte(5) {}
        End If
        Array.Copy(GetActionObjectIDBytes, 0, Data, 0, 4)

        If rbnObjectValueByNumber.Checked = True Then
            Data(4) = 1
            Dim TempData() As Byte
            ' Stored as a signed 16-bit value, with the high byte at index 5. For example, -2
            ' gives FF FE.
            Dim ValueToWrite As Int16 = CType(scrAttributeValue.Value, Int16)
            TempData = BitConverter.GetBytes(ValueToWrite)
            Data(5) = TempData(1)
            Data(6) = TempData(0)
        ElseIf rbnObjectValueByObject.Checked = True Then
            If ActionObjectPageAndObjectIDList.Count = 0 Then
                Return Nothing
            End If
            Data(4) = 2
            ' The combo box order must match ActionObjectPageAndObjectIDList, because
            ' SelectedIndex is used directly as the list index. The stored ID is written most
            ' significant byte first into bytes 5 to 8.
            Dim TempData() As Byte = BitConverter.GetBytes(ActionObjectPageAndObjectIDList.Item(cboObjectValueObjects.SelectedIndex))
            Array.Reverse(TempData)
            Array.Copy(TempData, 0, Data, 5, 4)
        ElseIf rbnObjectValueByVariable.Checked = True Then
            If ActionVariableObjectIDList.Count = 0 Then
                Return Nothing
            End If
            Data(4) = 3
            Data(5) = ActionVariableObjectIDList.Item(cboObjectValueObjects.SelectedIndex)
        ElseIf rbnObjectValueIncrement.Checked = True Then
            Data(4) = 4
            ' An empty offset is replaced in the text box itself with 1, so the user sees the
            ' default that was applied.
            If txtSetObjectValueOffset.Text = "" Then
                txtSetObjectValueOffset.Text = "1"
            End If
            Try
                ' Text that is not a whole number from 0 to 65535 makes the conversion throw, and
                ' the method returns Nothing. For example, "300" becomes 0x012C, so Data(5)=&H01
                ' and Data(6)=&H2C.
                Dim ValueToWrite As UInt16 = CType(txtSetObjectValueOffset.Text, UInt16)
                Dim TempData() As Byte = BitConverter.GetBytes(ValueToWrite)
                Data(5) = TempData(1)
                Data(6) = TempData(0)
            Catch ex As Exception
                Return Nothing
            End Try
        ElseIf rbnObjectValueDecrement.Checked = True Then
            Data(4) = 5
            If txtSetObjectValueOffset.Text = "" Then
                txtSetObjectValueOffset.Text = "1"
            End If
            Try
                Dim ValueToWrite As UInt16 = CType(txtSetObjectValueOffset.Text, UInt16)
                Dim TempData() As Byte = BitConverter.GetBytes(ValueToWrite)
                Data(5) = TempData(1)
                Data(6) = TempData(0)
            Catch ex As Exception
                Return Nothing
            End Try
        End If

        Return Data
    End Function
    ''' <summary>
    ''' Starts from the four object-ID bytes and grows the array to suit the mode. If no text-source
    ''' radio button is checked, only those four bytes are returned.
    ''' </summary>
    Public Function GetActionObjectTextChangeData() As Byte()
        Dim Data() As Byte = GetActionObjectIDBytes()
        If rbnObjectTextByText.Checked = True Then
            ' The new upper bound 5+length gives 6+length bytes: ID, mode, length byte, and one
            ' byte per character. Empty text therefore yields 6 bytes with a length of 0.
            ReDim Preserve Data(4 + 1 + txtObjectTextByText.Text.Length)
            Data(4) = 1
            If txtObjectTextByText.Text <> "" Then
                ' The length is held in one byte, so text longer than 255 characters cannot be
                ' converted here.
                Data(5) = CType(txtObjectTextByText.Text.Length, Byte)
                For i As Integer = 1 To Data(5)
                    ' Mid is 1-based, so character i lands at index 5+i and the first character is
                    ' at index 6. This is where GetTSScriptText starts reading for &H60A.
                    Data(5 + i) = CType(Asc(Mid(txtObjectTextByText.Text, i, 1)), Byte)
                Next
            Else
                Data(5) = 0
            End If
        ElseIf rbnObjectTextByObject.Checked = True Then
            ReDim Preserve Data(8)
            Data(4) = 2
            ' Returns Nothing when nothing is selected, so that a list index of -1 is never used.
            If cboObjectTextByObjectList.SelectedIndex = -1 Then
                Return Nothing
            End If
            Dim ByteData() As Byte = BitConverter.GetBytes(ObjectTextByObjectIDList.Item(cboObjectTextByObjectList.SelectedIndex))
            Array.Reverse(ByteData)
            Array.Copy(ByteData, 0, Data, 5, 4)
        ElseIf rbnObjectTextByVariable.Checked = True Then
            ReDim Preserve Data(5)
            Data(4) = 3
            If cboObjectTextByObjectList.SelectedIndex = -1 Then
                Return Nothing
            End If
            Data(5) = CType(ObjectTextByVariableIDList.Item(cboObjectTextByObjectList.SelectedIndex), Byte)
        ElseIf rbnObjectTextByTemperature.Checked = True Then
            ReDim Preserve Data(4)
            Data(4) = 4
        ElseIf rbnObjectTextByTime.Checked = True Then
            ReDim Preserve Data(5)
            Data(4) = 5
            If cboObjectTextByObjectList.SelectedIndex = -1 Then
                Return Nothing
            End If
            ' The time format is stored as the combo position plus one, so the first entry is 1
            ' and no selection never produces 0.
            Data(5) = CType(cboObjectTextByObjectList.SelectedIndex + 1, Byte)
        End If
        Return Data
    End Function
    ''' <summary>
    ''' Accepts only node names that start with "#" and have "_" as their sixth character. The text
    ''' from the seventh character on is the index into SystemObjects. Any other name returns 0.
    ''' </summary>
    Public Function GetActionVariableID() As Byte
        Dim VName As String = tvwActionList.SelectedNode.Name
        If Mid(VName, 1, 1) <> "#" Then
            Return 0
        End If
        If Mid(VName, 6, 1) <> "_" Then
            Return 0
        End If

        Return SystemObjects(CInt(Mid(VName, 7))).ObjectID
    End Function
    Public Function GetActionVariableValueSetData() As Byte()
        ' The true/false check box takes priority over every radio button when it is visible, and
        ' it produces a two-byte payload: variable ID and 0 or 1.
        If chkVariableValueTrue.Visible = True Then '---------------------------------------------------Variable value is True/False-----------
            Dim Data(1) As Byte
            Data(0) = GetActionVariableID()
            Data(1) = 0
            If chkVariableValueTrue.Checked = True Then
                Data(1) = 1
            End If
            Return Data
        ElseIf rbnVariableValueByNumber.Checked = True Then          '---------------------------------------------------Variable value is by number-------------------------------
            Dim Data(5) As Byte
            Data(0) = GetActionVariableID()
            Data(1) = 1
            ' CInt throws on non-numeric text, and nothing here catches it. The 32-bit value is
            ' stored most significant byte first in bytes 2 to 5, matching the S32 read at offset
            ' 2 for &H501.
            Dim Temp As Byte() = BitConverter.GetBytes(CInt(txtVariableValue.Text))
            Array.Reverse(Temp)
            Array.Copy(Temp, 0, Data, 2, 4)
            Return Data
        ElseIf rbnVariableValueByObject.Checked = True Then         '-----------------------------------------------------------------Variable value is by an object ID---------
            Dim Data(5) As Byte
            Data(0) = GetActionVariableID()
            Data(1) = 2
            Dim Temp As Byte() = BitConverter.GetBytes(VariableValueByObjectIDList.Item(cboVariableValueObjects.SelectedIndex))
            Array.Reverse(Temp)
            Array.Copy(Temp, 0, Data, 2, 4)
            Return Data
        ElseIf rbnVariableValueByVariable.Checked = True Then       '--------------------------------------------------------------Variable value is by another variable ID------
            Dim Data(2) As Byte
            Data(0) = GetActionVariableID()
            Data(1) = 3
            Data(2) = Me.VariableValueByVariableIDList.Item(cboVariableValueObjects.SelectedIndex)
            Return Data
        ElseIf rbnVariableValueIncrement.Checked = True Then       '----------------------------------------------------------------Increment the variable value---------
            Dim Data(3) As Byte
            Data(0) = GetActionVariableID()
            Data(1) = 4
            ' Only the low two bytes of the reversed Int32 are copied. For example, 300 gives 00
            ' 00 01 2C, and bytes 01 2C go to indexes 2 and 3. Values above 65535 lose their upper
            ' bits.
            Dim Temp As Byte() = BitConverter.GetBytes(CInt(txtVariableValue.Text))
            Array.Reverse(Temp)
            Array.Copy(Temp, 2, Data, 2, 2)
            Return Data
        ElseIf rbnVariableValueDecrement.Checked = True Then          '-----------------------------------------------------------------------Decrement the variable value----------
            Dim Data(3) As Byte
            Data(0) = GetActionVariableID()
            Data(1) = 5
            Dim Temp As Byte() = BitConverter.GetBytes(CInt(txtVariableValue.Text))
            Array.Reverse(Temp)
            Array.Copy(Temp, 2, Data, 2, 2)
            Return Data
        End If
        ' Reached when no value-source control is active. Callers get Nothing instead of a partial
        ' payload.
        Return Nothing
    End Function
    ''' <summary>
    ''' Mirrors GetActionObjectTextChangeData and reuses the same object-text controls. The
    ''' difference is that the prefix is the one-byte variable ID, so each operand sits three bytes
    ''' earlier (mode at 1, operand from 2).
    ''' </summary>
    Public Function GetActionVariableTextSetData() As Byte()
        If rbnObjectTextByText.Checked Then
            ' Upper bound 2+length gives 3+length bytes: variable ID, mode, length byte, then
            ' characters from index 3.
            Dim Data(1 + 1 + txtObjectTextByText.Text.Length) As Byte
            Data(0) = GetActionVariableID()
            Data(1) = 1
            If txtObjectTextByText.Text <> "" Then
                Data(2) = CType(txtObjectTextByText.Text.Length, Byte)
                For i As Integer = 1 To Data(2)
                    Data(2 + i) = CType(Asc(Mid(txtObjectTextByText.Text, i, 1)), Byte)
                Next
                Return Data
            Else
                Data(2) = 0
                Return Data
            End If
        End If
        If rbnObjectTextByObject.Checked Then
            Dim Data(5) As Byte
            Data(0) = GetActionVariableID()
            Data(1) = 2
            If cboObjectTextByObjectList.SelectedIndex = -1 Then
                Return Nothing
            End If
            Dim ByteData() As Byte = BitConverter.GetBytes(ObjectTextByObjectIDList.Item(cboObjectTextByObjectList.SelectedIndex))
            Array.Reverse(ByteData)
            Array.Copy(ByteData, 0, Data, 2, 4)
            Return Data
        ElseIf rbnObjectTextByVariable.Checked = True Then
            Dim Data(2) As Byte
            Data(0) = GetActionVariableID()
            Data(1) = 3
            If cboObjectTextByObjectList.SelectedIndex = -1 Then
                Return Nothing
            End If
            Data(2) = CType(ObjectTextByVariableIDList.Item(cboObjectTextByObjectList.SelectedIndex), Byte)
            Return Data
        ElseIf rbnObjectTextByTemperature.Checked = True Then
            Dim Data(1) As Byte
            Data(0) = GetActionVariableID()
            Data(1) = 4
            Return Data
        ElseIf rbnObjectTextByTime.Checked = True Then
            Dim Data(2) As Byte
            Data(0) = GetActionVariableID()
            Data(1) = 5
            If cboObjectTextByObjectList.SelectedIndex = -1 Then
                Return Nothing
            End If
            Data(2) = CType(cboObjectTextByObjectList.SelectedIndex + 1, Byte)
            Return Data
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Decodes a script ID and its payload into display text, using the layouts written by the
    ''' builders above. An unknown script ID, or a mode byte that no branch handles, falls through
    ''' to the empty string at the end.
    ''' </summary>
    Public Function GetTSScriptText(ByVal SID As UInt16, ByVal SData() As Byte) As String

        Select Case SID
            Case &H101
                ' The page ID is big-endian in bytes 0 and 1. For example, 00 07 looks up page ID
                ' 7.
                Return "Go to " & GetPage(Pages, CType(CType(SData(0), UInt16) * 256 + SData(1), UInt16)).PageName
            Case &H201
                Return "Start " & GetSystemObjectName(SystemObjects, &H22, CType((CType(SData(0), UInt16) * 256) + SData(1), Byte))
            Case &H202
                Return "Stop " & GetSystemObjectName(SystemObjects, &H22, CType((CType(SData(0), UInt16) * 256) + SData(1), Byte))
            Case &H203
                Dim ActionText As String = "Set " & GetSystemObjectName(SystemObjects, &H22, CType((CType(SData(0), UInt16) * 256) + SData(1), Byte)) & " interval to "
                ' The interval is a 32-bit value from byte 2, and byte 6 selects the unit suffix.
                ' Values 0 to 3 map to h, m, s and ms, and any other value leaves the number
                ' without a unit.
                ActionText &= GetU32ValueFromByteArray(SData, 2)
                If SData(6) = 0 Then
                    Return ActionText & "h"
                End If
                If SData(6) = 1 Then
                    Return ActionText & "m"
                End If
                If SData(6) = 2 Then
                    Return ActionText & "s"
                End If
                If SData(6) = 3 Then
                    Return ActionText & "ms"
                End If
                Return ActionText
            Case &H204
                Dim DelayText As String

                ' For a delay, the unit byte comes first and the 16-bit amount follows in bytes 1
                ' and 2. For example, 02 01 2C reads as "Delay 300s".
                DelayText = "Delay " & CType((SData(1) * 256) + SData(2), String)

                If SData(0) = 0 Then
                    Return DelayText & "h"
                End If
                If SData(0) = 1 Then
                    Return DelayText & "m"
                End If
                If SData(0) = 2 Then
                    Return DelayText & "s"
                End If
                If SData(0) = 3 Then
                    Return DelayText & "ms"
                End If
                Return DelayText
            Case &H301
                Dim DeviceText As String

                DeviceText = "Send "
                ' Byte 0 selects the device object. Its properties supply the LDEIndex used to
                ' find the command name in the Ethernet library.
                Dim TempAction As TSSystemObject = GetSystemObject(SystemObjects, &H20, SData(0))
                Dim TempActionProperties As TSSystemObjectProperties = GetSystemObjectProperties(TempAction)
                DeviceText &= TempAction.ObjectName & " "

                Dim Temp As List(Of Byte) = SData.ToList
                ' Bytes 3 and 4 give the command length, and the command bytes start at index 5.
                ' They are read as a string and converted back to hex before the library lookup,
                ' and any "/" in the name is shown as a space.
                Dim DeviceFunctionText As String = GetStringFromByteList(Temp, 5, SData(3) * 256 + SData(4))
                DeviceText &= LibraryHelpers.GetEthernetLibraryCommandName(TempActionProperties.LDEIndex, Converters.ASCII2HexString(DeviceFunctionText)).Replace("/", " ")

                ' Byte 1 is a repeat count, and it is shown only when it is above 1.
                If SData(1) > 1 Then
                    DeviceText &= " (" & SData(1) & " times)"
                End If
                Return DeviceText
            Case &H302
                Dim DeviceText As String

                DeviceText = "Send "
                Dim TempAction As TSSystemObject = GetSystemObject(SystemObjects, &H20, SData(0))
                Dim TempActionProperties As TSSystemObjectProperties = GetSystemObjectProperties(TempAction)
                DeviceText &= TempAction.ObjectName & " "

                Dim Command1 As String
                Dim Command2 As String
                Dim StartLocation As UInt16
                Dim Temp As List(Of Byte) = SData.ToList
                ' Both lengths are 16-bit values, at bytes 5-6 and 7-8, and the first command
                ' starts at index 9.
                Command1 = GetHexStringFromByteList(Temp, 9, CType((SData(5) * 256) + SData(6), UInt16))
                ' The offset of the second command is taken from the byte length of the first
                ' command.
                StartLocation = CType(9 + (SData(5) * 256) + SData(6), UInt16)
                Temp = SData.ToList
                ' For example, lengths 3 and 2 put the first command in bytes 9 to 11 and the
                ' second in bytes 12 and 13.
                Command2 = GetHexStringFromByteList(Temp, StartLocation, CType((SData(7) * 256) + SData(8), UInt16))

                DeviceText &= LibraryHelpers.GetEthernetLibraryAbsoluteCommandName(CType(TempActionProperties.LDEIndex, UInt16), Command1, Command2).Replace("/", " ")

                Return DeviceText
            Case &H401
                Return "Start Temperature Sensing"
            Case &H402
                Return "Stop Temperature Sensing"
            Case &H601
                ' Codes &H601 to &H607 carry only the four-byte object ID, so the page is read
                ' from offset 0 and the object from offset 2.
                Return "Show " & GetActionObjectPath(SData, 0, 2)
            Case &H602
                Return "Hide " & GetActionObjectPath(SData, 0, 2)
            Case &H603
                Return "Enable " & GetActionObjectPath(SData, 0, 2)
            Case &H604
                Return "Disable " & GetActionObjectPath(SData, 0, 2)
            Case &H605
                Return "Turn " & GetActionObjectPath(SData, 0, 2) & " on"
            Case &H606
                Return "Turn " & GetActionObjectPath(SData, 0, 2) & " off"
            Case &H607
                Return "Toggle " & GetActionObjectPath(SData, 0, 2)
            ' The mode byte at index 4 is checked first to swap the verb for increment and
            ' decrement. It is checked again to choose the operand, whose layout matches
            ' GetActionObjectValueChangeData.
            Case &H609
                Dim ValueText As String = "Set "
                If SData(4) = 4 Then
                    ValueText = "Increment "
                End If
                If SData(4) = 5 Then
                    ValueText = "Decrement "
                End If
                ValueText &= GetActionObjectPath(SData, 0, 2) & " value "
                If SData(4) = 1 Then ' value to number
                    Return ValueText & "to " & GetS16ValueFromByteList(SData.ToList, 5)
                End If
                If SData(4) = 2 Then ' value to an object
                    Return ValueText & "to " & GetActionObjectPath(SData, 5, 7)
                End If
                If SData(4) = 3 Then ' value to a variable
                    Return ValueText & "to " & GetSystemObjectName(SystemObjects, &H21, CType(SData(5), Byte))
                End If
                If SData(4) = 4 Or SData(4) = 5 Then 'increments or decrements
                    Return ValueText & "by " & GetU16ValueFromByteList(SData.ToList, 5)
                End If
            ' Decoded exactly like &H609, so both IDs render the same object-value text.
            Case &H608
                Dim ValueText As String = "Set "
                If SData(4) = 4 Then
                    ValueText = "Increment "
                End If
                If SData(4) = 5 Then
                    ValueText = "Decrement "
                End If
                ValueText &= GetActionObjectPath(SData, 0, 2) & " value "
                If SData(4) = 1 Then ' value to number
                    Return ValueText & "to " & GetS16ValueFromByteList(SData.ToList, 5)
                End If
                If SData(4) = 2 Then ' value to an object
                    Return ValueText & "to " & GetActionObjectPath(SData, 5, 7)
                End If
                If SData(4) = 3 Then ' value to a variable
                    Return ValueText & "to " & GetSystemObjectName(SystemObjects, &H21, CType(SData(5), Byte))
                End If
                If SData(4) = 4 Or SData(4) = 5 Then 'increments or decrements
                    Return ValueText & "by " & GetU16ValueFromByteList(SData.ToList, 5)
                End If
            ' Follows the GetActionObjectTextChangeData layout. In text mode the length byte is at
            ' index 5 and the characters start at 6.
            Case &H60A
                Dim Text As String

                Text = "Set "
                Text &= GetActionObjectPath(SData, 0, 2) & " text to "
                If SData(4) = 1 Then 'text
                    Return Text & GetStringFromByteList(SData.ToList, 6, SData(5))
                End If
                If SData(4) = 2 Then ' text by object
                    Return Text & GetActionObjectPath(SData, 5, 7)
                End If
                If SData(4) = 3 Then ' text by a variable
                    Return Text & GetSystemObjectName(SystemObjects, &H21, CType(SData(5), Byte))
                End If
                If SData(4) = 4 Then
                    Return Text & "the temperature"
                End If
                If SData(4) = 5 Then
                    Return Text & "the time"
                End If
            ' Byte 0 is the target variable and byte 1 the mode, as written by
            ' GetActionVariableValueSetData. A number is read as 32 bits, while an increment or
            ' decrement is read as 16 bits, matching the two bytes that builder stores.
            Case &H501
                Dim Text As String

                Text = "Set "
                Text &= GetSystemObjectName(SystemObjects, &H21, CType(SData(0), Byte)) & " value to "
                If SData(1) = 1 Then ' By Number
                    Return Text & GetS32ValueFromByteArray(SData, 2)
                End If
                If SData(1) = 2 Then
                    Return Text & GetActionObjectPath(SData, 2, 4)
                End If
                If SData(1) = 3 Then ' by a variable
                    Return Text & GetSystemObjectName(SystemObjects, &H21, CType(SData(2), Byte))
                End If
                If SData(1) = 4 Then
                    ' For increment and decrement, the built prefix is replaced so that the verb
                    ' and the word "by" match the operation.
                    Text = "Increment " & GetSystemObjectName(SystemObjects, &H21, CType(SData(0), Byte)) & " by "
                    Return Text & GetU16ValueFromByteList(SData.ToList, 2)
                End If
                If SData(1) = 5 Then
                    Text = "Decrement " & GetSystemObjectName(SystemObjects, &H21, CType(SData(0), Byte)) & " by "
                    Return Text & GetU16ValueFromByteList(SData.ToList, 2)
                End If
            Case &H502
                Dim Text As String

                Text = "Set "
                Text &= GetSystemObjectName(SystemObjects, &H21, CType(SData(0), Byte)) & " text to "
                ' In text mode the length is at index 2 and the characters start at 3, following
                ' GetActionVariableTextSetData.
                If SData(1) = 1 Then
                    Return Text & GetStringFromByteList(SData.ToList, 3, SData(2))
                End If
                If SData(1) = 2 Then
                    Return Text & GetActionObjectPath(SData, 2, 4)
                End If
                If SData(1) = 3 Then
                    Return Text & GetSystemObjectName(SystemObjects, &H21, CType(SData(2), Byte))
                End If
                If SData(1) = 4 Then
                    Return Text & "the temperature"
                End If
                If SData(1) = 5 Then
                    Return Text & "the time"
                End If
            Case &H503
                Dim Text As String

                Text = "Set "
                Text &= GetSystemObjectName(SystemObjects, &H21, CType(SData(0), Byte)) & " value to "

                ' Only 0 reads as False, and any other byte is shown as True.
                If SData(1) = 0 Then
                    Return Text & "False"
                Else
                    Return Text & "True"
                End If
            Case &H504
                Dim Text As String

                Text = "Toggle "
                Text &= GetSystemObjectName(SystemObjects, &H21, CType(SData(0), Byte)) & " value"

                Return Text
            Case &HF01
                Return "Backlight On"
            Case &HF02
                Return "Backlight Off"
            Case &HF03
                Return "Backlight Control by Timeout"
        End Select
        Return ""
    End Function

#End Region


End Class
