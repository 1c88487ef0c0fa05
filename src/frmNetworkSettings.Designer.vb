<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNetworkSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblNTPServerURL = New System.Windows.Forms.Label()
        Me.txtNTPURL = New System.Windows.Forms.TextBox()
        Me.lblDNS2 = New System.Windows.Forms.Label()
        Me.txtDNS2 = New System.Windows.Forms.TextBox()
        Me.lblDNS1 = New System.Windows.Forms.Label()
        Me.txtDNS1 = New System.Windows.Forms.TextBox()
        Me.lblGateway = New System.Windows.Forms.Label()
        Me.txtGateway = New System.Windows.Forms.TextBox()
        Me.lblMask = New System.Windows.Forms.Label()
        Me.txtMask = New System.Windows.Forms.TextBox()
        Me.lblIP = New System.Windows.Forms.Label()
        Me.txtIP = New System.Windows.Forms.TextBox()
        Me.chkAutoDNS = New System.Windows.Forms.CheckBox()
        Me.chkAutoPrivateAddress = New System.Windows.Forms.CheckBox()
        Me.rbnManualIP = New System.Windows.Forms.RadioButton()
        Me.rbnDHCP = New System.Windows.Forms.RadioButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtAdminPassword = New System.Windows.Forms.TextBox()
        Me.txtAdminName = New System.Windows.Forms.TextBox()
        Me.txtUserPassword = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnNetworkCancel = New System.Windows.Forms.Button()
        Me.btnNetworkOk = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(6, 6)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(284, 394)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblNTPServerURL)
        Me.TabPage1.Controls.Add(Me.txtNTPURL)
        Me.TabPage1.Controls.Add(Me.lblDNS2)
        Me.TabPage1.Controls.Add(Me.txtDNS2)
        Me.TabPage1.Controls.Add(Me.lblDNS1)
        Me.TabPage1.Controls.Add(Me.txtDNS1)
        Me.TabPage1.Controls.Add(Me.lblGateway)
        Me.TabPage1.Controls.Add(Me.txtGateway)
        Me.TabPage1.Controls.Add(Me.lblMask)
        Me.TabPage1.Controls.Add(Me.txtMask)
        Me.TabPage1.Controls.Add(Me.lblIP)
        Me.TabPage1.Controls.Add(Me.txtIP)
        Me.TabPage1.Controls.Add(Me.chkAutoDNS)
        Me.TabPage1.Controls.Add(Me.chkAutoPrivateAddress)
        Me.TabPage1.Controls.Add(Me.rbnManualIP)
        Me.TabPage1.Controls.Add(Me.rbnDHCP)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(276, 368)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblNTPServerURL
        '
        Me.lblNTPServerURL.AutoSize = True
        Me.lblNTPServerURL.Location = New System.Drawing.Point(17, 330)
        Me.lblNTPServerURL.Name = "lblNTPServerURL"
        Me.lblNTPServerURL.Size = New System.Drawing.Size(88, 13)
        Me.lblNTPServerURL.TabIndex = 15
        Me.lblNTPServerURL.Text = "NTP Server URL"
        '
        'txtNTPURL
        '
        Me.txtNTPURL.Location = New System.Drawing.Point(126, 327)
        Me.txtNTPURL.Name = "txtNTPURL"
        Me.txtNTPURL.Size = New System.Drawing.Size(120, 20)
        Me.txtNTPURL.TabIndex = 14
        '
        'lblDNS2
        '
        Me.lblDNS2.AutoSize = True
        Me.lblDNS2.Enabled = False
        Me.lblDNS2.Location = New System.Drawing.Point(20, 283)
        Me.lblDNS2.Name = "lblDNS2"
        Me.lblDNS2.Size = New System.Drawing.Size(107, 13)
        Me.lblDNS2.TabIndex = 13
        Me.lblDNS2.Text = "Alternate DNS server"
        '
        'txtDNS2
        '
        Me.txtDNS2.Enabled = False
        Me.txtDNS2.Location = New System.Drawing.Point(155, 280)
        Me.txtDNS2.Name = "txtDNS2"
        Me.txtDNS2.Size = New System.Drawing.Size(91, 20)
        Me.txtDNS2.TabIndex = 5
        '
        'lblDNS1
        '
        Me.lblDNS1.AutoSize = True
        Me.lblDNS1.Enabled = False
        Me.lblDNS1.Location = New System.Drawing.Point(20, 257)
        Me.lblDNS1.Name = "lblDNS1"
        Me.lblDNS1.Size = New System.Drawing.Size(99, 13)
        Me.lblDNS1.TabIndex = 11
        Me.lblDNS1.Text = "Primary DNS server"
        '
        'txtDNS1
        '
        Me.txtDNS1.Enabled = False
        Me.txtDNS1.Location = New System.Drawing.Point(155, 254)
        Me.txtDNS1.Name = "txtDNS1"
        Me.txtDNS1.Size = New System.Drawing.Size(91, 20)
        Me.txtDNS1.TabIndex = 4
        '
        'lblGateway
        '
        Me.lblGateway.AutoSize = True
        Me.lblGateway.Enabled = False
        Me.lblGateway.Location = New System.Drawing.Point(20, 176)
        Me.lblGateway.Name = "lblGateway"
        Me.lblGateway.Size = New System.Drawing.Size(86, 13)
        Me.lblGateway.TabIndex = 9
        Me.lblGateway.Text = "Default Gateway"
        '
        'txtGateway
        '
        Me.txtGateway.Enabled = False
        Me.txtGateway.Location = New System.Drawing.Point(155, 173)
        Me.txtGateway.Name = "txtGateway"
        Me.txtGateway.Size = New System.Drawing.Size(91, 20)
        Me.txtGateway.TabIndex = 3
        '
        'lblMask
        '
        Me.lblMask.AutoSize = True
        Me.lblMask.Enabled = False
        Me.lblMask.Location = New System.Drawing.Point(20, 150)
        Me.lblMask.Name = "lblMask"
        Me.lblMask.Size = New System.Drawing.Size(70, 13)
        Me.lblMask.TabIndex = 7
        Me.lblMask.Text = "Subnet Mask"
        '
        'txtMask
        '
        Me.txtMask.Enabled = False
        Me.txtMask.Location = New System.Drawing.Point(155, 147)
        Me.txtMask.Name = "txtMask"
        Me.txtMask.Size = New System.Drawing.Size(91, 20)
        Me.txtMask.TabIndex = 2
        '
        'lblIP
        '
        Me.lblIP.AutoSize = True
        Me.lblIP.Enabled = False
        Me.lblIP.Location = New System.Drawing.Point(20, 124)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Size = New System.Drawing.Size(58, 13)
        Me.lblIP.TabIndex = 5
        Me.lblIP.Text = "IP Address"
        '
        'txtIP
        '
        Me.txtIP.Enabled = False
        Me.txtIP.Location = New System.Drawing.Point(155, 121)
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(91, 20)
        Me.txtIP.TabIndex = 1
        '
        'chkAutoDNS
        '
        Me.chkAutoDNS.AutoSize = True
        Me.chkAutoDNS.Checked = True
        Me.chkAutoDNS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoDNS.Location = New System.Drawing.Point(20, 218)
        Me.chkAutoDNS.Name = "chkAutoDNS"
        Me.chkAutoDNS.Size = New System.Drawing.Size(186, 17)
        Me.chkAutoDNS.TabIndex = 0
        Me.chkAutoDNS.TabStop = False
        Me.chkAutoDNS.Text = "Obtain DNS settings automatically"
        Me.chkAutoDNS.UseVisualStyleBackColor = True
        '
        'chkAutoPrivateAddress
        '
        Me.chkAutoPrivateAddress.AutoSize = True
        Me.chkAutoPrivateAddress.Checked = True
        Me.chkAutoPrivateAddress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoPrivateAddress.Location = New System.Drawing.Point(20, 84)
        Me.chkAutoPrivateAddress.Name = "chkAutoPrivateAddress"
        Me.chkAutoPrivateAddress.Size = New System.Drawing.Size(222, 17)
        Me.chkAutoPrivateAddress.TabIndex = 0
        Me.chkAutoPrivateAddress.TabStop = False
        Me.chkAutoPrivateAddress.Text = "Use automatic private address as backup"
        Me.chkAutoPrivateAddress.UseVisualStyleBackColor = True
        '
        'rbnManualIP
        '
        Me.rbnManualIP.AutoSize = True
        Me.rbnManualIP.Location = New System.Drawing.Point(20, 43)
        Me.rbnManualIP.Name = "rbnManualIP"
        Me.rbnManualIP.Size = New System.Drawing.Size(147, 17)
        Me.rbnManualIP.TabIndex = 0
        Me.rbnManualIP.Text = "Enter IP address manually"
        Me.rbnManualIP.UseVisualStyleBackColor = True
        '
        'rbnDHCP
        '
        Me.rbnDHCP.AutoSize = True
        Me.rbnDHCP.Checked = True
        Me.rbnDHCP.Location = New System.Drawing.Point(20, 20)
        Me.rbnDHCP.Name = "rbnDHCP"
        Me.rbnDHCP.Size = New System.Drawing.Size(223, 17)
        Me.rbnDHCP.TabIndex = 0
        Me.rbnDHCP.TabStop = True
        Me.rbnDHCP.Text = "Obtain IP address automatically via DHCP"
        Me.rbnDHCP.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtAdminPassword)
        Me.TabPage2.Controls.Add(Me.txtAdminName)
        Me.TabPage2.Controls.Add(Me.txtUserPassword)
        Me.TabPage2.Controls.Add(Me.txtUserName)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(276, 368)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Authentication"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtAdminPassword
        '
        Me.txtAdminPassword.Location = New System.Drawing.Point(126, 148)
        Me.txtAdminPassword.Name = "txtAdminPassword"
        Me.txtAdminPassword.Size = New System.Drawing.Size(120, 20)
        Me.txtAdminPassword.TabIndex = 19
        '
        'txtAdminName
        '
        Me.txtAdminName.Location = New System.Drawing.Point(126, 122)
        Me.txtAdminName.Name = "txtAdminName"
        Me.txtAdminName.Size = New System.Drawing.Size(120, 20)
        Me.txtAdminName.TabIndex = 18
        '
        'txtUserPassword
        '
        Me.txtUserPassword.Location = New System.Drawing.Point(126, 68)
        Me.txtUserPassword.Name = "txtUserPassword"
        Me.txtUserPassword.Size = New System.Drawing.Size(120, 20)
        Me.txtUserPassword.TabIndex = 17
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(126, 42)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(120, 20)
        Me.txtUserName.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(32, 151)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Password"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(32, 125)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Username"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(186, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Web page administrator account login"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(32, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Password"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(32, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Username"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(147, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Web page user account login"
        '
        'btnNetworkCancel
        '
        Me.btnNetworkCancel.Location = New System.Drawing.Point(214, 409)
        Me.btnNetworkCancel.Name = "btnNetworkCancel"
        Me.btnNetworkCancel.Size = New System.Drawing.Size(76, 23)
        Me.btnNetworkCancel.TabIndex = 1
        Me.btnNetworkCancel.Text = "Cancel"
        Me.btnNetworkCancel.UseVisualStyleBackColor = True
        '
        'btnNetworkOk
        '
        Me.btnNetworkOk.Location = New System.Drawing.Point(132, 409)
        Me.btnNetworkOk.Name = "btnNetworkOk"
        Me.btnNetworkOk.Size = New System.Drawing.Size(76, 23)
        Me.btnNetworkOk.TabIndex = 2
        Me.btnNetworkOk.Text = "OK"
        Me.btnNetworkOk.UseVisualStyleBackColor = True
        '
        'frmNetworkSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(296, 442)
        Me.Controls.Add(Me.btnNetworkOk)
        Me.Controls.Add(Me.btnNetworkCancel)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmNetworkSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Network Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lblGateway As System.Windows.Forms.Label
    Friend WithEvents txtGateway As System.Windows.Forms.TextBox
    Friend WithEvents lblMask As System.Windows.Forms.Label
    Friend WithEvents txtMask As System.Windows.Forms.TextBox
    Friend WithEvents lblIP As System.Windows.Forms.Label
    Friend WithEvents txtIP As System.Windows.Forms.TextBox
    Friend WithEvents chkAutoDNS As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoPrivateAddress As System.Windows.Forms.CheckBox
    Friend WithEvents rbnManualIP As System.Windows.Forms.RadioButton
    Friend WithEvents rbnDHCP As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lblDNS2 As System.Windows.Forms.Label
    Friend WithEvents txtDNS2 As System.Windows.Forms.TextBox
    Friend WithEvents lblDNS1 As System.Windows.Forms.Label
    Friend WithEvents txtDNS1 As System.Windows.Forms.TextBox
    Friend WithEvents btnNetworkCancel As System.Windows.Forms.Button
    Friend WithEvents btnNetworkOk As System.Windows.Forms.Button
    Friend WithEvents txtAdminPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtAdminName As System.Windows.Forms.TextBox
    Friend WithEvents txtUserPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblNTPServerURL As System.Windows.Forms.Label
    Friend WithEvents txtNTPURL As System.Windows.Forms.TextBox
End Class
