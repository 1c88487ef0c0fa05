' Implements the property panel and page tree of a screen-layout editor form: moving and resizing
' the selected objects, showing and editing their properties, and adding, renaming, removing and
' giving backgrounds to pages. Edits made through text boxes, buttons and arrow steps are first
' applied to each record in SelectedObjects, then passed on to the matching object in
' CurrentPage.Objects through MoveObject or ResizeObject, and DrawPage runs once after the loop.
' SetSelectedObjectProperties reads those records back into the panel whenever the selection
' changes. SetPageTreeview keeps tvwPages in step with Pages, using node names of the form
' "pid<page>" and "pid<page>oid<object>", and tvwPages_AfterSelect turns a clicked node back into
' page and object IDs. Edits that change the layout set bChanges.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel


Partial Public Class frmTouchscreen
    Inherits System.Windows.Forms.Form

    'User Interface variables


    Public Sub MoveSelectedObjects(ByVal dx As Integer, ByVal dy As Integer)
        'Purpose: Move the selected object(s) on the page

        Dim ObjectProperties As TSSelectedObjects

        If SelectedObjects.Count = 0 Then Exit Sub

        bChanges = True

        For i As Integer = 0 To SelectedObjects.Count - 1
            ObjectProperties = SelectedObjects.Item(i)


            ' Worked case: with X = 100, Width = 40 and dx = -85, the left edge would be 100 - 85
            ' - 20 = -5, so this object is skipped. The "/" operator divides as floating point, so
            ' a width of 41 gives a half-width of 20.5.
            If ObjectProperties.X + dx - ObjectProperties.Width / 2 < 0 Then Continue For
            If ObjectProperties.Y + dy - ObjectProperties.Height / 2 < 0 Then Continue For
            If ObjectProperties.X + dx + ObjectProperties.Width / 2 >= ScreenWidth Then Continue For
            If ObjectProperties.Y + dy + ObjectProperties.Height / 2 >= ScreenHeight Then Continue For


            ' The centre and both corner coordinates move by the same amount, so the object keeps
            ' its size.
            ObjectProperties.X += dx
            ObjectProperties.X1 += dx
            ObjectProperties.X2 += dx
            ObjectProperties.Y += dy
            ObjectProperties.Y1 += dy
            ObjectProperties.Y2 += dy

            ' Writes the shifted record back into the selection before the page's own object list
            ' is moved by the same delta, so the selection and the page stay in agreement.
            SelectedObjects.Item(i) = ObjectProperties
            MoveObject(CurrentPage.Objects, CUShort(SelectedObjects.Item(i).ObjectID), dx, dy)

            ' The position boxes track the move only when exactly one object is selected; with
            ' several objects they are left blank.
            If SelectedObjects.Count = 1 Then
                txtSelectedControlX.Text = CStr(ObjectProperties.X)
                txtSelectedControlY.Text = CStr(ObjectProperties.Y)
            End If

        Next i

        ' Redraws once after all objects are handled rather than once per object.
        DrawPage()

    End Sub

    ''' <summary>
    ''' Makes the first selected object the reference point: the whole selection is shifted by the
    ''' distance that brings item 0 to (x, y), so the group keeps its layout. For example, with item
    ''' 0 at X = 50 and x = 80, dx is 30 for every object.
    ''' </summary>
    Public Sub MoveSelectedObjectTo(ByVal x As Integer, ByVal y As Integer)
        'Purpose: Derive the change required for the selected object and move it.

        Dim dx As Integer
        Dim dy As Integer

        If SelectedObjects.Count = 0 Then Exit Sub

        dx = x - CInt(SelectedObjects.Item(0).X)
        dy = y - CInt(SelectedObjects.Item(0).Y)

        MoveSelectedObjects(dx, dy)

    End Sub

    ''' <summary>
    ''' Each dimension changes only if the result stays above zero. After that, the object is
    ''' skipped when its right or bottom edge would reach the screen edge; the left and top edges
    ''' are not tested here.
    ''' </summary>
    Public Sub ResizeSelectedObjects(ByVal dw As Integer, ByVal dh As Integer)
        'Purpose: Resize the selected object(s) on the page

        Dim ObjectProperties As TSSelectedObjects

        If SelectedObjects.Count = 0 Then Exit Sub

        bChanges = True

        For i As Integer = 0 To SelectedObjects.Count - 1
            ObjectProperties = SelectedObjects.Item(i)


            ' Worked case: Width = 10 and dw = -10 gives 0, which is not above zero, so the width
            ' stays 10 while the height can still change.
            If ObjectProperties.Width + dw > 0 Then ObjectProperties.Width += dw
            If ObjectProperties.Height + dh > 0 Then ObjectProperties.Height += dh

            ' Skipping here happens before the write-back, so the record in SelectedObjects keeps
            ' its old size and ResizeObject is not called for this object.
            If ObjectProperties.X + ObjectProperties.Width / 2 >= ScreenWidth Then Continue For
            If ObjectProperties.Y + ObjectProperties.Height / 2 >= ScreenHeight Then Continue For

            SelectedObjects.Item(i) = ObjectProperties
            ResizeObject(CurrentPage.Objects, CUShort(SelectedObjects.Item(i).ObjectID), dw, dh)

            ' As with moving, the size boxes follow the change only for a single selection.
            If SelectedObjects.Count = 1 Then
                txtSelectedControlHeight.Text = CStr(ObjectProperties.Height)
                txtSelectedControlWidth.Text = CStr(ObjectProperties.Width)
            End If

        Next i

        DrawPage()
    End Sub

    ''' <summary>
    ''' Works like MoveSelectedObjectTo, but for size: the delta that gives item 0 the width w and
    ''' height h is applied to every selected object. For example, a width of 30 and w = 45 give dw
    ''' = 15 for all of them.
    ''' </summary>
    Public Sub ResizeSelectedObjectsTo(ByVal w As Integer, ByVal h As Integer)
        Dim dw As Integer
        Dim dh As Integer

        dw = w - CInt(SelectedObjects.Item(0).Width)
        dh = h - CInt(SelectedObjects.Item(0).Height)

        ResizeSelectedObjects(dw, dh)

    End Sub

    ''' <summary>
    ''' Enter moves focus from X to Y, then to Width and Height, with Height returning to Width.
    ''' Leaving a box raises its Validating event, and that event applies the value.
    ''' </summary>
    Private Sub txtSelectedControlX_KeyDown(ByVal sender As Object, e As KeyEventArgs) Handles txtSelectedControlX.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtSelectedControlY.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Any text that CDbl cannot parse throws and is caught, and values outside 0 to ScreenWidth
    ''' also cancel. A cancelled Validating keeps focus in the box until the value is corrected.
    ''' </summary>
    Private Sub txtSelectedControlX_Validating(sender As Object, e As CancelEventArgs) Handles txtSelectedControlX.Validating

        Try
            If CDbl(txtSelectedControlX.Text) < 0 Or CDbl(txtSelectedControlX.Text) > ScreenWidth Then
                e.Cancel = True
                Return
            End If
        Catch ex As Exception
            e.Cancel = True
            Return
        End Try

        ' Both boxes are read, so the object moves to the full (X, Y) pair. CInt rounds half to
        ' even, so "12.5" becomes 12.
        MoveSelectedObjectTo(CInt(txtSelectedControlX.Text), CInt(txtSelectedControlY.Text))


    End Sub

    Private Sub txtSelectedControlY_KeyDown(ByVal sender As Object, e As KeyEventArgs) Handles txtSelectedControlY.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtSelectedControlWidth.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the X box, checked against ScreenHeight instead of ScreenWidth.
    ''' </summary>
    Private Sub txtSelectedControlY_Validating(sender As Object, e As CancelEventArgs) Handles txtSelectedControlY.Validating
        Try
            If CDbl(txtSelectedControlY.Text) < 0 Or CDbl(txtSelectedControlY.Text) > ScreenHeight Then
                e.Cancel = True
                Return
            End If
        Catch ex As Exception
            e.Cancel = True
            Return
        End Try

        MoveSelectedObjectTo(CInt(txtSelectedControlX.Text), CInt(txtSelectedControlY.Text))

    End Sub

    Private Sub txtSelectedControlWidth_KeyDown(ByVal sender As Object, e As KeyEventArgs) Handles txtSelectedControlWidth.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtSelectedControlHeight.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Width is bounded by ScreenWidth. A value that passes still goes through the positive-size
    ''' and edge guards in ResizeSelectedObjects.
    ''' </summary>
    Private Sub txtSelectedControlWidth_Validating(sender As Object, e As CancelEventArgs) Handles txtSelectedControlWidth.Validating
        Try
            If CDbl(txtSelectedControlWidth.Text) < 0 Or CDbl(txtSelectedControlWidth.Text) > ScreenWidth Then
                e.Cancel = True
                Return
            End If
        Catch ex As Exception
            e.Cancel = True
            Return
        End Try

        ResizeSelectedObjectsTo(CInt(txtSelectedControlWidth.Text), CInt(txtSelectedControlHeight.Text))

    End Sub


    Private Sub txtSelectedControlHeight_KeyDown(ByVal sender As Object, e As KeyEventArgs) Handles txtSelectedControlHeight.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtSelectedControlWidth.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Height is bounded by ScreenHeight, and the new size is applied through
    ''' ResizeSelectedObjectsTo using both size boxes.
    ''' </summary>
    Private Sub txtSelectedControlHeight_Validating(sender As Object, e As CancelEventArgs) Handles txtSelectedControlHeight.Validating
        Try
            If CDbl(txtSelectedControlHeight.Text) < 0 Or CDbl(txtSelectedControlHeight.Text) > ScreenHeight Then
                e.Cancel = True
                Return
            End If
        Catch ex As Exception
            e.Cancel = True
            Return
        End Try

        ResizeSelectedObjectsTo(CInt(txtSelectedControlWidth.Text), CInt(txtSelectedControlHeight.Text))

    End Sub


    ''' <summary>
    ''' Tab is caught as well as Enter, so leaving the name box with either key goes to the X box.
    ''' </summary>
    Private Sub txtSelectedObjectName_KeyDown(ByVal sender As Object, e As KeyEventArgs) Handles txtSelectedObjectName.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            txtSelectedControlX.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A rename applies only when one object is selected. The tree is rebuilt so the node shows the
    ''' new name, and CalculateUsage is run again.
    ''' </summary>
    Private Sub txtSelectedObjectName_Validating(sender As Object, e As CancelEventArgs) Handles txtSelectedObjectName.Validating
        If SelectedObjects.Count = 1 Then
            EditObjectName(CurrentPage.Objects, CUShort(SelectedObjects.Item(0).ObjectID), txtSelectedObjectName.Text)
            SetPageTreeview()
            CalculateUsage()
        End If

    End Sub

    ''' <summary>
    ''' Fills the property panel from the selection: nothing selected clears it, several objects
    ''' disable the fields that hold a single object's values, and one object fills them from the
    ''' page's own object data. A single object whose PageID is not the current page clears the
    ''' panel instead.
    ''' </summary>
    Public Sub SetSelectedObjectProperties()
        Dim sFilePath As String
        Dim ObjectData As TSObjectStruct
        Dim ObjectProperties As TSObjectProperties

        Dim Width As Integer
        Dim Height As Integer

        If IsNothing(SelectedObjects) = True Then Exit Sub

        If SelectedObjects.Count = 0 Then
            ClearSelectedObjectProperties()
        Else
            btnExportObject.Text = "Export Object"

            If SelectedObjects.Count > 1 Then
                'Selecting multiple objects, disable as appropriate...
                txtSelectedControlX.Text = ""
                txtSelectedControlY.Text = ""

                txtSelectedControlX.Enabled = False
                txtSelectedControlY.Enabled = False

                txtSelectedObjectName.Text = "Multiple Objects"
                txtSelectedObjectName.Enabled = False

                lblObjectFilename.Text = "Multiple Objects"

                chkActiveObject.Checked = False
                chkActiveObject.Enabled = False

                chkObjectVisible.Checked = False
                chkObjectVisible.Enabled = False

                txtValueMin.Enabled = False
                txtValueMax.Enabled = False
                txtInitialValue.Enabled = False

                txtValueMin.Text = ""
                txtValueMax.Text = ""
                txtInitialValue.Text = ""

                nudHoldTime.Enabled = False

                btnExportObject.Enabled = False

            Else
                'Selecting a single object, disable as appropriate...
                If SelectedObjects.Item(0).PageID = CurrentPage.PageID Then
                    btnExportObject.Enabled = True

                    'Populate text fields with the selected control's properties

                    txtSelectedControlX.Text = CStr(SelectedObjects.Item(0).X)
                    txtSelectedControlY.Text = CStr(SelectedObjects.Item(0).Y)

                    txtSelectedControlX.Enabled = True
                    txtSelectedControlY.Enabled = True

                    txtSelectedObjectName.Text = SelectedObjects.Item(0).Name
                    txtSelectedObjectName.Enabled = True

                    ' Position and name come from the selection record, but image, flags, hold
                    ' time and values are read from the page's object data.
                    ObjectData = GetObject(CurrentPage.Objects, CUShort(SelectedObjects.Item(0).ObjectID))
                    ObjectProperties = GetObjectProperties(ObjectData)

                    If ObjectProperties.Image1ID = 0 Then
                        lblObjectFilename.Text = ""
                    Else
                        sFilePath = GetImageFilePath(Images, ObjectProperties.Image1ID)
                        ' The label shows the name of the folder that holds the image, not the
                        ' file name: "a\b\Red\on.bmp" gives "Red". An image with no folder in its
                        ' path, such as text, shows no name.
                        lblObjectFilename.Text = IO.Path.GetFileName(IO.Path.GetDirectoryName(Replace(sFilePath, "\", "/")))
                    End If

                    chkActiveObject.Checked = ObjectProperties.Active
                    chkActiveObject.Enabled = True

                    chkObjectVisible.Checked = ObjectProperties.Visible
                    chkObjectVisible.Enabled = True

                    ' The hold control shows HoldPeriod divided by 10, with a stored value below
                    ' 10 raised to 10 first. For example, 25 shows 2.5 and 4 shows 1.0.
                    ' IgnoreHoldTimeUpdate is true only while the value is assigned here.
                    If ObjectData.ObjectType = TSObject.cButton Or ObjectData.ObjectType = TSObject.cSwitch Then
                        IgnoreHoldTimeUpdate = True

                        If ObjectProperties.HoldPeriod < 10 Then ObjectProperties.HoldPeriod = 10
                        nudHoldTime.Value = CDec(ObjectProperties.HoldPeriod / 10)

                        nudHoldTime.Enabled = True
                        IgnoreHoldTimeUpdate = False
                    Else
                        nudHoldTime.Enabled = False
                    End If


                    ' Text objects cannot be resized from the panel. The early exit also skips the
                    ' value fields and the size check below, so those boxes keep whatever they
                    ' held before.
                    If ObjectData.ObjectType = TSObject.cText Then
                        'Disable text height and width
                        txtSelectedControlWidth.Enabled = False
                        txtSelectedControlHeight.Enabled = False

                        btnSelectedObjectWidthInc.Enabled = False
                        btnSelectedObjectWidthDec.Enabled = False
                        btnSelectedObjectHeightInc.Enabled = False
                        btnSelectedObjectHeightDec.Enabled = False
                        Exit Sub

                    Else
                        txtSelectedControlWidth.Enabled = True
                        txtSelectedControlHeight.Enabled = True

                        btnSelectedObjectWidthInc.Enabled = True
                        btnSelectedObjectWidthDec.Enabled = True
                        btnSelectedObjectHeightInc.Enabled = True
                        btnSelectedObjectHeightDec.Enabled = True

                    End If

                    ' Minimum, maximum and initial values apply only to bar and slider indicators;
                    ' other types get blank, disabled value boxes.
                    If ObjectData.ObjectType = TSObject.cIndBar Or ObjectData.ObjectType = TSObject.cIndSlider Then
                        txtValueMax.Text = CStr(ObjectProperties.MaxValue)
                        txtValueMin.Text = CStr(ObjectProperties.MinValue)
                        txtInitialValue.Text = CStr(ObjectProperties.InitialValue)

                        txtValueMax.Enabled = True
                        txtValueMin.Enabled = True
                        txtInitialValue.Enabled = True

                    Else
                        txtValueMin.Enabled = False
                        txtValueMax.Enabled = False
                        txtInitialValue.Enabled = False

                        txtValueMin.Text = ""
                        txtValueMax.Text = ""
                        txtInitialValue.Text = ""


                    End If

                Else
                    'Clear object properties...
                    ClearSelectedObjectProperties()
                    btnExportObject.Enabled = False
                    Exit Sub
                End If

            End If

            'Check if there are multiple selections with different heights or widths
            Height = -1
            Width = -1

            For i As Integer = 0 To SelectedObjects.Count - 1
                If Width = -1 Then
                    Height = CInt(SelectedObjects.Item(i).Height)
                    Width = CInt(SelectedObjects.Item(i).Width)
                Else
                    ' Worked case: widths 40 and 40 with heights 20 and 30 pass the width test,
                    ' then set Height to -2.
                    If SelectedObjects.Item(i).Width <> Width Then
                        Width = -2
                        Exit For
                    ElseIf SelectedObjects.Item(i).Height <> Height Then
                        Height = -2
                        Exit For
                    End If
                End If
            Next i


            ' Matching sizes leave the size boxes enabled even for several objects. An edit then
            ' goes through ResizeSelectedObjectsTo, which applies item 0's delta to all of them.
            If Height = -2 Or Width = -2 Then
                txtSelectedControlHeight.Text = ""
                txtSelectedControlWidth.Text = ""

                txtSelectedControlHeight.Enabled = False
                txtSelectedControlWidth.Enabled = False
            Else
                txtSelectedControlHeight.Text = CStr(Height)
                txtSelectedControlWidth.Text = CStr(Width)

                txtSelectedControlHeight.Enabled = True
                txtSelectedControlWidth.Enabled = True
            End If

        End If

    End Sub
    ''' <summary>
    ''' When Picture1 holds an image, the export button is re-labelled to export that image instead
    ''' of an object.
    ''' </summary>
    Public Sub ClearSelectedObjectProperties()
        'Clear text fields so they do not contain meaningless properties
        If Not IsNothing(Picture1.Image) Then
            btnExportObject.Enabled = True
            btnExportObject.Text = "Export Image"
        Else
            btnExportObject.Enabled = False
            btnExportObject.Text = "Export Object"
        End If

        txtSelectedControlX.Text = ""
        txtSelectedControlY.Text = ""
        txtSelectedControlX.Enabled = False
        txtSelectedControlY.Enabled = False

        txtSelectedControlHeight.Text = ""
        txtSelectedControlWidth.Text = ""
        txtSelectedControlHeight.Enabled = False
        txtSelectedControlWidth.Enabled = False

        txtSelectedObjectName.Text = ""
        txtSelectedObjectName.Enabled = False

        chkActiveObject.Checked = False
        chkActiveObject.Enabled = False

        lblObjectFilename.Text = ""

        chkObjectVisible.Checked = False
        chkObjectVisible.Enabled = False

        txtValueMin.Text = ""
        txtValueMax.Text = ""
        txtInitialValue.Text = ""

        txtValueMin.Enabled = False
        txtValueMax.Enabled = False
        txtInitialValue.Enabled = False

        nudHoldTime.Enabled = False

    End Sub

    ''' <summary>
    ''' Page nodes are named "pid&lt;page&gt;" and object nodes "pid&lt;page&gt;oid&lt;object&gt;".
    ''' Mid is 1-based, so characters from position 4 onward hold the page ID.
    ''' </summary>
    Private Sub tvwPages_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvwPages.AfterSelect
        Dim PageID As Integer
        Dim ObjectID As Integer

        Dim sName As String

        ' With no tree or no selected node, SelectPage(-1) leaves no page selected and page
        ' commands are disabled.
        If tvwPages.Nodes.Count = 0 Then
            btnRemovePage.Enabled = False
            CMSTreeviewEdit.Enabled = False
            CMSTreeviewRemove.Enabled = False

            SelectPage(-1)

        ElseIf IsNothing(tvwPages.SelectedNode) = True Then

            btnRemovePage.Enabled = False

            CMSTreeviewEdit.Enabled = False
            CMSTreeviewRemove.Enabled = False

            SelectPage(-1)

        Else
            sName = tvwPages.SelectedNode.Name

            If tvwPages.SelectedNode.Level = 1 Then
                ' Worked case: for "pid12oid7", InStr finds "oid" at 6, so Mid(sName, 4, 2) gives
                ' page "12" and Mid(sName, 9) gives object "7".
                PageID = CInt(Mid(sName, 4, InStr(sName, "oid", CompareMethod.Binary) - 4))
                ObjectID = CInt(Mid(sName, InStr(sName, "oid", CompareMethod.Binary) + 3))
            Else
                PageID = CInt(Mid(sName, 4))
                ObjectID = -1
            End If

            btnRemovePage.Enabled = True
            CMSTreeviewEdit.Enabled = True
            CMSTreeviewRemove.Enabled = True

            SelectPage(PageID)

            ' Choosing an object node selects it on its page, fills the panel and clears the cut
            ' and copy flags before redrawing.
            If ObjectID <> -1 Then
                SelectObject(CUShort(PageID), CUShort(ObjectID))
                SetSelectedObjectProperties()
                SelectionCut = False
                SelectionCopy = False
                DrawPage()
            End If

            TabControl2.SelectedIndex = 0

        End If


    End Sub

    ''' <summary>
    ''' Runs in two passes. The first removes nodes whose page or object no longer exists. The
    ''' second adds nodes for new pages and objects and refreshes the text of existing ones, so each
    ''' node stays tied to its ID through its name.
    ''' </summary>
    Public Sub SetPageTreeview()
        'Purpose: Refresh Pages treeview with current page information

        Dim tnParent As TreeNode
        Dim tnChild As TreeNode
        Dim iIndex As Integer
        Dim iIndexSub As Integer
        Dim PageData As TSPageStruct
        Dim PageID As UShort
        Dim ObjectData As TSObjectStruct
        Dim ObjectID As UShort

        'Remove any child nodes if page not in list
        If tvwPages.Nodes.Count > 0 Then
            'Remove pages first
            For iIndex = tvwPages.Nodes.Count - 1 To 0 Step -1
                tnParent = tvwPages.Nodes(iIndex)
                PageID = CUShort(Mid(tnParent.Name, 4))
                PageData = GetPage(Pages, PageID)

                'If page is not in list, then remove from treeview
                If PageData.PageID = 0 Then
                    'Page is not in list, remove from treeview
                    tvwPages.Nodes.Remove(tnParent)
                Else
                    If tnParent.Nodes.Count > 0 Then
                        For iIndexSub = tnParent.Nodes.Count - 1 To 0 Step -1
                            tnChild = tnParent.Nodes(iIndexSub)
                            ' Removing the "pid<page>oid" prefix from a child node's name leaves
                            ' only the object ID.
                            ObjectID = CUShort(tnChild.Name.Replace("pid" & CUInt(PageID) & "oid", ""))
                            ObjectData = GetObject(PageData.Objects, ObjectID)

                            If ObjectData.ObjectID = 0 Then
                                'Remove object not in list from treeview
                                tnParent.Nodes.Remove(tnChild)
                            End If

                        Next iIndexSub
                    End If
                End If

            Next iIndex
        End If


        If Pages.Count > 0 Then
            For Each PageData In Pages

                ' Looks nodes up by name, so a page already shown is updated in place. New pages
                ' are added at the end of the tree.
                iIndex = tvwPages.Nodes.IndexOfKey("pid" & CUInt(PageData.PageID))

                If iIndex = -1 Then
                    'page is not in treeview, add it
                    tnParent = New TreeNode
                    tnParent.Name = "pid" & CUInt(PageData.PageID)
                    tnParent.Text = PageData.PageName
                    tvwPages.Nodes.Add(tnParent)
                    iIndex = tnParent.Index
                Else
                    'Page is in treeview, update it
                    tnParent = tvwPages.Nodes(iIndex)
                    tnParent.Text = PageData.PageName

                End If

                If Not IsNothing(PageData.Objects) Then

                    'Add child nodes
                    For Each ObjectData In PageData.Objects


                        iIndexSub = tvwPages.Nodes(iIndex).Nodes.IndexOfKey("pid" & CUInt(PageData.PageID) & "oid" & CUInt(ObjectData.ObjectID))
                        If iIndexSub = -1 Then
                            'Object is not in treeview, add it
                            tnChild = New TreeNode
                            tnChild.Name = "pid" & CUInt(PageData.PageID) & "oid" & CUInt(ObjectData.ObjectID)
                            tnChild.Text = ObjectData.ObjectName

                            tvwPages.Nodes(iIndex).Nodes.Add(tnChild)
                        Else
                            'Object is in treeview. Update it.
                            tvwPages.Nodes(iIndex).Nodes(iIndexSub).Text = ObjectData.ObjectName

                        End If

                    Next ObjectData
                End If
            Next PageData
        End If
    End Sub

    Private Sub CMSTreeviewAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMSTreeviewAdd.Click
        btnNewPage_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The ID is parsed as for a page node. On an object node such as "pid12oid7", the remaining
    ''' text "12oid7" fails CInt, the exception is caught, and nothing is renamed.
    ''' </summary>
    Private Sub CMSTreeviewEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMSTreeviewEdit.Click

        Dim sName As String
        Dim iID As Integer

        If IsNothing(tvwPages.SelectedNode) = True Then Exit Sub

        sName = InputBox("Enter new page name.", "Edit Page Name", tvwPages.SelectedNode.Text)

        ' InputBox returns an empty string on Cancel, so an empty name is treated as cancel.
        If sName = "" Then Exit Sub

        Try
            iID = CInt(Mid(tvwPages.SelectedNode.Name, 4))
            EditPageNameInPageList(Pages, iID, sName)
        Catch ex As Exception

        End Try


    End Sub

    Private Sub CMSTreeviewRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMSTreeviewRemove.Click
        btnRemovePage_Click(sender, e)
    End Sub

    Private Sub btnRemovePage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemovePage.Click

        If IsNothing(tvwPages.SelectedNode) = True Then
            'Nothing selected, disable functions
            btnRemovePage.Enabled = False
            Exit Sub
        End If

        'Remove selected page from list
        If tvwPages.SelectedNode.Level = 1 Then Exit Sub
        ' The page is removed from Pages before its node is removed, while SelectedNode still
        ' points to it.
        DeletePageFromPageList(Pages, CInt(Mid(tvwPages.SelectedNode.Name, 4)))

        'Remove page from treeview
        tvwPages.SelectedNode.Remove()

        If tvwPages.Nodes.Count = 0 Then
            btnRemovePage.Enabled = False
            CMSTreeviewEdit.Enabled = False
            CMSTreeviewRemove.Enabled = False
            SelectPage(-1)
        End If

        bChanges = True
    End Sub

    Private Sub btnNewPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNewPage.Click
        Dim iIndex As Integer
        Dim sDefaultText As String
        Dim sName As String

        Dim PageData As TSPageStruct

        ' Picks the lowest positive ID not in use. Each match increases the candidate and restarts
        ' the scan from the first page. With IDs 1, 2 and 4, for example, the result is 3.
        If Pages.Count = 0 Then
            iIndex = 1
        Else
            iIndex = 1

            While True
                For Each PageData In Pages
                    If PageData.PageID = iIndex Then
                        iIndex += 1
                        Continue While
                    End If
                Next PageData
                Exit While
            End While
        End If

        sDefaultText = "Page " & CStr(iIndex)

        sName = InputBox("Enter new page name.", "Add New Page", sDefaultText)

        If sName = "" Then Exit Sub

        'Add name to page list
        AddNewPageToPageList(Pages, sName, iIndex)

        ' The page is fetched after it is added so its background can be set, and EditPage then
        ' stores the change back under the same ID.
        PageData = GetPage(Pages, CUShort(iIndex))

        If Not IsNothing(CurrentPage) Then
            If CurrentPage.BackgroundID > 0 Then
                If MsgBox("Copy background image from current page?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    PageData.BackgroundID = CurrentPage.BackgroundID
                    EditPage(Pages, CUShort(iIndex), PageData)
                End If
            End If
        End If

        'Update treeview control
        SetPageTreeview()
        ' Clears the tree and object selection so the new page opens with nothing selected.
        tvwPages.SelectedNode = Nothing

        SelectedObjects.Clear()

        SelectPage(iIndex)

        btnRemovePage.Enabled = True
        CMSTreeviewEdit.Enabled = True
        CMSTreeviewRemove.Enabled = True


        bChanges = True

    End Sub

    Private Sub btnSelectBackgroundImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectBackgroundImage.Click
        Dim sFilePath As String

        OFD1.Filter = "Supported Graphics Files|*.bmp;*.jpg;*.png"
        ' Starts in a folder named after the screen size under the graphics path; for a 320 by 240
        ' screen the last folder is "320x240".
        OFD1.InitialDirectory = My.Settings.GraphicsFilePath & "\Backgrounds\" & CStr(ScreenWidth) & "x" & CStr(ScreenHeight)

        OFD1.Title = "Load Background Image"
        ' FileName is cleared before the dialog opens, so Cancel leaves it empty and the exit
        ' below applies.
        OFD1.FileName = ""

        OFD1.ShowDialog()
        sFilePath = OFD1.FileName

        If sFilePath = "" Then Exit Sub

        SetBackground(sFilePath)
    End Sub

    Private Sub btnRemoveBackground_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveBackground.Click

        Dim iIndex As Integer

        If Pages.Count = 0 Then Exit Sub

        bChanges = True

        ' The old background ID is passed before it is reset to 0.
        RemoveImageTest(Pages, Images, CurrentPage.BackgroundID)

        CurrentPage.BackgroundID = 0

        ' Writes the changed CurrentPage back over every entry in Pages with the same PageID, so
        ' the page list keeps the removal.
        For iIndex = 0 To Pages.Count - 1
            If Pages.Item(iIndex).PageID = CurrentPage.PageID Then
                Pages.Item(iIndex) = CurrentPage
            End If
        Next iIndex

        DrawPage()

        CalculateUsage()

    End Sub


    ''' <summary>
    ''' Each button changes the size by one unit through ResizeSelectedObjects, so the positive-size
    ''' and screen-edge guards apply here too.
    ''' </summary>
    Private Sub btnSelectedObjectWidthInc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectedObjectWidthInc.Click
        ResizeSelectedObjects(1, 0)
    End Sub

    Private Sub btnSelectedObjectWidthDec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectedObjectWidthDec.Click
        ResizeSelectedObjects(-1, 0)
    End Sub

    Private Sub btnSelectedObjectHeightInc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectedObjectHeightInc.Click
        ResizeSelectedObjects(0, 1)
    End Sub

    Private Sub btnSelectedObjectHeightDec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectedObjectHeightDec.Click
        ResizeSelectedObjects(0, -1)
    End Sub

    Private Sub chkUseTheme_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkUseTheme.CheckedChanged
        bUseTheme = chkUseTheme.Checked

    End Sub

    ''' <summary>
    ''' Dispatches on the tab's Name string, so a tab with any other name does nothing, and renaming
    ''' a tab stops its handler from running.
    ''' </summary>
    Private Sub TabControl1_Selected(ByVal sender As Object, ByVal e As TabControlEventArgs) Handles TabControl1.Selected
        Select Case TabControl1.SelectedTab.Name
            Case "tpBackgrounds"
                ShowBackgroundsTab()

            Case "tpButtons"
                ShowButtonsTab()

            Case "tpText"
                ShowTextTab()

            Case "tpBars"
                ShowBarsTab()

            Case "tpSliders"
                ShowSlidersTab()

            Case "tpSwitches"
                ShowSwitchesTab()

            Case "tpIndicators"
                ShowIndicatorsTab()

        End Select

    End Sub


End Class
