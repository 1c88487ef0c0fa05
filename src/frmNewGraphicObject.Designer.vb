<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewGraphicObject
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
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.cboObjectType = New System.Windows.Forms.ComboBox()
        Me.btnSelectImage3 = New System.Windows.Forms.Button()
        Me.txtImage3Filename = New System.Windows.Forms.TextBox()
        Me.lblImage3 = New System.Windows.Forms.Label()
        Me.btnSelectImage2 = New System.Windows.Forms.Button()
        Me.txtImage2Filename = New System.Windows.Forms.TextBox()
        Me.lblImage2 = New System.Windows.Forms.Label()
        Me.btnSelectImage1 = New System.Windows.Forms.Button()
        Me.txtImage1Filename = New System.Windows.Forms.TextBox()
        Me.lblImage1 = New System.Windows.Forms.Label()
        Me.txtObjectName = New System.Windows.Forms.TextBox()
        Me.lblObjectName = New System.Windows.Forms.Label()
        Me.lblObjectType = New System.Windows.Forms.Label()
        Me.grpPreview = New System.Windows.Forms.GroupBox()
        Me.pbNewPreview = New System.Windows.Forms.PictureBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.grpDetails.SuspendLayout()
        Me.grpPreview.SuspendLayout()
        CType(Me.pbNewPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.cboObjectType)
        Me.grpDetails.Controls.Add(Me.btnSelectImage3)
        Me.grpDetails.Controls.Add(Me.txtImage3Filename)
        Me.grpDetails.Controls.Add(Me.lblImage3)
        Me.grpDetails.Controls.Add(Me.btnSelectImage2)
        Me.grpDetails.Controls.Add(Me.txtImage2Filename)
        Me.grpDetails.Controls.Add(Me.lblImage2)
        Me.grpDetails.Controls.Add(Me.btnSelectImage1)
        Me.grpDetails.Controls.Add(Me.txtImage1Filename)
        Me.grpDetails.Controls.Add(Me.lblImage1)
        Me.grpDetails.Controls.Add(Me.txtObjectName)
        Me.grpDetails.Controls.Add(Me.lblObjectName)
        Me.grpDetails.Controls.Add(Me.lblObjectType)
        Me.grpDetails.Location = New System.Drawing.Point(12, 12)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(260, 200)
        Me.grpDetails.TabIndex = 0
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "New Object Properties"
        '
        'cboObjectType
        '
        Me.cboObjectType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboObjectType.FormattingEnabled = True
        Me.cboObjectType.Items.AddRange(New Object() {"Background", "Bar", "Button", "Indicator", "Slider", "Switch"})
        Me.cboObjectType.Location = New System.Drawing.Point(96, 27)
        Me.cboObjectType.Name = "cboObjectType"
        Me.cboObjectType.Size = New System.Drawing.Size(149, 21)
        Me.cboObjectType.TabIndex = 12
        '
        'btnSelectImage3
        '
        Me.btnSelectImage3.Location = New System.Drawing.Point(222, 152)
        Me.btnSelectImage3.Name = "btnSelectImage3"
        Me.btnSelectImage3.Size = New System.Drawing.Size(23, 23)
        Me.btnSelectImage3.TabIndex = 11
        Me.btnSelectImage3.Text = "..."
        Me.btnSelectImage3.UseVisualStyleBackColor = True
        Me.btnSelectImage3.Visible = False
        '
        'txtImage3Filename
        '
        Me.txtImage3Filename.Enabled = False
        Me.txtImage3Filename.Location = New System.Drawing.Point(95, 154)
        Me.txtImage3Filename.Name = "txtImage3Filename"
        Me.txtImage3Filename.Size = New System.Drawing.Size(121, 20)
        Me.txtImage3Filename.TabIndex = 10
        Me.txtImage3Filename.Visible = False
        '
        'lblImage3
        '
        Me.lblImage3.AutoSize = True
        Me.lblImage3.Location = New System.Drawing.Point(15, 157)
        Me.lblImage3.Name = "lblImage3"
        Me.lblImage3.Size = New System.Drawing.Size(51, 13)
        Me.lblImage3.TabIndex = 9
        Me.lblImage3.Text = "Image 3 -"
        Me.lblImage3.Visible = False
        '
        'btnSelectImage2
        '
        Me.btnSelectImage2.Location = New System.Drawing.Point(222, 126)
        Me.btnSelectImage2.Name = "btnSelectImage2"
        Me.btnSelectImage2.Size = New System.Drawing.Size(23, 23)
        Me.btnSelectImage2.TabIndex = 8
        Me.btnSelectImage2.Text = "..."
        Me.btnSelectImage2.UseVisualStyleBackColor = True
        Me.btnSelectImage2.Visible = False
        '
        'txtImage2Filename
        '
        Me.txtImage2Filename.Enabled = False
        Me.txtImage2Filename.Location = New System.Drawing.Point(95, 128)
        Me.txtImage2Filename.Name = "txtImage2Filename"
        Me.txtImage2Filename.Size = New System.Drawing.Size(121, 20)
        Me.txtImage2Filename.TabIndex = 7
        Me.txtImage2Filename.Visible = False
        '
        'lblImage2
        '
        Me.lblImage2.AutoSize = True
        Me.lblImage2.Location = New System.Drawing.Point(15, 131)
        Me.lblImage2.Name = "lblImage2"
        Me.lblImage2.Size = New System.Drawing.Size(51, 13)
        Me.lblImage2.TabIndex = 6
        Me.lblImage2.Text = "Iamge 2 -"
        Me.lblImage2.Visible = False
        '
        'btnSelectImage1
        '
        Me.btnSelectImage1.Location = New System.Drawing.Point(222, 100)
        Me.btnSelectImage1.Name = "btnSelectImage1"
        Me.btnSelectImage1.Size = New System.Drawing.Size(23, 23)
        Me.btnSelectImage1.TabIndex = 5
        Me.btnSelectImage1.Text = "..."
        Me.btnSelectImage1.UseVisualStyleBackColor = True
        '
        'txtImage1Filename
        '
        Me.txtImage1Filename.Enabled = False
        Me.txtImage1Filename.Location = New System.Drawing.Point(95, 102)
        Me.txtImage1Filename.Name = "txtImage1Filename"
        Me.txtImage1Filename.Size = New System.Drawing.Size(121, 20)
        Me.txtImage1Filename.TabIndex = 4
        '
        'lblImage1
        '
        Me.lblImage1.AutoSize = True
        Me.lblImage1.Location = New System.Drawing.Point(15, 105)
        Me.lblImage1.Name = "lblImage1"
        Me.lblImage1.Size = New System.Drawing.Size(51, 13)
        Me.lblImage1.TabIndex = 3
        Me.lblImage1.Text = "Image 1 -"
        '
        'txtObjectName
        '
        Me.txtObjectName.Location = New System.Drawing.Point(96, 52)
        Me.txtObjectName.Name = "txtObjectName"
        Me.txtObjectName.Size = New System.Drawing.Size(149, 20)
        Me.txtObjectName.TabIndex = 2
        '
        'lblObjectName
        '
        Me.lblObjectName.AutoSize = True
        Me.lblObjectName.Location = New System.Drawing.Point(15, 55)
        Me.lblObjectName.Name = "lblObjectName"
        Me.lblObjectName.Size = New System.Drawing.Size(75, 13)
        Me.lblObjectName.TabIndex = 1
        Me.lblObjectName.Text = "Object Name -"
        '
        'lblObjectType
        '
        Me.lblObjectType.AutoSize = True
        Me.lblObjectType.Location = New System.Drawing.Point(15, 30)
        Me.lblObjectType.Name = "lblObjectType"
        Me.lblObjectType.Size = New System.Drawing.Size(71, 13)
        Me.lblObjectType.TabIndex = 0
        Me.lblObjectType.Text = "Object Type -"
        '
        'grpPreview
        '
        Me.grpPreview.Controls.Add(Me.pbNewPreview)
        Me.grpPreview.Location = New System.Drawing.Point(278, 12)
        Me.grpPreview.Name = "grpPreview"
        Me.grpPreview.Size = New System.Drawing.Size(253, 168)
        Me.grpPreview.TabIndex = 1
        Me.grpPreview.TabStop = False
        Me.grpPreview.Text = "Preview"
        '
        'pbNewPreview
        '
        Me.pbNewPreview.Location = New System.Drawing.Point(7, 18)
        Me.pbNewPreview.Name = "pbNewPreview"
        Me.pbNewPreview.Size = New System.Drawing.Size(240, 136)
        Me.pbNewPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbNewPreview.TabIndex = 0
        Me.pbNewPreview.TabStop = False
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(456, 186)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Enabled = False
        Me.btnOk.Location = New System.Drawing.Point(375, 186)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'frmNewGraphicObject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(543, 221)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpPreview)
        Me.Controls.Add(Me.grpDetails)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmNewGraphicObject"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create New Object"
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        Me.grpPreview.ResumeLayout(False)
        CType(Me.pbNewPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelectImage1 As System.Windows.Forms.Button
    Friend WithEvents txtImage1Filename As System.Windows.Forms.TextBox
    Friend WithEvents lblImage1 As System.Windows.Forms.Label
    Friend WithEvents txtObjectName As System.Windows.Forms.TextBox
    Friend WithEvents lblObjectName As System.Windows.Forms.Label
    Friend WithEvents lblObjectType As System.Windows.Forms.Label
    Friend WithEvents grpPreview As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelectImage3 As System.Windows.Forms.Button
    Friend WithEvents txtImage3Filename As System.Windows.Forms.TextBox
    Friend WithEvents lblImage3 As System.Windows.Forms.Label
    Friend WithEvents btnSelectImage2 As System.Windows.Forms.Button
    Friend WithEvents txtImage2Filename As System.Windows.Forms.TextBox
    Friend WithEvents lblImage2 As System.Windows.Forms.Label
    Friend WithEvents cboObjectType As System.Windows.Forms.ComboBox
    Friend WithEvents pbNewPreview As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
End Class
