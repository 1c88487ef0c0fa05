''' <summary>
''' Edits a network configuration held in the public NetworkSettings structure. Load copies the
''' structure into radio buttons, check boxes and text boxes, and OK copies the controls back and
''' calls ApplyNetworkSettings on CallingForm. The DHCP and manual radio buttons and the two auto
''' check boxes enable, disable and clear the address boxes through EnableIP and DisableIP, so the
''' check states decide which boxes keep text. While the user types, each address box's TextChanged
''' handler moves focus along IP, Mask, Gateway, DNS1 and DNS2, then to the OK button, except while
''' UpdatingTextBoxes is set.
''' </summary>
Public Class frmNetworkSettings
    Const MaxEMailAddresses As Byte = 10
    ''' <summary>
    ''' Must be set before OK is clicked, because OK reads its Name with no Nothing check; that Name
    ''' decides which form type it is cast to.
    ''' </summary>
    Public CallingForm As Form

    ' Data structures to pass info back and forth
    Public Structure structNetworkSettings
        ''' <summary>
        ''' The address fields are byte arrays converted to and from dotted text by
        ''' IPString2ByteArray and IPByteArray2String, while the string fields are copied to and
        ''' from their text boxes unchanged.
        ''' </summary>
        Dim DHCP As Boolean
        Dim AutoDNS As Boolean
        Dim AutoPrivate As Boolean
        Dim IP() As Byte
        Dim Mask() As Byte
        Dim Gateway() As Byte
        Dim DNS1() As Byte
        Dim DNS2() As Byte
        Dim NTPURL As String
        Dim UUsername As String
        Dim UPassword As String
        Dim AUsername As String
        Dim APassword As String
    End Structure
    ''' <summary>
    ''' This is a Structure field, so a caller reading it gets a copy; OK writes into this field, so
    ''' only a read made after OK sees the new values.
    ''' </summary>
    Public NetworkSettings As structNetworkSettings

    ''' <summary>
    ''' True only while Load fills the text boxes; each address TextChanged handler exits at once
    ''' while it is set, so filling one box cannot clear the next box or move focus.
    ''' </summary>
    Private UpdatingTextBoxes As Boolean = False

    Private Sub frmNetworkSettings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If IsNothing(NetworkSettings) Then
            NetworkSettings = New structNetworkSettings
        Else
            ' The check states are set before any text is filled because their CheckedChanged
            ' handlers clear boxes: DHCP or auto private address runs DisableIP, which empties IP,
            ' mask and gateway, and auto DNS empties both DNS boxes; filling afterwards keeps the
            ' loaded text.
            rbnDHCP.Checked = NetworkSettings.DHCP
            rbnManualIP.Checked = Not (rbnDHCP.Checked)
            chkAutoPrivateAddress.Checked = NetworkSettings.AutoPrivate
            chkAutoDNS.Checked = NetworkSettings.AutoDNS

            ' Fill the text boxes - change any 0.0.0.0 to blanks to display
            ' the 0.0.0.0 potential entry effect
            '
            UpdatingTextBoxes = True

            txtIP.Text = IPByteArray2String(NetworkSettings.IP)
            If txtIP.Text = "0.0.0.0" Then txtIP.Text = ""
            txtMask.Text = IPByteArray2String(NetworkSettings.Mask)
            If txtMask.Text = "0.0.0.0" Then txtMask.Text = ""
            txtGateway.Text = IPByteArray2String(NetworkSettings.Gateway)
            If txtGateway.Text = "0.0.0.0" Then txtGateway.Text = ""
            txtDNS1.Text = IPByteArray2String(NetworkSettings.DNS1)
            If txtDNS1.Text = "0.0.0.0" Then txtDNS1.Text = ""
            txtDNS2.Text = IPByteArray2String(NetworkSettings.DNS2)
            If txtDNS2.Text = "0.0.0.0" Then txtDNS2.Text = ""

            txtNTPURL.Text = NetworkSettings.NTPURL

            txtUserName.Text = NetworkSettings.UUsername
            txtUserPassword.Text = NetworkSettings.UPassword
            txtAdminName.Text = NetworkSettings.AUsername
            txtAdminPassword.Text = NetworkSettings.APassword

            UpdatingTextBoxes = False
        End If
    End Sub

    ''' <summary>
    ''' Unchecking re-enables the DNS boxes but does not restore text cleared earlier. rbnManualIP
    ''' unchecks this box, which lands in the Else branch and so reopens DNS entry for manual
    ''' addressing.
    ''' </summary>
    Private Sub chkAutoDNS_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAutoDNS.CheckedChanged
        If chkAutoDNS.Checked Then
            lblDNS1.Enabled = False
            lblDNS2.Enabled = False
            txtDNS1.Enabled = False
            txtDNS2.Enabled = False
            txtDNS1.Text = ""
            txtDNS2.Text = ""
        Else
            lblDNS1.Enabled = True
            lblDNS2.Enabled = True
            txtDNS1.Enabled = True
            txtDNS2.Enabled = True
        End If
    End Sub

    Private Sub rbnManualIP_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbnManualIP.CheckedChanged
        If rbnManualIP.Checked Then
            ' Unchecking both auto boxes fires their handlers, but the auto private handler only
            ' calls EnableIP under DHCP, so EnableIP is called here to open IP, mask and gateway
            ' regardless. Disabling both boxes keeps manual mode from switching automatic options
            ' back on.
            chkAutoDNS.Checked = False
            chkAutoDNS.Enabled = False
            chkAutoPrivateAddress.Checked = False
            chkAutoPrivateAddress.Enabled = False
            EnableIP()
        End If
    End Sub

    Private Sub rbnDHCP_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbnDHCP.CheckedChanged
        If rbnDHCP.Checked Then
            ' Both auto boxes are unlocked but keep their checked state, and the manual address
            ' boxes are emptied, so switching to DHCP discards typed addresses.
            chkAutoDNS.Enabled = True
            chkAutoPrivateAddress.Enabled = True
            DisableIP()
        End If
    End Sub

    Private Sub btnNetworkCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnNetworkCancel.Click
        ' Closes without touching NetworkSettings, so it keeps the values it had when the form
        ' loaded.
        Close()
    End Sub

    Private Sub btnNetworkOk_Click(sender As System.Object, e As System.EventArgs) Handles btnNetworkOk.Click
        ' Disabled boxes were emptied by DisableIP or the auto DNS handler, so their empty text is
        ' what IPString2ByteArray converts here.
        NetworkSettings.DHCP = rbnDHCP.Checked
        NetworkSettings.AutoDNS = chkAutoDNS.Checked
        NetworkSettings.AutoPrivate = chkAutoPrivateAddress.Checked
        NetworkSettings.IP = IPString2ByteArray(txtIP.Text)
        NetworkSettings.Mask = IPString2ByteArray(txtMask.Text)
        NetworkSettings.Gateway = IPString2ByteArray(txtGateway.Text)
        NetworkSettings.DNS1 = IPString2ByteArray(txtDNS1.Text)
        NetworkSettings.DNS2 = IPString2ByteArray(txtDNS2.Text)
        NetworkSettings.NTPURL = txtNTPURL.Text
        NetworkSettings.UUsername = txtUserName.Text
        NetworkSettings.UPassword = txtUserPassword.Text
        NetworkSettings.AUsername = txtAdminName.Text
        NetworkSettings.APassword = txtAdminPassword.Text

        ' Only a calling form named frmTouchscreen or frmKeypad is told to apply the new values;
        ' with any other name the settings are stored and the form closes without a callback.
        If CallingForm.Name = "frmTouchscreen" Then
            CType(CallingForm, frmTouchscreen).ApplyNetworkSettings()
        End If
        If CallingForm.Name = "frmKeypad" Then
            CType(CallingForm, frmKeypad).ApplyNetworkSettings()
        End If
        Me.Close()

    End Sub

    Private Sub txtIP_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtIP.KeyPress
        ' Setting Handled to True makes the text box drop the key, so CheckIPKeyPress decides
        ' which characters reach the box; the same check guards all five address boxes.
        e.Handled = CheckIPKeyPress(Asc(e.KeyChar), txtIP)
    End Sub

    Private Sub txtMask_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtMask.KeyPress
        e.Handled = CheckIPKeyPress(Asc(e.KeyChar), txtMask)
    End Sub

    Private Sub txtGateway_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtGateway.KeyPress
        e.Handled = CheckIPKeyPress(Asc(e.KeyChar), txtGateway)
    End Sub

    Private Sub txtDNS1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDNS1.KeyPress
        e.Handled = CheckIPKeyPress(Asc(e.KeyChar), txtDNS1)
    End Sub

    Private Sub txtDNS2_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDNS2.KeyPress
        e.Handled = CheckIPKeyPress(Asc(e.KeyChar), txtDNS2)
    End Sub

    Private Sub txtIP_TextChanged(sender As Object, e As System.EventArgs) Handles txtIP.TextChanged
        If UpdatingTextBoxes Then Exit Sub
        ' When HandleIPAddressTyping returns True, the next box in the chain is emptied before it
        ' gets focus, so the user types it afresh.
        If HandleIPAddressTyping(txtIP) Then
            ' Beyond the number of allowed characters, so switch to next box
            txtMask.Text = ""
            txtMask.Focus()
        End If
    End Sub

    Private Sub txtMask_TextChanged(sender As Object, e As System.EventArgs) Handles txtMask.TextChanged
        If UpdatingTextBoxes Then Exit Sub
        If HandleIPAddressTyping(txtMask) Then
            ' Beyond the number of allowed characters, so switch to next box
            txtGateway.Text = ""
            txtGateway.Focus()
        End If
    End Sub

    Private Sub txtGateway_TextChanged(sender As Object, e As System.EventArgs) Handles txtGateway.TextChanged
        If UpdatingTextBoxes Then Exit Sub
        If HandleIPAddressTyping(txtGateway) Then
            ' Beyond the number of allowed characters, so switch to next box
            If Not txtDNS1.Enabled Then Exit Sub
            txtDNS1.Text = ""
            txtDNS1.Focus()
        End If
    End Sub

    Private Sub txtDNS1_TextChanged(sender As Object, e As System.EventArgs) Handles txtDNS1.TextChanged
        If UpdatingTextBoxes Then Exit Sub
        If HandleIPAddressTyping(txtDNS1) Then
            ' Beyond the number of allowed characters, so switch to next box
            txtDNS2.Text = ""
            txtDNS2.Focus()
        End If
    End Sub

    Private Sub txtDNS2_TextChanged(sender As Object, e As System.EventArgs) Handles txtDNS2.TextChanged
        If UpdatingTextBoxes Then Exit Sub
        ' The last box in the chain clears nothing and sends focus straight to OK.
        If HandleIPAddressTyping(txtDNS2) Then
            ' Beyond the number of allowed characters, so switch to next box
            btnNetworkOk.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Hides only the label and box; OK still copies txtNTPURL.Text into NTPURL, so a hidden box
    ''' passes its text through.
    ''' </summary>
    Public Sub HideNTP()
        lblNTPServerURL.Visible = False
        txtNTPURL.Visible = False
    End Sub

    Private Sub chkAutoPrivateAddress_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAutoPrivateAddress.CheckedChanged
        ' Unchecking reopens the IP boxes only under DHCP, because under manual IP rbnManualIP has
        ' already opened them and disabled this box.
        If chkAutoPrivateAddress.Checked Then
            DisableIP()
        Else
            If rbnDHCP.Checked Then
                EnableIP()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the text as well as disabling the boxes, so OK converts empty strings for IP, mask
    ''' and gateway after DHCP or auto private address.
    ''' </summary>
    Public Sub DisableIP()
        lblIP.Enabled = False
        txtIP.Enabled = False
        lblMask.Enabled = False
        txtMask.Enabled = False
        lblGateway.Enabled = False
        txtGateway.Enabled = False
        txtIP.Text = ""
        txtMask.Text = ""
        txtGateway.Text = ""
    End Sub

    ''' <summary>
    ''' Only enables the boxes; text cleared earlier by DisableIP is not restored.
    ''' </summary>
    Public Sub EnableIP()
        lblIP.Enabled = True
        txtIP.Enabled = True
        lblMask.Enabled = True
        txtMask.Enabled = True
        lblGateway.Enabled = True
        txtGateway.Enabled = True
    End Sub

End Class
