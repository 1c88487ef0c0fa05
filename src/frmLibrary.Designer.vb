<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLibrary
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
        Me.lstModels = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboDeviceType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboManufacturer = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboProtocol = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.grpEthernetProtocol = New System.Windows.Forms.GroupBox()
        Me.txtEthernetPort = New System.Windows.Forms.TextBox()
        Me.rbnEthernetUDP = New System.Windows.Forms.RadioButton()
        Me.rbnEthernetTCP = New System.Windows.Forms.RadioButton()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnLearnCommand = New System.Windows.Forms.Button()
        Me.btnAddSubGroup = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.txtCommand = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnRemoveGroup = New System.Windows.Forms.Button()
        Me.btnAddGroup = New System.Windows.Forms.Button()
        Me.btnRemoveCommand = New System.Windows.Forms.Button()
        Me.btnAddCommand = New System.Windows.Forms.Button()
        Me.tvwCommandList = New System.Windows.Forms.TreeView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblCodeset = New System.Windows.Forms.Label()
        Me.btnModelRemove = New System.Windows.Forms.Button()
        Me.btnModelAdd = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lstModelList = New System.Windows.Forms.ListBox()
        Me.txtDeviceType = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtManufacturer = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grpSerialProtocol = New System.Windows.Forms.GroupBox()
        Me.cboStop = New System.Windows.Forms.ComboBox()
        Me.cboData = New System.Windows.Forms.ComboBox()
        Me.cboBaud = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboParity = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.grpIRProtocol = New System.Windows.Forms.GroupBox()
        Me.lblBurst2 = New System.Windows.Forms.Label()
        Me.lblBurst1 = New System.Windows.Forms.Label()
        Me.lblCarrier = New System.Windows.Forms.Label()
        Me.Serial2 = New System.IO.Ports.SerialPort(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        Me.grpEthernetProtocol.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpSerialProtocol.SuspendLayout()
        Me.grpIRProtocol.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstModels)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cboDeviceType)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboManufacturer)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboProtocol)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(150, 521)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Devices"
        '
        'lstModels
        '
        Me.lstModels.FormattingEnabled = True
        Me.lstModels.Location = New System.Drawing.Point(6, 163)
        Me.lstModels.Name = "lstModels"
        Me.lstModels.Size = New System.Drawing.Size(138, 342)
        Me.lstModels.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 147)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Models"
        '
        'cboDeviceType
        '
        Me.cboDeviceType.FormattingEnabled = True
        Me.cboDeviceType.Location = New System.Drawing.Point(6, 123)
        Me.cboDeviceType.Name = "cboDeviceType"
        Me.cboDeviceType.Size = New System.Drawing.Size(138, 21)
        Me.cboDeviceType.TabIndex = 4
        Me.cboDeviceType.Text = "Select"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "DeviceType"
        '
        'cboManufacturer
        '
        Me.cboManufacturer.FormattingEnabled = True
        Me.cboManufacturer.Location = New System.Drawing.Point(6, 83)
        Me.cboManufacturer.Name = "cboManufacturer"
        Me.cboManufacturer.Size = New System.Drawing.Size(138, 21)
        Me.cboManufacturer.TabIndex = 2
        Me.cboManufacturer.Text = "Select"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Manufacturer"
        '
        'cboProtocol
        '
        Me.cboProtocol.FormattingEnabled = True
        Me.cboProtocol.Items.AddRange(New Object() {"Serial", "IR", "Ethernet"})
        Me.cboProtocol.Location = New System.Drawing.Point(6, 43)
        Me.cboProtocol.Name = "cboProtocol"
        Me.cboProtocol.Size = New System.Drawing.Size(138, 21)
        Me.cboProtocol.TabIndex = 1
        Me.cboProtocol.Text = "Serial"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Protocol"
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.grpEthernetProtocol)
        Me.grpDetails.Controls.Add(Me.btnLearnCommand)
        Me.grpDetails.Controls.Add(Me.btnAddSubGroup)
        Me.grpDetails.Controls.Add(Me.btnNew)
        Me.grpDetails.Controls.Add(Me.btnClose)
        Me.grpDetails.Controls.Add(Me.btnSave)
        Me.grpDetails.Controls.Add(Me.txtCommand)
        Me.grpDetails.Controls.Add(Me.Label8)
        Me.grpDetails.Controls.Add(Me.btnRemoveGroup)
        Me.grpDetails.Controls.Add(Me.btnAddGroup)
        Me.grpDetails.Controls.Add(Me.btnRemoveCommand)
        Me.grpDetails.Controls.Add(Me.btnAddCommand)
        Me.grpDetails.Controls.Add(Me.tvwCommandList)
        Me.grpDetails.Controls.Add(Me.GroupBox2)
        Me.grpDetails.Controls.Add(Me.btnModelRemove)
        Me.grpDetails.Controls.Add(Me.btnModelAdd)
        Me.grpDetails.Controls.Add(Me.Label7)
        Me.grpDetails.Controls.Add(Me.lstModelList)
        Me.grpDetails.Controls.Add(Me.txtDeviceType)
        Me.grpDetails.Controls.Add(Me.Label6)
        Me.grpDetails.Controls.Add(Me.txtManufacturer)
        Me.grpDetails.Controls.Add(Me.Label5)
        Me.grpDetails.Controls.Add(Me.grpSerialProtocol)
        Me.grpDetails.Controls.Add(Me.grpIRProtocol)
        Me.grpDetails.Location = New System.Drawing.Point(168, 12)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(430, 521)
        Me.grpDetails.TabIndex = 1
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Driver Details"
        '
        'grpEthernetProtocol
        '
        Me.grpEthernetProtocol.Controls.Add(Me.txtEthernetPort)
        Me.grpEthernetProtocol.Controls.Add(Me.rbnEthernetUDP)
        Me.grpEthernetProtocol.Controls.Add(Me.rbnEthernetTCP)
        Me.grpEthernetProtocol.Controls.Add(Me.Label16)
        Me.grpEthernetProtocol.Location = New System.Drawing.Point(210, 75)
        Me.grpEthernetProtocol.Name = "grpEthernetProtocol"
        Me.grpEthernetProtocol.Size = New System.Drawing.Size(208, 95)
        Me.grpEthernetProtocol.TabIndex = 19
        Me.grpEthernetProtocol.TabStop = False
        Me.grpEthernetProtocol.Text = "Protocol"
        '
        'txtEthernetPort
        '
        Me.txtEthernetPort.Location = New System.Drawing.Point(84, 54)
        Me.txtEthernetPort.Name = "txtEthernetPort"
        Me.txtEthernetPort.Size = New System.Drawing.Size(65, 20)
        Me.txtEthernetPort.TabIndex = 12
        '
        'rbnEthernetUDP
        '
        Me.rbnEthernetUDP.AutoSize = True
        Me.rbnEthernetUDP.Location = New System.Drawing.Point(101, 29)
        Me.rbnEthernetUDP.Name = "rbnEthernetUDP"
        Me.rbnEthernetUDP.Size = New System.Drawing.Size(48, 17)
        Me.rbnEthernetUDP.TabIndex = 11
        Me.rbnEthernetUDP.Text = "UDP"
        Me.rbnEthernetUDP.UseVisualStyleBackColor = True
        '
        'rbnEthernetTCP
        '
        Me.rbnEthernetTCP.AutoSize = True
        Me.rbnEthernetTCP.Checked = True
        Me.rbnEthernetTCP.Location = New System.Drawing.Point(52, 30)
        Me.rbnEthernetTCP.Name = "rbnEthernetTCP"
        Me.rbnEthernetTCP.Size = New System.Drawing.Size(46, 17)
        Me.rbnEthernetTCP.TabIndex = 10
        Me.rbnEthernetTCP.TabStop = True
        Me.rbnEthernetTCP.Text = "TCP"
        Me.rbnEthernetTCP.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(52, 57)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(26, 13)
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "Port"
        '
        'btnLearnCommand
        '
        Me.btnLearnCommand.Enabled = False
        Me.btnLearnCommand.Location = New System.Drawing.Point(319, 244)
        Me.btnLearnCommand.Name = "btnLearnCommand"
        Me.btnLearnCommand.Size = New System.Drawing.Size(105, 23)
        Me.btnLearnCommand.TabIndex = 23
        Me.btnLearnCommand.Text = "Learn IR Data"
        Me.btnLearnCommand.UseVisualStyleBackColor = True
        '
        'btnAddSubGroup
        '
        Me.btnAddSubGroup.Enabled = False
        Me.btnAddSubGroup.Location = New System.Drawing.Point(210, 215)
        Me.btnAddSubGroup.Name = "btnAddSubGroup"
        Me.btnAddSubGroup.Size = New System.Drawing.Size(105, 23)
        Me.btnAddSubGroup.TabIndex = 22
        Me.btnAddSubGroup.Text = "Add Sub Group"
        Me.btnAddSubGroup.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(210, 482)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(65, 23)
        Me.btnNew.TabIndex = 21
        Me.btnNew.Text = "New"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(359, 482)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(65, 23)
        Me.btnClose.TabIndex = 20
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Enabled = False
        Me.btnSave.Location = New System.Drawing.Point(284, 482)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(65, 23)
        Me.btnSave.TabIndex = 19
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'txtCommand
        '
        Me.txtCommand.Location = New System.Drawing.Point(210, 295)
        Me.txtCommand.Multiline = True
        Me.txtCommand.Name = "txtCommand"
        Me.txtCommand.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCommand.Size = New System.Drawing.Size(214, 168)
        Me.txtCommand.TabIndex = 18
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(207, 279)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Command String"
        '
        'btnRemoveGroup
        '
        Me.btnRemoveGroup.Enabled = False
        Me.btnRemoveGroup.Location = New System.Drawing.Point(210, 244)
        Me.btnRemoveGroup.Name = "btnRemoveGroup"
        Me.btnRemoveGroup.Size = New System.Drawing.Size(105, 23)
        Me.btnRemoveGroup.TabIndex = 16
        Me.btnRemoveGroup.Text = "Remove Group"
        Me.btnRemoveGroup.UseVisualStyleBackColor = True
        '
        'btnAddGroup
        '
        Me.btnAddGroup.Location = New System.Drawing.Point(210, 186)
        Me.btnAddGroup.Name = "btnAddGroup"
        Me.btnAddGroup.Size = New System.Drawing.Size(105, 23)
        Me.btnAddGroup.TabIndex = 15
        Me.btnAddGroup.Text = "Add Group"
        Me.btnAddGroup.UseVisualStyleBackColor = True
        '
        'btnRemoveCommand
        '
        Me.btnRemoveCommand.Enabled = False
        Me.btnRemoveCommand.Location = New System.Drawing.Point(319, 215)
        Me.btnRemoveCommand.Name = "btnRemoveCommand"
        Me.btnRemoveCommand.Size = New System.Drawing.Size(105, 23)
        Me.btnRemoveCommand.TabIndex = 14
        Me.btnRemoveCommand.Text = "Remove Command"
        Me.btnRemoveCommand.UseVisualStyleBackColor = True
        '
        'btnAddCommand
        '
        Me.btnAddCommand.Enabled = False
        Me.btnAddCommand.Location = New System.Drawing.Point(319, 186)
        Me.btnAddCommand.Name = "btnAddCommand"
        Me.btnAddCommand.Size = New System.Drawing.Size(105, 23)
        Me.btnAddCommand.TabIndex = 13
        Me.btnAddCommand.Text = "Add Command"
        Me.btnAddCommand.UseVisualStyleBackColor = True
        '
        'tvwCommandList
        '
        Me.tvwCommandList.HideSelection = False
        Me.tvwCommandList.Location = New System.Drawing.Point(22, 186)
        Me.tvwCommandList.Name = "tvwCommandList"
        Me.tvwCommandList.Size = New System.Drawing.Size(173, 319)
        Me.tvwCommandList.TabIndex = 12
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblFilename)
        Me.GroupBox2.Controls.Add(Me.lblVersion)
        Me.GroupBox2.Controls.Add(Me.lblCodeset)
        Me.GroupBox2.Location = New System.Drawing.Point(210, 19)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(208, 50)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(6, 8)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(61, 13)
        Me.lblFilename.TabIndex = 7
        Me.lblFilename.Text = "Filename = "
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(98, 27)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(54, 13)
        Me.lblVersion.TabIndex = 10
        Me.lblVersion.Text = "Version = "
        '
        'lblCodeset
        '
        Me.lblCodeset.AutoSize = True
        Me.lblCodeset.Location = New System.Drawing.Point(6, 27)
        Me.lblCodeset.Name = "lblCodeset"
        Me.lblCodeset.Size = New System.Drawing.Size(55, 13)
        Me.lblCodeset.TabIndex = 6
        Me.lblCodeset.Text = "Codeset ="
        '
        'btnModelRemove
        '
        Me.btnModelRemove.Location = New System.Drawing.Point(22, 148)
        Me.btnModelRemove.Name = "btnModelRemove"
        Me.btnModelRemove.Size = New System.Drawing.Size(67, 23)
        Me.btnModelRemove.TabIndex = 7
        Me.btnModelRemove.Text = "Remove"
        Me.btnModelRemove.UseVisualStyleBackColor = True
        '
        'btnModelAdd
        '
        Me.btnModelAdd.Location = New System.Drawing.Point(22, 119)
        Me.btnModelAdd.Name = "btnModelAdd"
        Me.btnModelAdd.Size = New System.Drawing.Size(67, 23)
        Me.btnModelAdd.TabIndex = 6
        Me.btnModelAdd.Text = "Add"
        Me.btnModelAdd.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Models"
        '
        'lstModelList
        '
        Me.lstModelList.FormattingEnabled = True
        Me.lstModelList.Location = New System.Drawing.Point(95, 76)
        Me.lstModelList.Name = "lstModelList"
        Me.lstModelList.Size = New System.Drawing.Size(100, 95)
        Me.lstModelList.TabIndex = 4
        '
        'txtDeviceType
        '
        Me.txtDeviceType.Location = New System.Drawing.Point(95, 50)
        Me.txtDeviceType.Name = "txtDeviceType"
        Me.txtDeviceType.Size = New System.Drawing.Size(100, 20)
        Me.txtDeviceType.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Device Type"
        '
        'txtManufacturer
        '
        Me.txtManufacturer.Enabled = False
        Me.txtManufacturer.Location = New System.Drawing.Point(95, 24)
        Me.txtManufacturer.Name = "txtManufacturer"
        Me.txtManufacturer.Size = New System.Drawing.Size(100, 20)
        Me.txtManufacturer.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(19, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Manufacturer"
        '
        'grpSerialProtocol
        '
        Me.grpSerialProtocol.Controls.Add(Me.cboStop)
        Me.grpSerialProtocol.Controls.Add(Me.cboData)
        Me.grpSerialProtocol.Controls.Add(Me.cboBaud)
        Me.grpSerialProtocol.Controls.Add(Me.Label13)
        Me.grpSerialProtocol.Controls.Add(Me.Label12)
        Me.grpSerialProtocol.Controls.Add(Me.Label11)
        Me.grpSerialProtocol.Controls.Add(Me.cboParity)
        Me.grpSerialProtocol.Controls.Add(Me.Label10)
        Me.grpSerialProtocol.Location = New System.Drawing.Point(210, 75)
        Me.grpSerialProtocol.Name = "grpSerialProtocol"
        Me.grpSerialProtocol.Size = New System.Drawing.Size(208, 95)
        Me.grpSerialProtocol.TabIndex = 8
        Me.grpSerialProtocol.TabStop = False
        Me.grpSerialProtocol.Text = "Protocol"
        '
        'cboStop
        '
        Me.cboStop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStop.FormattingEnabled = True
        Me.cboStop.Items.AddRange(New Object() {"1", "2"})
        Me.cboStop.Location = New System.Drawing.Point(169, 54)
        Me.cboStop.Name = "cboStop"
        Me.cboStop.Size = New System.Drawing.Size(33, 21)
        Me.cboStop.TabIndex = 18
        '
        'cboData
        '
        Me.cboData.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboData.FormattingEnabled = True
        Me.cboData.Items.AddRange(New Object() {"7", "8", "9"})
        Me.cboData.Location = New System.Drawing.Point(169, 28)
        Me.cboData.Name = "cboData"
        Me.cboData.Size = New System.Drawing.Size(33, 21)
        Me.cboData.TabIndex = 17
        '
        'cboBaud
        '
        Me.cboBaud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaud.FormattingEnabled = True
        Me.cboBaud.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200"})
        Me.cboBaud.Location = New System.Drawing.Point(57, 28)
        Me.cboBaud.Name = "cboBaud"
        Me.cboBaud.Size = New System.Drawing.Size(60, 21)
        Me.cboBaud.TabIndex = 16
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(133, 31)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(30, 13)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Data"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(18, 31)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(32, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Baud"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(133, 57)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 13)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "Stop"
        '
        'cboParity
        '
        Me.cboParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParity.FormattingEnabled = True
        Me.cboParity.Items.AddRange(New Object() {"None", "Odd", "Even"})
        Me.cboParity.Location = New System.Drawing.Point(57, 54)
        Me.cboParity.Name = "cboParity"
        Me.cboParity.Size = New System.Drawing.Size(60, 21)
        Me.cboParity.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(18, 57)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Parity"
        '
        'grpIRProtocol
        '
        Me.grpIRProtocol.Controls.Add(Me.lblBurst2)
        Me.grpIRProtocol.Controls.Add(Me.lblBurst1)
        Me.grpIRProtocol.Controls.Add(Me.lblCarrier)
        Me.grpIRProtocol.Location = New System.Drawing.Point(210, 75)
        Me.grpIRProtocol.Name = "grpIRProtocol"
        Me.grpIRProtocol.Size = New System.Drawing.Size(208, 95)
        Me.grpIRProtocol.TabIndex = 9
        Me.grpIRProtocol.TabStop = False
        Me.grpIRProtocol.Text = "Protocol"
        '
        'lblBurst2
        '
        Me.lblBurst2.AutoSize = True
        Me.lblBurst2.Location = New System.Drawing.Point(18, 68)
        Me.lblBurst2.Name = "lblBurst2"
        Me.lblBurst2.Size = New System.Drawing.Size(80, 13)
        Me.lblBurst2.TabIndex = 16
        Me.lblBurst2.Text = "Burst 2 Count ="
        '
        'lblBurst1
        '
        Me.lblBurst1.AutoSize = True
        Me.lblBurst1.Location = New System.Drawing.Point(18, 46)
        Me.lblBurst1.Name = "lblBurst1"
        Me.lblBurst1.Size = New System.Drawing.Size(80, 13)
        Me.lblBurst1.TabIndex = 15
        Me.lblBurst1.Text = "Burst 1 Count ="
        '
        'lblCarrier
        '
        Me.lblCarrier.AutoSize = True
        Me.lblCarrier.Location = New System.Drawing.Point(18, 24)
        Me.lblCarrier.Name = "lblCarrier"
        Me.lblCarrier.Size = New System.Drawing.Size(102, 13)
        Me.lblCarrier.TabIndex = 14
        Me.lblCarrier.Text = "Carrier Frequency = "
        '
        'frmLibrary
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(613, 541)
        Me.Controls.Add(Me.grpDetails)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmLibrary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Driver Library"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        Me.grpEthernetProtocol.ResumeLayout(False)
        Me.grpEthernetProtocol.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpSerialProtocol.ResumeLayout(False)
        Me.grpSerialProtocol.PerformLayout()
        Me.grpIRProtocol.ResumeLayout(False)
        Me.grpIRProtocol.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstModels As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboDeviceType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboManufacturer As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboProtocol As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
    Friend WithEvents btnModelRemove As System.Windows.Forms.Button
    Friend WithEvents btnModelAdd As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lstModelList As System.Windows.Forms.ListBox
    Friend WithEvents txtDeviceType As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtManufacturer As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents lblCodeset As System.Windows.Forms.Label
    Friend WithEvents grpSerialProtocol As System.Windows.Forms.GroupBox
    Friend WithEvents cboBaud As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboParity As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents grpIRProtocol As System.Windows.Forms.GroupBox
    Friend WithEvents lblBurst2 As System.Windows.Forms.Label
    Friend WithEvents lblBurst1 As System.Windows.Forms.Label
    Friend WithEvents lblCarrier As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtCommand As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnRemoveGroup As System.Windows.Forms.Button
    Friend WithEvents btnAddGroup As System.Windows.Forms.Button
    Friend WithEvents btnRemoveCommand As System.Windows.Forms.Button
    Friend WithEvents btnAddCommand As System.Windows.Forms.Button
    Friend WithEvents tvwCommandList As System.Windows.Forms.TreeView
    Friend WithEvents btnLearnCommand As System.Windows.Forms.Button
    Friend WithEvents btnAddSubGroup As System.Windows.Forms.Button
    Friend WithEvents Serial2 As System.IO.Ports.SerialPort
    Friend WithEvents cboStop As System.Windows.Forms.ComboBox
    Friend WithEvents cboData As System.Windows.Forms.ComboBox
    Friend WithEvents grpEthernetProtocol As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtEthernetPort As System.Windows.Forms.TextBox
    Friend WithEvents rbnEthernetUDP As System.Windows.Forms.RadioButton
    Friend WithEvents rbnEthernetTCP As System.Windows.Forms.RadioButton
End Class
