Option Strict On
Option Explicit On

''' <summary>
''' Module providing routines to manipulate a Page List (List(Of TSPageStruct))
''' </summary>
Module mdTSPageHandlers

    ''' <summary>
    ''' Pages are structures, so a page read from the list is a copy and changes must be written
    ''' back by index.
    ''' </summary>
    Public Structure TSPageStruct
        Dim PageID As UInt16
        Dim PageName As String
        Dim BackgroundID As UInt16
        Dim Objects As List(Of TSObjectStruct)
    End Structure

    ''' <summary>
    ''' ObjectData holds big-endian X at bytes 0-1, Y at 2-3, width at 4-5 and height at 6-7, with a
    ''' flags byte at 8 (at 4 for type 5).
    ''' </summary>
    Public Structure TSObjectStruct
        Dim ObjectID As UInt16
        Dim ObjectName As String
        Dim ObjectType As UInt16
        Dim ObjectData As List(Of Byte)
        Dim Width As UInt16
        Dim Height As UInt16
    End Structure

    ''' <summary>
    ''' Gets the Page Structure for the passed page ID.
    ''' </summary>
    Public Function GetPage(ByRef PageList As List(Of TSPageStruct), PageID As UInt16) As TSPageStruct
        For Each Page In PageList
            If Page.PageID = PageID Then Return Page
        Next
        ' For a structure Nothing is its default value, so a missing page comes back with PageID 0
        ' and no name or objects.
        Return Nothing
    End Function

    ''' <summary>
    ''' Deletes a page from the given page list, identifying which page to work on using the PageID
    ''' </summary>
    ''' <param name="Pages">The List(TSPageStruct) to remove the page from</param>
    ''' <param name="PageID">The ID value of the page to remove</param>
    ''' <returns>Whether this was successful or not</returns>
    Public Function DeletePageFromPageList(ByRef Pages As List(Of TSPageStruct), PageID As Integer) As Boolean

        'Is there anything to delete? If not, stop
        If Pages.Count = 0 Then Return False

        'Step through the list of pages looking for the Page ID we want to remove
        For n = 0 To Pages.Count - 1

            'Have we found the Page ID to delete?
            If Pages(n).PageID = PageID Then

                'Do delete
                Pages.RemoveAt(n)
                ' Returning straight after RemoveAt stops the loop from running on with the old
                ' upper bound, so only the first match is removed.
                Return True

            End If

        Next

        Return False
    End Function

    ''' <summary>
    ''' Adds a new Page to a Page List
    ''' </summary>
    ''' <param name="Pages">The page list to work on</param>
    ''' <param name="PageName">The Page Name to add</param>
    ''' <param name="PageID">The ID to assign to that page</param>
    Public Sub AddNewPageToPageList(ByRef Pages As List(Of TSPageStruct), PageName As String, PageID As Integer)

        ' need to create a new page an start its life as empty
        Dim CreatingThisPage As New TSPageStruct
        ' CUShort throws an OverflowException for IDs outside 0 to 65535. Nothing here rejects an
        ' ID already in the list.
        CreatingThisPage.PageID = CUShort(PageID)
        CreatingThisPage.PageName = PageName
        CreatingThisPage.BackgroundID = 0
        CreatingThisPage.Objects = New List(Of TSObjectStruct)

        ' add our new page to our existing page list
        Pages.Add(CreatingThisPage)

    End Sub

    ''' <summary>
    ''' Edit a page name in the provided page list.
    ''' </summary>
    ''' <param name="Pages">The Page List to work on</param>
    ''' <param name="PageID">The Page ID to locate</param>
    ''' <param name="NewName">The new name</param>
    Public Sub EditPageNameInPageList(ByRef Pages As List(Of TSPageStruct), PageID As Integer, NewName As String)
        If Pages.Count = 0 Then Return

        'Find the ID match
        For n = 0 To Pages.Count - 1

            If Pages(n).PageID = PageID Then

                ' The indexer returns a copy of the structure, so it is changed and then stored
                ' back.
                Dim Itm As TSPageStruct = Pages(n)
                Itm.PageName = NewName
                Pages(n) = Itm
                Return

            End If

        Next
    End Sub

    ''' <summary>
    ''' Deletes a page from the given page list, identifying which page to work on using the PageName
    ''' </summary>
    ''' <param name="Pages">The List(TSPageStruct) to remove the page from</param>
    ''' <param name="PageName">The name of the page to remove</param>
    ''' <returns>Whether this was successful or not</returns>
    Public Function DeletePageFromPageList(ByRef Pages As List(Of TSPageStruct), PageName As String) As Boolean

        'Is there anything to delete? If not, stop
        If Pages.Count = 0 Then Return False

        'Step through the list of pages looking for the page name we want to remove
        For n = Pages.Count - 1 To 0 Step -1

            'Have we found the page to delete?
            If Pages(n).PageName = PageName Then

                'Do delete
                Pages.RemoveAt(n)
                ' Because the search runs from the end, only the last page with this name is
                ' removed.
                Return True

            End If

        Next

        Return False
    End Function

    ''' <summary>
    ''' Adds a completely prepared Page to a page list. This will overwrite any existing page with the same
    ''' page ID.
    ''' </summary>
    ''' <param name="Pages">The Page List</param>
    ''' <param name="PageID">The Page ID of the Page to add</param>
    ''' <param name="NewPage">The Page Data to add</param>
    ''' <returns>If succesful or not</returns>
    Public Function EditPage(ByRef Pages As List(Of TSPageStruct), PageID As UInt16, NewPage As TSPageStruct) As Boolean
        If IsNothing(Pages) Then Return False

        For n = 0 To Pages.Count - 1
            If Pages(n).PageID = PageID Then
                ' The whole page is replaced, and NewPage's own PageID is not compared with
                ' PageID.
                Pages(n) = NewPage
                Return True
            End If
        Next

        Return False
    End Function

    Public Function GetPageID(ByRef PageList As List(Of TSPageStruct), PageName As String) As UInt16
        ' 0 is returned both for a missing list and for no match, as well as for a page whose ID
        ' is 0.
        If IsNothing(PageList) Then Return 0US
        For Each P In PageList
            If P.PageName = PageName Then Return P.PageID
        Next
        Return 0US
    End Function

    ''' <summary>
    ''' Adds a new object to an object list
    ''' </summary>
    ''' <param name="ObjList">The object List</param>
    ''' <param name="NewObj">The object to add</param>
    ''' <returns>If successful or not</returns>
    Public Function AddObject(ByRef ObjList As List(Of TSObjectStruct), NewObj As TSObjectStruct) As Boolean
        If IsNothing(ObjList) Then Return False
        ObjList.Add(NewObj)
        Return True
    End Function

    ''' <summary>
    ''' Deletes an object from the Object List with the given ID.
    ''' </summary>
    ''' <param name="ObjList">The Object List</param>
    ''' <param name="ObjID">The ID of the object to remove</param>
    ''' <returns>If successful or not</returns>
    Public Function RemoveObject(ByRef ObjList As List(Of TSObjectStruct), ObjID As UInt16) As Boolean
        If IsNothing(ObjList) Then Return False

        For n = 0 To ObjList.Count - 1
            If ObjList(n).ObjectID = ObjID Then
                ObjList.RemoveAt(n)
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Edits an object with the given ID with new details
    ''' </summary>
    ''' <param name="ObjList">The object list</param>
    ''' <param name="ObjID">The object ID to edit</param>
    ''' <param name="Obj">The details that the object should now have</param>
    ''' <returns>If successful or not</returns>
    Public Function EditObject(ByRef ObjList As List(Of TSObjectStruct), ObjID As UInt16, Obj As TSObjectStruct) As Boolean
        If IsNothing(ObjList) Then Return False

        For n = 0 To ObjList.Count - 1
            If ObjList(n).ObjectID = ObjID Then
                ObjList(n) = Obj
                Return True
            End If
        Next

        Return False
    End Function

    Public Function GetObject(ByRef ObjList As List(Of TSObjectStruct), ObjID As UInt16) As TSObjectStruct
        If IsNothing(ObjList) Then Return Nothing

        For Each Obj In ObjList
            If Obj.ObjectID = ObjID Then Return Obj
        Next

        Return Nothing
    End Function

    Public Function EditObjectName(ByRef ObjList As List(Of TSObjectStruct), ObjID As UInt16, ObjectName As String) As Boolean
        Dim Obj As TSObjectStruct = GetObject(ObjList, ObjID)
        If IsNothing(Obj) Then Return False
        Obj.ObjectName = ObjectName
        Return EditObject(ObjList, ObjID, Obj)
    End Function

    Public Function MoveObject(ByRef ObjList As List(Of TSObjectStruct), ObjID As UInt16, dX As Integer, dY As Integer) As Boolean
        ' Obj is a copy of the structure, but ObjectData is the same List instance, so the writes
        ' below change the stored object without calling EditObject.
        Dim Obj As TSObjectStruct = GetObject(ObjList, ObjID)
        If IsNothing(Obj) Then Return False
        If IsNothing(Obj.ObjectData) Then Return False

        Dim X As UInt16 = GetU16ValueFromObjectData(Obj, 0)
        ' X widens to Integer, so the sum can go negative and is clamped, e.g. X 10 with dX -15
        ' becomes 0.
        If X + dX < 0 Then X = 0 Else X = CUShort(X + dX)
        SetU16ValueIntoObjectData(Obj, 0, X)

        Dim Y As UInt16 = GetU16ValueFromObjectData(Obj, 2)
        If Y + dY < 0 Then Y = 0 Else Y = CUShort(Y + dY)
        SetU16ValueIntoObjectData(Obj, 2, Y)

        Return True
    End Function

    Public Function MoveObjectTo(ByRef ObjList As List(Of TSObjectStruct), ObjID As UInt16, X As UInt16, Y As UInt16) As Boolean
        Dim Obj As TSObjectStruct = GetObject(ObjList, ObjID)
        If IsNothing(Obj) OrElse IsNothing(Obj.ObjectData) Then Return False

        SetU16ValueIntoObjectData(Obj, 0, X)
        SetU16ValueIntoObjectData(Obj, 2, Y)

        Return True
    End Function

    Public Function ResizeObject(ByRef ObjList As List(Of TSObjectStruct), ObjID As UInt16, dW As Integer, dH As Integer) As Boolean
        Dim Obj As TSObjectStruct = GetObject(ObjList, ObjID)
        If IsNothing(Obj) OrElse IsNothing(Obj.ObjectData) Then Return False

        If Obj.ObjectType = 5 Then Return False 'Button images can't be resized

        Dim W As UInt16 = GetU16ValueFromObjectData(Obj, 4)
        ' Size is held at a minimum of 1, e.g. W 3 with dW -5 becomes 1.
        If W + dW < 1 Then W = 1 Else W = CUShort(W + dW)
        SetU16ValueIntoObjectData(Obj, 4, W)
        Dim H As UInt16 = GetU16ValueFromObjectData(Obj, 6)
        If H + dH < 1 Then H = 1 Else H = CUShort(H + dH)
        SetU16ValueIntoObjectData(Obj, 6, H)

        Return True
    End Function

    Public Function ResizeObjectTo(ByRef ObjList As List(Of TSObjectStruct), ObjID As UInt16, W As UInt16, H As UInt16) As Boolean
        Dim Obj As TSObjectStruct = GetObject(ObjList, ObjID)
        If IsNothing(Obj) OrElse IsNothing(Obj.ObjectData) Then Return False

        If Obj.ObjectType = 5 Then Return False 'Button images can't be resized

        SetU16ValueIntoObjectData(Obj, 4, W)
        SetU16ValueIntoObjectData(Obj, 6, H)

        Return True
    End Function

    ''' <summary>
    ''' Returns the smallest ID from 1 up that no object on any page uses, e.g. existing IDs 1, 2
    ''' and 4 give 3.
    ''' </summary>
    Public Function GetNextObjectID(ByRef PageList As List(Of TSPageStruct)) As UInt16
        Dim NewID As UInt16 = 1US
        If PageList.Count = 0 Then Return NewID

        Do
            For Each Page In PageList
                For Each Obj In Page.Objects
                    If Obj.ObjectID = NewID Then
                        NewID += 1US
                        ' The scan starts again from the first page, because an object already
                        ' passed may hold the new value.
                        GoTo Contine
                    End If
                Next
            Next
            Return NewID
Contine:
        Loop

        Return NewID
    End Function

    Public Function SetObjectVisible(ByRef Obj As TSObjectStruct, Visibile As Boolean) As Boolean
        Dim OffsetByte As Byte = 8

        If Obj.ObjectType = 5 Then
            OffsetByte = 4
        End If

        ' ObjectData must reach the flags byte, 9 bytes or 5 for type 5, or this indexing throws.
        Dim b As Byte = Obj.ObjectData(OffsetByte)

        'mask
        b = CByte(b And &HFE)

        If Visibile Then
            ' Bit 0 was cleared above, so adding 1 sets it, e.g. 06 becomes 07.
            b = CByte(b + 1)
        End If

        Obj.ObjectData(OffsetByte) = b

        Return True
    End Function

    Public Function SetObjectActive(ByRef Obj As TSObjectStruct, Active As Boolean) As Boolean
        Dim OffsetByte As Byte = 8

        If Obj.ObjectType = 5 Then
            OffsetByte = 4
        End If

        Dim b As Byte = Obj.ObjectData(OffsetByte)

        'mask
        b = CByte(b And &HFD)

        If Active Then
            ' Bit 1 was cleared above, so adding 2 sets it, e.g. 01 becomes 03.
            b = CByte(b + 2)
        End If

        Obj.ObjectData(OffsetByte) = b

        Return True
    End Function

    Private Function GetU16ValueFromObjectData(TSO As TSObjectStruct, Index As UInt16) As UInt16
        ' Reading past the end returns 0 rather than throwing. Bytes 01 2C read as 300.
        If Index + 1 >= TSO.ObjectData.Count Then Return 0US
        Dim Value As UInt16 = CUShort(TSO.ObjectData(Index) * 256)
        Value += TSO.ObjectData(Index + 1)
        Return Value
    End Function

    Private Function SetU16ValueIntoObjectData(TSO As TSObjectStruct, index As UInt16, Value As UInt16) As Boolean
        ' Data too short for both bytes is left unchanged and False is returned.
        If index + 1 >= TSO.ObjectData.Count Then Return False
        Dim BytesData() As Byte
        With TSO.ObjectData
            BytesData = BitConverter.GetBytes(Value)
            .Item(index) = BytesData(1)
            .Item(index + 1) = BytesData(0)
        End With
        Return True
    End Function
End Module
