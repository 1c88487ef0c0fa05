<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRSM4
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
        Me.grpConnection = New System.Windows.Forms.GroupBox()
        Me.btnProgram = New System.Windows.Forms.Button()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.grpProtocol = New System.Windows.Forms.GroupBox()
        Me.cboNstop = New System.Windows.Forms.ComboBox()
        Me.cboNdata = New System.Windows.Forms.ComboBox()
        Me.cboBaud = New System.Windows.Forms.ComboBox()
        Me.cboParity = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboPort = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpConfig = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboInterval4 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboInterval3 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboInterval2 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboInterval1 = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblTx4 = New System.Windows.Forms.Label()
        Me.lblRx4 = New System.Windows.Forms.Label()
        Me.lblTx3 = New System.Windows.Forms.Label()
        Me.lblRx3 = New System.Windows.Forms.Label()
        Me.lblTx2 = New System.Windows.Forms.Label()
        Me.lblRx2 = New System.Windows.Forms.Label()
        Me.lblTx1 = New System.Windows.Forms.Label()
        Me.lblRx1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chk44 = New System.Windows.Forms.CheckBox()
        Me.chk43 = New System.Windows.Forms.CheckBox()
        Me.chk42 = New System.Windows.Forms.CheckBox()
        Me.chk41 = New System.Windows.Forms.CheckBox()
        Me.chk34 = New System.Windows.Forms.CheckBox()
        Me.chk33 = New System.Windows.Forms.CheckBox()
        Me.chk32 = New System.Windows.Forms.CheckBox()
        Me.chk31 = New System.Windows.Forms.CheckBox()
        Me.chk24 = New System.Windows.Forms.CheckBox()
        Me.chk23 = New System.Windows.Forms.CheckBox()
        Me.chk22 = New System.Windows.Forms.CheckBox()
        Me.chk21 = New System.Windows.Forms.CheckBox()
        Me.chk14 = New System.Windows.Forms.CheckBox()
        Me.chk13 = New System.Windows.Forms.CheckBox()
        Me.chk12 = New System.Windows.Forms.CheckBox()
        Me.chk11 = New System.Windows.Forms.CheckBox()
        Me.grpPreset = New System.Windows.Forms.GroupBox()
        Me.cboPreset = New System.Windows.Forms.ComboBox()
        Me.Serial1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.grpConnection.SuspendLayout()
        Me.grpProtocol.SuspendLayout()
        Me.grpConfig.SuspendLayout()
        Me.grpPreset.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpConnection
        '
        Me.grpConnection.Controls.Add(Me.btnProgram)
        Me.grpConnection.Controls.Add(Me.btnConnect)
        Me.grpConnection.Location = New System.Drawing.Point(12, 12)
        Me.grpConnection.Name = "grpConnection"
        Me.grpConnection.Size = New System.Drawing.Size(146, 77)
        Me.grpConnection.TabIndex = 0
        Me.grpConnection.TabStop = False
        Me.grpConnection.Text = "Status - Disconnected"
        '
        'btnProgram
        '
        Me.btnProgram.Location = New System.Drawing.Point(37, 47)
        Me.btnProgram.Name = "btnProgram"
        Me.btnProgram.Size = New System.Drawing.Size(75, 23)
        Me.btnProgram.TabIndex = 2
        Me.btnProgram.TabStop = False
        Me.btnProgram.Text = "Program"
        Me.ToolTip1.SetToolTip(Me.btnProgram, "Save the current configuration to the device.")
        Me.btnProgram.UseVisualStyleBackColor = True
        Me.btnProgram.Visible = False
        '
        'btnConnect
        '
        Me.btnConnect.Location = New System.Drawing.Point(37, 19)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(75, 23)
        Me.btnConnect.TabIndex = 1
        Me.btnConnect.TabStop = False
        Me.btnConnect.Text = "Connect"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'grpProtocol
        '
        Me.grpProtocol.Controls.Add(Me.cboNstop)
        Me.grpProtocol.Controls.Add(Me.cboNdata)
        Me.grpProtocol.Controls.Add(Me.cboBaud)
        Me.grpProtocol.Controls.Add(Me.cboParity)
        Me.grpProtocol.Controls.Add(Me.Label5)
        Me.grpProtocol.Controls.Add(Me.Label4)
        Me.grpProtocol.Controls.Add(Me.Label3)
        Me.grpProtocol.Controls.Add(Me.Label2)
        Me.grpProtocol.Controls.Add(Me.cboPort)
        Me.grpProtocol.Controls.Add(Me.Label1)
        Me.grpProtocol.Location = New System.Drawing.Point(12, 95)
        Me.grpProtocol.Name = "grpProtocol"
        Me.grpProtocol.Size = New System.Drawing.Size(146, 180)
        Me.grpProtocol.TabIndex = 1
        Me.grpProtocol.TabStop = False
        Me.grpProtocol.Text = "Port Protocol Settings"
        '
        'cboNstop
        '
        Me.cboNstop.FormattingEnabled = True
        Me.cboNstop.Items.AddRange(New Object() {"1", "2"})
        Me.cboNstop.Location = New System.Drawing.Point(74, 148)
        Me.cboNstop.Name = "cboNstop"
        Me.cboNstop.Size = New System.Drawing.Size(66, 21)
        Me.cboNstop.TabIndex = 5
        Me.cboNstop.Text = "1"
        '
        'cboNdata
        '
        Me.cboNdata.FormattingEnabled = True
        Me.cboNdata.Items.AddRange(New Object() {"8", "9"})
        Me.cboNdata.Location = New System.Drawing.Point(74, 121)
        Me.cboNdata.Name = "cboNdata"
        Me.cboNdata.Size = New System.Drawing.Size(66, 21)
        Me.cboNdata.TabIndex = 4
        Me.cboNdata.Text = "8"
        '
        'cboBaud
        '
        Me.cboBaud.FormattingEnabled = True
        Me.cboBaud.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200"})
        Me.cboBaud.Location = New System.Drawing.Point(74, 67)
        Me.cboBaud.Name = "cboBaud"
        Me.cboBaud.Size = New System.Drawing.Size(66, 21)
        Me.cboBaud.TabIndex = 2
        Me.cboBaud.Text = "9600"
        '
        'cboParity
        '
        Me.cboParity.FormattingEnabled = True
        Me.cboParity.Items.AddRange(New Object() {"None", "Odd", "Even"})
        Me.cboParity.Location = New System.Drawing.Point(74, 94)
        Me.cboParity.Name = "cboParity"
        Me.cboParity.Size = New System.Drawing.Size(66, 21)
        Me.cboParity.TabIndex = 3
        Me.cboParity.Text = "None"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Data Bits"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 151)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Stop Bits"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Parity"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Baud Rate"
        '
        'cboPort
        '
        Me.cboPort.FormattingEnabled = True
        Me.cboPort.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cboPort.Location = New System.Drawing.Point(94, 25)
        Me.cboPort.Name = "cboPort"
        Me.cboPort.Size = New System.Drawing.Size(46, 21)
        Me.cboPort.TabIndex = 1
        Me.cboPort.Text = "1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Configure Port"
        '
        'grpConfig
        '
        Me.grpConfig.Controls.Add(Me.Label11)
        Me.grpConfig.Controls.Add(Me.cboInterval4)
        Me.grpConfig.Controls.Add(Me.Label10)
        Me.grpConfig.Controls.Add(Me.cboInterval3)
        Me.grpConfig.Controls.Add(Me.Label9)
        Me.grpConfig.Controls.Add(Me.cboInterval2)
        Me.grpConfig.Controls.Add(Me.Label8)
        Me.grpConfig.Controls.Add(Me.cboInterval1)
        Me.grpConfig.Controls.Add(Me.Label23)
        Me.grpConfig.Controls.Add(Me.Label22)
        Me.grpConfig.Controls.Add(Me.Label17)
        Me.grpConfig.Controls.Add(Me.Label18)
        Me.grpConfig.Controls.Add(Me.Label19)
        Me.grpConfig.Controls.Add(Me.Label20)
        Me.grpConfig.Controls.Add(Me.Label21)
        Me.grpConfig.Controls.Add(Me.Label16)
        Me.grpConfig.Controls.Add(Me.lblTx4)
        Me.grpConfig.Controls.Add(Me.lblRx4)
        Me.grpConfig.Controls.Add(Me.lblTx3)
        Me.grpConfig.Controls.Add(Me.lblRx3)
        Me.grpConfig.Controls.Add(Me.lblTx2)
        Me.grpConfig.Controls.Add(Me.lblRx2)
        Me.grpConfig.Controls.Add(Me.lblTx1)
        Me.grpConfig.Controls.Add(Me.lblRx1)
        Me.grpConfig.Controls.Add(Me.Label7)
        Me.grpConfig.Controls.Add(Me.Label6)
        Me.grpConfig.Controls.Add(Me.chk44)
        Me.grpConfig.Controls.Add(Me.chk43)
        Me.grpConfig.Controls.Add(Me.chk42)
        Me.grpConfig.Controls.Add(Me.chk41)
        Me.grpConfig.Controls.Add(Me.chk34)
        Me.grpConfig.Controls.Add(Me.chk33)
        Me.grpConfig.Controls.Add(Me.chk32)
        Me.grpConfig.Controls.Add(Me.chk31)
        Me.grpConfig.Controls.Add(Me.chk24)
        Me.grpConfig.Controls.Add(Me.chk23)
        Me.grpConfig.Controls.Add(Me.chk22)
        Me.grpConfig.Controls.Add(Me.chk21)
        Me.grpConfig.Controls.Add(Me.chk14)
        Me.grpConfig.Controls.Add(Me.chk13)
        Me.grpConfig.Controls.Add(Me.chk12)
        Me.grpConfig.Controls.Add(Me.chk11)
        Me.grpConfig.Location = New System.Drawing.Point(164, 12)
        Me.grpConfig.Name = "grpConfig"
        Me.grpConfig.Size = New System.Drawing.Size(197, 321)
        Me.grpConfig.TabIndex = 2
        Me.grpConfig.TabStop = False
        Me.grpConfig.Text = "Matrix Configuration"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(169, 259)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 13)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "ms"
        '
        'cboInterval4
        '
        Me.cboInterval4.FormattingEnabled = True
        Me.cboInterval4.Items.AddRange(New Object() {"0", "50", "100", "150", "200", "250", "300", "350", "400", "450", "500"})
        Me.cboInterval4.Location = New System.Drawing.Point(127, 256)
        Me.cboInterval4.Name = "cboInterval4"
        Me.cboInterval4.Size = New System.Drawing.Size(42, 21)
        Me.cboInterval4.TabIndex = 39
        Me.cboInterval4.Text = "100"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(169, 232)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(20, 13)
        Me.Label10.TabIndex = 38
        Me.Label10.Text = "ms"
        '
        'cboInterval3
        '
        Me.cboInterval3.FormattingEnabled = True
        Me.cboInterval3.Items.AddRange(New Object() {"0", "50", "100", "150", "200", "250", "300", "350", "400", "450", "500"})
        Me.cboInterval3.Location = New System.Drawing.Point(127, 229)
        Me.cboInterval3.Name = "cboInterval3"
        Me.cboInterval3.Size = New System.Drawing.Size(42, 21)
        Me.cboInterval3.TabIndex = 37
        Me.cboInterval3.Text = "100"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(169, 205)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 13)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "ms"
        '
        'cboInterval2
        '
        Me.cboInterval2.FormattingEnabled = True
        Me.cboInterval2.Items.AddRange(New Object() {"0", "50", "100", "150", "200", "250", "300", "350", "400", "450", "500"})
        Me.cboInterval2.Location = New System.Drawing.Point(127, 202)
        Me.cboInterval2.Name = "cboInterval2"
        Me.cboInterval2.Size = New System.Drawing.Size(42, 21)
        Me.cboInterval2.TabIndex = 35
        Me.cboInterval2.Text = "100"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(169, 178)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 13)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "ms"
        '
        'cboInterval1
        '
        Me.cboInterval1.FormattingEnabled = True
        Me.cboInterval1.Items.AddRange(New Object() {"0", "50", "100", "150", "200", "250", "300", "350", "400", "450", "500"})
        Me.cboInterval1.Location = New System.Drawing.Point(127, 175)
        Me.cboInterval1.Name = "cboInterval1"
        Me.cboInterval1.Size = New System.Drawing.Size(42, 21)
        Me.cboInterval1.TabIndex = 7
        Me.cboInterval1.Text = "100"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(6, 287)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(185, 31)
        Me.Label23.TabIndex = 33
        Me.Label23.Text = "Set the minimum interval time between transmitting data packets."
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(6, 135)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(185, 31)
        Me.Label22.TabIndex = 32
        Me.Label22.Text = "Select which Tx ports will transmit  the data on the incoming Rx ports."
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(114, 259)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(13, 13)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "4"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(114, 232)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(13, 13)
        Me.Label18.TabIndex = 30
        Me.Label18.Text = "3"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(114, 205)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(13, 13)
        Me.Label19.TabIndex = 29
        Me.Label19.Text = "2"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(114, 178)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(13, 13)
        Me.Label20.TabIndex = 28
        Me.Label20.Text = "1"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(17, 218)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(79, 13)
        Me.Label21.TabIndex = 27
        Me.Label21.Text = "Tx Port Interval"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(6, 139)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(185, 31)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "v"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTx4
        '
        Me.lblTx4.AutoSize = True
        Me.lblTx4.Location = New System.Drawing.Point(156, 101)
        Me.lblTx4.Name = "lblTx4"
        Me.lblTx4.Size = New System.Drawing.Size(13, 13)
        Me.lblTx4.TabIndex = 25
        Me.lblTx4.Text = "4"
        '
        'lblRx4
        '
        Me.lblRx4.AutoSize = True
        Me.lblRx4.Location = New System.Drawing.Point(74, 84)
        Me.lblRx4.Name = "lblRx4"
        Me.lblRx4.Size = New System.Drawing.Size(13, 13)
        Me.lblRx4.TabIndex = 24
        Me.lblRx4.Text = "4"
        '
        'lblTx3
        '
        Me.lblTx3.AutoSize = True
        Me.lblTx3.Location = New System.Drawing.Point(134, 101)
        Me.lblTx3.Name = "lblTx3"
        Me.lblTx3.Size = New System.Drawing.Size(13, 13)
        Me.lblTx3.TabIndex = 23
        Me.lblTx3.Text = "3"
        '
        'lblRx3
        '
        Me.lblRx3.AutoSize = True
        Me.lblRx3.Location = New System.Drawing.Point(74, 64)
        Me.lblRx3.Name = "lblRx3"
        Me.lblRx3.Size = New System.Drawing.Size(13, 13)
        Me.lblRx3.TabIndex = 22
        Me.lblRx3.Text = "3"
        '
        'lblTx2
        '
        Me.lblTx2.AutoSize = True
        Me.lblTx2.Location = New System.Drawing.Point(114, 101)
        Me.lblTx2.Name = "lblTx2"
        Me.lblTx2.Size = New System.Drawing.Size(13, 13)
        Me.lblTx2.TabIndex = 21
        Me.lblTx2.Text = "2"
        '
        'lblRx2
        '
        Me.lblRx2.AutoSize = True
        Me.lblRx2.Location = New System.Drawing.Point(74, 44)
        Me.lblRx2.Name = "lblRx2"
        Me.lblRx2.Size = New System.Drawing.Size(13, 13)
        Me.lblRx2.TabIndex = 20
        Me.lblRx2.Text = "2"
        '
        'lblTx1
        '
        Me.lblTx1.AutoSize = True
        Me.lblTx1.Location = New System.Drawing.Point(92, 101)
        Me.lblTx1.Name = "lblTx1"
        Me.lblTx1.Size = New System.Drawing.Size(13, 13)
        Me.lblTx1.TabIndex = 19
        Me.lblTx1.Text = "1"
        '
        'lblRx1
        '
        Me.lblRx1.AutoSize = True
        Me.lblRx1.Location = New System.Drawing.Point(74, 24)
        Me.lblRx1.Name = "lblRx1"
        Me.lblRx1.Size = New System.Drawing.Size(13, 13)
        Me.lblRx1.TabIndex = 18
        Me.lblRx1.Text = "1"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(111, 117)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Tx Port"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Rx Port"
        '
        'chk44
        '
        Me.chk44.AutoSize = True
        Me.chk44.Location = New System.Drawing.Point(156, 84)
        Me.chk44.Name = "chk44"
        Me.chk44.Size = New System.Drawing.Size(15, 14)
        Me.chk44.TabIndex = 15
        Me.chk44.TabStop = False
        Me.chk44.UseVisualStyleBackColor = True
        '
        'chk43
        '
        Me.chk43.AutoSize = True
        Me.chk43.Location = New System.Drawing.Point(135, 84)
        Me.chk43.Name = "chk43"
        Me.chk43.Size = New System.Drawing.Size(15, 14)
        Me.chk43.TabIndex = 14
        Me.chk43.TabStop = False
        Me.chk43.UseVisualStyleBackColor = True
        '
        'chk42
        '
        Me.chk42.AutoSize = True
        Me.chk42.Location = New System.Drawing.Point(114, 84)
        Me.chk42.Name = "chk42"
        Me.chk42.Size = New System.Drawing.Size(15, 14)
        Me.chk42.TabIndex = 13
        Me.chk42.TabStop = False
        Me.chk42.UseVisualStyleBackColor = True
        '
        'chk41
        '
        Me.chk41.AutoSize = True
        Me.chk41.Location = New System.Drawing.Point(93, 84)
        Me.chk41.Name = "chk41"
        Me.chk41.Size = New System.Drawing.Size(15, 14)
        Me.chk41.TabIndex = 12
        Me.chk41.TabStop = False
        Me.chk41.UseVisualStyleBackColor = True
        '
        'chk34
        '
        Me.chk34.AutoSize = True
        Me.chk34.Location = New System.Drawing.Point(156, 64)
        Me.chk34.Name = "chk34"
        Me.chk34.Size = New System.Drawing.Size(15, 14)
        Me.chk34.TabIndex = 11
        Me.chk34.TabStop = False
        Me.chk34.UseVisualStyleBackColor = True
        '
        'chk33
        '
        Me.chk33.AutoSize = True
        Me.chk33.Location = New System.Drawing.Point(135, 64)
        Me.chk33.Name = "chk33"
        Me.chk33.Size = New System.Drawing.Size(15, 14)
        Me.chk33.TabIndex = 10
        Me.chk33.TabStop = False
        Me.chk33.UseVisualStyleBackColor = True
        '
        'chk32
        '
        Me.chk32.AutoSize = True
        Me.chk32.Location = New System.Drawing.Point(114, 64)
        Me.chk32.Name = "chk32"
        Me.chk32.Size = New System.Drawing.Size(15, 14)
        Me.chk32.TabIndex = 9
        Me.chk32.TabStop = False
        Me.chk32.UseVisualStyleBackColor = True
        '
        'chk31
        '
        Me.chk31.AutoSize = True
        Me.chk31.Location = New System.Drawing.Point(93, 64)
        Me.chk31.Name = "chk31"
        Me.chk31.Size = New System.Drawing.Size(15, 14)
        Me.chk31.TabIndex = 8
        Me.chk31.TabStop = False
        Me.chk31.UseVisualStyleBackColor = True
        '
        'chk24
        '
        Me.chk24.AutoSize = True
        Me.chk24.Location = New System.Drawing.Point(156, 44)
        Me.chk24.Name = "chk24"
        Me.chk24.Size = New System.Drawing.Size(15, 14)
        Me.chk24.TabIndex = 7
        Me.chk24.TabStop = False
        Me.chk24.UseVisualStyleBackColor = True
        '
        'chk23
        '
        Me.chk23.AutoSize = True
        Me.chk23.Location = New System.Drawing.Point(135, 44)
        Me.chk23.Name = "chk23"
        Me.chk23.Size = New System.Drawing.Size(15, 14)
        Me.chk23.TabIndex = 6
        Me.chk23.TabStop = False
        Me.chk23.UseVisualStyleBackColor = True
        '
        'chk22
        '
        Me.chk22.AutoSize = True
        Me.chk22.Location = New System.Drawing.Point(114, 44)
        Me.chk22.Name = "chk22"
        Me.chk22.Size = New System.Drawing.Size(15, 14)
        Me.chk22.TabIndex = 5
        Me.chk22.TabStop = False
        Me.chk22.UseVisualStyleBackColor = True
        '
        'chk21
        '
        Me.chk21.AutoSize = True
        Me.chk21.Location = New System.Drawing.Point(93, 44)
        Me.chk21.Name = "chk21"
        Me.chk21.Size = New System.Drawing.Size(15, 14)
        Me.chk21.TabIndex = 4
        Me.chk21.TabStop = False
        Me.chk21.UseVisualStyleBackColor = True
        '
        'chk14
        '
        Me.chk14.AutoSize = True
        Me.chk14.Location = New System.Drawing.Point(156, 24)
        Me.chk14.Name = "chk14"
        Me.chk14.Size = New System.Drawing.Size(15, 14)
        Me.chk14.TabIndex = 3
        Me.chk14.TabStop = False
        Me.chk14.UseVisualStyleBackColor = True
        '
        'chk13
        '
        Me.chk13.AutoSize = True
        Me.chk13.Location = New System.Drawing.Point(135, 24)
        Me.chk13.Name = "chk13"
        Me.chk13.Size = New System.Drawing.Size(15, 14)
        Me.chk13.TabIndex = 2
        Me.chk13.TabStop = False
        Me.chk13.UseVisualStyleBackColor = True
        '
        'chk12
        '
        Me.chk12.AutoSize = True
        Me.chk12.Location = New System.Drawing.Point(114, 24)
        Me.chk12.Name = "chk12"
        Me.chk12.Size = New System.Drawing.Size(15, 14)
        Me.chk12.TabIndex = 1
        Me.chk12.TabStop = False
        Me.chk12.UseVisualStyleBackColor = True
        '
        'chk11
        '
        Me.chk11.AutoSize = True
        Me.chk11.Location = New System.Drawing.Point(93, 24)
        Me.chk11.Name = "chk11"
        Me.chk11.Size = New System.Drawing.Size(15, 14)
        Me.chk11.TabIndex = 0
        Me.chk11.TabStop = False
        Me.chk11.UseVisualStyleBackColor = True
        '
        'grpPreset
        '
        Me.grpPreset.Controls.Add(Me.cboPreset)
        Me.grpPreset.Location = New System.Drawing.Point(12, 281)
        Me.grpPreset.Name = "grpPreset"
        Me.grpPreset.Size = New System.Drawing.Size(146, 52)
        Me.grpPreset.TabIndex = 3
        Me.grpPreset.TabStop = False
        Me.grpPreset.Text = "Preset"
        '
        'cboPreset
        '
        Me.cboPreset.FormattingEnabled = True
        Me.cboPreset.Items.AddRange(New Object() {"Preset 1 (Default)", "Preset 2", "Preset 3", "Preset 4", "Preset 5", "Preset 6", "Preset 7", "Preset 8", "Preset 9", "Preset 10"})
        Me.cboPreset.Location = New System.Drawing.Point(14, 19)
        Me.cboPreset.Name = "cboPreset"
        Me.cboPreset.Size = New System.Drawing.Size(126, 21)
        Me.cboPreset.TabIndex = 6
        Me.cboPreset.Text = "Preset 1 (Default)"
        '
        'Serial1
        '
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'SaveFileDialog1
        '
        '
        'frmRSM4
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(370, 345)
        Me.Controls.Add(Me.grpPreset)
        Me.Controls.Add(Me.grpConfig)
        Me.Controls.Add(Me.grpProtocol)
        Me.Controls.Add(Me.grpConnection)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRSM4"
        Me.Text = "RSM4 - RS232 Matrix"
        Me.grpConnection.ResumeLayout(False)
        Me.grpProtocol.ResumeLayout(False)
        Me.grpProtocol.PerformLayout()
        Me.grpConfig.ResumeLayout(False)
        Me.grpConfig.PerformLayout()
        Me.grpPreset.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpConnection As System.Windows.Forms.GroupBox
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents grpProtocol As System.Windows.Forms.GroupBox
    Friend WithEvents cboParity As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboNstop As System.Windows.Forms.ComboBox
    Friend WithEvents cboNdata As System.Windows.Forms.ComboBox
    Friend WithEvents cboBaud As System.Windows.Forms.ComboBox
    Friend WithEvents grpConfig As System.Windows.Forms.GroupBox
    Friend WithEvents cboInterval1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblTx4 As System.Windows.Forms.Label
    Friend WithEvents lblRx4 As System.Windows.Forms.Label
    Friend WithEvents lblTx3 As System.Windows.Forms.Label
    Friend WithEvents lblRx3 As System.Windows.Forms.Label
    Friend WithEvents lblTx2 As System.Windows.Forms.Label
    Friend WithEvents lblRx2 As System.Windows.Forms.Label
    Friend WithEvents lblTx1 As System.Windows.Forms.Label
    Friend WithEvents lblRx1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chk44 As System.Windows.Forms.CheckBox
    Friend WithEvents chk43 As System.Windows.Forms.CheckBox
    Friend WithEvents chk42 As System.Windows.Forms.CheckBox
    Friend WithEvents chk41 As System.Windows.Forms.CheckBox
    Friend WithEvents chk34 As System.Windows.Forms.CheckBox
    Friend WithEvents chk33 As System.Windows.Forms.CheckBox
    Friend WithEvents chk32 As System.Windows.Forms.CheckBox
    Friend WithEvents chk31 As System.Windows.Forms.CheckBox
    Friend WithEvents chk24 As System.Windows.Forms.CheckBox
    Friend WithEvents chk23 As System.Windows.Forms.CheckBox
    Friend WithEvents chk22 As System.Windows.Forms.CheckBox
    Friend WithEvents chk21 As System.Windows.Forms.CheckBox
    Friend WithEvents chk14 As System.Windows.Forms.CheckBox
    Friend WithEvents chk13 As System.Windows.Forms.CheckBox
    Friend WithEvents chk12 As System.Windows.Forms.CheckBox
    Friend WithEvents chk11 As System.Windows.Forms.CheckBox
    Friend WithEvents grpPreset As System.Windows.Forms.GroupBox
    Friend WithEvents cboPreset As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboInterval4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboInterval3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboInterval2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Serial1 As System.IO.Ports.SerialPort
    Friend WithEvents Timer1 As Timer
    Friend WithEvents btnProgram As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
