' Edits a touchscreen project's system settings through a Settings structure that the caller must
' fill, with both page lists, before showing the form, together with CalledFrom. Load copies the
' values into the scroll bars, page combo box and password box. FormClosing copies them back and
' passes the whole structure to SaveSystemSettings on the calling touchscreen form. Every close,
' including btnClose, sends the edits back, so there is no cancel path.
Imports Device_Suite.mdTSSystemObjects

Public Class frmTSSettings
    '//==================================
    '// SETTINGS
    '//==================================
    Structure TSSystemSettings
        '//Start page
        Dim StartPageID As UInt16

        '//Display timeout (0 = always on)
        Dim ScreenTimeout As Byte

        '//Screen brightness
        Dim ScreenBrightness As Byte

        '//Page lists
        Dim PageNameList As List(Of String)
        ''' <summary>
        ''' Parallel to PageNameList: the ID at each index belongs to the page named at the same
        ''' index, so both lists must have the same length.
        ''' </summary>
        Dim PageIDList As List(Of UInt16)

        '//Password
        Dim Password As String

    End Structure
    Public Settings As TSSystemSettings

    '//==================================
    '// DECLARATIONS
    '//==================================

    '// General
    Public CalledFrom As Form


    Private Sub frmTSSettings_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        '//Update changes
        Settings.ScreenTimeout = scrTimeout.Value
        Settings.ScreenBrightness = scrBrightness.Value
        ' Nothing gives 0 for a UInt16, so if no name equals the combo text the start page ID
        ' stays 0; with duplicate names the first match wins.
        Settings.StartPageID = Nothing
        Settings.Password = txtPassword.Text

        If Settings.PageIDList.Count > 0 Then
            For i As Integer = 0 To Settings.PageIDList.Count - 1
                '//Get selected page name
                If Settings.PageNameList(i) = cboPages.Text Then
                    Settings.StartPageID = Settings.PageIDList(i)
                    Exit For
                End If
            Next
        End If

        '//Send settings back to screen
        If IsNothing(CalledFrom) = False Then
            ' Only a caller named frmTouchscreen receives the settings; with any other caller the
            ' edits are dropped on close.
            If CalledFrom.Name = "frmTouchscreen" Then
                CType(CalledFrom, frmTouchscreen).SaveSystemSettings(Settings)
            End If
        End If

    End Sub

    Private Sub frmTSSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        scrBrightness.Value = Settings.ScreenBrightness
        scrTimeout.Value = Settings.ScreenTimeout

        Dim StartPageName As String = ""

        '//Add pages to combobox and select start page
        If Settings.PageIDList.Count > 0 Then
            For i As Integer = 0 To Settings.PageIDList.Count - 1
                cboPages.Items.Add(Settings.PageNameList(i))
                ' The combo holds names only, so the start page is found by its ID and shown by
                ' its name; closing maps the text back to an ID.
                If Settings.PageIDList(i) = Settings.StartPageID Then
                    '//Select this page
                    StartPageName = Settings.PageNameList(i)
                    cboPages.Text = StartPageName
                End If
            Next
        End If

        txtPassword.Text = Settings.Password

    End Sub

    Private Sub scrBrightness_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scrBrightness.ValueChanged
        lblBrightness.Text = scrBrightness.Value & "%"
    End Sub

    Private Sub scrTimeout_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scrTimeout.ValueChanged
        ' A timeout of 0 keeps the display on; other values show as seconds, e.g. 30 gives "30s".
        If scrTimeout.Value = 0 Then
            lblTimeout.Text = "Always on"
        Else
            lblTimeout.Text = scrTimeout.Value & "s"
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
