<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MPSeriesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MP4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MP6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MP8ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeypadsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.KPM4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KPM4V2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP4VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP4NVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KPM6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KPM6V2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP6VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP8VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP10ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP10NVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeypadsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KPM4EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP4VEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP4NVEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KPM6EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP6EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP6VEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP8VEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP10EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP10NVEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KPProSeriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP4VPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP4NVPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP6VPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP6ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP8VPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP10PToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KP10NVPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TouchscreenControllersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS24ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS35VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS43ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RackControllersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RC1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.AcToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RSM4ConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.A25WToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLibrary = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenDriverToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.DriverManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenProgrammerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NetworkProgrammerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataCaptureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataConverterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChecksumCalculatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IRCodeGeneratorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblNewDeviceSuite = New System.Windows.Forms.ToolStripStatusLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FWTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DLMsgTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ComPortDetect = New System.Windows.Forms.Timer(Me.components)
        Me.tmrDriverLoad = New System.Windows.Forms.Timer(Me.components)
        Me.bw1 = New System.ComponentModel.BackgroundWorker()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuLibrary, Me.mnuProgram, Me.mnuEdit, Me.mnuTools, Me.mnuWindow})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.MdiWindowListItem = Me.mnuWindow
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(984, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.CloseToolStripMenuItem, Me.ToolStripMenuItem1, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ToolStripMenuItem2, Me.ExitToolStripMenuItem})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MPSeriesMenuItem, Me.KeypadsToolStripMenuItem1, Me.KeypadsToolStripMenuItem, Me.KPProSeriesToolStripMenuItem, Me.ToolStripMenuItem4, Me.TouchscreenControllersToolStripMenuItem, Me.RackControllersToolStripMenuItem, Me.ToolStripMenuItem6, Me.AcToolStripMenuItem, Me.A25WToolStripMenuItem})
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'MPSeriesMenuItem
        '
        Me.MPSeriesMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MP4ToolStripMenuItem, Me.MP6ToolStripMenuItem, Me.MP8ToolStripMenuItem})
        Me.MPSeriesMenuItem.Name = "MPSeriesMenuItem"
        Me.MPSeriesMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.MPSeriesMenuItem.Text = "MP Series"
        '
        'MP4ToolStripMenuItem
        '
        Me.MP4ToolStripMenuItem.Name = "MP4ToolStripMenuItem"
        Me.MP4ToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.MP4ToolStripMenuItem.Text = "MP4"
        '
        'MP6ToolStripMenuItem
        '
        Me.MP6ToolStripMenuItem.Name = "MP6ToolStripMenuItem"
        Me.MP6ToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.MP6ToolStripMenuItem.Text = "MP6"
        '
        'MP8ToolStripMenuItem
        '
        Me.MP8ToolStripMenuItem.Name = "MP8ToolStripMenuItem"
        Me.MP8ToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.MP8ToolStripMenuItem.Text = "MP8"
        '
        'KeypadsToolStripMenuItem1
        '
        Me.KeypadsToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KPM4ToolStripMenuItem, Me.KPM4V2ToolStripMenuItem, Me.KP4VToolStripMenuItem, Me.KP4NVToolStripMenuItem, Me.KPM6ToolStripMenuItem, Me.KPM6V2ToolStripMenuItem, Me.KP6ToolStripMenuItem, Me.KP6VToolStripMenuItem, Me.KP8VToolStripMenuItem, Me.KP10ToolStripMenuItem, Me.KP10NVToolStripMenuItem})
        Me.KeypadsToolStripMenuItem1.Name = "KeypadsToolStripMenuItem1"
        Me.KeypadsToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.KeypadsToolStripMenuItem1.Text = "Keypads"
        '
        'KPM4ToolStripMenuItem
        '
        Me.KPM4ToolStripMenuItem.Name = "KPM4ToolStripMenuItem"
        Me.KPM4ToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.KPM4ToolStripMenuItem.Text = "KPM4"
        '
        'KPM4V2ToolStripMenuItem
        '
        Me.KPM4V2ToolStripMenuItem.Name = "KPM4V2ToolStripMenuItem"
        Me.KPM4V2ToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.KPM4V2ToolStripMenuItem.Text = "KPM4 v2"
        '
        'KP4VToolStripMenuItem
        '
        Me.KP4VToolStripMenuItem.Name = "KP4VToolStripMenuItem"
        Me.KP4VToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.KP4VToolStripMenuItem.Text = "KP4V"
        '
        'KP4NVToolStripMenuItem
        '
        Me.KP4NVToolStripMenuItem.Name = "KP4NVToolStripMenuItem"
        Me.KP4NVToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.KP4NVToolStripMenuItem.Text = "KP4NV"
        '
        'KPM6ToolStripMenuItem
        '
        Me.KPM6ToolStripMenuItem.Name = "KPM6ToolStripMenuItem"
        Me.KPM6ToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.KPM6ToolStripMenuItem.Text = "KPM6"
        '
        'KPM6V2ToolStripMenuItem
        '
        Me.KPM6V2ToolStripMenuItem.Name = "KPM6V2ToolStripMenuItem"
        Me.KPM6V2ToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.KPM6V2ToolStripMenuItem.Text = "KPM6 v2"
        '
        'KP6ToolStripMenuItem
        '
        Me.KP6ToolStripMenuItem.Name = "KP6ToolStripMenuItem"
        Me.KP6ToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.KP6ToolStripMenuItem.Text = "KP6"
        '
        'KP6VToolStripMenuItem
        '
        Me.KP6VToolStripMenuItem.Name = "KP6VToolStripMenuItem"
        Me.KP6VToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.KP6VToolStripMenuItem.Text = "KP6V"
        '
        'KP8VToolStripMenuItem
        '
        Me.KP8VToolStripMenuItem.Name = "KP8VToolStripMenuItem"
        Me.KP8VToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.KP8VToolStripMenuItem.Text = "KP8V"
        '
        'KP10ToolStripMenuItem
        '
        Me.KP10ToolStripMenuItem.Name = "KP10ToolStripMenuItem"
        Me.KP10ToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.KP10ToolStripMenuItem.Text = "KP10"
        '
        'KP10NVToolStripMenuItem
        '
        Me.KP10NVToolStripMenuItem.Name = "KP10NVToolStripMenuItem"
        Me.KP10NVToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.KP10NVToolStripMenuItem.Text = "KP10NV"
        '
        'KeypadsToolStripMenuItem
        '
        Me.KeypadsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KPM4EToolStripMenuItem, Me.KP4VEToolStripMenuItem, Me.KP4NVEToolStripMenuItem, Me.KPM6EToolStripMenuItem, Me.KP6EToolStripMenuItem, Me.KP6VEToolStripMenuItem, Me.KP8VEToolStripMenuItem, Me.KP10EToolStripMenuItem, Me.KP10NVEToolStripMenuItem})
        Me.KeypadsToolStripMenuItem.Name = "KeypadsToolStripMenuItem"
        Me.KeypadsToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.KeypadsToolStripMenuItem.Text = "Keypads with Ethernet"
        '
        'KPM4EToolStripMenuItem
        '
        Me.KPM4EToolStripMenuItem.Name = "KPM4EToolStripMenuItem"
        Me.KPM4EToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.KPM4EToolStripMenuItem.Text = "KPM4E"
        Me.KPM4EToolStripMenuItem.Visible = False
        '
        'KP4VEToolStripMenuItem
        '
        Me.KP4VEToolStripMenuItem.Name = "KP4VEToolStripMenuItem"
        Me.KP4VEToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.KP4VEToolStripMenuItem.Text = "KP4VE"
        '
        'KP4NVEToolStripMenuItem
        '
        Me.KP4NVEToolStripMenuItem.Name = "KP4NVEToolStripMenuItem"
        Me.KP4NVEToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.KP4NVEToolStripMenuItem.Text = "KP4NVE"
        '
        'KPM6EToolStripMenuItem
        '
        Me.KPM6EToolStripMenuItem.Name = "KPM6EToolStripMenuItem"
        Me.KPM6EToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.KPM6EToolStripMenuItem.Text = "KPM6E"
        Me.KPM6EToolStripMenuItem.Visible = False
        '
        'KP6EToolStripMenuItem
        '
        Me.KP6EToolStripMenuItem.Name = "KP6EToolStripMenuItem"
        Me.KP6EToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.KP6EToolStripMenuItem.Text = "KP6E"
        '
        'KP6VEToolStripMenuItem
        '
        Me.KP6VEToolStripMenuItem.Name = "KP6VEToolStripMenuItem"
        Me.KP6VEToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.KP6VEToolStripMenuItem.Text = "KP6VE"
        '
        'KP8VEToolStripMenuItem
        '
        Me.KP8VEToolStripMenuItem.Name = "KP8VEToolStripMenuItem"
        Me.KP8VEToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.KP8VEToolStripMenuItem.Text = "KP8VE"
        '
        'KP10EToolStripMenuItem
        '
        Me.KP10EToolStripMenuItem.Name = "KP10EToolStripMenuItem"
        Me.KP10EToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.KP10EToolStripMenuItem.Text = "KP10E"
        '
        'KP10NVEToolStripMenuItem
        '
        Me.KP10NVEToolStripMenuItem.Name = "KP10NVEToolStripMenuItem"
        Me.KP10NVEToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.KP10NVEToolStripMenuItem.Text = "KP10NVE"
        '
        'KPProSeriesToolStripMenuItem
        '
        Me.KPProSeriesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KP4VPToolStripMenuItem, Me.KP4NVPToolStripMenuItem, Me.KP6VPToolStripMenuItem, Me.KP6ToolStripMenuItem1, Me.KP8VPToolStripMenuItem, Me.KP10PToolStripMenuItem, Me.KP10NVPToolStripMenuItem})
        Me.KPProSeriesToolStripMenuItem.Name = "KPProSeriesToolStripMenuItem"
        Me.KPProSeriesToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.KPProSeriesToolStripMenuItem.Text = "KP Pro Series"
        Me.KPProSeriesToolStripMenuItem.Visible = False
        '
        'KP4VPToolStripMenuItem
        '
        Me.KP4VPToolStripMenuItem.Name = "KP4VPToolStripMenuItem"
        Me.KP4VPToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.KP4VPToolStripMenuItem.Text = "KP4VP"
        '
        'KP4NVPToolStripMenuItem
        '
        Me.KP4NVPToolStripMenuItem.Name = "KP4NVPToolStripMenuItem"
        Me.KP4NVPToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.KP4NVPToolStripMenuItem.Text = "KP4NVP"
        '
        'KP6VPToolStripMenuItem
        '
        Me.KP6VPToolStripMenuItem.Name = "KP6VPToolStripMenuItem"
        Me.KP6VPToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.KP6VPToolStripMenuItem.Text = "KP6P"
        '
        'KP6ToolStripMenuItem1
        '
        Me.KP6ToolStripMenuItem1.Name = "KP6ToolStripMenuItem1"
        Me.KP6ToolStripMenuItem1.Size = New System.Drawing.Size(123, 22)
        Me.KP6ToolStripMenuItem1.Text = "KP6VP"
        '
        'KP8VPToolStripMenuItem
        '
        Me.KP8VPToolStripMenuItem.Name = "KP8VPToolStripMenuItem"
        Me.KP8VPToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.KP8VPToolStripMenuItem.Text = "KP8VP"
        '
        'KP10PToolStripMenuItem
        '
        Me.KP10PToolStripMenuItem.Name = "KP10PToolStripMenuItem"
        Me.KP10PToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.KP10PToolStripMenuItem.Text = "KP10P"
        '
        'KP10NVPToolStripMenuItem
        '
        Me.KP10NVPToolStripMenuItem.Name = "KP10NVPToolStripMenuItem"
        Me.KP10NVPToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.KP10NVPToolStripMenuItem.Text = "KP10NVP"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(188, 6)
        '
        'TouchscreenControllersToolStripMenuItem
        '
        Me.TouchscreenControllersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TS24ToolStripMenuItem, Me.TS35VToolStripMenuItem, Me.TS43ToolStripMenuItem})
        Me.TouchscreenControllersToolStripMenuItem.Name = "TouchscreenControllersToolStripMenuItem"
        Me.TouchscreenControllersToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.TouchscreenControllersToolStripMenuItem.Text = "Touchscreens"
        '
        'TS24ToolStripMenuItem
        '
        Me.TS24ToolStripMenuItem.Name = "TS24ToolStripMenuItem"
        Me.TS24ToolStripMenuItem.Size = New System.Drawing.Size(106, 22)
        Me.TS24ToolStripMenuItem.Text = "TS24"
        '
        'TS35VToolStripMenuItem
        '
        Me.TS35VToolStripMenuItem.Name = "TS35VToolStripMenuItem"
        Me.TS35VToolStripMenuItem.Size = New System.Drawing.Size(106, 22)
        Me.TS35VToolStripMenuItem.Text = "TS35V"
        '
        'TS43ToolStripMenuItem
        '
        Me.TS43ToolStripMenuItem.Name = "TS43ToolStripMenuItem"
        Me.TS43ToolStripMenuItem.Size = New System.Drawing.Size(106, 22)
        Me.TS43ToolStripMenuItem.Text = "TS43"
        '
        'RackControllersToolStripMenuItem
        '
        Me.RackControllersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RC1ToolStripMenuItem})
        Me.RackControllersToolStripMenuItem.Name = "RackControllersToolStripMenuItem"
        Me.RackControllersToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.RackControllersToolStripMenuItem.Text = "Rack Controllers"
        '
        'RC1ToolStripMenuItem
        '
        Me.RC1ToolStripMenuItem.Name = "RC1ToolStripMenuItem"
        Me.RC1ToolStripMenuItem.Size = New System.Drawing.Size(95, 22)
        Me.RC1ToolStripMenuItem.Text = "RC1"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(188, 6)
        '
        'AcToolStripMenuItem
        '
        Me.AcToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RSM4ConfigurationToolStripMenuItem})
        Me.AcToolStripMenuItem.Name = "AcToolStripMenuItem"
        Me.AcToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.AcToolStripMenuItem.Text = "Accessories"
        '
        'RSM4ConfigurationToolStripMenuItem
        '
        Me.RSM4ConfigurationToolStripMenuItem.Name = "RSM4ConfigurationToolStripMenuItem"
        Me.RSM4ConfigurationToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.RSM4ConfigurationToolStripMenuItem.Text = "RSM4"
        '
        'A25WToolStripMenuItem
        '
        Me.A25WToolStripMenuItem.Name = "A25WToolStripMenuItem"
        Me.A25WToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.A25WToolStripMenuItem.Text = "1A-25W"
        Me.A25WToolStripMenuItem.Visible = False
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Enabled = False
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.CloseToolStripMenuItem.Text = "&Close"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(111, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Enabled = False
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Enabled = False
        Me.SaveAsToolStripMenuItem.Image = CType(resources.GetObject("SaveAsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(111, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = CType(resources.GetObject("ExitToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'mnuLibrary
        '
        Me.mnuLibrary.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenDriverToolStripMenuItem1, Me.ToolStripMenuItem3, Me.ImportToolStripMenuItem, Me.ExportToolStripMenuItem, Me.ToolStripMenuItem8, Me.DriverManagerToolStripMenuItem})
        Me.mnuLibrary.Name = "mnuLibrary"
        Me.mnuLibrary.Size = New System.Drawing.Size(55, 20)
        Me.mnuLibrary.Text = "&Drivers"
        '
        'OpenDriverToolStripMenuItem1
        '
        Me.OpenDriverToolStripMenuItem1.Enabled = False
        Me.OpenDriverToolStripMenuItem1.Name = "OpenDriverToolStripMenuItem1"
        Me.OpenDriverToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.OpenDriverToolStripMenuItem1.Text = "&Open Driver Library"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(173, 6)
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ImportToolStripMenuItem.Text = "&Import"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ExportToolStripMenuItem.Text = "&Export"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(173, 6)
        '
        'DriverManagerToolStripMenuItem
        '
        Me.DriverManagerToolStripMenuItem.Enabled = False
        Me.DriverManagerToolStripMenuItem.Name = "DriverManagerToolStripMenuItem"
        Me.DriverManagerToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.DriverManagerToolStripMenuItem.Text = "&Update Driver Files"
        '
        'mnuProgram
        '
        Me.mnuProgram.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenProgrammerToolStripMenuItem, Me.NetworkProgrammerToolStripMenuItem})
        Me.mnuProgram.Name = "mnuProgram"
        Me.mnuProgram.Size = New System.Drawing.Size(65, 20)
        Me.mnuProgram.Text = "&Program"
        '
        'OpenProgrammerToolStripMenuItem
        '
        Me.OpenProgrammerToolStripMenuItem.Name = "OpenProgrammerToolStripMenuItem"
        Me.OpenProgrammerToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.OpenProgrammerToolStripMenuItem.Text = "Open Programmer"
        '
        'NetworkProgrammerToolStripMenuItem
        '
        Me.NetworkProgrammerToolStripMenuItem.Name = "NetworkProgrammerToolStripMenuItem"
        Me.NetworkProgrammerToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.NetworkProgrammerToolStripMenuItem.Text = "Network Programmer"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripMenuItem7, Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "&Edit"
        Me.mnuEdit.Visible = False
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = CType(resources.GetObject("CutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = CType(resources.GetObject("PasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(100, 6)
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Enabled = False
        Me.UndoToolStripMenuItem.Image = CType(resources.GetObject("UndoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.UndoToolStripMenuItem.Text = "Undo"
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Enabled = False
        Me.RedoToolStripMenuItem.Image = CType(resources.GetObject("RedoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.RedoToolStripMenuItem.Text = "Redo"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DataCaptureToolStripMenuItem, Me.DataConverterToolStripMenuItem, Me.ChecksumCalculatorToolStripMenuItem, Me.IRCodeGeneratorToolStripMenuItem, Me.ToolStripMenuItem5, Me.OptionsToolStripMenuItem})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(48, 20)
        Me.mnuTools.Text = "&Tools"
        '
        'DataCaptureToolStripMenuItem
        '
        Me.DataCaptureToolStripMenuItem.Name = "DataCaptureToolStripMenuItem"
        Me.DataCaptureToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.DataCaptureToolStripMenuItem.Text = "Code Test Utility"
        '
        'DataConverterToolStripMenuItem
        '
        Me.DataConverterToolStripMenuItem.Name = "DataConverterToolStripMenuItem"
        Me.DataConverterToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.DataConverterToolStripMenuItem.Text = "Data Converter"
        '
        'ChecksumCalculatorToolStripMenuItem
        '
        Me.ChecksumCalculatorToolStripMenuItem.Name = "ChecksumCalculatorToolStripMenuItem"
        Me.ChecksumCalculatorToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.ChecksumCalculatorToolStripMenuItem.Text = "Checksum Calculator"
        '
        'IRCodeGeneratorToolStripMenuItem
        '
        Me.IRCodeGeneratorToolStripMenuItem.Name = "IRCodeGeneratorToolStripMenuItem"
        Me.IRCodeGeneratorToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.IRCodeGeneratorToolStripMenuItem.Text = "IR Code Generator"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(184, 6)
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Image = CType(resources.GetObject("OptionsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'mnuWindow
        '
        Me.mnuWindow.Name = "mnuWindow"
        Me.mnuWindow.Size = New System.Drawing.Size(63, 20)
        Me.mnuWindow.Text = "&Window"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblNewDeviceSuite})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 640)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(984, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblNewDeviceSuite
        '
        Me.lblNewDeviceSuite.Name = "lblNewDeviceSuite"
        Me.lblNewDeviceSuite.Size = New System.Drawing.Size(0, 17)
        Me.lblNewDeviceSuite.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FWTimer
        '
        Me.FWTimer.Interval = 1000
        '
        'DLMsgTimer
        '
        Me.DLMsgTimer.Interval = 10000
        '
        'ComPortDetect
        '
        Me.ComPortDetect.Enabled = True
        Me.ComPortDetect.Interval = 1000
        '
        'tmrDriverLoad
        '
        '
        'bw1
        '
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(984, 662)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(1000, 700)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Device Suite v1.23"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLibrary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenDriverToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenProgrammerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents DataConverterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DataCaptureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FWTimer As System.Windows.Forms.Timer
    Friend WithEvents lblNewDeviceSuite As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DLMsgTimer As System.Windows.Forms.Timer
    Friend WithEvents KeypadsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KPM4EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KPM6EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP4VEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP4NVEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP6EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP6VEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP8VEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP10EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP10NVEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeypadsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KPM4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP4VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP4NVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KPM6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP6VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP8VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP10ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP10NVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChecksumCalculatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DriverManagerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NetworkProgrammerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TouchscreenControllersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS43ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IRCodeGeneratorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComPortDetect As System.Windows.Forms.Timer
    Friend WithEvents RackControllersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RC1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AcToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RSM4ConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents A25WToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS24ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS35VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KPM4V2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KPM6V2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrDriverLoad As System.Windows.Forms.Timer
    Friend WithEvents bw1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents KPProSeriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP4VPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP4NVPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP6VPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP6ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP8VPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP10PToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KP10NVPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MPSeriesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MP4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MP6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MP8ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
