<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLibraryPath = New System.Windows.Forms.TextBox()
        Me.btnChangeLibraryPath = New System.Windows.Forms.Button()
        Me.btnChangeProjectPath = New System.Windows.Forms.Button()
        Me.txtProjectPath = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Driver Folder Path"
        '
        'txtLibraryPath
        '
        Me.txtLibraryPath.Location = New System.Drawing.Point(15, 25)
        Me.txtLibraryPath.Name = "txtLibraryPath"
        Me.txtLibraryPath.Size = New System.Drawing.Size(329, 20)
        Me.txtLibraryPath.TabIndex = 1
        '
        'btnChangeLibraryPath
        '
        Me.btnChangeLibraryPath.Location = New System.Drawing.Point(350, 23)
        Me.btnChangeLibraryPath.Name = "btnChangeLibraryPath"
        Me.btnChangeLibraryPath.Size = New System.Drawing.Size(29, 23)
        Me.btnChangeLibraryPath.TabIndex = 2
        Me.btnChangeLibraryPath.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btnChangeLibraryPath, "Change folder path")
        Me.btnChangeLibraryPath.UseVisualStyleBackColor = True
        '
        'btnChangeProjectPath
        '
        Me.btnChangeProjectPath.Location = New System.Drawing.Point(350, 62)
        Me.btnChangeProjectPath.Name = "btnChangeProjectPath"
        Me.btnChangeProjectPath.Size = New System.Drawing.Size(29, 23)
        Me.btnChangeProjectPath.TabIndex = 5
        Me.btnChangeProjectPath.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btnChangeProjectPath, "Change folder path")
        Me.btnChangeProjectPath.UseVisualStyleBackColor = True
        '
        'txtProjectPath
        '
        Me.txtProjectPath.Location = New System.Drawing.Point(15, 64)
        Me.txtProjectPath.Name = "txtProjectPath"
        Me.txtProjectPath.Size = New System.Drawing.Size(329, 20)
        Me.txtProjectPath.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Project Folder Path"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(304, 101)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(391, 136)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnChangeProjectPath)
        Me.Controls.Add(Me.txtProjectPath)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnChangeLibraryPath)
        Me.Controls.Add(Me.txtLibraryPath)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLibraryPath As System.Windows.Forms.TextBox
    Friend WithEvents btnChangeLibraryPath As System.Windows.Forms.Button
    Friend WithEvents btnChangeProjectPath As System.Windows.Forms.Button
    Friend WithEvents txtProjectPath As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog

End Class
