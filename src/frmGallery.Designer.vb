<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGallery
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
        Me.btnCloseLocal = New System.Windows.Forms.Button()
        Me.btnRemoveLocal = New System.Windows.Forms.Button()
        Me.btnCreateNew = New System.Windows.Forms.Button()
        Me.grpName = New System.Windows.Forms.GroupBox()
        Me.tvwLocalObjectName = New System.Windows.Forms.TreeView()
        Me.grpType = New System.Windows.Forms.GroupBox()
        Me.lstLocalObjectType = New System.Windows.Forms.ListBox()
        Me.grpPreviewTriple = New System.Windows.Forms.GroupBox()
        Me.lblTriple3 = New System.Windows.Forms.Label()
        Me.lblTriple2 = New System.Windows.Forms.Label()
        Me.lblTriple1 = New System.Windows.Forms.Label()
        Me.pbLocalTriple3 = New System.Windows.Forms.PictureBox()
        Me.pbLocalTriple2 = New System.Windows.Forms.PictureBox()
        Me.pbLocalTriple1 = New System.Windows.Forms.PictureBox()
        Me.grpPreviewDouble = New System.Windows.Forms.GroupBox()
        Me.lblDouble2 = New System.Windows.Forms.Label()
        Me.lblDouble1 = New System.Windows.Forms.Label()
        Me.pbLocalDouble2 = New System.Windows.Forms.PictureBox()
        Me.pbLocalDouble1 = New System.Windows.Forms.PictureBox()
        Me.grpPreviewSingle = New System.Windows.Forms.GroupBox()
        Me.pbLocalSingle = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.btnCollectionClose = New System.Windows.Forms.Button()
        Me.btnRemoveCollection = New System.Windows.Forms.Button()
        Me.btnAddCollection = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lstAvailableCollections = New System.Windows.Forms.ListBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lstInstalledCollections = New System.Windows.Forms.ListBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.pbCollectionPreview = New System.Windows.Forms.PictureBox()
        Me.bw1 = New System.ComponentModel.BackgroundWorker()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.grpName.SuspendLayout()
        Me.grpType.SuspendLayout()
        Me.grpPreviewTriple.SuspendLayout()
        CType(Me.pbLocalTriple3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLocalTriple2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLocalTriple1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPreviewDouble.SuspendLayout()
        CType(Me.pbLocalDouble2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLocalDouble1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPreviewSingle.SuspendLayout()
        CType(Me.pbLocalSingle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.pbCollectionPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(959, 418)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnCloseLocal)
        Me.TabPage1.Controls.Add(Me.btnRemoveLocal)
        Me.TabPage1.Controls.Add(Me.btnCreateNew)
        Me.TabPage1.Controls.Add(Me.grpName)
        Me.TabPage1.Controls.Add(Me.grpType)
        Me.TabPage1.Controls.Add(Me.grpPreviewTriple)
        Me.TabPage1.Controls.Add(Me.grpPreviewDouble)
        Me.TabPage1.Controls.Add(Me.grpPreviewSingle)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(951, 392)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Local Files"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnCloseLocal
        '
        Me.btnCloseLocal.Location = New System.Drawing.Point(858, 352)
        Me.btnCloseLocal.Name = "btnCloseLocal"
        Me.btnCloseLocal.Size = New System.Drawing.Size(75, 23)
        Me.btnCloseLocal.TabIndex = 9
        Me.btnCloseLocal.Text = "Close"
        Me.btnCloseLocal.UseVisualStyleBackColor = True
        '
        'btnRemoveLocal
        '
        Me.btnRemoveLocal.Enabled = False
        Me.btnRemoveLocal.Location = New System.Drawing.Point(497, 352)
        Me.btnRemoveLocal.Name = "btnRemoveLocal"
        Me.btnRemoveLocal.Size = New System.Drawing.Size(75, 23)
        Me.btnRemoveLocal.TabIndex = 8
        Me.btnRemoveLocal.Text = "Remove"
        Me.btnRemoveLocal.UseVisualStyleBackColor = True
        '
        'btnCreateNew
        '
        Me.btnCreateNew.Enabled = False
        Me.btnCreateNew.Location = New System.Drawing.Point(416, 352)
        Me.btnCreateNew.Name = "btnCreateNew"
        Me.btnCreateNew.Size = New System.Drawing.Size(75, 23)
        Me.btnCreateNew.TabIndex = 7
        Me.btnCreateNew.Text = "New"
        Me.btnCreateNew.UseVisualStyleBackColor = True
        '
        'grpName
        '
        Me.grpName.Controls.Add(Me.tvwLocalObjectName)
        Me.grpName.Location = New System.Drawing.Point(176, 15)
        Me.grpName.Name = "grpName"
        Me.grpName.Size = New System.Drawing.Size(234, 360)
        Me.grpName.TabIndex = 6
        Me.grpName.TabStop = False
        Me.grpName.Text = "Object Name"
        '
        'tvwLocalObjectName
        '
        Me.tvwLocalObjectName.Location = New System.Drawing.Point(16, 28)
        Me.tvwLocalObjectName.Name = "tvwLocalObjectName"
        Me.tvwLocalObjectName.ShowLines = False
        Me.tvwLocalObjectName.Size = New System.Drawing.Size(200, 316)
        Me.tvwLocalObjectName.TabIndex = 1
        '
        'grpType
        '
        Me.grpType.Controls.Add(Me.lstLocalObjectType)
        Me.grpType.Location = New System.Drawing.Point(16, 15)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(154, 360)
        Me.grpType.TabIndex = 5
        Me.grpType.TabStop = False
        Me.grpType.Text = "Object Type"
        '
        'lstLocalObjectType
        '
        Me.lstLocalObjectType.FormattingEnabled = True
        Me.lstLocalObjectType.Items.AddRange(New Object() {"Backgrounds", "Buttons", "Bars", "Sliders", "Switches", "Indicators"})
        Me.lstLocalObjectType.Location = New System.Drawing.Point(16, 28)
        Me.lstLocalObjectType.Name = "lstLocalObjectType"
        Me.lstLocalObjectType.Size = New System.Drawing.Size(120, 316)
        Me.lstLocalObjectType.TabIndex = 0
        '
        'grpPreviewTriple
        '
        Me.grpPreviewTriple.Controls.Add(Me.lblTriple3)
        Me.grpPreviewTriple.Controls.Add(Me.lblTriple2)
        Me.grpPreviewTriple.Controls.Add(Me.lblTriple1)
        Me.grpPreviewTriple.Controls.Add(Me.pbLocalTriple3)
        Me.grpPreviewTriple.Controls.Add(Me.pbLocalTriple2)
        Me.grpPreviewTriple.Controls.Add(Me.pbLocalTriple1)
        Me.grpPreviewTriple.Location = New System.Drawing.Point(416, 15)
        Me.grpPreviewTriple.Name = "grpPreviewTriple"
        Me.grpPreviewTriple.Size = New System.Drawing.Size(517, 321)
        Me.grpPreviewTriple.TabIndex = 11
        Me.grpPreviewTriple.TabStop = False
        Me.grpPreviewTriple.Text = "Preview"
        '
        'lblTriple3
        '
        Me.lblTriple3.Location = New System.Drawing.Point(223, 222)
        Me.lblTriple3.Name = "lblTriple3"
        Me.lblTriple3.Size = New System.Drawing.Size(64, 11)
        Me.lblTriple3.TabIndex = 8
        Me.lblTriple3.Text = "Handle"
        Me.lblTriple3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTriple2
        '
        Me.lblTriple2.Location = New System.Drawing.Point(267, 12)
        Me.lblTriple2.Name = "lblTriple2"
        Me.lblTriple2.Size = New System.Drawing.Size(230, 13)
        Me.lblTriple2.TabIndex = 7
        Me.lblTriple2.Text = "Full"
        Me.lblTriple2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTriple1
        '
        Me.lblTriple1.Location = New System.Drawing.Point(17, 12)
        Me.lblTriple1.Name = "lblTriple1"
        Me.lblTriple1.Size = New System.Drawing.Size(230, 13)
        Me.lblTriple1.TabIndex = 6
        Me.lblTriple1.Text = "Empty"
        Me.lblTriple1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbLocalTriple3
        '
        Me.pbLocalTriple3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbLocalTriple3.Location = New System.Drawing.Point(223, 236)
        Me.pbLocalTriple3.Name = "pbLocalTriple3"
        Me.pbLocalTriple3.Size = New System.Drawing.Size(64, 64)
        Me.pbLocalTriple3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbLocalTriple3.TabIndex = 5
        Me.pbLocalTriple3.TabStop = False
        '
        'pbLocalTriple2
        '
        Me.pbLocalTriple2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbLocalTriple2.Location = New System.Drawing.Point(267, 28)
        Me.pbLocalTriple2.Name = "pbLocalTriple2"
        Me.pbLocalTriple2.Size = New System.Drawing.Size(230, 190)
        Me.pbLocalTriple2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbLocalTriple2.TabIndex = 4
        Me.pbLocalTriple2.TabStop = False
        '
        'pbLocalTriple1
        '
        Me.pbLocalTriple1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbLocalTriple1.Location = New System.Drawing.Point(17, 28)
        Me.pbLocalTriple1.Name = "pbLocalTriple1"
        Me.pbLocalTriple1.Size = New System.Drawing.Size(230, 190)
        Me.pbLocalTriple1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbLocalTriple1.TabIndex = 3
        Me.pbLocalTriple1.TabStop = False
        '
        'grpPreviewDouble
        '
        Me.grpPreviewDouble.Controls.Add(Me.lblDouble2)
        Me.grpPreviewDouble.Controls.Add(Me.lblDouble1)
        Me.grpPreviewDouble.Controls.Add(Me.pbLocalDouble2)
        Me.grpPreviewDouble.Controls.Add(Me.pbLocalDouble1)
        Me.grpPreviewDouble.Location = New System.Drawing.Point(416, 15)
        Me.grpPreviewDouble.Name = "grpPreviewDouble"
        Me.grpPreviewDouble.Size = New System.Drawing.Size(517, 321)
        Me.grpPreviewDouble.TabIndex = 10
        Me.grpPreviewDouble.TabStop = False
        Me.grpPreviewDouble.Text = "Preview"
        '
        'lblDouble2
        '
        Me.lblDouble2.Location = New System.Drawing.Point(267, 12)
        Me.lblDouble2.Name = "lblDouble2"
        Me.lblDouble2.Size = New System.Drawing.Size(230, 13)
        Me.lblDouble2.TabIndex = 9
        Me.lblDouble2.Text = "On"
        Me.lblDouble2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDouble1
        '
        Me.lblDouble1.Location = New System.Drawing.Point(17, 12)
        Me.lblDouble1.Name = "lblDouble1"
        Me.lblDouble1.Size = New System.Drawing.Size(230, 13)
        Me.lblDouble1.TabIndex = 8
        Me.lblDouble1.Text = "Off"
        Me.lblDouble1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbLocalDouble2
        '
        Me.pbLocalDouble2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbLocalDouble2.Location = New System.Drawing.Point(267, 28)
        Me.pbLocalDouble2.Name = "pbLocalDouble2"
        Me.pbLocalDouble2.Size = New System.Drawing.Size(230, 272)
        Me.pbLocalDouble2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbLocalDouble2.TabIndex = 4
        Me.pbLocalDouble2.TabStop = False
        '
        'pbLocalDouble1
        '
        Me.pbLocalDouble1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbLocalDouble1.Location = New System.Drawing.Point(17, 28)
        Me.pbLocalDouble1.Name = "pbLocalDouble1"
        Me.pbLocalDouble1.Size = New System.Drawing.Size(230, 272)
        Me.pbLocalDouble1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbLocalDouble1.TabIndex = 3
        Me.pbLocalDouble1.TabStop = False
        '
        'grpPreviewSingle
        '
        Me.grpPreviewSingle.Controls.Add(Me.pbLocalSingle)
        Me.grpPreviewSingle.Location = New System.Drawing.Point(416, 15)
        Me.grpPreviewSingle.Name = "grpPreviewSingle"
        Me.grpPreviewSingle.Size = New System.Drawing.Size(517, 321)
        Me.grpPreviewSingle.TabIndex = 4
        Me.grpPreviewSingle.TabStop = False
        Me.grpPreviewSingle.Text = "Preview"
        '
        'pbLocalSingle
        '
        Me.pbLocalSingle.Location = New System.Drawing.Point(17, 28)
        Me.pbLocalSingle.Name = "pbLocalSingle"
        Me.pbLocalSingle.Size = New System.Drawing.Size(480, 272)
        Me.pbLocalSingle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbLocalSingle.TabIndex = 3
        Me.pbLocalSingle.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnCreate)
        Me.TabPage2.Controls.Add(Me.btnCollectionClose)
        Me.TabPage2.Controls.Add(Me.btnRemoveCollection)
        Me.TabPage2.Controls.Add(Me.btnAddCollection)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(951, 392)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Collections"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnCreate
        '
        Me.btnCreate.Enabled = False
        Me.btnCreate.Location = New System.Drawing.Point(778, 353)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(75, 23)
        Me.btnCreate.TabIndex = 18
        Me.btnCreate.Text = "Create"
        Me.btnCreate.UseVisualStyleBackColor = True
        Me.btnCreate.Visible = False
        '
        'btnCollectionClose
        '
        Me.btnCollectionClose.Location = New System.Drawing.Point(859, 353)
        Me.btnCollectionClose.Name = "btnCollectionClose"
        Me.btnCollectionClose.Size = New System.Drawing.Size(75, 23)
        Me.btnCollectionClose.TabIndex = 17
        Me.btnCollectionClose.Text = "Close"
        Me.btnCollectionClose.UseVisualStyleBackColor = True
        '
        'btnRemoveCollection
        '
        Me.btnRemoveCollection.Enabled = False
        Me.btnRemoveCollection.Location = New System.Drawing.Point(498, 353)
        Me.btnRemoveCollection.Name = "btnRemoveCollection"
        Me.btnRemoveCollection.Size = New System.Drawing.Size(75, 23)
        Me.btnRemoveCollection.TabIndex = 16
        Me.btnRemoveCollection.Text = "Remove"
        Me.btnRemoveCollection.UseVisualStyleBackColor = True
        '
        'btnAddCollection
        '
        Me.btnAddCollection.Enabled = False
        Me.btnAddCollection.Location = New System.Drawing.Point(417, 353)
        Me.btnAddCollection.Name = "btnAddCollection"
        Me.btnAddCollection.Size = New System.Drawing.Size(75, 23)
        Me.btnAddCollection.TabIndex = 15
        Me.btnAddCollection.Text = "Add"
        Me.btnAddCollection.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lstAvailableCollections)
        Me.GroupBox2.Location = New System.Drawing.Point(177, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(234, 360)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Available"
        '
        'lstAvailableCollections
        '
        Me.lstAvailableCollections.FormattingEnabled = True
        Me.lstAvailableCollections.Location = New System.Drawing.Point(16, 28)
        Me.lstAvailableCollections.Name = "lstAvailableCollections"
        Me.lstAvailableCollections.Size = New System.Drawing.Size(201, 316)
        Me.lstAvailableCollections.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lstInstalledCollections)
        Me.GroupBox3.Location = New System.Drawing.Point(17, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(154, 360)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Installed"
        '
        'lstInstalledCollections
        '
        Me.lstInstalledCollections.FormattingEnabled = True
        Me.lstInstalledCollections.Location = New System.Drawing.Point(16, 28)
        Me.lstInstalledCollections.Name = "lstInstalledCollections"
        Me.lstInstalledCollections.Size = New System.Drawing.Size(120, 316)
        Me.lstInstalledCollections.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.pbCollectionPreview)
        Me.GroupBox5.Location = New System.Drawing.Point(417, 16)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(517, 321)
        Me.GroupBox5.TabIndex = 12
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Preview"
        '
        'pbCollectionPreview
        '
        Me.pbCollectionPreview.Location = New System.Drawing.Point(17, 28)
        Me.pbCollectionPreview.Name = "pbCollectionPreview"
        Me.pbCollectionPreview.Size = New System.Drawing.Size(480, 272)
        Me.pbCollectionPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbCollectionPreview.TabIndex = 3
        Me.pbCollectionPreview.TabStop = False
        '
        'bw1
        '
        '
        'frmGallery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 441)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmGallery"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Object Gallery"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.grpName.ResumeLayout(False)
        Me.grpType.ResumeLayout(False)
        Me.grpPreviewTriple.ResumeLayout(False)
        CType(Me.pbLocalTriple3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLocalTriple2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLocalTriple1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPreviewDouble.ResumeLayout(False)
        CType(Me.pbLocalDouble2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLocalDouble1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPreviewSingle.ResumeLayout(False)
        CType(Me.pbLocalSingle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.pbCollectionPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents pbLocalSingle As System.Windows.Forms.PictureBox
    Friend WithEvents btnCloseLocal As System.Windows.Forms.Button
    Friend WithEvents btnRemoveLocal As System.Windows.Forms.Button
    Friend WithEvents btnCreateNew As System.Windows.Forms.Button
    Friend WithEvents grpName As System.Windows.Forms.GroupBox
    Friend WithEvents grpType As System.Windows.Forms.GroupBox
    Friend WithEvents lstLocalObjectType As System.Windows.Forms.ListBox
    Friend WithEvents grpPreviewSingle As System.Windows.Forms.GroupBox
    Friend WithEvents tvwLocalObjectName As System.Windows.Forms.TreeView
    Friend WithEvents grpPreviewDouble As System.Windows.Forms.GroupBox
    Friend WithEvents pbLocalDouble2 As System.Windows.Forms.PictureBox
    Friend WithEvents pbLocalDouble1 As System.Windows.Forms.PictureBox
    Friend WithEvents grpPreviewTriple As System.Windows.Forms.GroupBox
    Friend WithEvents pbLocalTriple3 As System.Windows.Forms.PictureBox
    Friend WithEvents pbLocalTriple2 As System.Windows.Forms.PictureBox
    Friend WithEvents pbLocalTriple1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCollectionClose As System.Windows.Forms.Button
    Friend WithEvents btnRemoveCollection As System.Windows.Forms.Button
    Friend WithEvents btnAddCollection As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lstAvailableCollections As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lstInstalledCollections As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents pbCollectionPreview As System.Windows.Forms.PictureBox
    Friend WithEvents bw1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents lblDouble2 As System.Windows.Forms.Label
    Friend WithEvents lblDouble1 As System.Windows.Forms.Label
    Friend WithEvents lblTriple3 As System.Windows.Forms.Label
    Friend WithEvents lblTriple2 As System.Windows.Forms.Label
    Friend WithEvents lblTriple1 As System.Windows.Forms.Label

End Class
