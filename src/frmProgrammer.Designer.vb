<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgrammer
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblFirmwareUpdateReady = New System.Windows.Forms.Label()
        Me.btnSelectFile = New System.Windows.Forms.Button()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.btnEditName = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblDeviceName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDeviceFirmware = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblDevice = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnUpload = New System.Windows.Forms.Button()
        Me.btnProgram = New System.Windows.Forms.Button()
        Me.tvwDevices = New System.Windows.Forms.TreeView()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnIPConfig = New System.Windows.Forms.Button()
        Me.serial1 = New System.IO.Ports.SerialPort(Me.components)
        Me.sfd1 = New System.Windows.Forms.SaveFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnConvertHexFile = New System.Windows.Forms.Button()
        Me.btnProgramFactoryImage = New System.Windows.Forms.Button()
        Me.lstMemory = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtadr = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.btnSelfTest = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnSetColour = New System.Windows.Forms.Button()
        Me.nudRed = New System.Windows.Forms.NumericUpDown()
        Me.nudGreen = New System.Windows.Forms.NumericUpDown()
        Me.nudBlue = New System.Windows.Forms.NumericUpDown()
        Me.nudButton = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBlue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblFirmwareUpdateReady)
        Me.GroupBox1.Controls.Add(Me.btnSelectFile)
        Me.GroupBox1.Controls.Add(Me.lblFilename)
        Me.GroupBox1.Controls.Add(Me.btnEditName)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lblDeviceName)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblDeviceFirmware)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblDevice)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnUpdate)
        Me.GroupBox1.Controls.Add(Me.btnUpload)
        Me.GroupBox1.Controls.Add(Me.btnProgram)
        Me.GroupBox1.Controls.Add(Me.tvwDevices)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(367, 331)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Devices"
        '
        'lblFirmwareUpdateReady
        '
        Me.lblFirmwareUpdateReady.AutoSize = True
        Me.lblFirmwareUpdateReady.Location = New System.Drawing.Point(278, 105)
        Me.lblFirmwareUpdateReady.Name = "lblFirmwareUpdateReady"
        Me.lblFirmwareUpdateReady.Size = New System.Drawing.Size(82, 13)
        Me.lblFirmwareUpdateReady.TabIndex = 16
        Me.lblFirmwareUpdateReady.Text = "x.xx Is Available"
        Me.lblFirmwareUpdateReady.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblFirmwareUpdateReady.Visible = False
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Enabled = False
        Me.btnSelectFile.Location = New System.Drawing.Point(312, 256)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(48, 23)
        Me.btnSelectFile.TabIndex = 15
        Me.btnSelectFile.Text = "Select"
        Me.btnSelectFile.UseVisualStyleBackColor = True
        '
        'lblFilename
        '
        Me.lblFilename.Location = New System.Drawing.Point(215, 261)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(91, 18)
        Me.lblFilename.TabIndex = 14
        Me.lblFilename.Text = "Current Project"
        '
        'btnEditName
        '
        Me.btnEditName.Enabled = False
        Me.btnEditName.Location = New System.Drawing.Point(312, 181)
        Me.btnEditName.Name = "btnEditName"
        Me.btnEditName.Size = New System.Drawing.Size(48, 23)
        Me.btnEditName.TabIndex = 13
        Me.btnEditName.Text = "Edit"
        Me.btnEditName.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(204, 236)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "File to program"
        '
        'lblDeviceName
        '
        Me.lblDeviceName.AutoSize = True
        Me.lblDeviceName.Location = New System.Drawing.Point(215, 186)
        Me.lblDeviceName.Name = "lblDeviceName"
        Me.lblDeviceName.Size = New System.Drawing.Size(0, 13)
        Me.lblDeviceName.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(204, 161)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Device Name"
        '
        'lblDeviceFirmware
        '
        Me.lblDeviceFirmware.AutoSize = True
        Me.lblDeviceFirmware.Location = New System.Drawing.Point(215, 91)
        Me.lblDeviceFirmware.Name = "lblDeviceFirmware"
        Me.lblDeviceFirmware.Size = New System.Drawing.Size(0, 13)
        Me.lblDeviceFirmware.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(204, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Device Firmware Revision"
        '
        'lblDevice
        '
        Me.lblDevice.AutoSize = True
        Me.lblDevice.Location = New System.Drawing.Point(215, 42)
        Me.lblDevice.Name = "lblDevice"
        Me.lblDevice.Size = New System.Drawing.Size(0, 13)
        Me.lblDevice.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(204, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Device"
        '
        'btnUpdate
        '
        Me.btnUpdate.Enabled = False
        Me.btnUpdate.Location = New System.Drawing.Point(285, 121)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdate.TabIndex = 5
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnUpload
        '
        Me.btnUpload.Enabled = False
        Me.btnUpload.Location = New System.Drawing.Point(204, 302)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(75, 23)
        Me.btnUpload.TabIndex = 4
        Me.btnUpload.Text = "Upload"
        Me.btnUpload.UseVisualStyleBackColor = True
        '
        'btnProgram
        '
        Me.btnProgram.Location = New System.Drawing.Point(285, 302)
        Me.btnProgram.Name = "btnProgram"
        Me.btnProgram.Size = New System.Drawing.Size(75, 23)
        Me.btnProgram.TabIndex = 3
        Me.btnProgram.Text = "Program"
        Me.btnProgram.UseVisualStyleBackColor = True
        '
        'tvwDevices
        '
        Me.tvwDevices.HideSelection = False
        Me.tvwDevices.Location = New System.Drawing.Point(6, 19)
        Me.tvwDevices.Name = "tvwDevices"
        Me.tvwDevices.Size = New System.Drawing.Size(192, 306)
        Me.tvwDevices.TabIndex = 2
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(18, 349)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 1
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(297, 349)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnIPConfig
        '
        Me.btnIPConfig.Location = New System.Drawing.Point(135, 349)
        Me.btnIPConfig.Name = "btnIPConfig"
        Me.btnIPConfig.Size = New System.Drawing.Size(75, 23)
        Me.btnIPConfig.TabIndex = 3
        Me.btnIPConfig.Text = "IP Settings"
        Me.btnIPConfig.UseVisualStyleBackColor = True
        Me.btnIPConfig.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 250
        '
        'btnConvertHexFile
        '
        Me.btnConvertHexFile.Enabled = False
        Me.btnConvertHexFile.Location = New System.Drawing.Point(402, 16)
        Me.btnConvertHexFile.Name = "btnConvertHexFile"
        Me.btnConvertHexFile.Size = New System.Drawing.Size(133, 23)
        Me.btnConvertHexFile.TabIndex = 20
        Me.btnConvertHexFile.Text = "Convert hex to bin"
        Me.btnConvertHexFile.UseVisualStyleBackColor = True
        '
        'btnProgramFactoryImage
        '
        Me.btnProgramFactoryImage.Location = New System.Drawing.Point(403, 45)
        Me.btnProgramFactoryImage.Name = "btnProgramFactoryImage"
        Me.btnProgramFactoryImage.Size = New System.Drawing.Size(132, 23)
        Me.btnProgramFactoryImage.TabIndex = 21
        Me.btnProgramFactoryImage.Text = "Program Factory Image"
        Me.btnProgramFactoryImage.UseVisualStyleBackColor = True
        Me.btnProgramFactoryImage.Visible = False
        '
        'lstMemory
        '
        Me.lstMemory.FormattingEnabled = True
        Me.lstMemory.Location = New System.Drawing.Point(403, 78)
        Me.lstMemory.Name = "lstMemory"
        Me.lstMemory.Size = New System.Drawing.Size(174, 212)
        Me.lstMemory.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(583, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Address"
        '
        'txtadr
        '
        Me.txtadr.Location = New System.Drawing.Point(583, 96)
        Me.txtadr.Name = "txtadr"
        Me.txtadr.Size = New System.Drawing.Size(89, 20)
        Me.txtadr.TabIndex = 24
        Me.txtadr.Text = "0"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(583, 122)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(89, 23)
        Me.Button1.TabIndex = 25
        Me.Button1.Text = "Read"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(583, 151)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(89, 23)
        Me.Button2.TabIndex = 26
        Me.Button2.Text = "Name"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(583, 180)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(89, 23)
        Me.Button3.TabIndex = 27
        Me.Button3.Text = "FW Update"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(583, 209)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(89, 23)
        Me.Button4.TabIndex = 28
        Me.Button4.Text = "Factory"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(583, 238)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(89, 23)
        Me.Button5.TabIndex = 29
        Me.Button5.Text = "Prev."
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(583, 267)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(89, 23)
        Me.Button6.TabIndex = 30
        Me.Button6.Text = "Next"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'btnSelfTest
        '
        Me.btnSelfTest.Location = New System.Drawing.Point(403, 318)
        Me.btnSelfTest.Name = "btnSelfTest"
        Me.btnSelfTest.Size = New System.Drawing.Size(89, 23)
        Me.btnSelfTest.TabIndex = 31
        Me.btnSelfTest.Text = "Run Self Test"
        Me.btnSelfTest.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(541, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(123, 13)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "Use KPxx for gereric FW"
        Me.Label6.Visible = False
        '
        'btnSetColour
        '
        Me.btnSetColour.Location = New System.Drawing.Point(597, 344)
        Me.btnSetColour.Name = "btnSetColour"
        Me.btnSetColour.Size = New System.Drawing.Size(75, 23)
        Me.btnSetColour.TabIndex = 33
        Me.btnSetColour.Text = "Set Button"
        Me.btnSetColour.UseVisualStyleBackColor = True
        Me.btnSetColour.Visible = False
        '
        'nudRed
        '
        Me.nudRed.Location = New System.Drawing.Point(536, 318)
        Me.nudRed.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudRed.Name = "nudRed"
        Me.nudRed.Size = New System.Drawing.Size(41, 20)
        Me.nudRed.TabIndex = 34
        Me.nudRed.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudRed.Visible = False
        '
        'nudGreen
        '
        Me.nudGreen.Location = New System.Drawing.Point(583, 318)
        Me.nudGreen.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudGreen.Name = "nudGreen"
        Me.nudGreen.Size = New System.Drawing.Size(41, 20)
        Me.nudGreen.TabIndex = 35
        Me.nudGreen.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudGreen.Visible = False
        '
        'nudBlue
        '
        Me.nudBlue.Location = New System.Drawing.Point(631, 318)
        Me.nudBlue.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudBlue.Name = "nudBlue"
        Me.nudBlue.Size = New System.Drawing.Size(41, 20)
        Me.nudBlue.TabIndex = 36
        Me.nudBlue.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudBlue.Visible = False
        '
        'nudButton
        '
        Me.nudButton.Location = New System.Drawing.Point(536, 347)
        Me.nudButton.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.nudButton.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudButton.Name = "nudButton"
        Me.nudButton.Size = New System.Drawing.Size(41, 20)
        Me.nudButton.TabIndex = 37
        Me.nudButton.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudButton.Visible = False
        '
        'frmProgrammer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(388, 384)
        Me.Controls.Add(Me.nudButton)
        Me.Controls.Add(Me.nudBlue)
        Me.Controls.Add(Me.nudGreen)
        Me.Controls.Add(Me.nudRed)
        Me.Controls.Add(Me.btnSetColour)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnSelfTest)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtadr)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lstMemory)
        Me.Controls.Add(Me.btnProgramFactoryImage)
        Me.Controls.Add(Me.btnConvertHexFile)
        Me.Controls.Add(Me.btnIPConfig)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProgrammer"
        Me.Text = "Device Programmer"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBlue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDeviceFirmware As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDevice As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents btnProgram As System.Windows.Forms.Button
    Friend WithEvents tvwDevices As System.Windows.Forms.TreeView
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnEditName As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDeviceName As System.Windows.Forms.Label
    Friend WithEvents btnIPConfig As System.Windows.Forms.Button
    Friend WithEvents btnSelectFile As System.Windows.Forms.Button
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents serial1 As System.IO.Ports.SerialPort
    Friend WithEvents sfd1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnConvertHexFile As System.Windows.Forms.Button
    Friend WithEvents btnProgramFactoryImage As System.Windows.Forms.Button
    Friend WithEvents lstMemory As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtadr As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents btnSelfTest As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnSetColour As System.Windows.Forms.Button
    Friend WithEvents nudRed As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudGreen As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudBlue As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudButton As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFirmwareUpdateReady As System.Windows.Forms.Label
End Class
