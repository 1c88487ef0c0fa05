''' <summary>
''' Converts system objects (devices, variables, timers, temperature sensor, macros) between list
''' entries, packed byte payloads, list box text and data file entries. CreateDeviceObject and
''' CreateTimerObject pack a properties record into ObjectData, and GetSystemObjectProperties
''' unpacks it using the object's type and subtype. EncodeSystemObjects writes two entries per
''' object: a name entry with ID2 &amp;H80 and a data entry whose ID2 is the object type.
''' DecodeSystemObject rebuilds the list entry by entry; a data entry merges into an existing object
''' only when that object's name entry was decoded first, otherwise it is added as a separate
''' unnamed object. IDs are allocated per type by GetNextSystemObjectID.
''' </summary>
Module mdTSSystemObjects

    ''' <summary>
    ''' Unpacked view of one object's payload; which fields are filled depends on the object type.
    ''' </summary>
    Public Structure TSSystemObjectProperties

        Dim LDEIndex As Integer
        Dim Manufacturer As String
        Dim ModelIndex As Integer
        Dim Model As String
        Dim IP As String
        Dim Port As Integer
        Dim Protocol As Byte
        Dim DeviceCommands As List(Of TSDeviceCommandData)
        Dim Interval As UInt32
        Dim IntervalUnits As Byte
        Dim SingleDay As DateTime
        Dim Daily As Byte()
        Dim TimerType As Byte
        Dim VariableType As String
        Dim VariableInitialValue As String

    End Structure

    ''' <summary>
    ''' ObjectType codes seen here are &amp;H20 device, &amp;H21 variable, &amp;H22 timer, &amp;H23
    ''' temperature sensor and &amp;H24 macro. An object is identified by the pair ObjectType and
    ''' ObjectID. For devices ObjectSubType holds the protocol and ObjectSubValue the port.
    ''' </summary>
    Public Structure TSSystemObject

        Dim ObjectType As Byte
        Dim ObjectID As Byte
        Dim ObjectSubType As Byte
        Dim ObjectSubValue As UInt16
        Dim ObjectName As String
        Dim ObjectData As List(Of Byte)

    End Structure

    ''' <summary>
    ''' Payload layout is 4 IP characters, "|", the manufacturer text, "|", then the model text,
    ''' each character stored as its code.
    ''' </summary>
    Public Function CreateDeviceObject(ObjData As TSSystemObjectProperties) As List(Of Byte)

        Dim ReturnList As New List(Of Byte)
        Dim ctr As Integer

        'First 4 bytes are the IP
        For ctr = 1 To 4
            ' The IP field is always exactly 4 bytes, so the decoder can skip it by position: "ab"
            ' becomes the codes of a and b followed by 0, 0, and characters past the fourth are
            ' dropped.
            If ctr <= Len(ObjData.IP) Then ReturnList.Add(Asc(Mid(ObjData.IP, ctr, 1))) Else ReturnList.Add(0)
        Next

        'Add data divider
        ReturnList.Add(Asc("|"))

        ' An empty or Nothing manufacturer writes nothing, leaving two adjacent dividers.
        If ObjData.Manufacturer <> "" Then

            For ctr = 1 To ObjData.Manufacturer.Length

                ReturnList.Add(Asc(Mid(ObjData.Manufacturer, ctr, 1)))

            Next

        End If

        'Add data divider
        ReturnList.Add(Asc("|"))

        If ObjData.Model <> "" Then

            For ctr = 1 To ObjData.Model.Length

                ReturnList.Add(Asc(Mid(ObjData.Model, ctr, 1)))

            Next

        End If

        Return ReturnList

    End Function

    ''' <summary>
    ''' Builds a timer payload chosen by TimerType: 1 gives 5 bytes, 2 copies Daily as is, 3 gives 4
    ''' bytes, and any other value gives an empty list. GetSystemObjectProperties picks the layout
    ''' by ObjectSubType, so the object's subtype has to match the TimerType used here.
    ''' </summary>
    Public Function CreateTimerObject(ObjData As TSSystemObjectProperties) As List(Of Byte)

        Dim ReturnList As New List(Of Byte)

        Select Case ObjData.TimerType

            Case 1
                'Interval Timer

                ReturnList = BitConverter.GetBytes(ObjData.Interval).Reverse.ToList
                ReturnList.Add(ObjData.IntervalUnits)

            Case 2
                'Daily

                ReturnList = ObjData.Daily.ToList

            Case 3
                'Single

                ReturnList.Add(ObjData.SingleDay.Month)
                ReturnList.Add(ObjData.SingleDay.Day)
                ReturnList.Add(ObjData.SingleDay.Hour)
                ReturnList.Add(ObjData.SingleDay.Minute)

        End Select

        Return ReturnList

    End Function

    ''' <summary>
    ''' The list is ByRef, so a Nothing list is replaced and the caller receives the new one. The ID
    ''' and name are not checked here.
    ''' </summary>
    Public Function AddSystemObject(ByRef ObjList As List(Of TSSystemObject), Obj As TSSystemObject) As Boolean

        If IsNothing(ObjList) Then
            ObjList = New List(Of TSSystemObject)
        End If

        ' Obj is a structure passed by value, so this change affects only the copy that gets
        ' added; it lets later code use ObjectData.Count without a Nothing check.
        If IsNothing(Obj.ObjectData) Then Obj.ObjectData = New List(Of Byte)

        ObjList.Add(Obj)

        Return True

    End Function

    ''' <summary>
    ''' Rejects a name already held by any object, including the one at Index, so renaming an object
    ''' to its current name returns False. Names containing "." or a double quote are also rejected,
    ''' and each rejection shows a message box.
    ''' </summary>
    Public Function EditSystemObjectName(ByRef ObjList As List(Of TSSystemObject), Index As UInt16, Name As String) As Boolean

        Dim lp As Integer
        Dim tOBJ As TSSystemObject
        Dim NextID As Byte

        NextID = 0

        If ObjList.Count > 0 Then

            For Each tSysObject In ObjList

                If tSysObject.ObjectName = Name Then

                    MsgBox("That name is already in use, object names must be unique.")
                    Return False

                End If

            Next

        End If

        If Name.Contains(".") Or Name.Contains(ControlChars.Quote) Then

            MsgBox("Invalid characters in name, you cannot use "" or . in an object name.")
            Return False

        End If

        ' Item returns a copy of the structure, so the copy is edited and then written back. Index
        ' must be a valid list position or Item throws.
        tOBJ = ObjList.Item(Index)
        tOBJ.ObjectName = Name
        ObjList.Item(Index) = tOBJ

        Return True

    End Function

    ''' <summary>
    ''' Returns the smallest positive ID that no object of ObjType uses, and 1 for a Nothing list.
    ''' </summary>
    Public Function GetNextSystemObjectID(ObjList As List(Of TSSystemObject), ObjType As Byte) As Byte

        Dim lp As Integer
        Dim tREC As TSSystemObject
        Dim NextID As Byte

        If IsNothing(ObjList) Then Return 1

        NextID = 1

        For lp = 0 To ObjList.Count - 1

            tREC = ObjList.Item(lp)

            If tREC.ObjectType = ObjType Then

                If ObjList.Item(lp).ObjectID = NextID Then

                    NextID += 1
                    ' Restarts the scan, because Next raises lp to 0, after each hit since an
                    ' earlier object may hold the new value. With IDs 2 and 1 in that order, the
                    ' first pass hits 1, the rescan hits 2, and the result is 3.
                    lp = -1

                End If

            End If

        Next

        Return NextID

    End Function

    Public Function SystemObjectTemperatureExists(ObjList As List(Of TSSystemObject)) As Boolean

        Dim lp As Integer

        If IsNothing(ObjList) Then Return False
        If ObjList.Count = 0 Then Return False

        For lp = 0 To ObjList.Count - 1

            ' &H23 is the temperature sensor type.
            If ObjList.Item(lp).ObjectType = &H23 Then

                Return True

            End If

        Next

        Return False

    End Function

    ''' <summary>
    ''' The list box is cleared first, so for a Nothing or empty list it is left empty and False is
    ''' returned. Types outside the five known codes add no line.
    ''' </summary>
    Public Function DisplaySystemObjectList(ByRef Objs As List(Of TSSystemObject), ByRef LstBox As ListBox) As Boolean

        Dim lp As Integer
        Dim ObjProp As TSSystemObjectProperties
        Dim tSO As TSSystemObject
        Dim tStr As String
        Dim DevString As String

        LstBox.Items.Clear()

        If IsNothing(Objs) Then Return False
        If Objs.Count = 0 Then Return False

        For lp = 0 To Objs.Count - 1

            tSO = Objs.Item(lp)
            ObjProp = GetSystemObjectProperties(Objs.Item(lp))
            DevString = ""

            Select Case tSO.ObjectType

                Case &H20

                    DevString = "Device - " & tSO.ObjectName

                Case &H22

                    DevString = "Timer - " & tSO.ObjectName

                Case &H23

                    ' The temperature sensor is listed without its name.
                    DevString = "Temperature Sensor"

                Case &H21

                    DevString = "Variable - " & tSO.ObjectName

                Case &H24

                    DevString = "Macro - " & tSO.ObjectName

            End Select

            If DevString <> "" Then LstBox.Items.Add(DevString)

        Next

        Return True

    End Function

    Public Function EncodeSystemObjects(ByRef Objs As List(Of TSSystemObject)) As List(Of clsTSDataFileEntry)

        Dim tNewDE As clsTSDataFileEntry
        Dim tOBJ As TSSystemObject
        Dim ReturnList As New List(Of clsTSDataFileEntry)

        If IsNothing(Objs) Then Return ReturnList

        For Each tOBJ In Objs

            tNewDE = New clsTSDataFileEntry
            ' Name entry: ID2 &H80 marks it, VAL2 carries the type, VAL3 the ID, and the name is
            ' the payload with DataLength counted in characters.
            tNewDE.ID1 = 0
            tNewDE.ID2 = &H80
            tNewDE.VAL3 = tOBJ.ObjectID
            tNewDE.VAL2 = tOBJ.ObjectType
            tNewDE.Word2 = 0
            tNewDE.DataLength = tOBJ.ObjectName.Length
            tNewDE.DataString = tOBJ.ObjectName
            ReturnList.Add(tNewDE)


            tNewDE = New clsTSDataFileEntry
            tNewDE.ID1 = 0
            ' Data entry: the type sits in ID2 rather than VAL2, and VAL2 carries the subtype.
            tNewDE.ID2 = tOBJ.ObjectType
            tNewDE.VAL3 = tOBJ.ObjectID
            tNewDE.VAL2 = tOBJ.ObjectSubType
            tNewDE.Word2 = tOBJ.ObjectSubValue

            If IsNothing(tOBJ.ObjectData) Then
                tNewDE.DataLength = 0
            Else
                tNewDE.DataLength = tOBJ.ObjectData.Count
            End If

            ' The payload list is assigned directly; a Nothing payload is stored as Nothing with
            ' length 0.
            tNewDE.DataBytes = tOBJ.ObjectData
            ReturnList.Add(tNewDE)

        Next

        Return ReturnList

    End Function

    Public Function DecodeSystemObject(ByRef Objs As List(Of TSSystemObject), DE As clsTSDataFileEntry) As Boolean

        Dim lp As Integer
        Dim tObj As TSSystemObject
        Dim tstr As String
        Dim Found As Integer

        If IsNothing(Objs) Then Objs = New List(Of TSSystemObject)

        tObj = New TSSystemObject

        ' A name entry adds a new object with no data. If the name is already in the list, the
        ' entry is ignored and False is returned.
        If DE.ID2 = &H80 Then

            tstr = DE.DataString

            'Determine if the name is in use
            For lp = 0 To Objs.Count - 1
                If Objs.Item(lp).ObjectName = tstr Then
                    Return False
                End If
            Next

            tObj.ObjectName = tstr
            tObj.ObjectID = DE.VAL3
            tObj.ObjectType = DE.VAL2

            Objs.Add(tObj)

            Return True

        Else

            Found = -1

            For lp = 0 To Objs.Count - 1

                ' A data entry is matched to an existing object by type and ID; for example, ID2
                ' &H22 with VAL3 3 updates timer 3.
                If Objs.Item(lp).ObjectType = DE.ID2 And Objs.Item(lp).ObjectID = DE.VAL3 Then

                    tObj = Objs.Item(lp)
                    Found = lp
                    Exit For

                End If

            Next

            tObj.ObjectData = DE.DataBytes
            tObj.ObjectSubType = DE.VAL2
            tObj.ObjectSubValue = DE.Word2

            ' When there is no match, the payload is kept as a new object with no name.
            If Found = -1 Then

                tObj.ObjectType = DE.ID2
                tObj.ObjectID = DE.VAL3
                Objs.Add(tObj)

            Else

                ' Structures are copies, so the updated object has to be stored back at its index.
                Objs.Item(Found) = tObj

            End If

            Return True

        End If


    End Function

    Public Function GetSystemObjectName(Objs As List(Of TSSystemObject), Type As Byte, Index As Byte)

        Dim TS As TSSystemObject

        ' Returns "" when the list is empty or no object matches the type and ID.
        If Objs.Count = 0 Then Return ""

        For Each TS In Objs

            If TS.ObjectType = Type And TS.ObjectID = Index Then Return TS.ObjectName

        Next

        Return ""

    End Function

    Public Function GetSystemObject(Objs As List(Of TSSystemObject), Type As Byte, Index As Byte) As TSSystemObject

        Dim TS As TSSystemObject
        Dim Retvar As TSSystemObject

        For Each TS In Objs

            If TS.ObjectType = Type And TS.ObjectID = Index Then Return TS

        Next

        ' With no match, Retvar still holds default values: every field is zero or Nothing, so
        ' ObjectType is 0.
        Return Retvar

    End Function

    ''' <summary>
    ''' Reverses the payload builders; types &amp;H23 and &amp;H24 and unknown types return a record
    ''' with only default values.
    ''' </summary>
    Public Function GetSystemObjectProperties(Obj As TSSystemObject) As TSSystemObjectProperties

        Dim RetStruct As TSSystemObjectProperties
        Dim tStr As String
        Dim TimeDate As DateTime
        Dim ConvTemp As Byte()

        RetStruct = New TSSystemObjectProperties

        Select Case Obj.ObjectType

            Case &H20
                'Device

                tStr = GetStringFromByteList(Obj.ObjectData, 0, Obj.ObjectData.Count)
                ' The IP is the first 4 characters, and Mid from 6 skips the divider at position
                ' 5. For example, "abcd|Mfr|M1" leaves "Mfr|M1", which is split at its first "|"
                ' into manufacturer "Mfr" and model "M1".
                RetStruct.IP = Mid(tStr, 1, 4)
                tStr = Mid(tStr, 6)

                RetStruct.Manufacturer = Mid(tStr, 1, InStr(tStr, "|") - 1)
                RetStruct.Model = Mid(tStr, InStr(tStr, "|") + 1)
                ' Port and protocol come from the object header, not the payload.
                RetStruct.Port = Obj.ObjectSubValue
                RetStruct.Protocol = Obj.ObjectSubType
                RetStruct.LDEIndex = LibraryHelpers.GetEthernetLibraryIndex(RetStruct.Manufacturer, RetStruct.Model)

            Case &H22
                'Timer

                If Obj.ObjectData.Count = 0 Then

                    ' An empty timer payload decodes as a 1-unit interval timer.
                    RetStruct.Interval = 1
                    RetStruct.TimerType = 1

                ElseIf Obj.ObjectSubType = 1 Then

                    '1 = Interval
                    RetStruct.Interval = GetU32ValueFromByteArray(Obj.ObjectData.ToArray, 0)
                    ' Reads the 4-byte interval followed by the units byte at index 4, matching
                    ' the layout of CreateTimerObject.
                    RetStruct.IntervalUnits = Obj.ObjectData.Item(4)

                ElseIf Obj.ObjectSubType = 2 Then

                    '2 = Daily
                    RetStruct.Daily = Obj.ObjectData.ToArray

                ElseIf Obj.ObjectSubType = 3 Then

                    '3 = Single
                    TimeDate = New DateTime(2016, Obj.ObjectData.Item(0), Obj.ObjectData.Item(1), Obj.ObjectData.Item(2), Obj.ObjectData.Item(3), 0)
                    ' The stored bytes are month, day, hour and minute; the year is fixed and
                    ' seconds are 0, and a day that does not exist in that month throws.
                    RetStruct.SingleDay = TimeDate

                End If

            Case &H23
            'Temperature Source

            Case &H21
                'Variable

                RetStruct.VariableType = Obj.ObjectSubType

                Select Case RetStruct.VariableType

                    Case 1
                        ' Variable is an Integer
                        ConvTemp = Obj.ObjectData.ToArray
                        ' The payload is most significant byte first, so it is reversed before
                        ' BitConverter reads it; at least 4 bytes are required.
                        Array.Reverse(ConvTemp)

                        RetStruct.VariableInitialValue = BitConverter.ToInt32(ConvTemp, 0)

                    Case 2
                        ' Variable is a string
                        If Obj.ObjectData.Count = 0 Then
                            RetStruct.VariableInitialValue = ""
                        Else
                            RetStruct.VariableInitialValue = GetStringFromByteList(Obj.ObjectData, 0, Obj.ObjectData.Count)
                        End If

                    Case 3
                        ' Variable is a Boolean
                        RetStruct.VariableInitialValue = 0

                        ' Any nonzero first byte gives "1", otherwise "0"; at least one payload
                        ' byte is required.
                        If Obj.ObjectData.Item(0) <> 0 Then RetStruct.VariableInitialValue = 1

                End Select

            Case &H24
            'Macro


        End Select

        Return RetStruct

    End Function

End Module

''' <summary>
''' Every field, including port and protocol, is held as text.
''' </summary>
Friend Structure fstruct
    Dim Filename As String
    Dim Manufacturer As String
    Dim Type As String
    Dim Version As String
    Dim Protocol As String
    Dim Port As String
    Dim DeviceType As String
    Dim Models As String
End Structure
