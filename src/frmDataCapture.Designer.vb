<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataCapture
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
        Me.grpDevices = New System.Windows.Forms.GroupBox()
        Me.tvwDevices = New System.Windows.Forms.TreeView()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grpEthernet = New System.Windows.Forms.GroupBox()
        Me.btnConnection = New System.Windows.Forms.Button()
        Me.txtIPPort = New System.Windows.Forms.TextBox()
        Me.txtIPAddress = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboIPProtocol = New System.Windows.Forms.ComboBox()
        Me.grpSerial = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboStop = New System.Windows.Forms.ComboBox()
        Me.cboData = New System.Windows.Forms.ComboBox()
        Me.cboParity = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboBaud = New System.Windows.Forms.ComboBox()
        Me.rbnEthernet = New System.Windows.Forms.RadioButton()
        Me.rbnIR = New System.Windows.Forms.RadioButton()
        Me.rbnSerial = New System.Windows.Forms.RadioButton()
        Me.grpTx = New System.Windows.Forms.GroupBox()
        Me.lblTxInterval = New System.Windows.Forms.Label()
        Me.cboTxInterval = New System.Windows.Forms.ComboBox()
        Me.lblTxCount = New System.Windows.Forms.Label()
        Me.cboTxCount = New System.Windows.Forms.ComboBox()
        Me.txtTx = New System.Windows.Forms.TextBox()
        Me.btnTx = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpRx = New System.Windows.Forms.GroupBox()
        Me.btnCaptureCopy = New System.Windows.Forms.Button()
        Me.lstRx = New System.Windows.Forms.ListBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tmrIPReturn = New System.Windows.Forms.Timer(Me.components)
        Me.grpDevices.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpEthernet.SuspendLayout()
        Me.grpSerial.SuspendLayout()
        Me.grpTx.SuspendLayout()
        Me.grpRx.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDevices
        '
        Me.grpDevices.Controls.Add(Me.tvwDevices)
        Me.grpDevices.Controls.Add(Me.btnRefresh)
        Me.grpDevices.Location = New System.Drawing.Point(12, 12)
        Me.grpDevices.Name = "grpDevices"
        Me.grpDevices.Size = New System.Drawing.Size(163, 207)
        Me.grpDevices.TabIndex = 1
        Me.grpDevices.TabStop = False
        Me.grpDevices.Text = "Port"
        '
        'tvwDevices
        '
        Me.tvwDevices.HideSelection = False
        Me.tvwDevices.Location = New System.Drawing.Point(6, 19)
        Me.tvwDevices.Name = "tvwDevices"
        Me.tvwDevices.Size = New System.Drawing.Size(151, 153)
        Me.tvwDevices.TabIndex = 2
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(82, 178)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 1
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpEthernet)
        Me.GroupBox1.Controls.Add(Me.grpSerial)
        Me.GroupBox1.Controls.Add(Me.rbnEthernet)
        Me.GroupBox1.Controls.Add(Me.rbnIR)
        Me.GroupBox1.Controls.Add(Me.rbnSerial)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 225)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(163, 182)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Protocol"
        '
        'grpEthernet
        '
        Me.grpEthernet.Controls.Add(Me.btnConnection)
        Me.grpEthernet.Controls.Add(Me.txtIPPort)
        Me.grpEthernet.Controls.Add(Me.txtIPAddress)
        Me.grpEthernet.Controls.Add(Me.Label8)
        Me.grpEthernet.Controls.Add(Me.Label9)
        Me.grpEthernet.Controls.Add(Me.Label10)
        Me.grpEthernet.Controls.Add(Me.cboIPProtocol)
        Me.grpEthernet.Location = New System.Drawing.Point(6, 42)
        Me.grpEthernet.Name = "grpEthernet"
        Me.grpEthernet.Size = New System.Drawing.Size(151, 131)
        Me.grpEthernet.TabIndex = 6
        Me.grpEthernet.TabStop = False
        Me.grpEthernet.Text = "Settings"
        Me.grpEthernet.Visible = False
        '
        'btnConnection
        '
        Me.btnConnection.Location = New System.Drawing.Point(74, 103)
        Me.btnConnection.Name = "btnConnection"
        Me.btnConnection.Size = New System.Drawing.Size(71, 23)
        Me.btnConnection.TabIndex = 13
        Me.btnConnection.Text = "Connect"
        Me.btnConnection.UseVisualStyleBackColor = True
        '
        'txtIPPort
        '
        Me.txtIPPort.Location = New System.Drawing.Point(74, 73)
        Me.txtIPPort.Name = "txtIPPort"
        Me.txtIPPort.Size = New System.Drawing.Size(71, 20)
        Me.txtIPPort.TabIndex = 12
        '
        'txtIPAddress
        '
        Me.txtIPAddress.Location = New System.Drawing.Point(50, 46)
        Me.txtIPAddress.Name = "txtIPAddress"
        Me.txtIPAddress.Size = New System.Drawing.Size(95, 20)
        Me.txtIPAddress.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(26, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Port"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "IP"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Protocol"
        '
        'cboIPProtocol
        '
        Me.cboIPProtocol.Enabled = False
        Me.cboIPProtocol.FormattingEnabled = True
        Me.cboIPProtocol.Items.AddRange(New Object() {"TCP", "UDP"})
        Me.cboIPProtocol.Location = New System.Drawing.Point(74, 19)
        Me.cboIPProtocol.Name = "cboIPProtocol"
        Me.cboIPProtocol.Size = New System.Drawing.Size(71, 21)
        Me.cboIPProtocol.TabIndex = 5
        Me.cboIPProtocol.Text = "TCP"
        '
        'grpSerial
        '
        Me.grpSerial.Controls.Add(Me.Label6)
        Me.grpSerial.Controls.Add(Me.Label5)
        Me.grpSerial.Controls.Add(Me.cboStop)
        Me.grpSerial.Controls.Add(Me.cboData)
        Me.grpSerial.Controls.Add(Me.cboParity)
        Me.grpSerial.Controls.Add(Me.Label4)
        Me.grpSerial.Controls.Add(Me.Label3)
        Me.grpSerial.Controls.Add(Me.cboBaud)
        Me.grpSerial.Location = New System.Drawing.Point(6, 42)
        Me.grpSerial.Name = "grpSerial"
        Me.grpSerial.Size = New System.Drawing.Size(151, 131)
        Me.grpSerial.TabIndex = 5
        Me.grpSerial.TabStop = False
        Me.grpSerial.Text = "Settings"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 103)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Stop bits"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Data bits"
        '
        'cboStop
        '
        Me.cboStop.FormattingEnabled = True
        Me.cboStop.Items.AddRange(New Object() {"1", "2"})
        Me.cboStop.Location = New System.Drawing.Point(74, 100)
        Me.cboStop.Name = "cboStop"
        Me.cboStop.Size = New System.Drawing.Size(71, 21)
        Me.cboStop.TabIndex = 10
        Me.cboStop.Text = "1"
        '
        'cboData
        '
        Me.cboData.FormattingEnabled = True
        Me.cboData.Items.AddRange(New Object() {"7", "8"})
        Me.cboData.Location = New System.Drawing.Point(74, 73)
        Me.cboData.Name = "cboData"
        Me.cboData.Size = New System.Drawing.Size(71, 21)
        Me.cboData.TabIndex = 9
        Me.cboData.Text = "8"
        '
        'cboParity
        '
        Me.cboParity.FormattingEnabled = True
        Me.cboParity.Items.AddRange(New Object() {"None", "Odd", "Even"})
        Me.cboParity.Location = New System.Drawing.Point(74, 46)
        Me.cboParity.Name = "cboParity"
        Me.cboParity.Size = New System.Drawing.Size(71, 21)
        Me.cboParity.TabIndex = 8
        Me.cboParity.Text = "None"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Parity"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Baud"
        '
        'cboBaud
        '
        Me.cboBaud.FormattingEnabled = True
        Me.cboBaud.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200"})
        Me.cboBaud.Location = New System.Drawing.Point(74, 19)
        Me.cboBaud.Name = "cboBaud"
        Me.cboBaud.Size = New System.Drawing.Size(71, 21)
        Me.cboBaud.TabIndex = 5
        Me.cboBaud.Text = "9600"
        '
        'rbnEthernet
        '
        Me.rbnEthernet.AutoSize = True
        Me.rbnEthernet.Location = New System.Drawing.Point(92, 19)
        Me.rbnEthernet.Name = "rbnEthernet"
        Me.rbnEthernet.Size = New System.Drawing.Size(65, 17)
        Me.rbnEthernet.TabIndex = 7
        Me.rbnEthernet.Text = "Ethernet"
        Me.rbnEthernet.UseVisualStyleBackColor = True
        '
        'rbnIR
        '
        Me.rbnIR.AutoSize = True
        Me.rbnIR.Location = New System.Drawing.Point(56, 19)
        Me.rbnIR.Name = "rbnIR"
        Me.rbnIR.Size = New System.Drawing.Size(36, 17)
        Me.rbnIR.TabIndex = 6
        Me.rbnIR.Text = "IR"
        Me.rbnIR.UseVisualStyleBackColor = True
        '
        'rbnSerial
        '
        Me.rbnSerial.AutoSize = True
        Me.rbnSerial.Checked = True
        Me.rbnSerial.Location = New System.Drawing.Point(6, 19)
        Me.rbnSerial.Name = "rbnSerial"
        Me.rbnSerial.Size = New System.Drawing.Size(51, 17)
        Me.rbnSerial.TabIndex = 5
        Me.rbnSerial.TabStop = True
        Me.rbnSerial.Text = "Serial"
        Me.rbnSerial.UseVisualStyleBackColor = True
        '
        'grpTx
        '
        Me.grpTx.Controls.Add(Me.lblTxInterval)
        Me.grpTx.Controls.Add(Me.cboTxInterval)
        Me.grpTx.Controls.Add(Me.lblTxCount)
        Me.grpTx.Controls.Add(Me.cboTxCount)
        Me.grpTx.Controls.Add(Me.txtTx)
        Me.grpTx.Controls.Add(Me.btnTx)
        Me.grpTx.Controls.Add(Me.Label1)
        Me.grpTx.Location = New System.Drawing.Point(181, 12)
        Me.grpTx.Name = "grpTx"
        Me.grpTx.Size = New System.Drawing.Size(235, 207)
        Me.grpTx.TabIndex = 3
        Me.grpTx.TabStop = False
        Me.grpTx.Text = "Transmit"
        '
        'lblTxInterval
        '
        Me.lblTxInterval.AutoSize = True
        Me.lblTxInterval.Location = New System.Drawing.Point(177, 135)
        Me.lblTxInterval.Name = "lblTxInterval"
        Me.lblTxInterval.Size = New System.Drawing.Size(42, 13)
        Me.lblTxInterval.TabIndex = 6
        Me.lblTxInterval.Text = "Interval"
        '
        'cboTxInterval
        '
        Me.cboTxInterval.FormattingEnabled = True
        Me.cboTxInterval.Items.AddRange(New Object() {"100", "200", "300", "400", "500"})
        Me.cboTxInterval.Location = New System.Drawing.Point(180, 151)
        Me.cboTxInterval.Name = "cboTxInterval"
        Me.cboTxInterval.Size = New System.Drawing.Size(46, 21)
        Me.cboTxInterval.TabIndex = 5
        Me.cboTxInterval.Text = "200"
        '
        'lblTxCount
        '
        Me.lblTxCount.AutoSize = True
        Me.lblTxCount.Location = New System.Drawing.Point(177, 95)
        Me.lblTxCount.Name = "lblTxCount"
        Me.lblTxCount.Size = New System.Drawing.Size(35, 13)
        Me.lblTxCount.TabIndex = 4
        Me.lblTxCount.Text = "Count"
        '
        'cboTxCount
        '
        Me.cboTxCount.FormattingEnabled = True
        Me.cboTxCount.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cboTxCount.Location = New System.Drawing.Point(180, 111)
        Me.cboTxCount.Name = "cboTxCount"
        Me.cboTxCount.Size = New System.Drawing.Size(46, 21)
        Me.cboTxCount.TabIndex = 3
        Me.cboTxCount.Text = "1"
        '
        'txtTx
        '
        Me.txtTx.Location = New System.Drawing.Point(9, 35)
        Me.txtTx.Multiline = True
        Me.txtTx.Name = "txtTx"
        Me.txtTx.Size = New System.Drawing.Size(168, 166)
        Me.txtTx.TabIndex = 2
        '
        'btnTx
        '
        Me.btnTx.Enabled = False
        Me.btnTx.Location = New System.Drawing.Point(180, 178)
        Me.btnTx.Name = "btnTx"
        Me.btnTx.Size = New System.Drawing.Size(46, 23)
        Me.btnTx.TabIndex = 0
        Me.btnTx.Text = "Send"
        Me.btnTx.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(151, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Command string to send in hex"
        '
        'grpRx
        '
        Me.grpRx.Controls.Add(Me.btnCaptureCopy)
        Me.grpRx.Controls.Add(Me.lstRx)
        Me.grpRx.Controls.Add(Me.btnClose)
        Me.grpRx.Controls.Add(Me.btnClear)
        Me.grpRx.Controls.Add(Me.Label2)
        Me.grpRx.Location = New System.Drawing.Point(181, 225)
        Me.grpRx.Name = "grpRx"
        Me.grpRx.Size = New System.Drawing.Size(235, 182)
        Me.grpRx.TabIndex = 4
        Me.grpRx.TabStop = False
        Me.grpRx.Text = "Receive"
        '
        'btnCaptureCopy
        '
        Me.btnCaptureCopy.Enabled = False
        Me.btnCaptureCopy.Location = New System.Drawing.Point(180, 86)
        Me.btnCaptureCopy.Name = "btnCaptureCopy"
        Me.btnCaptureCopy.Size = New System.Drawing.Size(46, 23)
        Me.btnCaptureCopy.TabIndex = 8
        Me.btnCaptureCopy.Text = "Copy"
        Me.btnCaptureCopy.UseVisualStyleBackColor = True
        '
        'lstRx
        '
        Me.lstRx.FormattingEnabled = True
        Me.lstRx.HorizontalScrollbar = True
        Me.lstRx.Location = New System.Drawing.Point(6, 32)
        Me.lstRx.Name = "lstRx"
        Me.lstRx.Size = New System.Drawing.Size(171, 134)
        Me.lstRx.TabIndex = 7
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(180, 145)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(46, 23)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(180, 32)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(46, 23)
        Me.btnClear.TabIndex = 4
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Data returned from device"
        '
        'tmrIPReturn
        '
        '
        'frmDataCapture
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(427, 417)
        Me.Controls.Add(Me.grpRx)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpDevices)
        Me.Controls.Add(Me.grpTx)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmDataCapture"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Command Test"
        Me.grpDevices.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpEthernet.ResumeLayout(False)
        Me.grpEthernet.PerformLayout()
        Me.grpSerial.ResumeLayout(False)
        Me.grpSerial.PerformLayout()
        Me.grpTx.ResumeLayout(False)
        Me.grpTx.PerformLayout()
        Me.grpRx.ResumeLayout(False)
        Me.grpRx.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDevices As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpTx As System.Windows.Forms.GroupBox
    Friend WithEvents grpRx As System.Windows.Forms.GroupBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents tvwDevices As System.Windows.Forms.TreeView
    Friend WithEvents txtTx As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnTx As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpSerial As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboStop As System.Windows.Forms.ComboBox
    Friend WithEvents cboData As System.Windows.Forms.ComboBox
    Friend WithEvents cboParity As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboBaud As System.Windows.Forms.ComboBox
    Friend WithEvents rbnEthernet As System.Windows.Forms.RadioButton
    Friend WithEvents rbnIR As System.Windows.Forms.RadioButton
    Friend WithEvents rbnSerial As System.Windows.Forms.RadioButton
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lstRx As System.Windows.Forms.ListBox
    Friend WithEvents btnCaptureCopy As System.Windows.Forms.Button
    Friend WithEvents lblTxInterval As System.Windows.Forms.Label
    Friend WithEvents cboTxInterval As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxCount As System.Windows.Forms.Label
    Friend WithEvents cboTxCount As System.Windows.Forms.ComboBox
    Friend WithEvents grpEthernet As System.Windows.Forms.GroupBox
    Friend WithEvents btnConnection As System.Windows.Forms.Button
    Friend WithEvents txtIPPort As System.Windows.Forms.TextBox
    Friend WithEvents txtIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboIPProtocol As System.Windows.Forms.ComboBox
    Friend WithEvents tmrIPReturn As System.Windows.Forms.Timer
End Class
