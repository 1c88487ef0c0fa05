<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIRCodeGenerator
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFrequency = New System.Windows.Forms.Label()
        Me.txtFrequency = New System.Windows.Forms.TextBox()
        Me.lblBurst1 = New System.Windows.Forms.Label()
        Me.txtBurst1 = New System.Windows.Forms.TextBox()
        Me.lblBurst2 = New System.Windows.Forms.Label()
        Me.txtBurst2 = New System.Windows.Forms.TextBox()
        Me.btnGenerate = New System.Windows.Forms.Button()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblFrequency
        '
        Me.lblFrequency.AutoSize = True
        Me.lblFrequency.Location = New System.Drawing.Point(12, 15)
        Me.lblFrequency.Name = "lblFrequency"
        Me.lblFrequency.Text = "Carrier Frequency (KHz)"
        '
        'txtFrequency
        '
        Me.txtFrequency.Location = New System.Drawing.Point(200, 12)
        Me.txtFrequency.Name = "txtFrequency"
        Me.txtFrequency.Size = New System.Drawing.Size(80, 20)
        Me.txtFrequency.TabIndex = 0
        '
        'lblBurst1
        '
        Me.lblBurst1.AutoSize = True
        Me.lblBurst1.Location = New System.Drawing.Point(12, 45)
        Me.lblBurst1.Name = "lblBurst1"
        Me.lblBurst1.Text = "Burst 1, sent once (on/off pairs in µs)"
        '
        'txtBurst1
        '
        Me.txtBurst1.Location = New System.Drawing.Point(12, 63)
        Me.txtBurst1.Multiline = True
        Me.txtBurst1.Name = "txtBurst1"
        Me.txtBurst1.Size = New System.Drawing.Size(460, 50)
        Me.txtBurst1.TabIndex = 1
        '
        'lblBurst2
        '
        Me.lblBurst2.AutoSize = True
        Me.lblBurst2.Location = New System.Drawing.Point(12, 123)
        Me.lblBurst2.Name = "lblBurst2"
        Me.lblBurst2.Text = "Burst 2, repeated (on/off pairs in µs)"
        '
        'txtBurst2
        '
        Me.txtBurst2.Location = New System.Drawing.Point(12, 141)
        Me.txtBurst2.Multiline = True
        Me.txtBurst2.Name = "txtBurst2"
        Me.txtBurst2.Size = New System.Drawing.Size(460, 50)
        Me.txtBurst2.TabIndex = 2
        '
        'btnGenerate
        '
        Me.btnGenerate.Location = New System.Drawing.Point(12, 200)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(100, 25)
        Me.btnGenerate.TabIndex = 3
        Me.btnGenerate.Text = "Generate"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(12, 235)
        Me.txtCode.Multiline = True
        Me.txtCode.Name = "txtCode"
        Me.txtCode.ReadOnly = True
        Me.txtCode.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCode.Size = New System.Drawing.Size(460, 80)
        Me.txtCode.TabIndex = 4
        '
        'frmIRCodeGenerator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 327)
        Me.Controls.Add(Me.lblFrequency)
        Me.Controls.Add(Me.txtFrequency)
        Me.Controls.Add(Me.lblBurst1)
        Me.Controls.Add(Me.txtBurst1)
        Me.Controls.Add(Me.lblBurst2)
        Me.Controls.Add(Me.txtBurst2)
        Me.Controls.Add(Me.btnGenerate)
        Me.Controls.Add(Me.txtCode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmIRCodeGenerator"
        Me.Text = "IR Code Generator"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFrequency As System.Windows.Forms.Label
    Friend WithEvents txtFrequency As System.Windows.Forms.TextBox
    Friend WithEvents lblBurst1 As System.Windows.Forms.Label
    Friend WithEvents txtBurst1 As System.Windows.Forms.TextBox
    Friend WithEvents lblBurst2 As System.Windows.Forms.Label
    Friend WithEvents txtBurst2 As System.Windows.Forms.TextBox
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
End Class
