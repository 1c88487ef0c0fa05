''' <summary>
''' Converts the settings of on-screen objects to and from compact byte layouts, and moves whole
''' page lists to and from data file entries. Each object type code from &amp;H3 to &amp;H8 has its
''' own fixed layout: X and Y first, usually width and height next, then a flags byte, then image
''' IDs and values. The encoders write that layout and GetObjectProperties reads it back from the
''' same offsets. The memory estimate and the image list depend on those same lengths and offsets.
''' Encoding emits page entries before object entries, and decoding rebuilds pages entry by entry,
''' so it relies on that order. Device command names from LibDataEthernet are grouped separately
''' into requests and their matching returns.
''' </summary>
Module mdTSObjects

    ''' <summary>
    ''' Holds the fields of every object type together, and each encoder reads only the subset its
    ''' layout needs. UsedImages is filled only when decoding.
    ''' </summary>
    Structure TSObjectProperties
        Dim X As UInt16
        Dim Y As UInt16
        Dim Width As UInt16
        Dim Height As UInt16
        Dim Visible As Boolean
        Dim Active As Boolean
        Dim Reversed As Boolean
        Dim Alignment As Byte

        Dim Image1ID As UInt16
        Dim Image2ID As UInt16
        Dim Image3ID As UInt16

        Dim HoldPeriod As Byte

        Dim FontSize As Byte
        ''' <summary>
        ''' Only R, G and B are stored, so alpha is lost on encoding and comes back as fully opaque.
        ''' </summary>
        Dim Colour As System.Drawing.Color
        Dim InitialString As String
        ''' <summary>
        ''' This is written as its own byte and is not taken from the string, so it must equal the
        ''' number of bytes the string adds; the decoder reads exactly this many bytes from offset
        ''' 10.
        ''' </summary>
        Dim InitialStringLength As Byte

        Dim MinValue As Int16
        Dim MaxValue As Int16
        Dim InitialValue As Int16

        Dim Image3Width As UInt16
        Dim Image3Height As UInt16

        ''' <summary>
        ''' Holds the number of image IDs present in the decoded layout: 0 for active text, 1 for
        ''' static text, 2 for button, bargraph and switch, and 3 for slider.
        ''' </summary>
        Dim UsedImages As Byte
    End Structure

    Structure TSSelectedObjects
        Dim PageID As Int32
        Dim ObjectID As Int32
        Dim Name As String
        Dim X As Int32
        Dim Y As Int32
        Dim Width As Int32
        Dim Height As Int32
        Dim X1 As Int32
        Dim Y1 As Int32
        Dim X2 As Int32
        Dim Y2 As Int32
    End Structure


    ''' <summary>
    ''' Builds a 14-byte layout read back by type &amp;H3. X, Y, Width and Height fill offsets 0 to
    ''' 7, flags are at 8, the two image IDs at 9 and 11, and HoldPeriod at 13.
    ''' </summary>
    Public Function CreateButtonObject(BO As TSObjectProperties) As List(Of Byte)

        Dim data As New List(Of Byte)

        Dim flags As Byte = 0

        AddU16ValueToByteList(data, BO.X)
        AddU16ValueToByteList(data, BO.Y)

        AddU16ValueToByteList(data, BO.Width)
        AddU16ValueToByteList(data, BO.Height)

        ' Flag bit 0 means visible and bit 1 means active. The encoders below share these bits,
        ' and bargraph and slider add bit 2 for Reversed.
        If (BO.Visible = True) Then
            flags = flags + 1
        End If
        If (BO.Active = True) Then
            flags = flags + 2
        End If


        data.Add(flags)

        AddU16ValueToByteList(data, BO.Image1ID)
        AddU16ValueToByteList(data, BO.Image2ID)

        data.Add(BO.HoldPeriod)

        Return data

    End Function

    ''' <summary>
    ''' Builds the 12-byte layout for type &amp;H4: the same header as a button but with one image
    ''' ID at 9 and HoldPeriod at 11.
    ''' </summary>
    Public Function CreateStaticTextObject(BO As TSObjectProperties) As List(Of Byte)

        Dim data As New List(Of Byte)

        Dim flags As Byte = 0

        AddU16ValueToByteList(data, BO.X)
        AddU16ValueToByteList(data, BO.Y)

        AddU16ValueToByteList(data, BO.Width)
        AddU16ValueToByteList(data, BO.Height)

        If (BO.Visible = True) Then
            flags = flags + 1
        End If
        If (BO.Active = True) Then
            flags = flags + 2
        End If

        data.Add(flags)

        AddU16ValueToByteList(data, BO.Image1ID)

        data.Add(BO.HoldPeriod)

        Return data

    End Function

    ''' <summary>
    ''' The type &amp;H5 layout has no width or height, so flags sit at offset 4, font size at 5,
    ''' RGB at 6 to 8, the length byte at 9 and the text from 10. The decoder takes the size from
    ''' the object record instead.
    ''' </summary>
    Public Function CreateActiveTextObject(BO As TSObjectProperties) As List(Of Byte)

        Dim data As New List(Of Byte)

        Dim flags As Byte = 0

        AddU16ValueToByteList(data, BO.X)
        AddU16ValueToByteList(data, BO.Y)

        If (BO.Visible = True) Then
            flags = flags + 1
        End If
        If (BO.Active = True) Then
            flags = flags + 2
        End If
        ' Alignment 0 sets bit 3 and alignment 2 sets bit 4, while 1 or any other value sets
        ' neither. For example, a visible, active item with alignment 2 gives flags 1+2+16 = 19.
        If (BO.Alignment = 0) Then
            flags = flags + 8
        End If
        If (BO.Alignment = 2) Then
            flags = flags + 16
        End If

        data.Add(flags)

        data.Add(BO.FontSize)

        data.Add(BO.Colour.R)
        data.Add(BO.Colour.G)
        data.Add(BO.Colour.B)

        data.Add(BO.InitialStringLength)

        AddStringToByteList(data, BO.InitialString)

        Return data

    End Function

    ''' <summary>
    ''' Builds the 19-byte type &amp;H6 layout: two image IDs at 9 and 11, then signed minimum,
    ''' maximum and initial values at 13, 15 and 17.
    ''' </summary>
    Public Function CreateBargraphObject(BO As TSObjectProperties) As List(Of Byte)

        Dim data As New List(Of Byte)

        Dim flags As Byte = 0

        AddU16ValueToByteList(data, BO.X)
        AddU16ValueToByteList(data, BO.Y)

        AddU16ValueToByteList(data, BO.Width)
        AddU16ValueToByteList(data, BO.Height)

        If (BO.Visible = True) Then
            flags = flags + 1
        End If
        If (BO.Active = True) Then
            flags = flags + 2
        End If
        If (BO.Reversed = True) Then
            flags = flags + 4
        End If

        data.Add(flags)

        AddU16ValueToByteList(data, BO.Image1ID)
        AddU16ValueToByteList(data, BO.Image2ID)

        AddS16ValueToByteList(data, BO.MinValue)
        AddS16ValueToByteList(data, BO.MaxValue)
        AddS16ValueToByteList(data, BO.InitialValue)

        Return data

    End Function

    ''' <summary>
    ''' Builds the 25-byte type &amp;H7 layout: three image IDs at 9, 11 and 13, signed values at
    ''' 15, 17 and 19, and the third image's width and height at 21 and 23.
    ''' </summary>
    Public Function CreateSliderObject(BO As TSObjectProperties) As List(Of Byte)

        Dim data As New List(Of Byte)

        Dim flags As Byte = 0

        AddU16ValueToByteList(data, BO.X)
        AddU16ValueToByteList(data, BO.Y)

        AddU16ValueToByteList(data, BO.Width)
        AddU16ValueToByteList(data, BO.Height)

        If (BO.Visible = True) Then
            flags = flags + 1
        End If
        If (BO.Active = True) Then
            flags = flags + 2
        End If
        If (BO.Reversed = True) Then
            flags = flags + 4
        End If

        data.Add(flags)

        AddU16ValueToByteList(data, BO.Image1ID)
        AddU16ValueToByteList(data, BO.Image2ID)
        AddU16ValueToByteList(data, BO.Image3ID)

        AddS16ValueToByteList(data, BO.MinValue)
        AddS16ValueToByteList(data, BO.MaxValue)
        AddS16ValueToByteList(data, BO.InitialValue)

        AddU16ValueToByteList(data, BO.Image3Width)
        AddU16ValueToByteList(data, BO.Image3Height)

        Return data

    End Function

    ''' <summary>
    ''' Builds the 14-byte type &amp;H8 layout, which matches a button except that offset 13 holds
    ''' the initial value as a single byte.
    ''' </summary>
    Public Function CreateSwitchObject(BO As TSObjectProperties) As List(Of Byte)

        Dim data As New List(Of Byte)

        Dim flags As Byte = 0

        AddU16ValueToByteList(data, BO.X)
        AddU16ValueToByteList(data, BO.Y)

        AddU16ValueToByteList(data, BO.Width)
        AddU16ValueToByteList(data, BO.Height)

        If (BO.Visible = True) Then
            flags = flags + 1
        End If
        If (BO.Active = True) Then
            flags = flags + 2
        End If

        data.Add(flags)

        AddU16ValueToByteList(data, BO.Image1ID)
        AddU16ValueToByteList(data, BO.Image2ID)

        ' CByte raises an OverflowException for values outside 0 to 255, so only such initial
        ' values can be encoded.
        data.Add(CByte(BO.InitialValue))

        Return data

    End Function

    ''' <summary>
    ''' Chooses fixed offsets by object type and reads them from the raw object data. An unknown
    ''' type returns defaults with Alignment 1 and UsedImages 0. Data shorter than the layout raises
    ''' an out-of-range exception when the flags or later single bytes are indexed.
    ''' </summary>
    Public Function GetObjectProperties(Obj As TSObjectStruct) As TSObjectProperties

        Dim ret As New TSObjectProperties

        ' Set to 1 by default because 1 is the value no flag bit encodes, so types without
        ' alignment report the same value as unflagged active text.
        ret.Alignment = 1

        Dim data As List(Of Byte) = Obj.ObjectData

        Select Case Obj.ObjectType
            Case &H3 'Button
                ret.X = GetU16ValueFromByteList(data, 0)
                ret.Y = GetU16ValueFromByteList(data, 2)
                ret.Width = GetU16ValueFromByteList(data, 4)
                ret.Height = GetU16ValueFromByteList(data, 6)

                ' Bits are tested separately, so a flags byte of 3 gives both Visible and Active.
                If ((data(8) And &H1) = 1) Then
                    ret.Visible = True
                End If
                If ((data(8) And &H2) = &H2) Then
                    ret.Active = True
                End If

                ret.Image1ID = GetU16ValueFromByteList(data, 9)
                ret.Image2ID = GetU16ValueFromByteList(data, 11)

                ret.HoldPeriod = data(13)

                ret.UsedImages = 2

            Case &H4
                ret.X = GetU16ValueFromByteList(data, 0)
                ret.Y = GetU16ValueFromByteList(data, 2)
                ret.Width = GetU16ValueFromByteList(data, 4)
                ret.Height = GetU16ValueFromByteList(data, 6)

                If ((data(8) And &H1) = 1) Then
                    ret.Visible = True
                End If
                If ((data(8) And &H2) = &H2) Then
                    ret.Active = True
                End If

                ret.Image1ID = GetU16ValueFromByteList(data, 9)

                ret.HoldPeriod = data(11)

                ret.UsedImages = 1

            Case &H5
                ret.X = GetU16ValueFromByteList(data, 0)
                ret.Y = GetU16ValueFromByteList(data, 2)

                If ((data(4) And &H1) = 1) Then
                    ret.Visible = True
                End If
                If ((data(4) And &H2) = &H2) Then
                    ret.Active = True
                End If

                ret.Alignment = 1

                ' If both bits 3 and 4 are set, the later test wins and the result is 2.
                If ((data(4) And &H8) = &H8) Then
                    ret.Alignment = 0
                End If

                If ((data(4) And &H10) = &H10) Then
                    ret.Alignment = 2
                End If

                ret.FontSize = data(5)
                Dim c As System.Drawing.Color
                ' The three-argument FromArgb gives an alpha of 255.
                c = System.Drawing.Color.FromArgb(data(6), data(7), data(8))
                ret.Colour = c

                ret.InitialStringLength = data(9)
                ' Reads as many bytes as the stored length byte says, not as many as the data
                ' holds.
                ret.InitialString = GetStringFromByteList(data, 10, ret.InitialStringLength)

                ' The layout carries no size, so the width and height come from the object record.
                ret.Width = Obj.Width
                ret.Height = Obj.Height

                ret.UsedImages = 0

            Case &H6
                ret.X = GetU16ValueFromByteList(data, 0)
                ret.Y = GetU16ValueFromByteList(data, 2)
                ret.Width = GetU16ValueFromByteList(data, 4)
                ret.Height = GetU16ValueFromByteList(data, 6)

                If ((data(8) And &H1) = 1) Then
                    ret.Visible = True
                End If
                If ((data(8) And &H2) = &H2) Then
                    ret.Active = True
                End If
                If ((data(8) And &H4) = &H4) Then
                    ret.Reversed = True
                End If

                ret.Image1ID = GetU16ValueFromByteList(data, 9)
                ret.Image2ID = GetU16ValueFromByteList(data, 11)

                ret.MinValue = GetS16ValueFromByteList(data, 13)
                ret.MaxValue = GetS16ValueFromByteList(data, 15)
                ret.InitialValue = GetS16ValueFromByteList(data, 17)

                ret.UsedImages = 2

            Case &H7
                ret.X = GetU16ValueFromByteList(data, 0)
                ret.Y = GetU16ValueFromByteList(data, 2)
                ret.Width = GetU16ValueFromByteList(data, 4)
                ret.Height = GetU16ValueFromByteList(data, 6)

                If ((data(8) And &H1) = 1) Then
                    ret.Visible = True
                End If
                If ((data(8) And &H2) = &H2) Then
                    ret.Active = True
                End If
                If ((data(8) And &H4) = &H4) Then
                    ret.Reversed = True
                End If

                ret.Image1ID = GetU16ValueFromByteList(data, 9)
                ret.Image2ID = GetU16ValueFromByteList(data, 11)
                ret.Image3ID = GetU16ValueFromByteList(data, 13)

                ret.MinValue = GetS16ValueFromByteList(data, 15)
                ret.MaxValue = GetS16ValueFromByteList(data, 17)
                ret.InitialValue = GetS16ValueFromByteList(data, 19)

                ret.Image3Width = GetU16ValueFromByteList(data, 21)
                ret.Image3Height = GetU16ValueFromByteList(data, 23)

                ret.UsedImages = 3

            Case &H8
                ret.X = GetU16ValueFromByteList(data, 0)
                ret.Y = GetU16ValueFromByteList(data, 2)
                ret.Width = GetU16ValueFromByteList(data, 4)
                ret.Height = GetU16ValueFromByteList(data, 6)

                If ((data(8) And &H1) = 1) Then
                    ret.Visible = True
                End If
                If ((data(8) And &H2) = &H2) Then
                    ret.Active = True
                End If


                ret.Image1ID = GetU16ValueFromByteList(data, 9)
                ret.Image2ID = GetU16ValueFromByteList(data, 11)

                ' The single stored byte is widened into the Int16 field, so it reads back as 0 to
                ' 255.
                ret.InitialValue = data(13)

                ret.UsedImages = 2

        End Select

        Return ret

    End Function

    ''' <summary>
    ''' Returns the image IDs in layout order, using the same per-type count as UsedImages. Active
    ''' text and unknown types return an empty list.
    ''' </summary>
    Public Function GetObjectImageIDList(Obj As TSObjectStruct) As List(Of UInt16)

        Dim ret As New List(Of UInt16)

        Dim OBjProps As TSObjectProperties = GetObjectProperties(Obj)

        Select Case Obj.ObjectType

            Case &H4
                ret.Add(OBjProps.Image1ID)

            Case &H3, &H6, &H8
                ret.Add(OBjProps.Image1ID)
                ret.Add(OBjProps.Image2ID)

            Case &H7
                ret.Add(OBjProps.Image1ID)
                ret.Add(OBjProps.Image2ID)
                ret.Add(OBjProps.Image3ID)

        End Select

        Return ret

    End Function

    ''' <summary>
    ''' Estimates storage as each item's layout length plus 10. A page counts its name length plus
    ''' 10, and each object counts its encoded data length plus 10. Object names and unknown types
    ''' are not counted.
    ''' </summary>
    Public Function GetObjectMemoryUsage(ByRef Pages As List(Of TSPageStruct)) As UInt64

        If IsNothing(Pages) Then
            Return 0
        End If

        Dim total As UInt64 = 0

        For Each aPage In Pages

            ' For example, a page named "Main" holding one button and one active text of length 5
            ' gives 14 + 24 + 25 = 63.
            total = total + aPage.PageName.Length + 10


            If Not IsNothing(aPage.Objects) Then
                For Each aObj In aPage.Objects

                    Select Case aObj.ObjectType

                        Case &H3
                            ' Each fixed size is the layout length plus 10: button 14, static text
                            ' 12, bargraph 19, slider 25 and switch 14.
                            total = total + 24

                        Case &H4
                            total = total + 22

                        Case &H5
                            ' Active text has 10 header bytes, plus the string length stored at
                            ' offset 9, plus the 10 added to every item.
                            total = total + 20 + aObj.ObjectData(9)

                        Case &H6
                            total = total + 29

                        Case &H7
                            total = total + 35

                        Case &H8
                            total = total + 24

                    End Select

                Next
            End If

        Next
        Return total

    End Function

    ''' <summary>
    ''' Gives each page a name entry (second ID 1) and a background entry (second ID 2, with the
    ''' background ID in the fourth argument). Each object then gets a data entry whose second ID is
    ''' its type code, followed by a name entry with second ID &amp;H80. Entries that
    ''' CreateDataFileEntry returns as Nothing are dropped from the list.
    ''' </summary>
    Public Function EncodePageObjects(ByRef Pages As List(Of TSPageStruct)) As List(Of clsTSDataFileEntry)

        Dim list As New List(Of clsTSDataFileEntry)

        Dim de As clsTSDataFileEntry

        For Each aPage In Pages

            de = CreateDataFileEntry(&H20, 1, aPage.PageID, 0, aPage.PageName)
            If Not IsNothing(de) Then
                list.Add(de)
            End If

            de = CreateDataFileEntry(&H20, 2, aPage.PageID, aPage.BackgroundID, "")
            If Not IsNothing(de) Then
                list.Add(de)
            End If

            For Each aObj In aPage.Objects

                de = CreateDataFileEntry(&H20, CByte(aObj.ObjectType), aPage.PageID, aObj.ObjectID, aObj.ObjectData)
                If Not IsNothing(de) Then
                    list.Add(de)
                End If

                de = CreateDataFileEntry(&H20, &H80, aPage.PageID, aObj.ObjectID, aObj.ObjectName)
                If Not IsNothing(de) Then
                    list.Add(de)
                End If

            Next

        Next

        Return list

    End Function

    ''' <summary>
    ''' Merges one entry into the page list. Word1 is the page ID, and Word2 is the object ID, or
    ''' the background ID for second ID 2. Page entries create or update a page. Object entries need
    ''' the page to exist already and return False otherwise, which is why EncodePageObjects writes
    ''' page entries first.
    ''' </summary>
    Public Function DecodePageObject(ByRef Pages As List(Of TSPageStruct),
                                     DataEntry As clsTSDataFileEntry) As Boolean

        If IsNothing(Pages) Then
            Pages = New List(Of TSPageStruct)
        End If

        Dim newEntry As Boolean = False

        Dim pageID As UInt16 = DataEntry.Word1
        Dim objectID As UInt16 = DataEntry.Word2

        Dim Pg As TSPageStruct = GetPage(Pages, pageID)
        ' A returned PageID of 0 is taken to mean the page is not in the list yet.
        If (Pg.PageID = 0) Then
            newEntry = True
            Pg.PageID = pageID
        End If

        Select Case DataEntry.ID2

            Case &H1
                Dim data As List(Of Byte) = DataEntry.Data.ToList
                Pg.PageName = GetStringFromByteList(data, 0, CUShort(DataEntry.DataLength))
                ' Changes to Pg are stored back into the list only through AddNewPageToPageList or
                ' EditPage.
                If (newEntry = True) Then
                    AddNewPageToPageList(Pages, Pg.PageName, pageID)
                Else
                    EditPage(Pages, pageID, Pg)
                End If

                Return True

            Case &H2
                Pg.BackgroundID = DataEntry.Word2
                If (newEntry = True) Then
                    ' A new page is added with an empty name, then fetched again so the background
                    ' can be written onto the stored record.
                    AddNewPageToPageList(Pages, "", pageID)
                    Pg = GetPage(Pages, pageID)
                    Pg.BackgroundID = DataEntry.Word2
                    EditPage(Pages, pageID, Pg)
                Else
                    EditPage(Pages, pageID, Pg)
                End If

                Return True

            ' Page entries have already returned, so this path only continues, with an object
            ' entry, when the page exists.
            Case Else
                If (newEntry = True) Then
                    Return False
                End If

        End Select

        newEntry = False

        ' An ObjectID of 0 is taken to mean that no such object exists on the page.
        Dim obj As TSObjectStruct = GetObject(Pg.Objects, objectID)
        If (obj.ObjectID = 0) Then
            newEntry = True
        End If

        ' A name entry sets only the name, and a data entry sets only the type and data. Either
        ' may arrive first, and both merge into the same object by ID.
        If (DataEntry.ID2 = &H80) Then
            obj.ObjectID = objectID
            Dim data As List(Of Byte) = DataEntry.Data.ToList
            obj.ObjectName = GetStringFromByteList(data, 0, CUShort(DataEntry.DataLength))
        Else
            obj.ObjectID = objectID
            obj.ObjectType = DataEntry.ID2
            obj.ObjectData = DataEntry.Data.ToList
        End If


        If (newEntry = True) Then
            Pg.Objects.Add(obj)
        Else
            ' An existing object is replaced at the first position that has a matching ID.
            For j = 0 To Pg.Objects.Count - 1
                If Pg.Objects(j).ObjectID = objectID Then
                    Pg.Objects(j) = obj
                    Return True
                End If
            Next
        End If

        Return True

    End Function

    ''' <summary>
    ''' Searches pages in list order and returns the name of the first object with that ID. It
    ''' returns an empty string when no page holds a match.
    ''' </summary>
    Public Function GetObjectName(Pages As List(Of TSPageStruct), ObjectID As UInt16) As String

        If (Pages.Count = 0) Then
            Return ""
        End If

        Dim ret As String

        For Each aPage In Pages
            If aPage.Objects.Count > 0 Then
                For Each aObj In aPage.Objects
                    If (aObj.ObjectID = ObjectID) Then
                        ret = aObj.ObjectName
                        Return ret
                    End If
                Next
            End If
        Next

        Return ""

    End Function

    ''' <summary>
    ''' Holds one request command. The two lists run in parallel: position k of ReturnIndex and
    ''' position k of ReturnName describe the same return command.
    ''' </summary>
    Structure TSDeviceCommandData
        Dim RequestName As String
        Dim RequestIndex As Integer
        Dim ReturnName As List(Of String)
        Dim ReturnIndex As List(Of Integer)
    End Structure

    ''' <summary>
    ''' Command names are slash-separated paths. For example, "Motor/Speed/Request" at index 0
    ''' becomes a request named "Motor Speed", and "Motor/Speed/Return/Value" at index 1 then adds 1
    ''' and "Value" to that request. Names are tested for "Request" before "Return". A return is
    ''' attached only to requests listed before it. Any exception makes the function return Nothing
    ''' instead of a list.
    ''' </summary>
    Public Function GetDeviceCommandData(LDEIndex As Integer) As List(Of TSDeviceCommandData)

        Dim result As New List(Of TSDeviceCommandData)

        Try

            For i = 0 To LibDataEthernet(LDEIndex).CommandNames.Count - 1

                Dim cmdName As String = LibDataEthernet(LDEIndex).CommandNames.Item(i)

                If cmdName.Contains("Request") Then

                    Dim aTSDCM As New TSDeviceCommandData
                    aTSDCM.ReturnIndex = New List(Of Integer)
                    aTSDCM.ReturnName = New List(Of String)
                    aTSDCM.RequestIndex = i
                    aTSDCM.RequestName = cmdName.Replace("/Request", "").Replace("/", " ")
                    result.Add(aTSDCM)

                ElseIf cmdName.Contains("Return") Then

                    ' InStr is 1-based, so the length of pos - 1 keeps the text before "/Return".
                    ' A name that contains "Return" but not "/Return" gives a length of -1, which
                    ' makes Mid throw, so the whole call returns Nothing.
                    Dim cmd As String = Mid(cmdName, 1, InStr(cmdName, "/Return") - 1).Replace("/", " ")

                    If result.Count > 0 Then
                        For j = 0 To result.Count - 1
                            ' Row is a copy of the structure, but its lists are shared references,
                            ' so adding to them updates the stored request without writing row
                            ' back.
                            Dim row As TSDeviceCommandData = result.Item(j)
                            If row.RequestName = cmd Then
                                row = result.Item(j)
                                row.ReturnIndex.Add(i)
                                row = result.Item(j)
                                ' The return name is the text after the last slash.
                                row.ReturnName.Add(Mid(cmdName, InStrRev(cmdName, "/") + 1))
                            End If
                        Next
                    End If

                End If

            Next

            Return result

        Catch ex As Exception

            Return Nothing

        End Try

    End Function


End Module
