<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDriverManager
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lstUpdates = New System.Windows.Forms.ListView()
        Me.Filename = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.OldVersion = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.NewVersion = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lstNewDrivers = New System.Windows.Forms.ListView()
        Me.NewFilename = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Type = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DriverVersion = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lstModels = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblDriverType = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpInstalledDrivers = New System.Windows.Forms.GroupBox()
        Me.lstInstalledDrivers = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnInstallAll = New System.Windows.Forms.Button()
        Me.btnInstallSelected = New System.Windows.Forms.Button()
        Me.btnUpdateAll = New System.Windows.Forms.Button()
        Me.btnUpdateSelected = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnAll = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnDriverManagerRefresh = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpInstalledDrivers.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lstUpdates)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 398)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(400, 160)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Driver Updates"
        '
        'lstUpdates
        '
        Me.lstUpdates.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Filename, Me.OldVersion, Me.NewVersion})
        Me.lstUpdates.FullRowSelect = True
        Me.lstUpdates.GridLines = True
        Me.lstUpdates.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstUpdates.Location = New System.Drawing.Point(7, 20)
        Me.lstUpdates.MultiSelect = False
        Me.lstUpdates.Name = "lstUpdates"
        Me.lstUpdates.Size = New System.Drawing.Size(387, 134)
        Me.lstUpdates.TabIndex = 0
        Me.lstUpdates.UseCompatibleStateImageBehavior = False
        Me.lstUpdates.View = System.Windows.Forms.View.Details
        '
        'Filename
        '
        Me.Filename.Text = "Filename"
        Me.Filename.Width = 190
        '
        'OldVersion
        '
        Me.OldVersion.Text = "Current Version"
        Me.OldVersion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OldVersion.Width = 90
        '
        'NewVersion
        '
        Me.NewVersion.Text = "New Version"
        Me.NewVersion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NewVersion.Width = 80
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstNewDrivers)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(400, 380)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "New Drivers Avaliable"
        '
        'lstNewDrivers
        '
        Me.lstNewDrivers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NewFilename, Me.Type, Me.DriverVersion})
        Me.lstNewDrivers.FullRowSelect = True
        Me.lstNewDrivers.GridLines = True
        Me.lstNewDrivers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstNewDrivers.Location = New System.Drawing.Point(7, 19)
        Me.lstNewDrivers.MultiSelect = False
        Me.lstNewDrivers.Name = "lstNewDrivers"
        Me.lstNewDrivers.Size = New System.Drawing.Size(387, 355)
        Me.lstNewDrivers.TabIndex = 1
        Me.lstNewDrivers.UseCompatibleStateImageBehavior = False
        Me.lstNewDrivers.View = System.Windows.Forms.View.Details
        '
        'NewFilename
        '
        Me.NewFilename.Text = "Filename"
        Me.NewFilename.Width = 190
        '
        'Type
        '
        Me.Type.Text = "Driver Type"
        Me.Type.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Type.Width = 90
        '
        'DriverVersion
        '
        Me.DriverVersion.Text = "Version"
        Me.DriverVersion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DriverVersion.Width = 80
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lstModels)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.lblFilename)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.lblDriverType)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(418, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(120, 316)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Driver Details"
        '
        'lstModels
        '
        Me.lstModels.FormattingEnabled = True
        Me.lstModels.Location = New System.Drawing.Point(0, 120)
        Me.lstModels.Name = "lstModels"
        Me.lstModels.Size = New System.Drawing.Size(114, 186)
        Me.lstModels.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Models"
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(7, 36)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(22, 13)
        Me.lblFilename.TabIndex = 3
        Me.lblFilename.Text = "NA"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Driver Filename"
        '
        'lblDriverType
        '
        Me.lblDriverType.AutoSize = True
        Me.lblDriverType.Location = New System.Drawing.Point(7, 82)
        Me.lblDriverType.Name = "lblDriverType"
        Me.lblDriverType.Size = New System.Drawing.Size(22, 13)
        Me.lblDriverType.TabIndex = 1
        Me.lblDriverType.Text = "NA"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Driver Type"
        '
        'grpInstalledDrivers
        '
        Me.grpInstalledDrivers.Controls.Add(Me.lstInstalledDrivers)
        Me.grpInstalledDrivers.Location = New System.Drawing.Point(544, 12)
        Me.grpInstalledDrivers.Name = "grpInstalledDrivers"
        Me.grpInstalledDrivers.Size = New System.Drawing.Size(400, 511)
        Me.grpInstalledDrivers.TabIndex = 4
        Me.grpInstalledDrivers.TabStop = False
        Me.grpInstalledDrivers.Text = "Installed Drivers"
        '
        'lstInstalledDrivers
        '
        Me.lstInstalledDrivers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lstInstalledDrivers.FullRowSelect = True
        Me.lstInstalledDrivers.GridLines = True
        Me.lstInstalledDrivers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstInstalledDrivers.Location = New System.Drawing.Point(7, 19)
        Me.lstInstalledDrivers.Name = "lstInstalledDrivers"
        Me.lstInstalledDrivers.Size = New System.Drawing.Size(387, 486)
        Me.lstInstalledDrivers.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstInstalledDrivers.TabIndex = 1
        Me.lstInstalledDrivers.UseCompatibleStateImageBehavior = False
        Me.lstInstalledDrivers.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Filename"
        Me.ColumnHeader1.Width = 190
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Driver Type"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 90
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Version"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 80
        '
        'btnInstallAll
        '
        Me.btnInstallAll.Enabled = False
        Me.btnInstallAll.Location = New System.Drawing.Point(418, 363)
        Me.btnInstallAll.Name = "btnInstallAll"
        Me.btnInstallAll.Size = New System.Drawing.Size(120, 23)
        Me.btnInstallAll.TabIndex = 5
        Me.btnInstallAll.Text = "Install All"
        Me.btnInstallAll.UseVisualStyleBackColor = True
        '
        'btnInstallSelected
        '
        Me.btnInstallSelected.Enabled = False
        Me.btnInstallSelected.Location = New System.Drawing.Point(418, 334)
        Me.btnInstallSelected.Name = "btnInstallSelected"
        Me.btnInstallSelected.Size = New System.Drawing.Size(120, 23)
        Me.btnInstallSelected.TabIndex = 6
        Me.btnInstallSelected.Text = "Install Selected"
        Me.btnInstallSelected.UseVisualStyleBackColor = True
        '
        'btnUpdateAll
        '
        Me.btnUpdateAll.Enabled = False
        Me.btnUpdateAll.Location = New System.Drawing.Point(418, 529)
        Me.btnUpdateAll.Name = "btnUpdateAll"
        Me.btnUpdateAll.Size = New System.Drawing.Size(120, 23)
        Me.btnUpdateAll.TabIndex = 7
        Me.btnUpdateAll.Text = "Update All"
        Me.btnUpdateAll.UseVisualStyleBackColor = True
        '
        'btnUpdateSelected
        '
        Me.btnUpdateSelected.Enabled = False
        Me.btnUpdateSelected.Location = New System.Drawing.Point(418, 500)
        Me.btnUpdateSelected.Name = "btnUpdateSelected"
        Me.btnUpdateSelected.Size = New System.Drawing.Size(120, 23)
        Me.btnUpdateSelected.TabIndex = 8
        Me.btnUpdateSelected.Text = "Update Selected"
        Me.btnUpdateSelected.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(870, 529)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(70, 23)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnAll
        '
        Me.btnAll.Enabled = False
        Me.btnAll.Location = New System.Drawing.Point(551, 529)
        Me.btnAll.Name = "btnAll"
        Me.btnAll.Size = New System.Drawing.Size(161, 23)
        Me.btnAll.TabIndex = 10
        Me.btnAll.Text = "Install and Update All Drivers"
        Me.btnAll.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Enabled = False
        Me.btnRemove.Location = New System.Drawing.Point(718, 529)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(146, 23)
        Me.btnRemove.TabIndex = 11
        Me.btnRemove.Text = "Remove Installed Driver"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnDriverManagerRefresh
        '
        Me.btnDriverManagerRefresh.Enabled = False
        Me.btnDriverManagerRefresh.Location = New System.Drawing.Point(418, 418)
        Me.btnDriverManagerRefresh.Name = "btnDriverManagerRefresh"
        Me.btnDriverManagerRefresh.Size = New System.Drawing.Size(120, 23)
        Me.btnDriverManagerRefresh.TabIndex = 12
        Me.btnDriverManagerRefresh.Text = "Refresh"
        Me.btnDriverManagerRefresh.UseVisualStyleBackColor = True
        '
        'frmDriverManager
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(956, 567)
        Me.Controls.Add(Me.btnDriverManagerRefresh)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAll)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnUpdateSelected)
        Me.Controls.Add(Me.btnUpdateAll)
        Me.Controls.Add(Me.btnInstallSelected)
        Me.Controls.Add(Me.btnInstallAll)
        Me.Controls.Add(Me.grpInstalledDrivers)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDriverManager"
        Me.Text = "Driver Manager"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grpInstalledDrivers.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstUpdates As System.Windows.Forms.ListView
    Friend WithEvents Filename As System.Windows.Forms.ColumnHeader
    Friend WithEvents OldVersion As System.Windows.Forms.ColumnHeader
    Friend WithEvents NewVersion As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstNewDrivers As System.Windows.Forms.ListView
    Friend WithEvents NewFilename As System.Windows.Forms.ColumnHeader
    Friend WithEvents Type As System.Windows.Forms.ColumnHeader
    Friend WithEvents DriverVersion As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents grpInstalledDrivers As System.Windows.Forms.GroupBox
    Friend WithEvents lstInstalledDrivers As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstModels As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDriverType As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnInstallAll As System.Windows.Forms.Button
    Friend WithEvents btnInstallSelected As System.Windows.Forms.Button
    Friend WithEvents btnUpdateAll As System.Windows.Forms.Button
    Friend WithEvents btnUpdateSelected As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnAll As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnDriverManagerRefresh As System.Windows.Forms.Button
End Class
