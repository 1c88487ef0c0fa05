<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChecksum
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtChkIn = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtSum2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSum = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtXOR = New System.Windows.Forms.TextBox()
        Me.lblChkXOR = New System.Windows.Forms.Label()
        Me.btnCalcChk = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Hex Data"
        '
        'txtChkIn
        '
        Me.txtChkIn.Location = New System.Drawing.Point(12, 25)
        Me.txtChkIn.Multiline = True
        Me.txtChkIn.Name = "txtChkIn"
        Me.txtChkIn.Size = New System.Drawing.Size(157, 104)
        Me.txtChkIn.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtSum2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtSum)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtXOR)
        Me.GroupBox1.Controls.Add(Me.lblChkXOR)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 165)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(157, 181)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Results (hex)"
        '
        'txtSum2
        '
        Me.txtSum2.Location = New System.Drawing.Point(98, 82)
        Me.txtSum2.Name = "txtSum2"
        Me.txtSum2.Size = New System.Drawing.Size(53, 20)
        Me.txtSum2.TabIndex = 5
        Me.txtSum2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Sum (2 bytes)"
        '
        'txtSum
        '
        Me.txtSum.Location = New System.Drawing.Point(98, 56)
        Me.txtSum.Name = "txtSum"
        Me.txtSum.Size = New System.Drawing.Size(53, 20)
        Me.txtSum.TabIndex = 3
        Me.txtSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Sum (1 byte)"
        '
        'txtXOR
        '
        Me.txtXOR.Location = New System.Drawing.Point(98, 30)
        Me.txtXOR.Name = "txtXOR"
        Me.txtXOR.Size = New System.Drawing.Size(53, 20)
        Me.txtXOR.TabIndex = 1
        Me.txtXOR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblChkXOR
        '
        Me.lblChkXOR.AutoSize = True
        Me.lblChkXOR.Location = New System.Drawing.Point(23, 33)
        Me.lblChkXOR.Name = "lblChkXOR"
        Me.lblChkXOR.Size = New System.Drawing.Size(30, 13)
        Me.lblChkXOR.TabIndex = 0
        Me.lblChkXOR.Text = "XOR"
        '
        'btnCalcChk
        '
        Me.btnCalcChk.Location = New System.Drawing.Point(93, 135)
        Me.btnCalcChk.Name = "btnCalcChk"
        Me.btnCalcChk.Size = New System.Drawing.Size(75, 24)
        Me.btnCalcChk.TabIndex = 3
        Me.btnCalcChk.Text = "Calculate"
        Me.btnCalcChk.UseVisualStyleBackColor = True
        '
        'frmChecksum
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(180, 358)
        Me.Controls.Add(Me.btnCalcChk)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtChkIn)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChecksum"
        Me.ShowIcon = False
        Me.Text = "Checksum Calculator"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtChkIn As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblChkXOR As System.Windows.Forms.Label
    Friend WithEvents txtXOR As System.Windows.Forms.TextBox
    Friend WithEvents btnCalcChk As System.Windows.Forms.Button
    Friend WithEvents txtSum2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSum As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
