<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeypad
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstButtons = New System.Windows.Forms.ListBox()
        Me.lblButtonLabel = New System.Windows.Forms.Label()
        Me.txtButtonLabel = New System.Windows.Forms.TextBox()
        Me.lstScript = New System.Windows.Forms.ListBox()
        Me.btnScriptDecoder = New System.Windows.Forms.Button()
        Me.btnNetworkSettings = New System.Windows.Forms.Button()
        Me.btnVolume = New System.Windows.Forms.Button()
        Me.cboProtocol = New System.Windows.Forms.ComboBox()
        Me.cboManufacturer = New System.Windows.Forms.ComboBox()
        Me.cboModel = New System.Windows.Forms.ComboBox()
        Me.lstCommands = New System.Windows.Forms.ListBox()
        Me.lblDeviceIP = New System.Windows.Forms.Label()
        Me.txtDeviceIP = New System.Windows.Forms.TextBox()
        Me.btnAddCommand = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'lstButtons
        '
        Me.lstButtons.Location = New System.Drawing.Point(12, 12)
        Me.lstButtons.Name = "lstButtons"
        Me.lstButtons.Size = New System.Drawing.Size(200, 300)
        '
        'lblButtonLabel
        '
        Me.lblButtonLabel.Location = New System.Drawing.Point(220, 12)
        Me.lblButtonLabel.Name = "lblButtonLabel"
        Me.lblButtonLabel.Size = New System.Drawing.Size(80, 20)
        Me.lblButtonLabel.Text = "Button Label"
        '
        'txtButtonLabel
        '
        Me.txtButtonLabel.Location = New System.Drawing.Point(300, 10)
        Me.txtButtonLabel.Name = "txtButtonLabel"
        Me.txtButtonLabel.Size = New System.Drawing.Size(200, 20)
        '
        'lstScript
        '
        Me.lstScript.Location = New System.Drawing.Point(220, 40)
        Me.lstScript.Name = "lstScript"
        Me.lstScript.Size = New System.Drawing.Size(420, 160)
        '
        'btnScriptDecoder
        '
        Me.btnScriptDecoder.Location = New System.Drawing.Point(220, 205)
        Me.btnScriptDecoder.Name = "btnScriptDecoder"
        Me.btnScriptDecoder.Size = New System.Drawing.Size(130, 25)
        Me.btnScriptDecoder.Text = "Script Decoder"
        '
        'btnNetworkSettings
        '
        Me.btnNetworkSettings.Location = New System.Drawing.Point(360, 205)
        Me.btnNetworkSettings.Name = "btnNetworkSettings"
        Me.btnNetworkSettings.Size = New System.Drawing.Size(130, 25)
        Me.btnNetworkSettings.Text = "Network Settings"
        '
        'btnVolume
        '
        Me.btnVolume.Location = New System.Drawing.Point(500, 205)
        Me.btnVolume.Name = "btnVolume"
        Me.btnVolume.Size = New System.Drawing.Size(140, 25)
        Me.btnVolume.Text = "Volume Control"
        '
        'cboProtocol
        '
        Me.cboProtocol.Location = New System.Drawing.Point(220, 240)
        Me.cboProtocol.Name = "cboProtocol"
        Me.cboProtocol.Size = New System.Drawing.Size(100, 21)
        Me.cboProtocol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProtocol.Items.AddRange(New Object() {"Serial", "IR", "Ethernet"})
        '
        'cboManufacturer
        '
        Me.cboManufacturer.Location = New System.Drawing.Point(325, 240)
        Me.cboManufacturer.Name = "cboManufacturer"
        Me.cboManufacturer.Size = New System.Drawing.Size(150, 21)
        Me.cboManufacturer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'cboModel
        '
        Me.cboModel.Location = New System.Drawing.Point(480, 240)
        Me.cboModel.Name = "cboModel"
        Me.cboModel.Size = New System.Drawing.Size(160, 21)
        Me.cboModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lstCommands
        '
        Me.lstCommands.Location = New System.Drawing.Point(220, 268)
        Me.lstCommands.Name = "lstCommands"
        Me.lstCommands.Size = New System.Drawing.Size(420, 134)
        '
        'lblDeviceIP
        '
        Me.lblDeviceIP.Location = New System.Drawing.Point(12, 322)
        Me.lblDeviceIP.Name = "lblDeviceIP"
        Me.lblDeviceIP.Size = New System.Drawing.Size(70, 20)
        Me.lblDeviceIP.Text = "Device IP"
        '
        'txtDeviceIP
        '
        Me.txtDeviceIP.Location = New System.Drawing.Point(85, 320)
        Me.txtDeviceIP.Name = "txtDeviceIP"
        Me.txtDeviceIP.Size = New System.Drawing.Size(127, 20)
        '
        'btnAddCommand
        '
        Me.btnAddCommand.Location = New System.Drawing.Point(12, 350)
        Me.btnAddCommand.Name = "btnAddCommand"
        Me.btnAddCommand.Size = New System.Drawing.Size(200, 25)
        Me.btnAddCommand.Text = "Add Command to Button"
        '
        'frmKeypad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(652, 414)
        Me.Controls.Add(Me.lstButtons)
        Me.Controls.Add(Me.lblButtonLabel)
        Me.Controls.Add(Me.txtButtonLabel)
        Me.Controls.Add(Me.lstScript)
        Me.Controls.Add(Me.btnScriptDecoder)
        Me.Controls.Add(Me.btnNetworkSettings)
        Me.Controls.Add(Me.btnVolume)
        Me.Controls.Add(Me.cboProtocol)
        Me.Controls.Add(Me.cboManufacturer)
        Me.Controls.Add(Me.cboModel)
        Me.Controls.Add(Me.lstCommands)
        Me.Controls.Add(Me.lblDeviceIP)
        Me.Controls.Add(Me.txtDeviceIP)
        Me.Controls.Add(Me.btnAddCommand)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmKeypad"
        Me.Text = "frmKeypad"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstButtons As System.Windows.Forms.ListBox
    Friend WithEvents lblButtonLabel As System.Windows.Forms.Label
    Friend WithEvents txtButtonLabel As System.Windows.Forms.TextBox
    Friend WithEvents lstScript As System.Windows.Forms.ListBox
    Friend WithEvents btnScriptDecoder As System.Windows.Forms.Button
    Friend WithEvents btnNetworkSettings As System.Windows.Forms.Button
    Friend WithEvents btnVolume As System.Windows.Forms.Button
    Friend WithEvents cboProtocol As System.Windows.Forms.ComboBox
    Friend WithEvents cboManufacturer As System.Windows.Forms.ComboBox
    Friend WithEvents cboModel As System.Windows.Forms.ComboBox
    Friend WithEvents lstCommands As System.Windows.Forms.ListBox
    Friend WithEvents lblDeviceIP As System.Windows.Forms.Label
    Friend WithEvents txtDeviceIP As System.Windows.Forms.TextBox
    Friend WithEvents btnAddCommand As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
