<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetVolumeController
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
        Me.rbnRotary = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbnButtons = New System.Windows.Forms.RadioButton()
        Me.lblUp = New System.Windows.Forms.Label()
        Me.cboUp = New System.Windows.Forms.ComboBox()
        Me.cboDown = New System.Windows.Forms.ComboBox()
        Me.lblDown = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'rbnRotary
        '
        Me.rbnRotary.AutoSize = True
        Me.rbnRotary.Enabled = False
        Me.rbnRotary.Location = New System.Drawing.Point(30, 35)
        Me.rbnRotary.Name = "rbnRotary"
        Me.rbnRotary.Size = New System.Drawing.Size(92, 17)
        Me.rbnRotary.TabIndex = 0
        Me.rbnRotary.TabStop = True
        Me.rbnRotary.Text = "Rotary Control"
        Me.rbnRotary.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Absolute Volume Controlled by -"
        '
        'rbnButtons
        '
        Me.rbnButtons.AutoSize = True
        Me.rbnButtons.Location = New System.Drawing.Point(30, 58)
        Me.rbnButtons.Name = "rbnButtons"
        Me.rbnButtons.Size = New System.Drawing.Size(100, 17)
        Me.rbnButtons.TabIndex = 2
        Me.rbnButtons.TabStop = True
        Me.rbnButtons.Text = "Keypad Buttons"
        Me.rbnButtons.UseVisualStyleBackColor = True
        '
        'lblUp
        '
        Me.lblUp.AutoSize = True
        Me.lblUp.Enabled = False
        Me.lblUp.Location = New System.Drawing.Point(27, 88)
        Me.lblUp.Name = "lblUp"
        Me.lblUp.Size = New System.Drawing.Size(70, 13)
        Me.lblUp.TabIndex = 3
        Me.lblUp.Text = "Button for Up"
        '
        'cboUp
        '
        Me.cboUp.Enabled = False
        Me.cboUp.FormattingEnabled = True
        Me.cboUp.Location = New System.Drawing.Point(125, 85)
        Me.cboUp.Name = "cboUp"
        Me.cboUp.Size = New System.Drawing.Size(46, 21)
        Me.cboUp.TabIndex = 4
        '
        'cboDown
        '
        Me.cboDown.Enabled = False
        Me.cboDown.FormattingEnabled = True
        Me.cboDown.Location = New System.Drawing.Point(125, 112)
        Me.cboDown.Name = "cboDown"
        Me.cboDown.Size = New System.Drawing.Size(46, 21)
        Me.cboDown.TabIndex = 6
        '
        'lblDown
        '
        Me.lblDown.AutoSize = True
        Me.lblDown.Enabled = False
        Me.lblDown.Location = New System.Drawing.Point(27, 115)
        Me.lblDown.Name = "lblDown"
        Me.lblDown.Size = New System.Drawing.Size(84, 13)
        Me.lblDown.TabIndex = 5
        Me.lblDown.Text = "Button for Down"
        '
        'btnOK
        '
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(96, 152)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(15, 152)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmSetVolumeController
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(191, 187)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cboDown)
        Me.Controls.Add(Me.lblDown)
        Me.Controls.Add(Me.cboUp)
        Me.Controls.Add(Me.lblUp)
        Me.Controls.Add(Me.rbnButtons)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rbnRotary)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSetVolumeController"
        Me.Text = "Volume Control Set Up"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbnRotary As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbnButtons As System.Windows.Forms.RadioButton
    Friend WithEvents lblUp As System.Windows.Forms.Label
    Friend WithEvents cboUp As System.Windows.Forms.ComboBox
    Friend WithEvents cboDown As System.Windows.Forms.ComboBox
    Friend WithEvents lblDown As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
