<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputBox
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
        Me.lblInputLabel = New System.Windows.Forms.Label()
        Me.txtInputText = New System.Windows.Forms.TextBox()
        Me.btnInputCancel = New System.Windows.Forms.Button()
        Me.btnInputOk = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblInputLabel
        '
        Me.lblInputLabel.Location = New System.Drawing.Point(12, 12)
        Me.lblInputLabel.Name = "lblInputLabel"
        Me.lblInputLabel.Size = New System.Drawing.Size(220, 55)
        Me.lblInputLabel.TabIndex = 0
        Me.lblInputLabel.Text = "Input"
        '
        'txtInputText
        '
        Me.txtInputText.Location = New System.Drawing.Point(12, 70)
        Me.txtInputText.Name = "txtInputText"
        Me.txtInputText.Size = New System.Drawing.Size(301, 20)
        Me.txtInputText.TabIndex = 1
        Me.txtInputText.TabStop = False
        '
        'btnInputCancel
        '
        Me.btnInputCancel.Location = New System.Drawing.Point(238, 40)
        Me.btnInputCancel.Name = "btnInputCancel"
        Me.btnInputCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnInputCancel.TabIndex = 1
        Me.btnInputCancel.Text = "Cancel"
        Me.btnInputCancel.UseVisualStyleBackColor = True
        '
        'btnInputOk
        '
        Me.btnInputOk.Location = New System.Drawing.Point(238, 12)
        Me.btnInputOk.Name = "btnInputOk"
        Me.btnInputOk.Size = New System.Drawing.Size(75, 23)
        Me.btnInputOk.TabIndex = 0
        Me.btnInputOk.Text = "Ok"
        Me.btnInputOk.UseVisualStyleBackColor = True
        '
        'frmInputBox
        '
        Me.AcceptButton = Me.btnInputOk
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(324, 103)
        Me.Controls.Add(Me.btnInputOk)
        Me.Controls.Add(Me.btnInputCancel)
        Me.Controls.Add(Me.txtInputText)
        Me.Controls.Add(Me.lblInputLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInputBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblInputLabel As System.Windows.Forms.Label
    Friend WithEvents txtInputText As System.Windows.Forms.TextBox
    Friend WithEvents btnInputCancel As System.Windows.Forms.Button
    Friend WithEvents btnInputOk As System.Windows.Forms.Button
End Class
