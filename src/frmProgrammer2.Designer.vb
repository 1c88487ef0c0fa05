<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgrammer2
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
        Me.components = New System.ComponentModel.Container()
        Me.grpDiscovered = New System.Windows.Forms.GroupBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.tvwDiscovered = New System.Windows.Forms.TreeView()
        Me.grpManual = New System.Windows.Forms.GroupBox()
        Me.btnDisconnect = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtManualIPAddress = New System.Windows.Forms.TextBox()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.grpInformation = New System.Windows.Forms.GroupBox()
        Me.lblProduct = New System.Windows.Forms.Label()
        Me.btnChangeName = New System.Windows.Forms.Button()
        Me.lblDeviceName = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblUpdate2 = New System.Windows.Forms.Label()
        Me.lblUpdate1 = New System.Windows.Forms.Label()
        Me.btnUpdate2 = New System.Windows.Forms.Button()
        Me.btnUpdate1 = New System.Windows.Forms.Button()
        Me.lblFW2 = New System.Windows.Forms.Label()
        Me.lblFW1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpProgram = New System.Windows.Forms.GroupBox()
        Me.btnSelectFile = New System.Windows.Forms.Button()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.rbnFile = New System.Windows.Forms.RadioButton()
        Me.rbnCurrent = New System.Windows.Forms.RadioButton()
        Me.btnDownloadToDevice = New System.Windows.Forms.Button()
        Me.btnUploadFromDevice = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrSearch = New System.Windows.Forms.Timer(Me.components)
        Me.lblMAC = New System.Windows.Forms.Label()
        Me.grpDiscovered.SuspendLayout()
        Me.grpManual.SuspendLayout()
        Me.grpInformation.SuspendLayout()
        Me.grpProgram.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDiscovered
        '
        Me.grpDiscovered.Controls.Add(Me.lblMAC)
        Me.grpDiscovered.Controls.Add(Me.btnRefresh)
        Me.grpDiscovered.Controls.Add(Me.tvwDiscovered)
        Me.grpDiscovered.Location = New System.Drawing.Point(12, 12)
        Me.grpDiscovered.Name = "grpDiscovered"
        Me.grpDiscovered.Size = New System.Drawing.Size(300, 253)
        Me.grpDiscovered.TabIndex = 0
        Me.grpDiscovered.TabStop = False
        Me.grpDiscovered.Text = "Discovered Devices"
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(205, 215)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 5
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'tvwDiscovered
        '
        Me.tvwDiscovered.Location = New System.Drawing.Point(20, 20)
        Me.tvwDiscovered.Name = "tvwDiscovered"
        Me.tvwDiscovered.Size = New System.Drawing.Size(260, 189)
        Me.tvwDiscovered.TabIndex = 0
        '
        'grpManual
        '
        Me.grpManual.Controls.Add(Me.btnDisconnect)
        Me.grpManual.Controls.Add(Me.Label1)
        Me.grpManual.Controls.Add(Me.txtManualIPAddress)
        Me.grpManual.Controls.Add(Me.btnConnect)
        Me.grpManual.Location = New System.Drawing.Point(12, 271)
        Me.grpManual.Name = "grpManual"
        Me.grpManual.Size = New System.Drawing.Size(300, 79)
        Me.grpManual.TabIndex = 1
        Me.grpManual.TabStop = False
        Me.grpManual.Text = "Manual IP Device"
        '
        'btnDisconnect
        '
        Me.btnDisconnect.Enabled = False
        Me.btnDisconnect.Location = New System.Drawing.Point(205, 39)
        Me.btnDisconnect.Name = "btnDisconnect"
        Me.btnDisconnect.Size = New System.Drawing.Size(75, 23)
        Me.btnDisconnect.TabIndex = 4
        Me.btnDisconnect.Text = "Disconnect"
        Me.btnDisconnect.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Enter IP Address"
        '
        'txtManualIPAddress
        '
        Me.txtManualIPAddress.Location = New System.Drawing.Point(20, 42)
        Me.txtManualIPAddress.Name = "txtManualIPAddress"
        Me.txtManualIPAddress.Size = New System.Drawing.Size(93, 20)
        Me.txtManualIPAddress.TabIndex = 2
        '
        'btnConnect
        '
        Me.btnConnect.Enabled = False
        Me.btnConnect.Location = New System.Drawing.Point(124, 39)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(75, 23)
        Me.btnConnect.TabIndex = 2
        Me.btnConnect.Text = "Connect"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'grpInformation
        '
        Me.grpInformation.Controls.Add(Me.lblProduct)
        Me.grpInformation.Controls.Add(Me.btnChangeName)
        Me.grpInformation.Controls.Add(Me.lblDeviceName)
        Me.grpInformation.Controls.Add(Me.Label7)
        Me.grpInformation.Controls.Add(Me.lblUpdate2)
        Me.grpInformation.Controls.Add(Me.lblUpdate1)
        Me.grpInformation.Controls.Add(Me.btnUpdate2)
        Me.grpInformation.Controls.Add(Me.btnUpdate1)
        Me.grpInformation.Controls.Add(Me.lblFW2)
        Me.grpInformation.Controls.Add(Me.lblFW1)
        Me.grpInformation.Controls.Add(Me.Label2)
        Me.grpInformation.Enabled = False
        Me.grpInformation.Location = New System.Drawing.Point(318, 12)
        Me.grpInformation.Name = "grpInformation"
        Me.grpInformation.Size = New System.Drawing.Size(254, 170)
        Me.grpInformation.TabIndex = 2
        Me.grpInformation.TabStop = False
        Me.grpInformation.Text = "Device Information"
        '
        'lblProduct
        '
        Me.lblProduct.AutoSize = True
        Me.lblProduct.Location = New System.Drawing.Point(20, 20)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(53, 13)
        Me.lblProduct.TabIndex = 10
        Me.lblProduct.Text = "Product - "
        '
        'btnChangeName
        '
        Me.btnChangeName.Enabled = False
        Me.btnChangeName.Location = New System.Drawing.Point(160, 130)
        Me.btnChangeName.Name = "btnChangeName"
        Me.btnChangeName.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeName.TabIndex = 9
        Me.btnChangeName.Text = "Change"
        Me.btnChangeName.UseVisualStyleBackColor = True
        '
        'lblDeviceName
        '
        Me.lblDeviceName.AutoSize = True
        Me.lblDeviceName.Location = New System.Drawing.Point(30, 135)
        Me.lblDeviceName.Name = "lblDeviceName"
        Me.lblDeviceName.Size = New System.Drawing.Size(49, 13)
        Me.lblDeviceName.TabIndex = 8
        Me.lblDeviceName.Text = "MyName"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 115)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Device Name"
        '
        'lblUpdate2
        '
        Me.lblUpdate2.AutoSize = True
        Me.lblUpdate2.ForeColor = System.Drawing.Color.Red
        Me.lblUpdate2.Location = New System.Drawing.Point(68, 90)
        Me.lblUpdate2.Name = "lblUpdate2"
        Me.lblUpdate2.Size = New System.Drawing.Size(88, 13)
        Me.lblUpdate2.TabIndex = 6
        Me.lblUpdate2.Text = "Update Available"
        Me.lblUpdate2.Visible = False
        '
        'lblUpdate1
        '
        Me.lblUpdate1.AutoSize = True
        Me.lblUpdate1.ForeColor = System.Drawing.Color.Red
        Me.lblUpdate1.Location = New System.Drawing.Point(68, 67)
        Me.lblUpdate1.Name = "lblUpdate1"
        Me.lblUpdate1.Size = New System.Drawing.Size(88, 13)
        Me.lblUpdate1.TabIndex = 5
        Me.lblUpdate1.Text = "Update Available"
        Me.lblUpdate1.Visible = False
        '
        'btnUpdate2
        '
        Me.btnUpdate2.Enabled = False
        Me.btnUpdate2.Location = New System.Drawing.Point(160, 85)
        Me.btnUpdate2.Name = "btnUpdate2"
        Me.btnUpdate2.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdate2.TabIndex = 4
        Me.btnUpdate2.Text = "Update"
        Me.btnUpdate2.UseVisualStyleBackColor = True
        Me.btnUpdate2.Visible = False
        '
        'btnUpdate1
        '
        Me.btnUpdate1.Enabled = False
        Me.btnUpdate1.Location = New System.Drawing.Point(160, 60)
        Me.btnUpdate1.Name = "btnUpdate1"
        Me.btnUpdate1.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdate1.TabIndex = 3
        Me.btnUpdate1.Text = "Update"
        Me.btnUpdate1.UseVisualStyleBackColor = True
        '
        'lblFW2
        '
        Me.lblFW2.AutoSize = True
        Me.lblFW2.Location = New System.Drawing.Point(30, 90)
        Me.lblFW2.Name = "lblFW2"
        Me.lblFW2.Size = New System.Drawing.Size(34, 13)
        Me.lblFW2.TabIndex = 2
        Me.lblFW2.Text = "v1.01"
        Me.lblFW2.Visible = False
        '
        'lblFW1
        '
        Me.lblFW1.AutoSize = True
        Me.lblFW1.Location = New System.Drawing.Point(30, 65)
        Me.lblFW1.Name = "lblFW1"
        Me.lblFW1.Size = New System.Drawing.Size(34, 13)
        Me.lblFW1.TabIndex = 1
        Me.lblFW1.Text = "v1.01"
        Me.lblFW1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Firmware"
        '
        'grpProgram
        '
        Me.grpProgram.Controls.Add(Me.btnSelectFile)
        Me.grpProgram.Controls.Add(Me.lblFilename)
        Me.grpProgram.Controls.Add(Me.rbnFile)
        Me.grpProgram.Controls.Add(Me.rbnCurrent)
        Me.grpProgram.Controls.Add(Me.btnDownloadToDevice)
        Me.grpProgram.Controls.Add(Me.btnUploadFromDevice)
        Me.grpProgram.Enabled = False
        Me.grpProgram.Location = New System.Drawing.Point(318, 188)
        Me.grpProgram.Name = "grpProgram"
        Me.grpProgram.Size = New System.Drawing.Size(254, 162)
        Me.grpProgram.TabIndex = 3
        Me.grpProgram.TabStop = False
        Me.grpProgram.Text = "Program"
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Enabled = False
        Me.btnSelectFile.Location = New System.Drawing.Point(160, 59)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectFile.TabIndex = 15
        Me.btnSelectFile.Text = "Select"
        Me.btnSelectFile.UseVisualStyleBackColor = True
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(30, 64)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(83, 13)
        Me.lblFilename.TabIndex = 14
        Me.lblFilename.Text = "No file selected."
        '
        'rbnFile
        '
        Me.rbnFile.AutoSize = True
        Me.rbnFile.Location = New System.Drawing.Point(23, 40)
        Me.rbnFile.Name = "rbnFile"
        Me.rbnFile.Size = New System.Drawing.Size(83, 17)
        Me.rbnFile.TabIndex = 13
        Me.rbnFile.Text = "Program File"
        Me.rbnFile.UseVisualStyleBackColor = True
        '
        'rbnCurrent
        '
        Me.rbnCurrent.AutoSize = True
        Me.rbnCurrent.Checked = True
        Me.rbnCurrent.Location = New System.Drawing.Point(23, 20)
        Me.rbnCurrent.Name = "rbnCurrent"
        Me.rbnCurrent.Size = New System.Drawing.Size(117, 17)
        Me.rbnCurrent.TabIndex = 12
        Me.rbnCurrent.TabStop = True
        Me.rbnCurrent.Text = "Use Current Project"
        Me.rbnCurrent.UseVisualStyleBackColor = True
        '
        'btnDownloadToDevice
        '
        Me.btnDownloadToDevice.Enabled = False
        Me.btnDownloadToDevice.Location = New System.Drawing.Point(160, 99)
        Me.btnDownloadToDevice.Name = "btnDownloadToDevice"
        Me.btnDownloadToDevice.Size = New System.Drawing.Size(75, 46)
        Me.btnDownloadToDevice.TabIndex = 11
        Me.btnDownloadToDevice.Text = "Download To Device"
        Me.btnDownloadToDevice.UseVisualStyleBackColor = True
        '
        'btnUploadFromDevice
        '
        Me.btnUploadFromDevice.Enabled = False
        Me.btnUploadFromDevice.Location = New System.Drawing.Point(65, 99)
        Me.btnUploadFromDevice.Name = "btnUploadFromDevice"
        Me.btnUploadFromDevice.Size = New System.Drawing.Size(75, 46)
        Me.btnUploadFromDevice.TabIndex = 10
        Me.btnUploadFromDevice.Text = "Upload From Device"
        Me.btnUploadFromDevice.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(478, 362)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'tmrSearch
        '
        Me.tmrSearch.Interval = 500
        '
        'lblMAC
        '
        Me.lblMAC.AutoSize = True
        Me.lblMAC.Location = New System.Drawing.Point(17, 218)
        Me.lblMAC.Name = "lblMAC"
        Me.lblMAC.Size = New System.Drawing.Size(77, 13)
        Me.lblMAC.TabIndex = 6
        Me.lblMAC.Text = "MAC Address -"
        Me.lblMAC.Visible = False
        '
        'frmProgrammer2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 402)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpProgram)
        Me.Controls.Add(Me.grpInformation)
        Me.Controls.Add(Me.grpManual)
        Me.Controls.Add(Me.grpDiscovered)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmProgrammer2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Device Programmer"
        Me.grpDiscovered.ResumeLayout(False)
        Me.grpDiscovered.PerformLayout()
        Me.grpManual.ResumeLayout(False)
        Me.grpManual.PerformLayout()
        Me.grpInformation.ResumeLayout(False)
        Me.grpInformation.PerformLayout()
        Me.grpProgram.ResumeLayout(False)
        Me.grpProgram.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDiscovered As System.Windows.Forms.GroupBox
    Friend WithEvents tvwDiscovered As System.Windows.Forms.TreeView
    Friend WithEvents grpManual As System.Windows.Forms.GroupBox
    Friend WithEvents btnDisconnect As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtManualIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents grpInformation As System.Windows.Forms.GroupBox
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents btnChangeName As System.Windows.Forms.Button
    Friend WithEvents lblDeviceName As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblUpdate2 As System.Windows.Forms.Label
    Friend WithEvents lblUpdate1 As System.Windows.Forms.Label
    Friend WithEvents btnUpdate2 As System.Windows.Forms.Button
    Friend WithEvents btnUpdate1 As System.Windows.Forms.Button
    Friend WithEvents lblFW2 As System.Windows.Forms.Label
    Friend WithEvents lblFW1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpProgram As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelectFile As System.Windows.Forms.Button
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents rbnFile As System.Windows.Forms.RadioButton
    Friend WithEvents rbnCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents btnDownloadToDevice As System.Windows.Forms.Button
    Friend WithEvents btnUploadFromDevice As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents tmrSearch As System.Windows.Forms.Timer
    Friend WithEvents lblMAC As System.Windows.Forms.Label
End Class
