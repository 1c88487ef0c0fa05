<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAudio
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
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.bar1 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.bar2 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.bar3 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.bar4 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.bar5 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.bar6 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.bar7 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.bar8 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.bar9 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.bar10 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.tmrMute = New System.Windows.Forms.Timer(Me.components)
        Me.grpVolume = New System.Windows.Forms.GroupBox()
        Me.lblVolume = New System.Windows.Forms.Label()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.grpConnection = New System.Windows.Forms.GroupBox()
        Me.lblStatus2 = New System.Windows.Forms.Label()
        Me.lblStatus1 = New System.Windows.Forms.Label()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.grpBalance = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblBalance = New System.Windows.Forms.Label()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.grpMute = New System.Windows.Forms.GroupBox()
        Me.btnMute = New System.Windows.Forms.Button()
        Me.sp1 = New System.IO.Ports.SerialPort(Me.components)
        Me.tmrQuery = New System.Windows.Forms.Timer(Me.components)
        Me.grpVolume.SuspendLayout()
        Me.grpConnection.SuspendLayout()
        Me.grpBalance.SuspendLayout()
        Me.grpMute.SuspendLayout()
        Me.SuspendLayout()
        '
        'VScrollBar1
        '
        Me.VScrollBar1.LargeChange = 1
        Me.VScrollBar1.Location = New System.Drawing.Point(23, 33)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(20, 196)
        Me.VScrollBar1.TabIndex = 0
        Me.VScrollBar1.Value = 100
        '
        'bar1
        '
        Me.bar1.FillColor = System.Drawing.Color.LightGreen
        Me.bar1.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.bar1.Location = New System.Drawing.Point(55, 197)
        Me.bar1.Name = "bar1"
        Me.bar1.Size = New System.Drawing.Size(15, 15)
        '
        'bar2
        '
        Me.bar2.FillColor = System.Drawing.Color.LightGreen
        Me.bar2.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.bar2.Location = New System.Drawing.Point(55, 177)
        Me.bar2.Name = "bar2"
        Me.bar2.Size = New System.Drawing.Size(15, 15)
        '
        'bar3
        '
        Me.bar3.FillColor = System.Drawing.Color.LightGreen
        Me.bar3.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.bar3.Location = New System.Drawing.Point(55, 157)
        Me.bar3.Name = "bar3"
        Me.bar3.Size = New System.Drawing.Size(15, 15)
        '
        'bar4
        '
        Me.bar4.FillColor = System.Drawing.Color.LightGreen
        Me.bar4.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.bar4.Location = New System.Drawing.Point(55, 137)
        Me.bar4.Name = "bar4"
        Me.bar4.Size = New System.Drawing.Size(15, 15)
        '
        'bar5
        '
        Me.bar5.FillColor = System.Drawing.Color.LightGreen
        Me.bar5.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.bar5.Location = New System.Drawing.Point(55, 117)
        Me.bar5.Name = "bar5"
        Me.bar5.Size = New System.Drawing.Size(15, 15)
        '
        'bar6
        '
        Me.bar6.FillColor = System.Drawing.Color.LightGreen
        Me.bar6.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.bar6.Location = New System.Drawing.Point(55, 97)
        Me.bar6.Name = "bar6"
        Me.bar6.Size = New System.Drawing.Size(15, 15)
        '
        'bar7
        '
        Me.bar7.FillColor = System.Drawing.Color.LightGreen
        Me.bar7.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.bar7.Location = New System.Drawing.Point(55, 77)
        Me.bar7.Name = "bar7"
        Me.bar7.Size = New System.Drawing.Size(15, 15)
        '
        'bar8
        '
        Me.bar8.FillColor = System.Drawing.Color.LightGreen
        Me.bar8.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.bar8.Location = New System.Drawing.Point(55, 57)
        Me.bar8.Name = "bar8"
        Me.bar8.Size = New System.Drawing.Size(15, 15)
        '
        'bar9
        '
        Me.bar9.FillColor = System.Drawing.Color.LightSalmon
        Me.bar9.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.bar9.Location = New System.Drawing.Point(55, 37)
        Me.bar9.Name = "bar9"
        Me.bar9.Size = New System.Drawing.Size(15, 15)
        '
        'bar10
        '
        Me.bar10.FillColor = System.Drawing.Color.LightSalmon
        Me.bar10.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.bar10.Location = New System.Drawing.Point(55, 17)
        Me.bar10.Name = "bar10"
        Me.bar10.Size = New System.Drawing.Size(15, 15)
        '
        'tmrMute
        '
        Me.tmrMute.Enabled = True
        Me.tmrMute.Interval = 500
        '
        'grpVolume
        '
        Me.grpVolume.Controls.Add(Me.lblVolume)
        Me.grpVolume.Controls.Add(Me.VScrollBar1)
        Me.grpVolume.Controls.Add(Me.ShapeContainer2)
        Me.grpVolume.Enabled = False
        Me.grpVolume.Location = New System.Drawing.Point(168, 12)
        Me.grpVolume.Name = "grpVolume"
        Me.grpVolume.Size = New System.Drawing.Size(110, 290)
        Me.grpVolume.TabIndex = 2
        Me.grpVolume.TabStop = False
        Me.grpVolume.Text = "Master Volume"
        '
        'lblVolume
        '
        Me.lblVolume.Location = New System.Drawing.Point(20, 250)
        Me.lblVolume.Name = "lblVolume"
        Me.lblVolume.Size = New System.Drawing.Size(54, 23)
        Me.lblVolume.TabIndex = 3
        Me.lblVolume.Text = "0"
        Me.lblVolume.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.bar1, Me.bar2, Me.bar3, Me.bar4, Me.bar5, Me.bar6, Me.bar7, Me.bar8, Me.bar9, Me.bar10})
        Me.ShapeContainer2.Size = New System.Drawing.Size(104, 271)
        Me.ShapeContainer2.TabIndex = 1
        Me.ShapeContainer2.TabStop = False
        '
        'grpConnection
        '
        Me.grpConnection.Controls.Add(Me.lblStatus2)
        Me.grpConnection.Controls.Add(Me.lblStatus1)
        Me.grpConnection.Controls.Add(Me.btnConnect)
        Me.grpConnection.Location = New System.Drawing.Point(12, 12)
        Me.grpConnection.Name = "grpConnection"
        Me.grpConnection.Size = New System.Drawing.Size(150, 107)
        Me.grpConnection.TabIndex = 3
        Me.grpConnection.TabStop = False
        Me.grpConnection.Text = "Connection"
        '
        'lblStatus2
        '
        Me.lblStatus2.Location = New System.Drawing.Point(6, 79)
        Me.lblStatus2.Name = "lblStatus2"
        Me.lblStatus2.Size = New System.Drawing.Size(138, 13)
        Me.lblStatus2.TabIndex = 3
        Me.lblStatus2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatus1
        '
        Me.lblStatus1.Location = New System.Drawing.Point(6, 61)
        Me.lblStatus1.Name = "lblStatus1"
        Me.lblStatus1.Size = New System.Drawing.Size(138, 13)
        Me.lblStatus1.TabIndex = 2
        Me.lblStatus1.Text = "Not Connected"
        Me.lblStatus1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnConnect
        '
        Me.btnConnect.Location = New System.Drawing.Point(37, 26)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(75, 23)
        Me.btnConnect.TabIndex = 1
        Me.btnConnect.Text = "Connect"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'grpBalance
        '
        Me.grpBalance.Controls.Add(Me.Label2)
        Me.grpBalance.Controls.Add(Me.Label1)
        Me.grpBalance.Controls.Add(Me.lblBalance)
        Me.grpBalance.Controls.Add(Me.HScrollBar1)
        Me.grpBalance.Enabled = False
        Me.grpBalance.Location = New System.Drawing.Point(12, 125)
        Me.grpBalance.Name = "grpBalance"
        Me.grpBalance.Size = New System.Drawing.Size(150, 90)
        Me.grpBalance.TabIndex = 4
        Me.grpBalance.TabStop = False
        Me.grpBalance.Text = "Balance"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(99, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Right"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Left"
        '
        'lblBalance
        '
        Me.lblBalance.Location = New System.Drawing.Point(17, 63)
        Me.lblBalance.Name = "lblBalance"
        Me.lblBalance.Size = New System.Drawing.Size(114, 23)
        Me.lblBalance.TabIndex = 4
        Me.lblBalance.Text = "0"
        Me.lblBalance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HScrollBar1
        '
        Me.HScrollBar1.LargeChange = 1
        Me.HScrollBar1.Location = New System.Drawing.Point(17, 43)
        Me.HScrollBar1.Maximum = 72
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(114, 17)
        Me.HScrollBar1.TabIndex = 0
        Me.HScrollBar1.Value = 36
        '
        'grpMute
        '
        Me.grpMute.Controls.Add(Me.btnMute)
        Me.grpMute.Enabled = False
        Me.grpMute.Location = New System.Drawing.Point(12, 224)
        Me.grpMute.Name = "grpMute"
        Me.grpMute.Size = New System.Drawing.Size(150, 75)
        Me.grpMute.TabIndex = 4
        Me.grpMute.TabStop = False
        Me.grpMute.Text = "Mute"
        '
        'btnMute
        '
        Me.btnMute.Location = New System.Drawing.Point(37, 29)
        Me.btnMute.Name = "btnMute"
        Me.btnMute.Size = New System.Drawing.Size(75, 23)
        Me.btnMute.TabIndex = 0
        Me.btnMute.Text = "Mute On"
        Me.btnMute.UseVisualStyleBackColor = True
        '
        'tmrQuery
        '
        Me.tmrQuery.Interval = 10
        '
        'frmAudio
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(293, 316)
        Me.Controls.Add(Me.grpMute)
        Me.Controls.Add(Me.grpBalance)
        Me.Controls.Add(Me.grpConnection)
        Me.Controls.Add(Me.grpVolume)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAudio"
        Me.grpVolume.ResumeLayout(False)
        Me.grpConnection.ResumeLayout(False)
        Me.grpBalance.ResumeLayout(False)
        Me.grpBalance.PerformLayout()
        Me.grpMute.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents bar10 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents bar1 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents bar2 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents bar3 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents bar4 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents bar5 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents bar6 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents bar7 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents bar8 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents bar9 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents tmrMute As System.Windows.Forms.Timer
    Friend WithEvents grpVolume As System.Windows.Forms.GroupBox
    Friend WithEvents lblVolume As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents grpConnection As System.Windows.Forms.GroupBox
    Friend WithEvents grpBalance As System.Windows.Forms.GroupBox
    Friend WithEvents grpMute As System.Windows.Forms.GroupBox
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents lblBalance As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblStatus2 As System.Windows.Forms.Label
    Friend WithEvents lblStatus1 As System.Windows.Forms.Label
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents btnMute As System.Windows.Forms.Button
    Friend WithEvents sp1 As System.IO.Ports.SerialPort
    Friend WithEvents tmrQuery As System.Windows.Forms.Timer

End Class
