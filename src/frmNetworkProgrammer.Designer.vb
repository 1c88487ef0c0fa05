<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNetworkProgrammer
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
        Me.tmrUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSelectNone = New System.Windows.Forms.Button()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.btnDiscoverAdd = New System.Windows.Forms.Button()
        Me.tvwDiscovered = New System.Windows.Forms.TreeView()
        Me.btnNetworkProgramSearch = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtIP4 = New System.Windows.Forms.TextBox()
        Me.txtIP3 = New System.Windows.Forms.TextBox()
        Me.txtIP2 = New System.Windows.Forms.TextBox()
        Me.btnManualAdd = New System.Windows.Forms.Button()
        Me.txtIP1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnExportProgramList = New System.Windows.Forms.Button()
        Me.btnFirmwareUpdate = New System.Windows.Forms.Button()
        Me.btnUpload = New System.Windows.Forms.Button()
        Me.btnClearList = New System.Windows.Forms.Button()
        Me.btnProgramSelected = New System.Windows.Forms.Button()
        Me.btnProgramAll = New System.Windows.Forms.Button()
        Me.btnSaveProgramList = New System.Windows.Forms.Button()
        Me.btnLoadProgramList = New System.Windows.Forms.Button()
        Me.lstProgramList = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnProgrammerTest = New System.Windows.Forms.Button()
        Me.txtIP8 = New System.Windows.Forms.TextBox()
        Me.txtIP7 = New System.Windows.Forms.TextBox()
        Me.txtIP6 = New System.Windows.Forms.TextBox()
        Me.txtIP5 = New System.Windows.Forms.TextBox()
        Me.lblIPStart = New System.Windows.Forms.Label()
        Me.rbManualIP = New System.Windows.Forms.RadioButton()
        Me.rbAutoIP = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnCurrentProject = New System.Windows.Forms.Button()
        Me.btnSelectFile = New System.Windows.Forms.Button()
        Me.lblProject = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout
        Me.GroupBox2.SuspendLayout
        Me.GroupBox3.SuspendLayout
        Me.GroupBox4.SuspendLayout
        Me.SuspendLayout
        '
        'tmrUpdate
        '
        Me.tmrUpdate.Interval = 250
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSelectNone)
        Me.GroupBox1.Controls.Add(Me.btnSelectAll)
        Me.GroupBox1.Controls.Add(Me.btnDiscoverAdd)
        Me.GroupBox1.Controls.Add(Me.tvwDiscovered)
        Me.GroupBox1.Controls.Add(Me.btnNetworkProgramSearch)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(245, 359)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Discovered Devices"
        '
        'btnSelectNone
        '
        Me.btnSelectNone.Enabled = false
        Me.btnSelectNone.Location = New System.Drawing.Point(143, 331)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(45, 22)
        Me.btnSelectNone.TabIndex = 5
        Me.btnSelectNone.TabStop = false
        Me.btnSelectNone.Text = "None"
        Me.btnSelectNone.UseVisualStyleBackColor = true
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Enabled = false
        Me.btnSelectAll.Location = New System.Drawing.Point(92, 331)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(45, 22)
        Me.btnSelectAll.TabIndex = 4
        Me.btnSelectAll.TabStop = false
        Me.btnSelectAll.Text = "All"
        Me.btnSelectAll.UseVisualStyleBackColor = true
        '
        'btnDiscoverAdd
        '
        Me.btnDiscoverAdd.Location = New System.Drawing.Point(194, 331)
        Me.btnDiscoverAdd.Name = "btnDiscoverAdd"
        Me.btnDiscoverAdd.Size = New System.Drawing.Size(45, 22)
        Me.btnDiscoverAdd.TabIndex = 3
        Me.btnDiscoverAdd.TabStop = false
        Me.btnDiscoverAdd.Text = "Add"
        Me.btnDiscoverAdd.UseVisualStyleBackColor = true
        '
        'tvwDiscovered
        '
        Me.tvwDiscovered.CheckBoxes = true
        Me.tvwDiscovered.Location = New System.Drawing.Point(6, 19)
        Me.tvwDiscovered.Name = "tvwDiscovered"
        Me.tvwDiscovered.Size = New System.Drawing.Size(233, 308)
        Me.tvwDiscovered.TabIndex = 0
        Me.tvwDiscovered.TabStop = false
        '
        'btnNetworkProgramSearch
        '
        Me.btnNetworkProgramSearch.Location = New System.Drawing.Point(6, 331)
        Me.btnNetworkProgramSearch.Name = "btnNetworkProgramSearch"
        Me.btnNetworkProgramSearch.Size = New System.Drawing.Size(60, 22)
        Me.btnNetworkProgramSearch.TabIndex = 2
        Me.btnNetworkProgramSearch.TabStop = false
        Me.btnNetworkProgramSearch.Text = "Search"
        Me.btnNetworkProgramSearch.UseVisualStyleBackColor = true
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtIP4)
        Me.GroupBox2.Controls.Add(Me.txtIP3)
        Me.GroupBox2.Controls.Add(Me.txtIP2)
        Me.GroupBox2.Controls.Add(Me.btnManualAdd)
        Me.GroupBox2.Controls.Add(Me.txtIP1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 377)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(251, 77)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = false
        Me.GroupBox2.Text = "Manual Entry"
        '
        'txtIP4
        '
        Me.txtIP4.Location = New System.Drawing.Point(120, 41)
        Me.txtIP4.MaxLength = 3
        Me.txtIP4.Name = "txtIP4"
        Me.txtIP4.Size = New System.Drawing.Size(27, 20)
        Me.txtIP4.TabIndex = 3
        '
        'txtIP3
        '
        Me.txtIP3.Location = New System.Drawing.Point(87, 41)
        Me.txtIP3.MaxLength = 3
        Me.txtIP3.Name = "txtIP3"
        Me.txtIP3.Size = New System.Drawing.Size(27, 20)
        Me.txtIP3.TabIndex = 2
        '
        'txtIP2
        '
        Me.txtIP2.Location = New System.Drawing.Point(54, 41)
        Me.txtIP2.MaxLength = 3
        Me.txtIP2.Name = "txtIP2"
        Me.txtIP2.Size = New System.Drawing.Size(27, 20)
        Me.txtIP2.TabIndex = 1
        '
        'btnManualAdd
        '
        Me.btnManualAdd.Location = New System.Drawing.Point(185, 40)
        Me.btnManualAdd.Name = "btnManualAdd"
        Me.btnManualAdd.Size = New System.Drawing.Size(60, 22)
        Me.btnManualAdd.TabIndex = 4
        Me.btnManualAdd.Text = "Add"
        Me.btnManualAdd.UseVisualStyleBackColor = true
        '
        'txtIP1
        '
        Me.txtIP1.Location = New System.Drawing.Point(21, 41)
        Me.txtIP1.MaxLength = 3
        Me.txtIP1.Name = "txtIP1"
        Me.txtIP1.Size = New System.Drawing.Size(27, 20)
        Me.txtIP1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(18, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "IP Address"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnExportProgramList)
        Me.GroupBox3.Controls.Add(Me.btnFirmwareUpdate)
        Me.GroupBox3.Controls.Add(Me.btnUpload)
        Me.GroupBox3.Controls.Add(Me.btnClearList)
        Me.GroupBox3.Controls.Add(Me.btnProgramSelected)
        Me.GroupBox3.Controls.Add(Me.btnProgramAll)
        Me.GroupBox3.Controls.Add(Me.btnSaveProgramList)
        Me.GroupBox3.Controls.Add(Me.btnLoadProgramList)
        Me.GroupBox3.Controls.Add(Me.lstProgramList)
        Me.GroupBox3.Location = New System.Drawing.Point(263, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(609, 359)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = false
        Me.GroupBox3.Text = "Program List"
        '
        'btnExportProgramList
        '
        Me.btnExportProgramList.Enabled = false
        Me.btnExportProgramList.Location = New System.Drawing.Point(204, 331)
        Me.btnExportProgramList.Name = "btnExportProgramList"
        Me.btnExportProgramList.Size = New System.Drawing.Size(60, 22)
        Me.btnExportProgramList.TabIndex = 12
        Me.btnExportProgramList.TabStop = false
        Me.btnExportProgramList.Text = "Export"
        Me.btnExportProgramList.UseVisualStyleBackColor = true
        '
        'btnFirmwareUpdate
        '
        Me.btnFirmwareUpdate.AutoEllipsis = true
        Me.btnFirmwareUpdate.Location = New System.Drawing.Point(270, 331)
        Me.btnFirmwareUpdate.Name = "btnFirmwareUpdate"
        Me.btnFirmwareUpdate.Size = New System.Drawing.Size(60, 22)
        Me.btnFirmwareUpdate.TabIndex = 11
        Me.btnFirmwareUpdate.TabStop = false
        Me.btnFirmwareUpdate.Text = "Upgrade"
        Me.btnFirmwareUpdate.UseVisualStyleBackColor = true
        Me.btnFirmwareUpdate.Visible = false
        '
        'btnUpload
        '
        Me.btnUpload.Enabled = false
        Me.btnUpload.Location = New System.Drawing.Point(336, 331)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(60, 22)
        Me.btnUpload.TabIndex = 9
        Me.btnUpload.TabStop = false
        Me.btnUpload.Text = "Upload"
        Me.btnUpload.UseVisualStyleBackColor = true
        '
        'btnClearList
        '
        Me.btnClearList.Location = New System.Drawing.Point(138, 331)
        Me.btnClearList.Name = "btnClearList"
        Me.btnClearList.Size = New System.Drawing.Size(60, 22)
        Me.btnClearList.TabIndex = 8
        Me.btnClearList.TabStop = false
        Me.btnClearList.Text = "Clear"
        Me.btnClearList.UseVisualStyleBackColor = true
        '
        'btnProgramSelected
        '
        Me.btnProgramSelected.Enabled = false
        Me.btnProgramSelected.Location = New System.Drawing.Point(402, 331)
        Me.btnProgramSelected.Name = "btnProgramSelected"
        Me.btnProgramSelected.Size = New System.Drawing.Size(100, 22)
        Me.btnProgramSelected.TabIndex = 7
        Me.btnProgramSelected.TabStop = false
        Me.btnProgramSelected.Text = "Program Selected"
        Me.btnProgramSelected.UseVisualStyleBackColor = true
        '
        'btnProgramAll
        '
        Me.btnProgramAll.Enabled = false
        Me.btnProgramAll.Location = New System.Drawing.Point(508, 331)
        Me.btnProgramAll.Name = "btnProgramAll"
        Me.btnProgramAll.Size = New System.Drawing.Size(95, 22)
        Me.btnProgramAll.TabIndex = 6
        Me.btnProgramAll.TabStop = false
        Me.btnProgramAll.Text = "Program All"
        Me.btnProgramAll.UseVisualStyleBackColor = true
        '
        'btnSaveProgramList
        '
        Me.btnSaveProgramList.Enabled = false
        Me.btnSaveProgramList.Location = New System.Drawing.Point(72, 331)
        Me.btnSaveProgramList.Name = "btnSaveProgramList"
        Me.btnSaveProgramList.Size = New System.Drawing.Size(60, 22)
        Me.btnSaveProgramList.TabIndex = 5
        Me.btnSaveProgramList.TabStop = false
        Me.btnSaveProgramList.Text = "Save"
        Me.btnSaveProgramList.UseVisualStyleBackColor = true
        '
        'btnLoadProgramList
        '
        Me.btnLoadProgramList.Location = New System.Drawing.Point(6, 331)
        Me.btnLoadProgramList.Name = "btnLoadProgramList"
        Me.btnLoadProgramList.Size = New System.Drawing.Size(60, 22)
        Me.btnLoadProgramList.TabIndex = 4
        Me.btnLoadProgramList.TabStop = false
        Me.btnLoadProgramList.Text = "Load"
        Me.btnLoadProgramList.UseVisualStyleBackColor = true
        '
        'lstProgramList
        '
        Me.lstProgramList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lstProgramList.FullRowSelect = true
        Me.lstProgramList.GridLines = true
        Me.lstProgramList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstProgramList.Location = New System.Drawing.Point(6, 19)
        Me.lstProgramList.Name = "lstProgramList"
        Me.lstProgramList.Size = New System.Drawing.Size(597, 308)
        Me.lstProgramList.TabIndex = 0
        Me.lstProgramList.TabStop = false
        Me.lstProgramList.UseCompatibleStateImageBehavior = false
        Me.lstProgramList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "IP Address"
        Me.ColumnHeader1.Width = 80
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Type"
        Me.ColumnHeader2.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Name"
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Keypad FW"
        Me.ColumnHeader4.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Web FW"
        Me.ColumnHeader6.Width = 100
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Status"
        Me.ColumnHeader7.Width = 140
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnProgrammerTest)
        Me.GroupBox4.Controls.Add(Me.txtIP8)
        Me.GroupBox4.Controls.Add(Me.txtIP7)
        Me.GroupBox4.Controls.Add(Me.txtIP6)
        Me.GroupBox4.Controls.Add(Me.txtIP5)
        Me.GroupBox4.Controls.Add(Me.lblIPStart)
        Me.GroupBox4.Controls.Add(Me.rbManualIP)
        Me.GroupBox4.Controls.Add(Me.rbAutoIP)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.btnCurrentProject)
        Me.GroupBox4.Controls.Add(Me.btnSelectFile)
        Me.GroupBox4.Controls.Add(Me.lblProject)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Location = New System.Drawing.Point(263, 377)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(609, 77)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = false
        Me.GroupBox4.Text = "Programming Settings"
        '
        'btnProgrammerTest
        '
        Me.btnProgrammerTest.Location = New System.Drawing.Point(242, 38)
        Me.btnProgrammerTest.Name = "btnProgrammerTest"
        Me.btnProgrammerTest.Size = New System.Drawing.Size(75, 23)
        Me.btnProgrammerTest.TabIndex = 11
        Me.btnProgrammerTest.Text = "Test"
        Me.btnProgrammerTest.UseVisualStyleBackColor = true
        Me.btnProgrammerTest.Visible = false
        '
        'txtIP8
        '
        Me.txtIP8.Location = New System.Drawing.Point(553, 42)
        Me.txtIP8.MaxLength = 3
        Me.txtIP8.Name = "txtIP8"
        Me.txtIP8.Size = New System.Drawing.Size(27, 20)
        Me.txtIP8.TabIndex = 8
        Me.txtIP8.Visible = false
        '
        'txtIP7
        '
        Me.txtIP7.Location = New System.Drawing.Point(520, 42)
        Me.txtIP7.MaxLength = 3
        Me.txtIP7.Name = "txtIP7"
        Me.txtIP7.Size = New System.Drawing.Size(27, 20)
        Me.txtIP7.TabIndex = 7
        Me.txtIP7.Visible = false
        '
        'txtIP6
        '
        Me.txtIP6.Location = New System.Drawing.Point(487, 42)
        Me.txtIP6.MaxLength = 3
        Me.txtIP6.Name = "txtIP6"
        Me.txtIP6.Size = New System.Drawing.Size(27, 20)
        Me.txtIP6.TabIndex = 6
        Me.txtIP6.Visible = false
        '
        'txtIP5
        '
        Me.txtIP5.Location = New System.Drawing.Point(454, 42)
        Me.txtIP5.MaxLength = 3
        Me.txtIP5.Name = "txtIP5"
        Me.txtIP5.Size = New System.Drawing.Size(27, 20)
        Me.txtIP5.TabIndex = 5
        Me.txtIP5.Visible = false
        '
        'lblIPStart
        '
        Me.lblIPStart.AutoSize = true
        Me.lblIPStart.Location = New System.Drawing.Point(451, 26)
        Me.lblIPStart.Name = "lblIPStart"
        Me.lblIPStart.Size = New System.Drawing.Size(97, 13)
        Me.lblIPStart.TabIndex = 10
        Me.lblIPStart.Text = "Starting IP Address"
        Me.lblIPStart.Visible = false
        '
        'rbManualIP
        '
        Me.rbManualIP.AutoSize = true
        Me.rbManualIP.Enabled = false
        Me.rbManualIP.Location = New System.Drawing.Point(388, 44)
        Me.rbManualIP.Name = "rbManualIP"
        Me.rbManualIP.Size = New System.Drawing.Size(60, 17)
        Me.rbManualIP.TabIndex = 8
        Me.rbManualIP.Text = "Manual"
        Me.rbManualIP.UseVisualStyleBackColor = true
        '
        'rbAutoIP
        '
        Me.rbAutoIP.AutoSize = true
        Me.rbAutoIP.Checked = true
        Me.rbAutoIP.Enabled = false
        Me.rbAutoIP.Location = New System.Drawing.Point(335, 44)
        Me.rbAutoIP.Name = "rbAutoIP"
        Me.rbAutoIP.Size = New System.Drawing.Size(47, 17)
        Me.rbAutoIP.TabIndex = 7
        Me.rbAutoIP.TabStop = true
        Me.rbAutoIP.Text = "Auto"
        Me.rbAutoIP.UseVisualStyleBackColor = true
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(332, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "IP Address Allocation"
        '
        'btnCurrentProject
        '
        Me.btnCurrentProject.Enabled = false
        Me.btnCurrentProject.Location = New System.Drawing.Point(136, 39)
        Me.btnCurrentProject.Name = "btnCurrentProject"
        Me.btnCurrentProject.Size = New System.Drawing.Size(100, 22)
        Me.btnCurrentProject.TabIndex = 5
        Me.btnCurrentProject.TabStop = false
        Me.btnCurrentProject.Text = "Current Project"
        Me.btnCurrentProject.UseVisualStyleBackColor = true
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Location = New System.Drawing.Point(30, 40)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(100, 22)
        Me.btnSelectFile.TabIndex = 4
        Me.btnSelectFile.TabStop = false
        Me.btnSelectFile.Text = "Select File"
        Me.btnSelectFile.UseVisualStyleBackColor = true
        '
        'lblProject
        '
        Me.lblProject.AutoSize = true
        Me.lblProject.Location = New System.Drawing.Point(93, 25)
        Me.lblProject.Name = "lblProject"
        Me.lblProject.Size = New System.Drawing.Size(77, 13)
        Me.lblProject.TabIndex = 3
        Me.lblProject.Text = "Current Project"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(27, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Filename -:"
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'frmNetworkProgrammer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(884, 466)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmNetworkProgrammer"
        Me.Text = "Network Programmer"
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.GroupBox3.ResumeLayout(false)
        Me.GroupBox4.ResumeLayout(false)
        Me.GroupBox4.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents tmrUpdate As System.Windows.Forms.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tvwDiscovered As System.Windows.Forms.TreeView
    Friend WithEvents btnNetworkProgramSearch As System.Windows.Forms.Button
    Friend WithEvents btnDiscoverAdd As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtIP4 As System.Windows.Forms.TextBox
    Friend WithEvents txtIP3 As System.Windows.Forms.TextBox
    Friend WithEvents txtIP2 As System.Windows.Forms.TextBox
    Friend WithEvents btnManualAdd As System.Windows.Forms.Button
    Friend WithEvents txtIP1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lstProgramList As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnSaveProgramList As System.Windows.Forms.Button
    Friend WithEvents btnLoadProgramList As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnProgramSelected As System.Windows.Forms.Button
    Friend WithEvents btnProgramAll As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtIP8 As System.Windows.Forms.TextBox
    Friend WithEvents txtIP7 As System.Windows.Forms.TextBox
    Friend WithEvents txtIP6 As System.Windows.Forms.TextBox
    Friend WithEvents txtIP5 As System.Windows.Forms.TextBox
    Friend WithEvents lblIPStart As System.Windows.Forms.Label
    Friend WithEvents rbManualIP As System.Windows.Forms.RadioButton
    Friend WithEvents rbAutoIP As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCurrentProject As System.Windows.Forms.Button
    Friend WithEvents btnSelectFile As System.Windows.Forms.Button
    Friend WithEvents lblProject As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnClearList As System.Windows.Forms.Button
    Friend WithEvents btnSelectNone As System.Windows.Forms.Button
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnFirmwareUpdate As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnExportProgramList As System.Windows.Forms.Button
    Friend WithEvents btnProgrammerTest As System.Windows.Forms.Button
End Class
