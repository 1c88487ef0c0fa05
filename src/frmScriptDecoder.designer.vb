<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScriptDecoder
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
        Me.lstScriptBytes = New System.Windows.Forms.ListBox()
        Me.lstScriptText = New System.Windows.Forms.ListBox()
        Me.lstScriptData = New System.Windows.Forms.ListBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lstScriptBytes
        '
        Me.lstScriptBytes.FormattingEnabled = True
        Me.lstScriptBytes.Location = New System.Drawing.Point(12, 12)
        Me.lstScriptBytes.Name = "lstScriptBytes"
        Me.lstScriptBytes.Size = New System.Drawing.Size(201, 589)
        Me.lstScriptBytes.TabIndex = 0
        '
        'lstScriptText
        '
        Me.lstScriptText.FormattingEnabled = True
        Me.lstScriptText.Location = New System.Drawing.Point(570, 12)
        Me.lstScriptText.Name = "lstScriptText"
        Me.lstScriptText.Size = New System.Drawing.Size(354, 589)
        Me.lstScriptText.TabIndex = 1
        '
        'lstScriptData
        '
        Me.lstScriptData.FormattingEnabled = True
        Me.lstScriptData.Location = New System.Drawing.Point(219, 12)
        Me.lstScriptData.Name = "lstScriptData"
        Me.lstScriptData.Size = New System.Drawing.Size(345, 589)
        Me.lstScriptData.TabIndex = 2
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 10
        '
        'frmScriptDecoder
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(936, 613)
        Me.Controls.Add(Me.lstScriptData)
        Me.Controls.Add(Me.lstScriptText)
        Me.Controls.Add(Me.lstScriptBytes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmScriptDecoder"
        Me.Text = "Script Decode"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstScriptBytes As System.Windows.Forms.ListBox
    Friend WithEvents lstScriptText As System.Windows.Forms.ListBox
    Friend WithEvents lstScriptData As System.Windows.Forms.ListBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
