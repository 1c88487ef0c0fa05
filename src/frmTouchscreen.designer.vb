Partial Class frmTouchscreen
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTouchscreen))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Macro")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Devices")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Variable")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Timer")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Temperature")
        Me.SplitLeftMain = New System.Windows.Forms.SplitContainer()
        Me.SplitLeft = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tvwPages = New System.Windows.Forms.TreeView()
        Me.CMSTreeview = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMSTreeviewAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMSTreeviewEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMSTreeviewRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnProgrammer = New System.Windows.Forms.Button()
        Me.lblUsage = New System.Windows.Forms.Label()
        Me.btnExportObject = New System.Windows.Forms.Button()
        Me.btnOpenGallery = New System.Windows.Forms.Button()
        Me.lblPageAddRemove = New System.Windows.Forms.Label()
        Me.btnNewPage = New System.Windows.Forms.Button()
        Me.btnRemovePage = New System.Windows.Forms.Button()
        Me.SplitRightMain = New System.Windows.Forms.SplitContainer()
        Me.SplitCentre = New System.Windows.Forms.SplitContainer()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.tpDesign = New System.Windows.Forms.TabPage()
        Me.lblMouseScreenPositionY = New System.Windows.Forms.Label()
        Me.lblMouseScreenPositionX = New System.Windows.Forms.Label()
        Me.lblMouseScreenPositionYLabel = New System.Windows.Forms.Label()
        Me.lblMouseScreenPositionXLabel = New System.Windows.Forms.Label()
        Me.lblPanelType = New System.Windows.Forms.Label()
        Me.Picture2 = New System.Windows.Forms.PictureBox()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.lblPageLayout = New System.Windows.Forms.Label()
        Me.udGrid = New System.Windows.Forms.NumericUpDown()
        Me.chkGrid = New System.Windows.Forms.CheckBox()
        Me.tpSystemObjects = New System.Windows.Forms.TabPage()
        Me.lblIncludedSystemObjects = New System.Windows.Forms.Label()
        Me.lblSystemObjectsAvailable = New System.Windows.Forms.Label()
        Me.btnRemoveSystemObject = New System.Windows.Forms.Button()
        Me.btnAddSystemObject = New System.Windows.Forms.Button()
        Me.lstIncludedObjects = New System.Windows.Forms.ListBox()
        Me.tvwSystemObjects = New System.Windows.Forms.TreeView()
        Me.tpScripting = New System.Windows.Forms.TabPage()
        Me.lstScript = New System.Windows.Forms.ListBox()
        Me.grpControls = New System.Windows.Forms.GroupBox()
        Me.btnScriptRemove = New System.Windows.Forms.Button()
        Me.btnScriptAdd = New System.Windows.Forms.Button()
        Me.grpAttributes = New System.Windows.Forms.GroupBox()
        Me.grpVariableValue = New System.Windows.Forms.GroupBox()
        Me.chkVariableValueFalse = New System.Windows.Forms.CheckBox()
        Me.chkVariableValueTrue = New System.Windows.Forms.CheckBox()
        Me.rbnVariableValueDecrement = New System.Windows.Forms.RadioButton()
        Me.rbnVariableValueIncrement = New System.Windows.Forms.RadioButton()
        Me.rbnVariableValueByVariable = New System.Windows.Forms.RadioButton()
        Me.rbnVariableValueByObject = New System.Windows.Forms.RadioButton()
        Me.rbnVariableValueByNumber = New System.Windows.Forms.RadioButton()
        Me.lblVariableValueText = New System.Windows.Forms.Label()
        Me.txtVariableValue = New System.Windows.Forms.TextBox()
        Me.cboVariableValueObjects = New System.Windows.Forms.ComboBox()
        Me.grpObjectValue = New System.Windows.Forms.GroupBox()
        Me.txtSetObjectValueOffset = New System.Windows.Forms.TextBox()
        Me.rbnObjectValueDecrement = New System.Windows.Forms.RadioButton()
        Me.rbnObjectValueIncrement = New System.Windows.Forms.RadioButton()
        Me.rbnObjectValueByVariable = New System.Windows.Forms.RadioButton()
        Me.rbnObjectValueByObject = New System.Windows.Forms.RadioButton()
        Me.rbnObjectValueByNumber = New System.Windows.Forms.RadioButton()
        Me.lblAttributeValueMax = New System.Windows.Forms.Label()
        Me.lblAttributeValueMin = New System.Windows.Forms.Label()
        Me.lblSetObjectValueTo = New System.Windows.Forms.Label()
        Me.scrAttributeValue = New System.Windows.Forms.HScrollBar()
        Me.cboObjectValueObjects = New System.Windows.Forms.ComboBox()
        Me.grpAttributeDelay = New System.Windows.Forms.GroupBox()
        Me.txtActionDelayTime = New System.Windows.Forms.TextBox()
        Me.lblActionDelay = New System.Windows.Forms.Label()
        Me.cboActionDelayUnit = New System.Windows.Forms.ComboBox()
        Me.grpAttributePageSelect = New System.Windows.Forms.GroupBox()
        Me.lblPageAction = New System.Windows.Forms.Label()
        Me.cboPageAction = New System.Windows.Forms.ComboBox()
        Me.grpAttributeSendCommand = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.nudAttributeSendCommandInterval = New System.Windows.Forms.NumericUpDown()
        Me.nudAttributeSendCommandRepeat = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.grpAttributeText = New System.Windows.Forms.GroupBox()
        Me.rbnObjectTextByTime = New System.Windows.Forms.RadioButton()
        Me.rbnObjectTextByTemperature = New System.Windows.Forms.RadioButton()
        Me.rbnObjectTextByVariable = New System.Windows.Forms.RadioButton()
        Me.rbnObjectTextByObject = New System.Windows.Forms.RadioButton()
        Me.rbnObjectTextByText = New System.Windows.Forms.RadioButton()
        Me.lblObjectTextByLabel = New System.Windows.Forms.Label()
        Me.txtObjectTextByText = New System.Windows.Forms.TextBox()
        Me.cboObjectTextByObjectList = New System.Windows.Forms.ComboBox()
        Me.lblSelectedEvent = New System.Windows.Forms.Label()
        Me.lblScriptActions = New System.Windows.Forms.Label()
        Me.tvwActionList = New System.Windows.Forms.TreeView()
        Me.lblEventList = New System.Windows.Forms.Label()
        Me.tvwEventList = New System.Windows.Forms.TreeView()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpBackgrounds = New System.Windows.Forms.TabPage()
        Me.flpBackgrounds = New System.Windows.Forms.FlowLayoutPanel()
        Me.tpButtons = New System.Windows.Forms.TabPage()
        Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.lstButtonGroup = New System.Windows.Forms.ListBox()
        Me.tpSwitches = New System.Windows.Forms.TabPage()
        Me.flpSwitches = New System.Windows.Forms.FlowLayoutPanel()
        Me.lstSwitchGroup = New System.Windows.Forms.ListBox()
        Me.tpIndicators = New System.Windows.Forms.TabPage()
        Me.flpIndicators = New System.Windows.Forms.FlowLayoutPanel()
        Me.lstIndicatorGroup = New System.Windows.Forms.ListBox()
        Me.tpText = New System.Windows.Forms.TabPage()
        Me.pnlAddTextImage = New System.Windows.Forms.Panel()
        Me.pnlAddTextControl = New System.Windows.Forms.Panel()
        Me.cboAddTextAlignment = New System.Windows.Forms.ComboBox()
        Me.lblAddTextAlignment = New System.Windows.Forms.Label()
        Me.btnAddTextSelectFillColour = New System.Windows.Forms.Button()
        Me.lblAddTextFillColor = New System.Windows.Forms.Label()
        Me.lblAddTextSize = New System.Windows.Forms.Label()
        Me.txtAddText = New System.Windows.Forms.TextBox()
        Me.lblAddTextString = New System.Windows.Forms.Label()
        Me.btnAddTextSelectBorderColour = New System.Windows.Forms.Button()
        Me.lblAddTextBorderColor = New System.Windows.Forms.Label()
        Me.btnAddTextSelectFont = New System.Windows.Forms.Button()
        Me.lblAddTextFont = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbActive = New System.Windows.Forms.RadioButton()
        Me.rbStatic = New System.Windows.Forms.RadioButton()
        Me.cboAddTextFontSize = New System.Windows.Forms.ComboBox()
        Me.nudAddTextFontSize = New System.Windows.Forms.NumericUpDown()
        Me.tpBars = New System.Windows.Forms.TabPage()
        Me.flpBars = New System.Windows.Forms.FlowLayoutPanel()
        Me.lstBarGroup = New System.Windows.Forms.ListBox()
        Me.tpSliders = New System.Windows.Forms.TabPage()
        Me.flpSliders = New System.Windows.Forms.FlowLayoutPanel()
        Me.lstSliderGroup = New System.Windows.Forms.ListBox()
        Me.SplitRight = New System.Windows.Forms.SplitContainer()
        Me.grpPageProperties = New System.Windows.Forms.GroupBox()
        Me.txtInitialValue = New System.Windows.Forms.TextBox()
        Me.lblSelectedObjectInitialValue = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudHoldTime = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtValueMax = New System.Windows.Forms.TextBox()
        Me.txtValueMin = New System.Windows.Forms.TextBox()
        Me.lblSelectedObjectValueMax = New System.Windows.Forms.Label()
        Me.lblSelectedObjectValueMin = New System.Windows.Forms.Label()
        Me.chkObjectVisible = New System.Windows.Forms.CheckBox()
        Me.chkActiveObject = New System.Windows.Forms.CheckBox()
        Me.lblObjectFilename = New System.Windows.Forms.Label()
        Me.txtSelectedObjectName = New System.Windows.Forms.TextBox()
        Me.lblSelectedObjectUpImageLabel = New System.Windows.Forms.Label()
        Me.btnSelectedObjectHeightDec = New System.Windows.Forms.Button()
        Me.btnSelectedObjectHeightInc = New System.Windows.Forms.Button()
        Me.btnSelectedObjectWidthDec = New System.Windows.Forms.Button()
        Me.btnSelectedObjectWidthInc = New System.Windows.Forms.Button()
        Me.btnSelectedObjectYDec = New System.Windows.Forms.Button()
        Me.btnSelectedObjectYInc = New System.Windows.Forms.Button()
        Me.btnSelectedObjectXDec = New System.Windows.Forms.Button()
        Me.btnSelectedObjectXInc = New System.Windows.Forms.Button()
        Me.txtSelectedControlHeight = New System.Windows.Forms.TextBox()
        Me.txtSelectedControlWidth = New System.Windows.Forms.TextBox()
        Me.lblSelectedControlHeightLabel = New System.Windows.Forms.Label()
        Me.lblSelectedControlWidthLabel = New System.Windows.Forms.Label()
        Me.txtSelectedControlY = New System.Windows.Forms.TextBox()
        Me.txtSelectedControlX = New System.Windows.Forms.TextBox()
        Me.lblSelectedControlNameLabel = New System.Windows.Forms.Label()
        Me.lblSelectedControlYLabel = New System.Windows.Forms.Label()
        Me.lblSelectedControlXLabel = New System.Windows.Forms.Label()
        Me.lblSelectedControlLabel = New System.Windows.Forms.Label()
        Me.btnRemoveBackground = New System.Windows.Forms.Button()
        Me.lblBackgroundImageName = New System.Windows.Forms.Label()
        Me.btnSelectBackgroundImage = New System.Windows.Forms.Button()
        Me.lblBackgroundImageHeading = New System.Windows.Forms.Label()
        Me.grpSystemProperties = New System.Windows.Forms.GroupBox()
        Me.btnUpdateSystemObjectName = New System.Windows.Forms.Button()
        Me.txtSystemObjectName = New System.Windows.Forms.TextBox()
        Me.lblSystemObjectName = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpVariableProperties = New System.Windows.Forms.GroupBox()
        Me.txtVariableHexString = New System.Windows.Forms.TextBox()
        Me.lblVariableHexLabel = New System.Windows.Forms.Label()
        Me.txtVariableASCIIString = New System.Windows.Forms.TextBox()
        Me.lblVariableASCIILabel = New System.Windows.Forms.Label()
        Me.chkVariableFalse = New System.Windows.Forms.CheckBox()
        Me.chkVariableTrue = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.rbVariableBoolean = New System.Windows.Forms.RadioButton()
        Me.rbVariableString = New System.Windows.Forms.RadioButton()
        Me.rbVariableNumber = New System.Windows.Forms.RadioButton()
        Me.txtVariableNumberValue = New System.Windows.Forms.TextBox()
        Me.grpDeviceProperties = New System.Windows.Forms.GroupBox()
        Me.txtDevicePort = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtDeviceIP4 = New System.Windows.Forms.TextBox()
        Me.txtDeviceIP3 = New System.Windows.Forms.TextBox()
        Me.txtDeviceIP2 = New System.Windows.Forms.TextBox()
        Me.txtDeviceIP1 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.rbDeviceUDP = New System.Windows.Forms.RadioButton()
        Me.rbDeviceTCP = New System.Windows.Forms.RadioButton()
        Me.grpTemperatureProperties = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbTempTypePT100 = New System.Windows.Forms.RadioButton()
        Me.rbTempTypePT1000 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbTempDegC = New System.Windows.Forms.RadioButton()
        Me.rbTempDegF = New System.Windows.Forms.RadioButton()
        Me.grpTimerProperties = New System.Windows.Forms.GroupBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkTimerObjectSunday = New System.Windows.Forms.CheckBox()
        Me.chkTimerObjectSaturday = New System.Windows.Forms.CheckBox()
        Me.chkTimerObjectFriday = New System.Windows.Forms.CheckBox()
        Me.chkTimerObjectThursday = New System.Windows.Forms.CheckBox()
        Me.chkTimerObjectWednesday = New System.Windows.Forms.CheckBox()
        Me.chkTimerObjectTuesday = New System.Windows.Forms.CheckBox()
        Me.chkTimerObjectMonday = New System.Windows.Forms.CheckBox()
        Me.chkTimerObjectRunning = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtTimerObjectTime = New System.Windows.Forms.DateTimePicker()
        Me.dtTimerObjectDate = New System.Windows.Forms.DateTimePicker()
        Me.dtTimerObjectDailyTime = New System.Windows.Forms.DateTimePicker()
        Me.txtTimerObjectInterval = New System.Windows.Forms.TextBox()
        Me.cboTimerObjectUnits = New System.Windows.Forms.ComboBox()
        Me.rbTimerDate = New System.Windows.Forms.RadioButton()
        Me.rbTimerDaily = New System.Windows.Forms.RadioButton()
        Me.rbTimerInterval = New System.Windows.Forms.RadioButton()
        Me.grpScriptInstructions = New System.Windows.Forms.GroupBox()
        Me.lblHelpText = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkUseTheme = New System.Windows.Forms.CheckBox()
        Me.btnNetworkSettings = New System.Windows.Forms.Button()
        Me.btnSystemSettings = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OFD1 = New System.Windows.Forms.OpenFileDialog()
        Me.CMSObject = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMSObjectCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMSObjectCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMSObjectPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMSObjectDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CMSObjectRotate = New System.Windows.Forms.ToolStripMenuItem()
        Me.FD1 = New System.Windows.Forms.FontDialog()
        Me.CD1 = New System.Windows.Forms.ColorDialog()
        Me.tmrMoveHold = New System.Windows.Forms.Timer(Me.components)
        Me.SFD1 = New System.Windows.Forms.SaveFileDialog()
        Me.FBD1 = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.SplitLeftMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitLeftMain.Panel1.SuspendLayout()
        Me.SplitLeftMain.Panel2.SuspendLayout()
        Me.SplitLeftMain.SuspendLayout()
        CType(Me.SplitLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitLeft.Panel1.SuspendLayout()
        Me.SplitLeft.Panel2.SuspendLayout()
        Me.SplitLeft.SuspendLayout()
        Me.CMSTreeview.SuspendLayout()
        CType(Me.SplitRightMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitRightMain.Panel1.SuspendLayout()
        Me.SplitRightMain.Panel2.SuspendLayout()
        Me.SplitRightMain.SuspendLayout()
        CType(Me.SplitCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitCentre.Panel1.SuspendLayout()
        Me.SplitCentre.Panel2.SuspendLayout()
        Me.SplitCentre.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.tpDesign.SuspendLayout()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSystemObjects.SuspendLayout()
        Me.tpScripting.SuspendLayout()
        Me.grpControls.SuspendLayout()
        Me.grpAttributes.SuspendLayout()
        Me.grpVariableValue.SuspendLayout()
        Me.grpObjectValue.SuspendLayout()
        Me.grpAttributeDelay.SuspendLayout()
        Me.grpAttributePageSelect.SuspendLayout()
        Me.grpAttributeSendCommand.SuspendLayout()
        CType(Me.nudAttributeSendCommandInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAttributeSendCommandRepeat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAttributeText.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpBackgrounds.SuspendLayout()
        Me.tpButtons.SuspendLayout()
        Me.tpSwitches.SuspendLayout()
        Me.tpIndicators.SuspendLayout()
        Me.tpText.SuspendLayout()
        Me.pnlAddTextControl.SuspendLayout()
        CType(Me.nudAddTextFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpBars.SuspendLayout()
        Me.tpSliders.SuspendLayout()
        CType(Me.SplitRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitRight.Panel1.SuspendLayout()
        Me.SplitRight.Panel2.SuspendLayout()
        Me.SplitRight.SuspendLayout()
        Me.grpPageProperties.SuspendLayout()
        CType(Me.nudHoldTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSystemProperties.SuspendLayout()
        Me.grpVariableProperties.SuspendLayout()
        Me.grpDeviceProperties.SuspendLayout()
        Me.grpTemperatureProperties.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpTimerProperties.SuspendLayout()
        Me.grpScriptInstructions.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.CMSObject.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitLeftMain
        '
        Me.SplitLeftMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitLeftMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitLeftMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitLeftMain.IsSplitterFixed = True
        Me.SplitLeftMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitLeftMain.Name = "SplitLeftMain"
        '
        'SplitLeftMain.Panel1
        '
        Me.SplitLeftMain.Panel1.Controls.Add(Me.SplitLeft)
        '
        'SplitLeftMain.Panel2
        '
        Me.SplitLeftMain.Panel2.Controls.Add(Me.SplitRightMain)
        Me.SplitLeftMain.Size = New System.Drawing.Size(884, 562)
        Me.SplitLeftMain.SplitterDistance = 150
        Me.SplitLeftMain.TabIndex = 0
        '
        'SplitLeft
        '
        Me.SplitLeft.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitLeft.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitLeft.IsSplitterFixed = True
        Me.SplitLeft.Location = New System.Drawing.Point(0, 0)
        Me.SplitLeft.Name = "SplitLeft"
        Me.SplitLeft.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitLeft.Panel1
        '
        Me.SplitLeft.Panel1.Controls.Add(Me.Label1)
        Me.SplitLeft.Panel1.Controls.Add(Me.tvwPages)
        '
        'SplitLeft.Panel2
        '
        Me.SplitLeft.Panel2.Controls.Add(Me.btnProgrammer)
        Me.SplitLeft.Panel2.Controls.Add(Me.lblUsage)
        Me.SplitLeft.Panel2.Controls.Add(Me.btnExportObject)
        Me.SplitLeft.Panel2.Controls.Add(Me.btnOpenGallery)
        Me.SplitLeft.Panel2.Controls.Add(Me.lblPageAddRemove)
        Me.SplitLeft.Panel2.Controls.Add(Me.btnNewPage)
        Me.SplitLeft.Panel2.Controls.Add(Me.btnRemovePage)
        Me.SplitLeft.Size = New System.Drawing.Size(150, 562)
        Me.SplitLeft.SplitterDistance = 396
        Me.SplitLeft.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Page List"
        '
        'tvwPages
        '
        Me.tvwPages.ContextMenuStrip = Me.CMSTreeview
        Me.tvwPages.HideSelection = False
        Me.tvwPages.Location = New System.Drawing.Point(0, 30)
        Me.tvwPages.Name = "tvwPages"
        Me.tvwPages.Size = New System.Drawing.Size(146, 362)
        Me.tvwPages.TabIndex = 0
        '
        'CMSTreeview
        '
        Me.CMSTreeview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMSTreeviewAdd, Me.CMSTreeviewEdit, Me.CMSTreeviewRemove})
        Me.CMSTreeview.Name = "CMSTreeview"
        Me.CMSTreeview.Size = New System.Drawing.Size(159, 70)
        '
        'CMSTreeviewAdd
        '
        Me.CMSTreeviewAdd.Name = "CMSTreeviewAdd"
        Me.CMSTreeviewAdd.Size = New System.Drawing.Size(158, 22)
        Me.CMSTreeviewAdd.Text = "Add Page"
        '
        'CMSTreeviewEdit
        '
        Me.CMSTreeviewEdit.Name = "CMSTreeviewEdit"
        Me.CMSTreeviewEdit.Size = New System.Drawing.Size(158, 22)
        Me.CMSTreeviewEdit.Text = "Edit Page Name"
        '
        'CMSTreeviewRemove
        '
        Me.CMSTreeviewRemove.Name = "CMSTreeviewRemove"
        Me.CMSTreeviewRemove.Size = New System.Drawing.Size(158, 22)
        Me.CMSTreeviewRemove.Text = "Remove Page"
        '
        'btnProgrammer
        '
        Me.btnProgrammer.Location = New System.Drawing.Point(10, 106)
        Me.btnProgrammer.Name = "btnProgrammer"
        Me.btnProgrammer.Size = New System.Drawing.Size(126, 23)
        Me.btnProgrammer.TabIndex = 41
        Me.btnProgrammer.Text = "Program Device"
        Me.btnProgrammer.UseVisualStyleBackColor = True
        '
        'lblUsage
        '
        Me.lblUsage.Location = New System.Drawing.Point(-2, 136)
        Me.lblUsage.Name = "lblUsage"
        Me.lblUsage.Size = New System.Drawing.Size(148, 24)
        Me.lblUsage.TabIndex = 40
        Me.lblUsage.Text = "Memory Usage = 0%"
        Me.lblUsage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnExportObject
        '
        Me.btnExportObject.Enabled = False
        Me.btnExportObject.Location = New System.Drawing.Point(76, 48)
        Me.btnExportObject.Name = "btnExportObject"
        Me.btnExportObject.Size = New System.Drawing.Size(60, 46)
        Me.btnExportObject.TabIndex = 31
        Me.btnExportObject.Text = "Export Object"
        Me.btnExportObject.UseVisualStyleBackColor = True
        '
        'btnOpenGallery
        '
        Me.btnOpenGallery.Location = New System.Drawing.Point(9, 48)
        Me.btnOpenGallery.Name = "btnOpenGallery"
        Me.btnOpenGallery.Size = New System.Drawing.Size(60, 46)
        Me.btnOpenGallery.TabIndex = 30
        Me.btnOpenGallery.Text = "Object Gallery"
        Me.btnOpenGallery.UseVisualStyleBackColor = True
        '
        'lblPageAddRemove
        '
        Me.lblPageAddRemove.AutoSize = True
        Me.lblPageAddRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPageAddRemove.Location = New System.Drawing.Point(7, 15)
        Me.lblPageAddRemove.Name = "lblPageAddRemove"
        Me.lblPageAddRemove.Size = New System.Drawing.Size(50, 13)
        Me.lblPageAddRemove.TabIndex = 29
        Me.lblPageAddRemove.Text = "Pages -"
        '
        'btnNewPage
        '
        Me.btnNewPage.BackgroundImage = CType(resources.GetObject("btnNewPage.BackgroundImage"), System.Drawing.Image)
        Me.btnNewPage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnNewPage.Location = New System.Drawing.Point(76, 7)
        Me.btnNewPage.Name = "btnNewPage"
        Me.btnNewPage.Size = New System.Drawing.Size(30, 30)
        Me.btnNewPage.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.btnNewPage, "Add new page")
        Me.btnNewPage.UseVisualStyleBackColor = True
        '
        'btnRemovePage
        '
        Me.btnRemovePage.BackgroundImage = CType(resources.GetObject("btnRemovePage.BackgroundImage"), System.Drawing.Image)
        Me.btnRemovePage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRemovePage.Enabled = False
        Me.btnRemovePage.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemovePage.Location = New System.Drawing.Point(106, 7)
        Me.btnRemovePage.Name = "btnRemovePage"
        Me.btnRemovePage.Size = New System.Drawing.Size(30, 30)
        Me.btnRemovePage.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.btnRemovePage, "Remove selected page")
        Me.btnRemovePage.UseVisualStyleBackColor = True
        '
        'SplitRightMain
        '
        Me.SplitRightMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitRightMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitRightMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitRightMain.IsSplitterFixed = True
        Me.SplitRightMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitRightMain.Name = "SplitRightMain"
        '
        'SplitRightMain.Panel1
        '
        Me.SplitRightMain.Panel1.Controls.Add(Me.SplitCentre)
        '
        'SplitRightMain.Panel2
        '
        Me.SplitRightMain.Panel2.Controls.Add(Me.SplitRight)
        Me.SplitRightMain.Size = New System.Drawing.Size(730, 562)
        Me.SplitRightMain.SplitterDistance = 550
        Me.SplitRightMain.TabIndex = 0
        '
        'SplitCentre
        '
        Me.SplitCentre.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitCentre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitCentre.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitCentre.IsSplitterFixed = True
        Me.SplitCentre.Location = New System.Drawing.Point(0, 0)
        Me.SplitCentre.Name = "SplitCentre"
        Me.SplitCentre.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitCentre.Panel1
        '
        Me.SplitCentre.Panel1.Controls.Add(Me.TabControl2)
        '
        'SplitCentre.Panel2
        '
        Me.SplitCentre.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitCentre.Size = New System.Drawing.Size(550, 562)
        Me.SplitCentre.SplitterDistance = 396
        Me.SplitCentre.TabIndex = 0
        '
        'TabControl2
        '
        Me.TabControl2.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControl2.AllowDrop = True
        Me.TabControl2.Controls.Add(Me.tpDesign)
        Me.TabControl2.Controls.Add(Me.tpSystemObjects)
        Me.TabControl2.Controls.Add(Me.tpScripting)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(546, 392)
        Me.TabControl2.TabIndex = 0
        '
        'tpDesign
        '
        Me.tpDesign.AllowDrop = True
        Me.tpDesign.BackColor = System.Drawing.SystemColors.Control
        Me.tpDesign.Controls.Add(Me.lblMouseScreenPositionY)
        Me.tpDesign.Controls.Add(Me.lblMouseScreenPositionX)
        Me.tpDesign.Controls.Add(Me.lblMouseScreenPositionYLabel)
        Me.tpDesign.Controls.Add(Me.lblMouseScreenPositionXLabel)
        Me.tpDesign.Controls.Add(Me.lblPanelType)
        Me.tpDesign.Controls.Add(Me.Picture2)
        Me.tpDesign.Controls.Add(Me.Picture1)
        Me.tpDesign.Controls.Add(Me.lblPageLayout)
        Me.tpDesign.Controls.Add(Me.udGrid)
        Me.tpDesign.Controls.Add(Me.chkGrid)
        Me.tpDesign.Location = New System.Drawing.Point(4, 4)
        Me.tpDesign.Name = "tpDesign"
        Me.tpDesign.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDesign.Size = New System.Drawing.Size(538, 366)
        Me.tpDesign.TabIndex = 0
        Me.tpDesign.Text = "Page Design"
        '
        'lblMouseScreenPositionY
        '
        Me.lblMouseScreenPositionY.AutoSize = True
        Me.lblMouseScreenPositionY.Location = New System.Drawing.Point(282, 339)
        Me.lblMouseScreenPositionY.Name = "lblMouseScreenPositionY"
        Me.lblMouseScreenPositionY.Size = New System.Drawing.Size(0, 13)
        Me.lblMouseScreenPositionY.TabIndex = 43
        '
        'lblMouseScreenPositionX
        '
        Me.lblMouseScreenPositionX.AutoSize = True
        Me.lblMouseScreenPositionX.Location = New System.Drawing.Point(233, 339)
        Me.lblMouseScreenPositionX.Name = "lblMouseScreenPositionX"
        Me.lblMouseScreenPositionX.Size = New System.Drawing.Size(0, 13)
        Me.lblMouseScreenPositionX.TabIndex = 42
        '
        'lblMouseScreenPositionYLabel
        '
        Me.lblMouseScreenPositionYLabel.Location = New System.Drawing.Point(270, 338)
        Me.lblMouseScreenPositionYLabel.Name = "lblMouseScreenPositionYLabel"
        Me.lblMouseScreenPositionYLabel.Size = New System.Drawing.Size(20, 18)
        Me.lblMouseScreenPositionYLabel.TabIndex = 41
        Me.lblMouseScreenPositionYLabel.Text = "y:"
        '
        'lblMouseScreenPositionXLabel
        '
        Me.lblMouseScreenPositionXLabel.Location = New System.Drawing.Point(220, 339)
        Me.lblMouseScreenPositionXLabel.Name = "lblMouseScreenPositionXLabel"
        Me.lblMouseScreenPositionXLabel.Size = New System.Drawing.Size(20, 18)
        Me.lblMouseScreenPositionXLabel.TabIndex = 40
        Me.lblMouseScreenPositionXLabel.Text = "x:"
        '
        'lblPanelType
        '
        Me.lblPanelType.AutoSize = True
        Me.lblPanelType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanelType.Location = New System.Drawing.Point(220, 6)
        Me.lblPanelType.Name = "lblPanelType"
        Me.lblPanelType.Size = New System.Drawing.Size(78, 13)
        Me.lblPanelType.TabIndex = 39
        Me.lblPanelType.Text = "Page Layout"
        Me.lblPanelType.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Picture2
        '
        Me.Picture2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Picture2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture2.Location = New System.Drawing.Point(442, 60)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.Size = New System.Drawing.Size(68, 271)
        Me.Picture2.TabIndex = 38
        Me.Picture2.TabStop = False
        '
        'Picture1
        '
        Me.Picture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Location = New System.Drawing.Point(27, 60)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(409, 271)
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture1.TabIndex = 37
        Me.Picture1.TabStop = False
        '
        'lblPageLayout
        '
        Me.lblPageLayout.AutoSize = True
        Me.lblPageLayout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPageLayout.Location = New System.Drawing.Point(1, 6)
        Me.lblPageLayout.Name = "lblPageLayout"
        Me.lblPageLayout.Size = New System.Drawing.Size(78, 13)
        Me.lblPageLayout.TabIndex = 36
        Me.lblPageLayout.Text = "Page Layout"
        '
        'udGrid
        '
        Me.udGrid.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.udGrid.Location = New System.Drawing.Point(120, 337)
        Me.udGrid.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.udGrid.Name = "udGrid"
        Me.udGrid.Size = New System.Drawing.Size(44, 20)
        Me.udGrid.TabIndex = 35
        Me.udGrid.Value = New Decimal(New Integer() {10, 0, 0, 0})
        Me.udGrid.Visible = False
        '
        'chkGrid
        '
        Me.chkGrid.AutoSize = True
        Me.chkGrid.Location = New System.Drawing.Point(27, 338)
        Me.chkGrid.Name = "chkGrid"
        Me.chkGrid.Size = New System.Drawing.Size(87, 17)
        Me.chkGrid.TabIndex = 34
        Me.chkGrid.Text = "Grid On / Off"
        Me.chkGrid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkGrid.UseVisualStyleBackColor = True
        '
        'tpSystemObjects
        '
        Me.tpSystemObjects.BackColor = System.Drawing.SystemColors.Control
        Me.tpSystemObjects.Controls.Add(Me.lblIncludedSystemObjects)
        Me.tpSystemObjects.Controls.Add(Me.lblSystemObjectsAvailable)
        Me.tpSystemObjects.Controls.Add(Me.btnRemoveSystemObject)
        Me.tpSystemObjects.Controls.Add(Me.btnAddSystemObject)
        Me.tpSystemObjects.Controls.Add(Me.lstIncludedObjects)
        Me.tpSystemObjects.Controls.Add(Me.tvwSystemObjects)
        Me.tpSystemObjects.Location = New System.Drawing.Point(4, 4)
        Me.tpSystemObjects.Name = "tpSystemObjects"
        Me.tpSystemObjects.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSystemObjects.Size = New System.Drawing.Size(538, 366)
        Me.tpSystemObjects.TabIndex = 2
        Me.tpSystemObjects.Text = "System Objects"
        '
        'lblIncludedSystemObjects
        '
        Me.lblIncludedSystemObjects.AutoSize = True
        Me.lblIncludedSystemObjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIncludedSystemObjects.Location = New System.Drawing.Point(269, 5)
        Me.lblIncludedSystemObjects.Name = "lblIncludedSystemObjects"
        Me.lblIncludedSystemObjects.Size = New System.Drawing.Size(103, 13)
        Me.lblIncludedSystemObjects.TabIndex = 32
        Me.lblIncludedSystemObjects.Text = "Included Objects"
        '
        'lblSystemObjectsAvailable
        '
        Me.lblSystemObjectsAvailable.AutoSize = True
        Me.lblSystemObjectsAvailable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSystemObjectsAvailable.Location = New System.Drawing.Point(1, 5)
        Me.lblSystemObjectsAvailable.Name = "lblSystemObjectsAvailable"
        Me.lblSystemObjectsAvailable.Size = New System.Drawing.Size(106, 13)
        Me.lblSystemObjectsAvailable.TabIndex = 31
        Me.lblSystemObjectsAvailable.Text = "Available Objects"
        '
        'btnRemoveSystemObject
        '
        Me.btnRemoveSystemObject.BackgroundImage = CType(resources.GetObject("btnRemoveSystemObject.BackgroundImage"), System.Drawing.Image)
        Me.btnRemoveSystemObject.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRemoveSystemObject.Enabled = False
        Me.btnRemoveSystemObject.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveSystemObject.Location = New System.Drawing.Point(230, 192)
        Me.btnRemoveSystemObject.Name = "btnRemoveSystemObject"
        Me.btnRemoveSystemObject.Size = New System.Drawing.Size(30, 30)
        Me.btnRemoveSystemObject.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.btnRemoveSystemObject, "Remove Selected Object")
        Me.btnRemoveSystemObject.UseVisualStyleBackColor = True
        '
        'btnAddSystemObject
        '
        Me.btnAddSystemObject.BackgroundImage = CType(resources.GetObject("btnAddSystemObject.BackgroundImage"), System.Drawing.Image)
        Me.btnAddSystemObject.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAddSystemObject.Location = New System.Drawing.Point(230, 156)
        Me.btnAddSystemObject.Name = "btnAddSystemObject"
        Me.btnAddSystemObject.Size = New System.Drawing.Size(30, 30)
        Me.btnAddSystemObject.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.btnAddSystemObject, "Add Selected Object")
        Me.btnAddSystemObject.UseVisualStyleBackColor = True
        '
        'lstIncludedObjects
        '
        Me.lstIncludedObjects.AllowDrop = True
        Me.lstIncludedObjects.FormattingEnabled = True
        Me.lstIncludedObjects.IntegralHeight = False
        Me.lstIncludedObjects.Location = New System.Drawing.Point(272, 26)
        Me.lstIncludedObjects.Name = "lstIncludedObjects"
        Me.lstIncludedObjects.Size = New System.Drawing.Size(260, 334)
        Me.lstIncludedObjects.TabIndex = 2
        '
        'tvwSystemObjects
        '
        Me.tvwSystemObjects.HideSelection = False
        Me.tvwSystemObjects.Location = New System.Drawing.Point(3, 26)
        Me.tvwSystemObjects.Name = "tvwSystemObjects"
        TreeNode1.Name = "Macro"
        TreeNode1.Text = "Macro"
        TreeNode2.Name = "Devices"
        TreeNode2.Text = "Devices"
        TreeNode2.ToolTipText = "Include library devices to control."
        TreeNode3.Name = "Variable"
        TreeNode3.Text = "Variable"
        TreeNode3.ToolTipText = "Define variable to use in the script."
        TreeNode4.Name = "Timer"
        TreeNode4.Text = "Timer"
        TreeNode4.ToolTipText = "Raises events at set times or intervals."
        TreeNode5.Name = "Temperature"
        TreeNode5.Text = "Temperature"
        TreeNode5.ToolTipText = "Raises an event as the temperature changes."
        Me.tvwSystemObjects.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5})
        Me.tvwSystemObjects.Size = New System.Drawing.Size(215, 334)
        Me.tvwSystemObjects.TabIndex = 1
        '
        'tpScripting
        '
        Me.tpScripting.BackColor = System.Drawing.SystemColors.Control
        Me.tpScripting.Controls.Add(Me.lstScript)
        Me.tpScripting.Controls.Add(Me.grpControls)
        Me.tpScripting.Controls.Add(Me.grpAttributes)
        Me.tpScripting.Controls.Add(Me.lblSelectedEvent)
        Me.tpScripting.Controls.Add(Me.lblScriptActions)
        Me.tpScripting.Controls.Add(Me.tvwActionList)
        Me.tpScripting.Controls.Add(Me.lblEventList)
        Me.tpScripting.Controls.Add(Me.tvwEventList)
        Me.tpScripting.Location = New System.Drawing.Point(4, 4)
        Me.tpScripting.Name = "tpScripting"
        Me.tpScripting.Padding = New System.Windows.Forms.Padding(3)
        Me.tpScripting.Size = New System.Drawing.Size(538, 366)
        Me.tpScripting.TabIndex = 1
        Me.tpScripting.Text = "Scripting"
        '
        'lstScript
        '
        Me.lstScript.FormattingEnabled = True
        Me.lstScript.IntegralHeight = False
        Me.lstScript.Location = New System.Drawing.Point(156, 26)
        Me.lstScript.Name = "lstScript"
        Me.lstScript.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstScript.Size = New System.Drawing.Size(150, 334)
        Me.lstScript.TabIndex = 40
        '
        'grpControls
        '
        Me.grpControls.Controls.Add(Me.btnScriptRemove)
        Me.grpControls.Controls.Add(Me.btnScriptAdd)
        Me.grpControls.Location = New System.Drawing.Point(312, 154)
        Me.grpControls.Name = "grpControls"
        Me.grpControls.Size = New System.Drawing.Size(34, 84)
        Me.grpControls.TabIndex = 39
        Me.grpControls.TabStop = False
        '
        'btnScriptRemove
        '
        Me.btnScriptRemove.BackgroundImage = CType(resources.GetObject("btnScriptRemove.BackgroundImage"), System.Drawing.Image)
        Me.btnScriptRemove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnScriptRemove.Enabled = False
        Me.btnScriptRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScriptRemove.Location = New System.Drawing.Point(2, 48)
        Me.btnScriptRemove.Name = "btnScriptRemove"
        Me.btnScriptRemove.Size = New System.Drawing.Size(30, 30)
        Me.btnScriptRemove.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.btnScriptRemove, "Remove selected page")
        Me.btnScriptRemove.UseVisualStyleBackColor = True
        '
        'btnScriptAdd
        '
        Me.btnScriptAdd.BackgroundImage = CType(resources.GetObject("btnScriptAdd.BackgroundImage"), System.Drawing.Image)
        Me.btnScriptAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnScriptAdd.Enabled = False
        Me.btnScriptAdd.Location = New System.Drawing.Point(2, 12)
        Me.btnScriptAdd.Name = "btnScriptAdd"
        Me.btnScriptAdd.Size = New System.Drawing.Size(30, 30)
        Me.btnScriptAdd.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.btnScriptAdd, "Add new page")
        Me.btnScriptAdd.UseVisualStyleBackColor = True
        '
        'grpAttributes
        '
        Me.grpAttributes.Controls.Add(Me.grpVariableValue)
        Me.grpAttributes.Controls.Add(Me.grpObjectValue)
        Me.grpAttributes.Controls.Add(Me.grpAttributeDelay)
        Me.grpAttributes.Controls.Add(Me.grpAttributePageSelect)
        Me.grpAttributes.Controls.Add(Me.grpAttributeSendCommand)
        Me.grpAttributes.Controls.Add(Me.grpAttributeText)
        Me.grpAttributes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAttributes.Location = New System.Drawing.Point(352, 196)
        Me.grpAttributes.Name = "grpAttributes"
        Me.grpAttributes.Size = New System.Drawing.Size(180, 164)
        Me.grpAttributes.TabIndex = 38
        Me.grpAttributes.TabStop = False
        '
        'grpVariableValue
        '
        Me.grpVariableValue.AutoSize = True
        Me.grpVariableValue.Controls.Add(Me.chkVariableValueFalse)
        Me.grpVariableValue.Controls.Add(Me.chkVariableValueTrue)
        Me.grpVariableValue.Controls.Add(Me.rbnVariableValueDecrement)
        Me.grpVariableValue.Controls.Add(Me.rbnVariableValueIncrement)
        Me.grpVariableValue.Controls.Add(Me.rbnVariableValueByVariable)
        Me.grpVariableValue.Controls.Add(Me.rbnVariableValueByObject)
        Me.grpVariableValue.Controls.Add(Me.rbnVariableValueByNumber)
        Me.grpVariableValue.Controls.Add(Me.lblVariableValueText)
        Me.grpVariableValue.Controls.Add(Me.txtVariableValue)
        Me.grpVariableValue.Controls.Add(Me.cboVariableValueObjects)
        Me.grpVariableValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpVariableValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpVariableValue.Location = New System.Drawing.Point(3, 16)
        Me.grpVariableValue.Name = "grpVariableValue"
        Me.grpVariableValue.Size = New System.Drawing.Size(174, 145)
        Me.grpVariableValue.TabIndex = 5
        Me.grpVariableValue.TabStop = False
        Me.grpVariableValue.Visible = False
        '
        'chkVariableValueFalse
        '
        Me.chkVariableValueFalse.AutoSize = True
        Me.chkVariableValueFalse.Checked = True
        Me.chkVariableValueFalse.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVariableValueFalse.Location = New System.Drawing.Point(96, 92)
        Me.chkVariableValueFalse.Name = "chkVariableValueFalse"
        Me.chkVariableValueFalse.Size = New System.Drawing.Size(51, 17)
        Me.chkVariableValueFalse.TabIndex = 14
        Me.chkVariableValueFalse.Text = "False"
        Me.chkVariableValueFalse.UseVisualStyleBackColor = True
        Me.chkVariableValueFalse.Visible = False
        '
        'chkVariableValueTrue
        '
        Me.chkVariableValueTrue.AutoSize = True
        Me.chkVariableValueTrue.Location = New System.Drawing.Point(26, 92)
        Me.chkVariableValueTrue.Name = "chkVariableValueTrue"
        Me.chkVariableValueTrue.Size = New System.Drawing.Size(48, 17)
        Me.chkVariableValueTrue.TabIndex = 13
        Me.chkVariableValueTrue.Text = "True"
        Me.chkVariableValueTrue.UseVisualStyleBackColor = True
        Me.chkVariableValueTrue.Visible = False
        '
        'rbnVariableValueDecrement
        '
        Me.rbnVariableValueDecrement.AutoSize = True
        Me.rbnVariableValueDecrement.Location = New System.Drawing.Point(89, 33)
        Me.rbnVariableValueDecrement.Name = "rbnVariableValueDecrement"
        Me.rbnVariableValueDecrement.Size = New System.Drawing.Size(77, 17)
        Me.rbnVariableValueDecrement.TabIndex = 11
        Me.rbnVariableValueDecrement.Text = "Decrement"
        Me.rbnVariableValueDecrement.UseVisualStyleBackColor = True
        '
        'rbnVariableValueIncrement
        '
        Me.rbnVariableValueIncrement.AutoSize = True
        Me.rbnVariableValueIncrement.Location = New System.Drawing.Point(89, 17)
        Me.rbnVariableValueIncrement.Name = "rbnVariableValueIncrement"
        Me.rbnVariableValueIncrement.Size = New System.Drawing.Size(72, 17)
        Me.rbnVariableValueIncrement.TabIndex = 10
        Me.rbnVariableValueIncrement.Text = "Increment"
        Me.rbnVariableValueIncrement.UseVisualStyleBackColor = True
        '
        'rbnVariableValueByVariable
        '
        Me.rbnVariableValueByVariable.AutoSize = True
        Me.rbnVariableValueByVariable.Location = New System.Drawing.Point(21, 49)
        Me.rbnVariableValueByVariable.Name = "rbnVariableValueByVariable"
        Me.rbnVariableValueByVariable.Size = New System.Drawing.Size(63, 17)
        Me.rbnVariableValueByVariable.TabIndex = 8
        Me.rbnVariableValueByVariable.Text = "Variable"
        Me.rbnVariableValueByVariable.UseVisualStyleBackColor = True
        '
        'rbnVariableValueByObject
        '
        Me.rbnVariableValueByObject.AutoSize = True
        Me.rbnVariableValueByObject.Location = New System.Drawing.Point(21, 33)
        Me.rbnVariableValueByObject.Name = "rbnVariableValueByObject"
        Me.rbnVariableValueByObject.Size = New System.Drawing.Size(56, 17)
        Me.rbnVariableValueByObject.TabIndex = 7
        Me.rbnVariableValueByObject.Text = "Object"
        Me.rbnVariableValueByObject.UseVisualStyleBackColor = True
        '
        'rbnVariableValueByNumber
        '
        Me.rbnVariableValueByNumber.AutoSize = True
        Me.rbnVariableValueByNumber.Checked = True
        Me.rbnVariableValueByNumber.Location = New System.Drawing.Point(21, 17)
        Me.rbnVariableValueByNumber.Name = "rbnVariableValueByNumber"
        Me.rbnVariableValueByNumber.Size = New System.Drawing.Size(62, 17)
        Me.rbnVariableValueByNumber.TabIndex = 6
        Me.rbnVariableValueByNumber.TabStop = True
        Me.rbnVariableValueByNumber.Text = "Number"
        Me.rbnVariableValueByNumber.UseVisualStyleBackColor = True
        '
        'lblVariableValueText
        '
        Me.lblVariableValueText.AutoSize = True
        Me.lblVariableValueText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVariableValueText.Location = New System.Drawing.Point(23, 76)
        Me.lblVariableValueText.Name = "lblVariableValueText"
        Me.lblVariableValueText.Size = New System.Drawing.Size(70, 13)
        Me.lblVariableValueText.TabIndex = 1
        Me.lblVariableValueText.Text = "Set value to -"
        '
        'txtVariableValue
        '
        Me.txtVariableValue.Location = New System.Drawing.Point(96, 74)
        Me.txtVariableValue.Name = "txtVariableValue"
        Me.txtVariableValue.Size = New System.Drawing.Size(51, 20)
        Me.txtVariableValue.TabIndex = 12
        Me.txtVariableValue.Text = "1"
        Me.txtVariableValue.Visible = False
        '
        'cboVariableValueObjects
        '
        Me.cboVariableValueObjects.FormattingEnabled = True
        Me.cboVariableValueObjects.Location = New System.Drawing.Point(26, 92)
        Me.cboVariableValueObjects.Name = "cboVariableValueObjects"
        Me.cboVariableValueObjects.Size = New System.Drawing.Size(121, 21)
        Me.cboVariableValueObjects.TabIndex = 9
        Me.cboVariableValueObjects.Visible = False
        '
        'grpObjectValue
        '
        Me.grpObjectValue.AutoSize = True
        Me.grpObjectValue.Controls.Add(Me.txtSetObjectValueOffset)
        Me.grpObjectValue.Controls.Add(Me.rbnObjectValueDecrement)
        Me.grpObjectValue.Controls.Add(Me.rbnObjectValueIncrement)
        Me.grpObjectValue.Controls.Add(Me.rbnObjectValueByVariable)
        Me.grpObjectValue.Controls.Add(Me.rbnObjectValueByObject)
        Me.grpObjectValue.Controls.Add(Me.rbnObjectValueByNumber)
        Me.grpObjectValue.Controls.Add(Me.lblAttributeValueMax)
        Me.grpObjectValue.Controls.Add(Me.lblAttributeValueMin)
        Me.grpObjectValue.Controls.Add(Me.lblSetObjectValueTo)
        Me.grpObjectValue.Controls.Add(Me.scrAttributeValue)
        Me.grpObjectValue.Controls.Add(Me.cboObjectValueObjects)
        Me.grpObjectValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpObjectValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpObjectValue.Location = New System.Drawing.Point(3, 16)
        Me.grpObjectValue.Name = "grpObjectValue"
        Me.grpObjectValue.Size = New System.Drawing.Size(174, 145)
        Me.grpObjectValue.TabIndex = 2
        Me.grpObjectValue.TabStop = False
        Me.grpObjectValue.Visible = False
        '
        'txtSetObjectValueOffset
        '
        Me.txtSetObjectValueOffset.Location = New System.Drawing.Point(96, 74)
        Me.txtSetObjectValueOffset.Name = "txtSetObjectValueOffset"
        Me.txtSetObjectValueOffset.Size = New System.Drawing.Size(51, 20)
        Me.txtSetObjectValueOffset.TabIndex = 12
        Me.txtSetObjectValueOffset.Text = "1"
        Me.txtSetObjectValueOffset.Visible = False
        '
        'rbnObjectValueDecrement
        '
        Me.rbnObjectValueDecrement.AutoSize = True
        Me.rbnObjectValueDecrement.Location = New System.Drawing.Point(89, 33)
        Me.rbnObjectValueDecrement.Name = "rbnObjectValueDecrement"
        Me.rbnObjectValueDecrement.Size = New System.Drawing.Size(77, 17)
        Me.rbnObjectValueDecrement.TabIndex = 11
        Me.rbnObjectValueDecrement.Text = "Decrement"
        Me.rbnObjectValueDecrement.UseVisualStyleBackColor = True
        '
        'rbnObjectValueIncrement
        '
        Me.rbnObjectValueIncrement.AutoSize = True
        Me.rbnObjectValueIncrement.Location = New System.Drawing.Point(89, 17)
        Me.rbnObjectValueIncrement.Name = "rbnObjectValueIncrement"
        Me.rbnObjectValueIncrement.Size = New System.Drawing.Size(72, 17)
        Me.rbnObjectValueIncrement.TabIndex = 10
        Me.rbnObjectValueIncrement.Text = "Increment"
        Me.rbnObjectValueIncrement.UseVisualStyleBackColor = True
        '
        'rbnObjectValueByVariable
        '
        Me.rbnObjectValueByVariable.AutoSize = True
        Me.rbnObjectValueByVariable.Location = New System.Drawing.Point(21, 49)
        Me.rbnObjectValueByVariable.Name = "rbnObjectValueByVariable"
        Me.rbnObjectValueByVariable.Size = New System.Drawing.Size(63, 17)
        Me.rbnObjectValueByVariable.TabIndex = 8
        Me.rbnObjectValueByVariable.Text = "Variable"
        Me.rbnObjectValueByVariable.UseVisualStyleBackColor = True
        '
        'rbnObjectValueByObject
        '
        Me.rbnObjectValueByObject.AutoSize = True
        Me.rbnObjectValueByObject.Location = New System.Drawing.Point(21, 33)
        Me.rbnObjectValueByObject.Name = "rbnObjectValueByObject"
        Me.rbnObjectValueByObject.Size = New System.Drawing.Size(56, 17)
        Me.rbnObjectValueByObject.TabIndex = 7
        Me.rbnObjectValueByObject.Text = "Object"
        Me.rbnObjectValueByObject.UseVisualStyleBackColor = True
        '
        'rbnObjectValueByNumber
        '
        Me.rbnObjectValueByNumber.AutoSize = True
        Me.rbnObjectValueByNumber.Checked = True
        Me.rbnObjectValueByNumber.Location = New System.Drawing.Point(21, 17)
        Me.rbnObjectValueByNumber.Name = "rbnObjectValueByNumber"
        Me.rbnObjectValueByNumber.Size = New System.Drawing.Size(62, 17)
        Me.rbnObjectValueByNumber.TabIndex = 6
        Me.rbnObjectValueByNumber.TabStop = True
        Me.rbnObjectValueByNumber.Text = "Number"
        Me.rbnObjectValueByNumber.UseVisualStyleBackColor = True
        '
        'lblAttributeValueMax
        '
        Me.lblAttributeValueMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttributeValueMax.Location = New System.Drawing.Point(90, 117)
        Me.lblAttributeValueMax.Name = "lblAttributeValueMax"
        Me.lblAttributeValueMax.Size = New System.Drawing.Size(57, 14)
        Me.lblAttributeValueMax.TabIndex = 5
        Me.lblAttributeValueMax.Text = "0"
        Me.lblAttributeValueMax.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblAttributeValueMax.Visible = False
        '
        'lblAttributeValueMin
        '
        Me.lblAttributeValueMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttributeValueMin.Location = New System.Drawing.Point(23, 117)
        Me.lblAttributeValueMin.Name = "lblAttributeValueMin"
        Me.lblAttributeValueMin.Size = New System.Drawing.Size(61, 14)
        Me.lblAttributeValueMin.TabIndex = 4
        Me.lblAttributeValueMin.Text = "0"
        Me.lblAttributeValueMin.Visible = False
        '
        'lblSetObjectValueTo
        '
        Me.lblSetObjectValueTo.AutoSize = True
        Me.lblSetObjectValueTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetObjectValueTo.Location = New System.Drawing.Point(23, 76)
        Me.lblSetObjectValueTo.Name = "lblSetObjectValueTo"
        Me.lblSetObjectValueTo.Size = New System.Drawing.Size(70, 13)
        Me.lblSetObjectValueTo.TabIndex = 1
        Me.lblSetObjectValueTo.Text = "Set value to -"
        '
        'scrAttributeValue
        '
        Me.scrAttributeValue.LargeChange = 1
        Me.scrAttributeValue.Location = New System.Drawing.Point(26, 92)
        Me.scrAttributeValue.Name = "scrAttributeValue"
        Me.scrAttributeValue.Size = New System.Drawing.Size(121, 21)
        Me.scrAttributeValue.TabIndex = 3
        Me.scrAttributeValue.Value = 1
        '
        'cboObjectValueObjects
        '
        Me.cboObjectValueObjects.FormattingEnabled = True
        Me.cboObjectValueObjects.Location = New System.Drawing.Point(26, 92)
        Me.cboObjectValueObjects.Name = "cboObjectValueObjects"
        Me.cboObjectValueObjects.Size = New System.Drawing.Size(121, 21)
        Me.cboObjectValueObjects.TabIndex = 9
        Me.cboObjectValueObjects.Visible = False
        '
        'grpAttributeDelay
        '
        Me.grpAttributeDelay.AutoSize = True
        Me.grpAttributeDelay.Controls.Add(Me.txtActionDelayTime)
        Me.grpAttributeDelay.Controls.Add(Me.lblActionDelay)
        Me.grpAttributeDelay.Controls.Add(Me.cboActionDelayUnit)
        Me.grpAttributeDelay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAttributeDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAttributeDelay.Location = New System.Drawing.Point(3, 16)
        Me.grpAttributeDelay.Name = "grpAttributeDelay"
        Me.grpAttributeDelay.Size = New System.Drawing.Size(174, 145)
        Me.grpAttributeDelay.TabIndex = 1
        Me.grpAttributeDelay.TabStop = False
        Me.grpAttributeDelay.Visible = False
        '
        'txtActionDelayTime
        '
        Me.txtActionDelayTime.Location = New System.Drawing.Point(26, 59)
        Me.txtActionDelayTime.Name = "txtActionDelayTime"
        Me.txtActionDelayTime.Size = New System.Drawing.Size(80, 20)
        Me.txtActionDelayTime.TabIndex = 2
        Me.txtActionDelayTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblActionDelay
        '
        Me.lblActionDelay.AutoSize = True
        Me.lblActionDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActionDelay.Location = New System.Drawing.Point(23, 43)
        Me.lblActionDelay.Name = "lblActionDelay"
        Me.lblActionDelay.Size = New System.Drawing.Size(55, 13)
        Me.lblActionDelay.TabIndex = 1
        Me.lblActionDelay.Text = "Delay for -"
        '
        'cboActionDelayUnit
        '
        Me.cboActionDelayUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActionDelayUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboActionDelayUnit.FormattingEnabled = True
        Me.cboActionDelayUnit.Items.AddRange(New Object() {"h", "m", "s", "ms"})
        Me.cboActionDelayUnit.Location = New System.Drawing.Point(112, 59)
        Me.cboActionDelayUnit.Name = "cboActionDelayUnit"
        Me.cboActionDelayUnit.Size = New System.Drawing.Size(35, 21)
        Me.cboActionDelayUnit.TabIndex = 0
        '
        'grpAttributePageSelect
        '
        Me.grpAttributePageSelect.AutoSize = True
        Me.grpAttributePageSelect.Controls.Add(Me.lblPageAction)
        Me.grpAttributePageSelect.Controls.Add(Me.cboPageAction)
        Me.grpAttributePageSelect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAttributePageSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAttributePageSelect.Location = New System.Drawing.Point(3, 16)
        Me.grpAttributePageSelect.Name = "grpAttributePageSelect"
        Me.grpAttributePageSelect.Size = New System.Drawing.Size(174, 145)
        Me.grpAttributePageSelect.TabIndex = 0
        Me.grpAttributePageSelect.TabStop = False
        Me.grpAttributePageSelect.Visible = False
        '
        'lblPageAction
        '
        Me.lblPageAction.AutoSize = True
        Me.lblPageAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPageAction.Location = New System.Drawing.Point(23, 43)
        Me.lblPageAction.Name = "lblPageAction"
        Me.lblPageAction.Size = New System.Drawing.Size(67, 13)
        Me.lblPageAction.TabIndex = 1
        Me.lblPageAction.Text = "Go to Page -"
        '
        'cboPageAction
        '
        Me.cboPageAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPageAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPageAction.FormattingEnabled = True
        Me.cboPageAction.Location = New System.Drawing.Point(26, 59)
        Me.cboPageAction.Name = "cboPageAction"
        Me.cboPageAction.Size = New System.Drawing.Size(121, 21)
        Me.cboPageAction.TabIndex = 0
        '
        'grpAttributeSendCommand
        '
        Me.grpAttributeSendCommand.AutoSize = True
        Me.grpAttributeSendCommand.Controls.Add(Me.Label13)
        Me.grpAttributeSendCommand.Controls.Add(Me.nudAttributeSendCommandInterval)
        Me.grpAttributeSendCommand.Controls.Add(Me.nudAttributeSendCommandRepeat)
        Me.grpAttributeSendCommand.Controls.Add(Me.Label10)
        Me.grpAttributeSendCommand.Controls.Add(Me.Label8)
        Me.grpAttributeSendCommand.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAttributeSendCommand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAttributeSendCommand.Location = New System.Drawing.Point(3, 16)
        Me.grpAttributeSendCommand.Name = "grpAttributeSendCommand"
        Me.grpAttributeSendCommand.Size = New System.Drawing.Size(174, 145)
        Me.grpAttributeSendCommand.TabIndex = 4
        Me.grpAttributeSendCommand.TabStop = False
        Me.grpAttributeSendCommand.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(127, 76)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(20, 13)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "ms"
        '
        'nudAttributeSendCommandInterval
        '
        Me.nudAttributeSendCommandInterval.Increment = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudAttributeSendCommandInterval.Location = New System.Drawing.Point(77, 72)
        Me.nudAttributeSendCommandInterval.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudAttributeSendCommandInterval.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudAttributeSendCommandInterval.Name = "nudAttributeSendCommandInterval"
        Me.nudAttributeSendCommandInterval.Size = New System.Drawing.Size(49, 20)
        Me.nudAttributeSendCommandInterval.TabIndex = 4
        Me.nudAttributeSendCommandInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAttributeSendCommandInterval.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'nudAttributeSendCommandRepeat
        '
        Me.nudAttributeSendCommandRepeat.Location = New System.Drawing.Point(107, 41)
        Me.nudAttributeSendCommandRepeat.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAttributeSendCommandRepeat.Name = "nudAttributeSendCommandRepeat"
        Me.nudAttributeSendCommandRepeat.Size = New System.Drawing.Size(40, 20)
        Me.nudAttributeSendCommandRepeat.TabIndex = 3
        Me.nudAttributeSendCommandRepeat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAttributeSendCommandRepeat.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(23, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Interval -"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(22, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Repeat Count -"
        '
        'grpAttributeText
        '
        Me.grpAttributeText.AutoSize = True
        Me.grpAttributeText.Controls.Add(Me.rbnObjectTextByTime)
        Me.grpAttributeText.Controls.Add(Me.rbnObjectTextByTemperature)
        Me.grpAttributeText.Controls.Add(Me.rbnObjectTextByVariable)
        Me.grpAttributeText.Controls.Add(Me.rbnObjectTextByObject)
        Me.grpAttributeText.Controls.Add(Me.rbnObjectTextByText)
        Me.grpAttributeText.Controls.Add(Me.lblObjectTextByLabel)
        Me.grpAttributeText.Controls.Add(Me.txtObjectTextByText)
        Me.grpAttributeText.Controls.Add(Me.cboObjectTextByObjectList)
        Me.grpAttributeText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAttributeText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAttributeText.Location = New System.Drawing.Point(3, 16)
        Me.grpAttributeText.Name = "grpAttributeText"
        Me.grpAttributeText.Size = New System.Drawing.Size(174, 145)
        Me.grpAttributeText.TabIndex = 3
        Me.grpAttributeText.TabStop = False
        Me.grpAttributeText.Visible = False
        '
        'rbnObjectTextByTime
        '
        Me.rbnObjectTextByTime.AutoSize = True
        Me.rbnObjectTextByTime.Location = New System.Drawing.Point(89, 33)
        Me.rbnObjectTextByTime.Name = "rbnObjectTextByTime"
        Me.rbnObjectTextByTime.Size = New System.Drawing.Size(48, 17)
        Me.rbnObjectTextByTime.TabIndex = 14
        Me.rbnObjectTextByTime.Text = "Time"
        Me.rbnObjectTextByTime.UseVisualStyleBackColor = True
        '
        'rbnObjectTextByTemperature
        '
        Me.rbnObjectTextByTemperature.AutoSize = True
        Me.rbnObjectTextByTemperature.Location = New System.Drawing.Point(89, 17)
        Me.rbnObjectTextByTemperature.Name = "rbnObjectTextByTemperature"
        Me.rbnObjectTextByTemperature.Size = New System.Drawing.Size(85, 17)
        Me.rbnObjectTextByTemperature.TabIndex = 13
        Me.rbnObjectTextByTemperature.Text = "Temperature"
        Me.rbnObjectTextByTemperature.UseVisualStyleBackColor = True
        '
        'rbnObjectTextByVariable
        '
        Me.rbnObjectTextByVariable.AutoSize = True
        Me.rbnObjectTextByVariable.Location = New System.Drawing.Point(21, 49)
        Me.rbnObjectTextByVariable.Name = "rbnObjectTextByVariable"
        Me.rbnObjectTextByVariable.Size = New System.Drawing.Size(63, 17)
        Me.rbnObjectTextByVariable.TabIndex = 11
        Me.rbnObjectTextByVariable.Text = "Variable"
        Me.rbnObjectTextByVariable.UseVisualStyleBackColor = True
        '
        'rbnObjectTextByObject
        '
        Me.rbnObjectTextByObject.AutoSize = True
        Me.rbnObjectTextByObject.Location = New System.Drawing.Point(21, 33)
        Me.rbnObjectTextByObject.Name = "rbnObjectTextByObject"
        Me.rbnObjectTextByObject.Size = New System.Drawing.Size(56, 17)
        Me.rbnObjectTextByObject.TabIndex = 10
        Me.rbnObjectTextByObject.Text = "Object"
        Me.rbnObjectTextByObject.UseVisualStyleBackColor = True
        '
        'rbnObjectTextByText
        '
        Me.rbnObjectTextByText.AutoSize = True
        Me.rbnObjectTextByText.Checked = True
        Me.rbnObjectTextByText.Location = New System.Drawing.Point(21, 17)
        Me.rbnObjectTextByText.Name = "rbnObjectTextByText"
        Me.rbnObjectTextByText.Size = New System.Drawing.Size(46, 17)
        Me.rbnObjectTextByText.TabIndex = 9
        Me.rbnObjectTextByText.TabStop = True
        Me.rbnObjectTextByText.Text = "Text"
        Me.rbnObjectTextByText.UseVisualStyleBackColor = True
        '
        'lblObjectTextByLabel
        '
        Me.lblObjectTextByLabel.AutoSize = True
        Me.lblObjectTextByLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObjectTextByLabel.Location = New System.Drawing.Point(18, 74)
        Me.lblObjectTextByLabel.Name = "lblObjectTextByLabel"
        Me.lblObjectTextByLabel.Size = New System.Drawing.Size(61, 13)
        Me.lblObjectTextByLabel.TabIndex = 1
        Me.lblObjectTextByLabel.Text = "Set text to -"
        '
        'txtObjectTextByText
        '
        Me.txtObjectTextByText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObjectTextByText.Location = New System.Drawing.Point(21, 90)
        Me.txtObjectTextByText.Name = "txtObjectTextByText"
        Me.txtObjectTextByText.Size = New System.Drawing.Size(121, 20)
        Me.txtObjectTextByText.TabIndex = 4
        '
        'cboObjectTextByObjectList
        '
        Me.cboObjectTextByObjectList.FormattingEnabled = True
        Me.cboObjectTextByObjectList.Location = New System.Drawing.Point(21, 89)
        Me.cboObjectTextByObjectList.Name = "cboObjectTextByObjectList"
        Me.cboObjectTextByObjectList.Size = New System.Drawing.Size(121, 21)
        Me.cboObjectTextByObjectList.TabIndex = 12
        Me.cboObjectTextByObjectList.Visible = False
        '
        'lblSelectedEvent
        '
        Me.lblSelectedEvent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedEvent.Location = New System.Drawing.Point(155, 5)
        Me.lblSelectedEvent.Name = "lblSelectedEvent"
        Me.lblSelectedEvent.Size = New System.Drawing.Size(151, 13)
        Me.lblSelectedEvent.TabIndex = 34
        Me.lblSelectedEvent.Text = "Select Event"
        Me.lblSelectedEvent.Visible = False
        '
        'lblScriptActions
        '
        Me.lblScriptActions.AutoSize = True
        Me.lblScriptActions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScriptActions.Location = New System.Drawing.Point(353, 5)
        Me.lblScriptActions.Name = "lblScriptActions"
        Me.lblScriptActions.Size = New System.Drawing.Size(49, 13)
        Me.lblScriptActions.TabIndex = 32
        Me.lblScriptActions.Text = "Actions"
        '
        'tvwActionList
        '
        Me.tvwActionList.Location = New System.Drawing.Point(352, 27)
        Me.tvwActionList.Name = "tvwActionList"
        Me.tvwActionList.Size = New System.Drawing.Size(180, 169)
        Me.tvwActionList.TabIndex = 31
        '
        'lblEventList
        '
        Me.lblEventList.AutoSize = True
        Me.lblEventList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEventList.Location = New System.Drawing.Point(1, 5)
        Me.lblEventList.Name = "lblEventList"
        Me.lblEventList.Size = New System.Drawing.Size(46, 13)
        Me.lblEventList.TabIndex = 30
        Me.lblEventList.Text = "Scripts"
        '
        'tvwEventList
        '
        Me.tvwEventList.Location = New System.Drawing.Point(0, 26)
        Me.tvwEventList.Name = "tvwEventList"
        Me.tvwEventList.Size = New System.Drawing.Size(150, 334)
        Me.tvwEventList.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControl1.Controls.Add(Me.tpBackgrounds)
        Me.TabControl1.Controls.Add(Me.tpButtons)
        Me.TabControl1.Controls.Add(Me.tpSwitches)
        Me.TabControl1.Controls.Add(Me.tpIndicators)
        Me.TabControl1.Controls.Add(Me.tpText)
        Me.TabControl1.Controls.Add(Me.tpBars)
        Me.TabControl1.Controls.Add(Me.tpSliders)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(546, 158)
        Me.TabControl1.TabIndex = 0
        '
        'tpBackgrounds
        '
        Me.tpBackgrounds.Controls.Add(Me.flpBackgrounds)
        Me.tpBackgrounds.Location = New System.Drawing.Point(4, 4)
        Me.tpBackgrounds.Name = "tpBackgrounds"
        Me.tpBackgrounds.Padding = New System.Windows.Forms.Padding(3)
        Me.tpBackgrounds.Size = New System.Drawing.Size(538, 132)
        Me.tpBackgrounds.TabIndex = 0
        Me.tpBackgrounds.Text = "Backgrounds"
        Me.tpBackgrounds.UseVisualStyleBackColor = True
        '
        'flpBackgrounds
        '
        Me.flpBackgrounds.AllowDrop = True
        Me.flpBackgrounds.AutoScroll = True
        Me.flpBackgrounds.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpBackgrounds.Location = New System.Drawing.Point(3, 3)
        Me.flpBackgrounds.Name = "flpBackgrounds"
        Me.flpBackgrounds.Size = New System.Drawing.Size(532, 126)
        Me.flpBackgrounds.TabIndex = 0
        '
        'tpButtons
        '
        Me.tpButtons.Controls.Add(Me.flpButtons)
        Me.tpButtons.Controls.Add(Me.lstButtonGroup)
        Me.tpButtons.Location = New System.Drawing.Point(4, 4)
        Me.tpButtons.Name = "tpButtons"
        Me.tpButtons.Padding = New System.Windows.Forms.Padding(3)
        Me.tpButtons.Size = New System.Drawing.Size(538, 132)
        Me.tpButtons.TabIndex = 1
        Me.tpButtons.Text = "Buttons"
        Me.tpButtons.UseVisualStyleBackColor = True
        '
        'flpButtons
        '
        Me.flpButtons.AutoScroll = True
        Me.flpButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpButtons.Location = New System.Drawing.Point(120, 3)
        Me.flpButtons.Name = "flpButtons"
        Me.flpButtons.Size = New System.Drawing.Size(415, 126)
        Me.flpButtons.TabIndex = 1
        '
        'lstButtonGroup
        '
        Me.lstButtonGroup.Dock = System.Windows.Forms.DockStyle.Left
        Me.lstButtonGroup.FormattingEnabled = True
        Me.lstButtonGroup.Location = New System.Drawing.Point(3, 3)
        Me.lstButtonGroup.Name = "lstButtonGroup"
        Me.lstButtonGroup.Size = New System.Drawing.Size(117, 126)
        Me.lstButtonGroup.TabIndex = 0
        '
        'tpSwitches
        '
        Me.tpSwitches.Controls.Add(Me.flpSwitches)
        Me.tpSwitches.Controls.Add(Me.lstSwitchGroup)
        Me.tpSwitches.Location = New System.Drawing.Point(4, 4)
        Me.tpSwitches.Name = "tpSwitches"
        Me.tpSwitches.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSwitches.Size = New System.Drawing.Size(538, 132)
        Me.tpSwitches.TabIndex = 4
        Me.tpSwitches.Text = "Switches"
        Me.tpSwitches.UseVisualStyleBackColor = True
        '
        'flpSwitches
        '
        Me.flpSwitches.AutoScroll = True
        Me.flpSwitches.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpSwitches.Location = New System.Drawing.Point(120, 3)
        Me.flpSwitches.Name = "flpSwitches"
        Me.flpSwitches.Size = New System.Drawing.Size(415, 126)
        Me.flpSwitches.TabIndex = 1
        '
        'lstSwitchGroup
        '
        Me.lstSwitchGroup.Dock = System.Windows.Forms.DockStyle.Left
        Me.lstSwitchGroup.FormattingEnabled = True
        Me.lstSwitchGroup.Location = New System.Drawing.Point(3, 3)
        Me.lstSwitchGroup.Name = "lstSwitchGroup"
        Me.lstSwitchGroup.Size = New System.Drawing.Size(117, 126)
        Me.lstSwitchGroup.TabIndex = 2
        '
        'tpIndicators
        '
        Me.tpIndicators.Controls.Add(Me.flpIndicators)
        Me.tpIndicators.Controls.Add(Me.lstIndicatorGroup)
        Me.tpIndicators.Location = New System.Drawing.Point(4, 4)
        Me.tpIndicators.Name = "tpIndicators"
        Me.tpIndicators.Padding = New System.Windows.Forms.Padding(3)
        Me.tpIndicators.Size = New System.Drawing.Size(538, 132)
        Me.tpIndicators.TabIndex = 6
        Me.tpIndicators.Text = "Indicators"
        Me.tpIndicators.UseVisualStyleBackColor = True
        '
        'flpIndicators
        '
        Me.flpIndicators.AutoScroll = True
        Me.flpIndicators.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpIndicators.Location = New System.Drawing.Point(120, 3)
        Me.flpIndicators.Name = "flpIndicators"
        Me.flpIndicators.Size = New System.Drawing.Size(415, 126)
        Me.flpIndicators.TabIndex = 3
        '
        'lstIndicatorGroup
        '
        Me.lstIndicatorGroup.Dock = System.Windows.Forms.DockStyle.Left
        Me.lstIndicatorGroup.FormattingEnabled = True
        Me.lstIndicatorGroup.Location = New System.Drawing.Point(3, 3)
        Me.lstIndicatorGroup.Name = "lstIndicatorGroup"
        Me.lstIndicatorGroup.Size = New System.Drawing.Size(117, 126)
        Me.lstIndicatorGroup.TabIndex = 2
        '
        'tpText
        '
        Me.tpText.Controls.Add(Me.pnlAddTextImage)
        Me.tpText.Controls.Add(Me.pnlAddTextControl)
        Me.tpText.Location = New System.Drawing.Point(4, 4)
        Me.tpText.Name = "tpText"
        Me.tpText.Padding = New System.Windows.Forms.Padding(3)
        Me.tpText.Size = New System.Drawing.Size(538, 132)
        Me.tpText.TabIndex = 2
        Me.tpText.Text = "Text"
        Me.tpText.UseVisualStyleBackColor = True
        '
        'pnlAddTextImage
        '
        Me.pnlAddTextImage.BackColor = System.Drawing.SystemColors.Control
        Me.pnlAddTextImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAddTextImage.Location = New System.Drawing.Point(263, 3)
        Me.pnlAddTextImage.Name = "pnlAddTextImage"
        Me.pnlAddTextImage.Size = New System.Drawing.Size(272, 126)
        Me.pnlAddTextImage.TabIndex = 4
        '
        'pnlAddTextControl
        '
        Me.pnlAddTextControl.BackColor = System.Drawing.SystemColors.Control
        Me.pnlAddTextControl.Controls.Add(Me.cboAddTextAlignment)
        Me.pnlAddTextControl.Controls.Add(Me.lblAddTextAlignment)
        Me.pnlAddTextControl.Controls.Add(Me.btnAddTextSelectFillColour)
        Me.pnlAddTextControl.Controls.Add(Me.lblAddTextFillColor)
        Me.pnlAddTextControl.Controls.Add(Me.lblAddTextSize)
        Me.pnlAddTextControl.Controls.Add(Me.txtAddText)
        Me.pnlAddTextControl.Controls.Add(Me.lblAddTextString)
        Me.pnlAddTextControl.Controls.Add(Me.btnAddTextSelectBorderColour)
        Me.pnlAddTextControl.Controls.Add(Me.lblAddTextBorderColor)
        Me.pnlAddTextControl.Controls.Add(Me.btnAddTextSelectFont)
        Me.pnlAddTextControl.Controls.Add(Me.lblAddTextFont)
        Me.pnlAddTextControl.Controls.Add(Me.Label2)
        Me.pnlAddTextControl.Controls.Add(Me.rbActive)
        Me.pnlAddTextControl.Controls.Add(Me.rbStatic)
        Me.pnlAddTextControl.Controls.Add(Me.cboAddTextFontSize)
        Me.pnlAddTextControl.Controls.Add(Me.nudAddTextFontSize)
        Me.pnlAddTextControl.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlAddTextControl.Location = New System.Drawing.Point(3, 3)
        Me.pnlAddTextControl.Name = "pnlAddTextControl"
        Me.pnlAddTextControl.Size = New System.Drawing.Size(260, 126)
        Me.pnlAddTextControl.TabIndex = 3
        '
        'cboAddTextAlignment
        '
        Me.cboAddTextAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAddTextAlignment.FormattingEnabled = True
        Me.cboAddTextAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cboAddTextAlignment.Location = New System.Drawing.Point(69, 94)
        Me.cboAddTextAlignment.Name = "cboAddTextAlignment"
        Me.cboAddTextAlignment.Size = New System.Drawing.Size(60, 21)
        Me.cboAddTextAlignment.TabIndex = 72
        Me.cboAddTextAlignment.Visible = False
        '
        'lblAddTextAlignment
        '
        Me.lblAddTextAlignment.AutoSize = True
        Me.lblAddTextAlignment.Location = New System.Drawing.Point(10, 97)
        Me.lblAddTextAlignment.Name = "lblAddTextAlignment"
        Me.lblAddTextAlignment.Size = New System.Drawing.Size(53, 13)
        Me.lblAddTextAlignment.TabIndex = 71
        Me.lblAddTextAlignment.Text = "Alignment"
        Me.lblAddTextAlignment.Visible = False
        '
        'btnAddTextSelectFillColour
        '
        Me.btnAddTextSelectFillColour.Location = New System.Drawing.Point(193, 93)
        Me.btnAddTextSelectFillColour.Name = "btnAddTextSelectFillColour"
        Me.btnAddTextSelectFillColour.Size = New System.Drawing.Size(48, 20)
        Me.btnAddTextSelectFillColour.TabIndex = 69
        Me.btnAddTextSelectFillColour.Text = "Select"
        Me.ToolTip1.SetToolTip(Me.btnAddTextSelectFillColour, "Nudge Selection Right")
        Me.btnAddTextSelectFillColour.UseVisualStyleBackColor = True
        '
        'lblAddTextFillColor
        '
        Me.lblAddTextFillColor.AutoSize = True
        Me.lblAddTextFillColor.Location = New System.Drawing.Point(141, 97)
        Me.lblAddTextFillColor.Name = "lblAddTextFillColor"
        Me.lblAddTextFillColor.Size = New System.Drawing.Size(52, 13)
        Me.lblAddTextFillColor.TabIndex = 68
        Me.lblAddTextFillColor.Text = "Fill Colour"
        '
        'lblAddTextSize
        '
        Me.lblAddTextSize.AutoSize = True
        Me.lblAddTextSize.Location = New System.Drawing.Point(138, 71)
        Me.lblAddTextSize.Name = "lblAddTextSize"
        Me.lblAddTextSize.Size = New System.Drawing.Size(27, 13)
        Me.lblAddTextSize.TabIndex = 67
        Me.lblAddTextSize.Text = "Size"
        '
        'txtAddText
        '
        Me.txtAddText.Location = New System.Drawing.Point(141, 43)
        Me.txtAddText.Name = "txtAddText"
        Me.txtAddText.Size = New System.Drawing.Size(100, 20)
        Me.txtAddText.TabIndex = 65
        Me.txtAddText.Text = "My Text"
        '
        'lblAddTextString
        '
        Me.lblAddTextString.AutoSize = True
        Me.lblAddTextString.Location = New System.Drawing.Point(138, 28)
        Me.lblAddTextString.Name = "lblAddTextString"
        Me.lblAddTextString.Size = New System.Drawing.Size(28, 13)
        Me.lblAddTextString.TabIndex = 64
        Me.lblAddTextString.Text = "Text"
        '
        'btnAddTextSelectBorderColour
        '
        Me.btnAddTextSelectBorderColour.Location = New System.Drawing.Point(81, 93)
        Me.btnAddTextSelectBorderColour.Name = "btnAddTextSelectBorderColour"
        Me.btnAddTextSelectBorderColour.Size = New System.Drawing.Size(48, 20)
        Me.btnAddTextSelectBorderColour.TabIndex = 63
        Me.btnAddTextSelectBorderColour.Text = "Select"
        Me.ToolTip1.SetToolTip(Me.btnAddTextSelectBorderColour, "Nudge Selection Right")
        Me.btnAddTextSelectBorderColour.UseVisualStyleBackColor = True
        '
        'lblAddTextBorderColor
        '
        Me.lblAddTextBorderColor.AutoSize = True
        Me.lblAddTextBorderColor.Location = New System.Drawing.Point(10, 97)
        Me.lblAddTextBorderColor.Name = "lblAddTextBorderColor"
        Me.lblAddTextBorderColor.Size = New System.Drawing.Size(71, 13)
        Me.lblAddTextBorderColor.TabIndex = 62
        Me.lblAddTextBorderColor.Text = "Border Colour"
        '
        'btnAddTextSelectFont
        '
        Me.btnAddTextSelectFont.Location = New System.Drawing.Point(51, 67)
        Me.btnAddTextSelectFont.Name = "btnAddTextSelectFont"
        Me.btnAddTextSelectFont.Size = New System.Drawing.Size(48, 20)
        Me.btnAddTextSelectFont.TabIndex = 61
        Me.btnAddTextSelectFont.Text = "Select"
        Me.ToolTip1.SetToolTip(Me.btnAddTextSelectFont, "Nudge Selection Right")
        Me.btnAddTextSelectFont.UseVisualStyleBackColor = True
        '
        'lblAddTextFont
        '
        Me.lblAddTextFont.AutoSize = True
        Me.lblAddTextFont.Location = New System.Drawing.Point(10, 71)
        Me.lblAddTextFont.Name = "lblAddTextFont"
        Me.lblAddTextFont.Size = New System.Drawing.Size(28, 13)
        Me.lblAddTextFont.TabIndex = 4
        Me.lblAddTextFont.Text = "Font"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Text Object Type"
        '
        'rbActive
        '
        Me.rbActive.AutoSize = True
        Me.rbActive.Location = New System.Drawing.Point(26, 26)
        Me.rbActive.Name = "rbActive"
        Me.rbActive.Size = New System.Drawing.Size(79, 17)
        Me.rbActive.TabIndex = 1
        Me.rbActive.Text = "Active Text"
        Me.ToolTip1.SetToolTip(Me.rbActive, "Active text objects can be changed externally.")
        Me.rbActive.UseVisualStyleBackColor = True
        '
        'rbStatic
        '
        Me.rbStatic.AutoSize = True
        Me.rbStatic.Checked = True
        Me.rbStatic.Location = New System.Drawing.Point(26, 44)
        Me.rbStatic.Name = "rbStatic"
        Me.rbStatic.Size = New System.Drawing.Size(76, 17)
        Me.rbStatic.TabIndex = 2
        Me.rbStatic.TabStop = True
        Me.rbStatic.Text = "Static Text"
        Me.ToolTip1.SetToolTip(Me.rbStatic, "Static text objects can not be changed.")
        Me.rbStatic.UseVisualStyleBackColor = True
        '
        'cboAddTextFontSize
        '
        Me.cboAddTextFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAddTextFontSize.FormattingEnabled = True
        Me.cboAddTextFontSize.Items.AddRange(New Object() {"8", "12", "16", "20", "24"})
        Me.cboAddTextFontSize.Location = New System.Drawing.Point(173, 68)
        Me.cboAddTextFontSize.Name = "cboAddTextFontSize"
        Me.cboAddTextFontSize.Size = New System.Drawing.Size(68, 21)
        Me.cboAddTextFontSize.TabIndex = 70
        Me.cboAddTextFontSize.Visible = False
        '
        'nudAddTextFontSize
        '
        Me.nudAddTextFontSize.DecimalPlaces = 2
        Me.nudAddTextFontSize.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.nudAddTextFontSize.Location = New System.Drawing.Point(173, 69)
        Me.nudAddTextFontSize.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudAddTextFontSize.Name = "nudAddTextFontSize"
        Me.nudAddTextFontSize.Size = New System.Drawing.Size(68, 20)
        Me.nudAddTextFontSize.TabIndex = 66
        Me.nudAddTextFontSize.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'tpBars
        '
        Me.tpBars.Controls.Add(Me.flpBars)
        Me.tpBars.Controls.Add(Me.lstBarGroup)
        Me.tpBars.Location = New System.Drawing.Point(4, 4)
        Me.tpBars.Name = "tpBars"
        Me.tpBars.Padding = New System.Windows.Forms.Padding(3)
        Me.tpBars.Size = New System.Drawing.Size(538, 132)
        Me.tpBars.TabIndex = 3
        Me.tpBars.Text = "Bars"
        Me.tpBars.UseVisualStyleBackColor = True
        '
        'flpBars
        '
        Me.flpBars.AutoScroll = True
        Me.flpBars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpBars.Location = New System.Drawing.Point(120, 3)
        Me.flpBars.Name = "flpBars"
        Me.flpBars.Size = New System.Drawing.Size(415, 126)
        Me.flpBars.TabIndex = 0
        '
        'lstBarGroup
        '
        Me.lstBarGroup.Dock = System.Windows.Forms.DockStyle.Left
        Me.lstBarGroup.FormattingEnabled = True
        Me.lstBarGroup.Location = New System.Drawing.Point(3, 3)
        Me.lstBarGroup.Name = "lstBarGroup"
        Me.lstBarGroup.Size = New System.Drawing.Size(117, 126)
        Me.lstBarGroup.TabIndex = 1
        '
        'tpSliders
        '
        Me.tpSliders.Controls.Add(Me.flpSliders)
        Me.tpSliders.Controls.Add(Me.lstSliderGroup)
        Me.tpSliders.Location = New System.Drawing.Point(4, 4)
        Me.tpSliders.Name = "tpSliders"
        Me.tpSliders.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSliders.Size = New System.Drawing.Size(538, 132)
        Me.tpSliders.TabIndex = 5
        Me.tpSliders.Text = "Sliders"
        Me.tpSliders.UseVisualStyleBackColor = True
        '
        'flpSliders
        '
        Me.flpSliders.AutoScroll = True
        Me.flpSliders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpSliders.Location = New System.Drawing.Point(120, 3)
        Me.flpSliders.Name = "flpSliders"
        Me.flpSliders.Size = New System.Drawing.Size(415, 126)
        Me.flpSliders.TabIndex = 2
        '
        'lstSliderGroup
        '
        Me.lstSliderGroup.Dock = System.Windows.Forms.DockStyle.Left
        Me.lstSliderGroup.FormattingEnabled = True
        Me.lstSliderGroup.Location = New System.Drawing.Point(3, 3)
        Me.lstSliderGroup.Name = "lstSliderGroup"
        Me.lstSliderGroup.Size = New System.Drawing.Size(117, 126)
        Me.lstSliderGroup.TabIndex = 1
        '
        'SplitRight
        '
        Me.SplitRight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitRight.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitRight.IsSplitterFixed = True
        Me.SplitRight.Location = New System.Drawing.Point(0, 0)
        Me.SplitRight.Name = "SplitRight"
        Me.SplitRight.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitRight.Panel1
        '
        Me.SplitRight.Panel1.Controls.Add(Me.grpPageProperties)
        Me.SplitRight.Panel1.Controls.Add(Me.grpSystemProperties)
        Me.SplitRight.Panel1.Controls.Add(Me.grpScriptInstructions)
        '
        'SplitRight.Panel2
        '
        Me.SplitRight.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitRight.Size = New System.Drawing.Size(176, 562)
        Me.SplitRight.SplitterDistance = 396
        Me.SplitRight.TabIndex = 0
        '
        'grpPageProperties
        '
        Me.grpPageProperties.Controls.Add(Me.txtInitialValue)
        Me.grpPageProperties.Controls.Add(Me.lblSelectedObjectInitialValue)
        Me.grpPageProperties.Controls.Add(Me.Label7)
        Me.grpPageProperties.Controls.Add(Me.nudHoldTime)
        Me.grpPageProperties.Controls.Add(Me.Label6)
        Me.grpPageProperties.Controls.Add(Me.txtValueMax)
        Me.grpPageProperties.Controls.Add(Me.txtValueMin)
        Me.grpPageProperties.Controls.Add(Me.lblSelectedObjectValueMax)
        Me.grpPageProperties.Controls.Add(Me.lblSelectedObjectValueMin)
        Me.grpPageProperties.Controls.Add(Me.chkObjectVisible)
        Me.grpPageProperties.Controls.Add(Me.chkActiveObject)
        Me.grpPageProperties.Controls.Add(Me.lblObjectFilename)
        Me.grpPageProperties.Controls.Add(Me.txtSelectedObjectName)
        Me.grpPageProperties.Controls.Add(Me.lblSelectedObjectUpImageLabel)
        Me.grpPageProperties.Controls.Add(Me.btnSelectedObjectHeightDec)
        Me.grpPageProperties.Controls.Add(Me.btnSelectedObjectHeightInc)
        Me.grpPageProperties.Controls.Add(Me.btnSelectedObjectWidthDec)
        Me.grpPageProperties.Controls.Add(Me.btnSelectedObjectWidthInc)
        Me.grpPageProperties.Controls.Add(Me.btnSelectedObjectYDec)
        Me.grpPageProperties.Controls.Add(Me.btnSelectedObjectYInc)
        Me.grpPageProperties.Controls.Add(Me.btnSelectedObjectXDec)
        Me.grpPageProperties.Controls.Add(Me.btnSelectedObjectXInc)
        Me.grpPageProperties.Controls.Add(Me.txtSelectedControlHeight)
        Me.grpPageProperties.Controls.Add(Me.txtSelectedControlWidth)
        Me.grpPageProperties.Controls.Add(Me.lblSelectedControlHeightLabel)
        Me.grpPageProperties.Controls.Add(Me.lblSelectedControlWidthLabel)
        Me.grpPageProperties.Controls.Add(Me.txtSelectedControlY)
        Me.grpPageProperties.Controls.Add(Me.txtSelectedControlX)
        Me.grpPageProperties.Controls.Add(Me.lblSelectedControlNameLabel)
        Me.grpPageProperties.Controls.Add(Me.lblSelectedControlYLabel)
        Me.grpPageProperties.Controls.Add(Me.lblSelectedControlXLabel)
        Me.grpPageProperties.Controls.Add(Me.lblSelectedControlLabel)
        Me.grpPageProperties.Controls.Add(Me.btnRemoveBackground)
        Me.grpPageProperties.Controls.Add(Me.lblBackgroundImageName)
        Me.grpPageProperties.Controls.Add(Me.btnSelectBackgroundImage)
        Me.grpPageProperties.Controls.Add(Me.lblBackgroundImageHeading)
        Me.grpPageProperties.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPageProperties.Location = New System.Drawing.Point(4, 4)
        Me.grpPageProperties.Name = "grpPageProperties"
        Me.grpPageProperties.Size = New System.Drawing.Size(166, 385)
        Me.grpPageProperties.TabIndex = 66
        Me.grpPageProperties.TabStop = False
        Me.grpPageProperties.Text = "Properties"
        '
        'txtInitialValue
        '
        Me.txtInitialValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInitialValue.Location = New System.Drawing.Point(108, 273)
        Me.txtInitialValue.Name = "txtInitialValue"
        Me.txtInitialValue.Size = New System.Drawing.Size(48, 20)
        Me.txtInitialValue.TabIndex = 103
        '
        'lblSelectedObjectInitialValue
        '
        Me.lblSelectedObjectInitialValue.AutoSize = True
        Me.lblSelectedObjectInitialValue.CausesValidation = False
        Me.lblSelectedObjectInitialValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedObjectInitialValue.Location = New System.Drawing.Point(14, 276)
        Me.lblSelectedObjectInitialValue.Name = "lblSelectedObjectInitialValue"
        Me.lblSelectedObjectInitialValue.Size = New System.Drawing.Size(61, 13)
        Me.lblSelectedObjectInitialValue.TabIndex = 102
        Me.lblSelectedObjectInitialValue.Text = "Initial Value"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.CausesValidation = False
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(123, 338)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(12, 13)
        Me.Label7.TabIndex = 101
        Me.Label7.Text = "s"
        '
        'nudHoldTime
        '
        Me.nudHoldTime.DecimalPlaces = 1
        Me.nudHoldTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudHoldTime.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudHoldTime.Location = New System.Drawing.Point(75, 336)
        Me.nudHoldTime.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudHoldTime.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudHoldTime.Name = "nudHoldTime"
        Me.nudHoldTime.Size = New System.Drawing.Size(47, 20)
        Me.nudHoldTime.TabIndex = 100
        Me.nudHoldTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.nudHoldTime, "The amount of time in seconds that an object is pressed for before the hold event" & _
        " is triggered.")
        Me.nudHoldTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.CausesValidation = False
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(14, 338)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 99
        Me.Label6.Text = "Hold Time"
        '
        'txtValueMax
        '
        Me.txtValueMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValueMax.Location = New System.Drawing.Point(108, 253)
        Me.txtValueMax.Name = "txtValueMax"
        Me.txtValueMax.Size = New System.Drawing.Size(48, 20)
        Me.txtValueMax.TabIndex = 98
        '
        'txtValueMin
        '
        Me.txtValueMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValueMin.Location = New System.Drawing.Point(108, 233)
        Me.txtValueMin.Name = "txtValueMin"
        Me.txtValueMin.Size = New System.Drawing.Size(48, 20)
        Me.txtValueMin.TabIndex = 97
        '
        'lblSelectedObjectValueMax
        '
        Me.lblSelectedObjectValueMax.AutoSize = True
        Me.lblSelectedObjectValueMax.CausesValidation = False
        Me.lblSelectedObjectValueMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedObjectValueMax.Location = New System.Drawing.Point(14, 256)
        Me.lblSelectedObjectValueMax.Name = "lblSelectedObjectValueMax"
        Me.lblSelectedObjectValueMax.Size = New System.Drawing.Size(81, 13)
        Me.lblSelectedObjectValueMax.TabIndex = 96
        Me.lblSelectedObjectValueMax.Text = "Maximum Value"
        '
        'lblSelectedObjectValueMin
        '
        Me.lblSelectedObjectValueMin.AutoSize = True
        Me.lblSelectedObjectValueMin.CausesValidation = False
        Me.lblSelectedObjectValueMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedObjectValueMin.Location = New System.Drawing.Point(14, 236)
        Me.lblSelectedObjectValueMin.Name = "lblSelectedObjectValueMin"
        Me.lblSelectedObjectValueMin.Size = New System.Drawing.Size(78, 13)
        Me.lblSelectedObjectValueMin.TabIndex = 95
        Me.lblSelectedObjectValueMin.Text = "Minimum Value"
        '
        'chkObjectVisible
        '
        Me.chkObjectVisible.AutoSize = True
        Me.chkObjectVisible.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkObjectVisible.Location = New System.Drawing.Point(17, 316)
        Me.chkObjectVisible.Name = "chkObjectVisible"
        Me.chkObjectVisible.Size = New System.Drawing.Size(90, 17)
        Me.chkObjectVisible.TabIndex = 94
        Me.chkObjectVisible.Text = "Object Visible"
        Me.ToolTip1.SetToolTip(Me.chkObjectVisible, "Active objects can be pressedon the touchscreen to raise events.")
        Me.chkObjectVisible.UseVisualStyleBackColor = True
        '
        'chkActiveObject
        '
        Me.chkActiveObject.AutoSize = True
        Me.chkActiveObject.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkActiveObject.Location = New System.Drawing.Point(17, 296)
        Me.chkActiveObject.Name = "chkActiveObject"
        Me.chkActiveObject.Size = New System.Drawing.Size(90, 17)
        Me.chkActiveObject.TabIndex = 93
        Me.chkActiveObject.Text = "Object Active"
        Me.ToolTip1.SetToolTip(Me.chkActiveObject, "Active objects can be pressedon the touchscreen to raise events.")
        Me.chkActiveObject.UseVisualStyleBackColor = True
        '
        'lblObjectFilename
        '
        Me.lblObjectFilename.AutoSize = True
        Me.lblObjectFilename.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObjectFilename.Location = New System.Drawing.Point(46, 196)
        Me.lblObjectFilename.Name = "lblObjectFilename"
        Me.lblObjectFilename.Size = New System.Drawing.Size(80, 13)
        Me.lblObjectFilename.TabIndex = 91
        Me.lblObjectFilename.Text = "Multiple Images"
        '
        'txtSelectedObjectName
        '
        Me.txtSelectedObjectName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelectedObjectName.Location = New System.Drawing.Point(61, 93)
        Me.txtSelectedObjectName.MaxLength = 20
        Me.txtSelectedObjectName.Name = "txtSelectedObjectName"
        Me.txtSelectedObjectName.Size = New System.Drawing.Size(95, 20)
        Me.txtSelectedObjectName.TabIndex = 90
        '
        'lblSelectedObjectUpImageLabel
        '
        Me.lblSelectedObjectUpImageLabel.AutoSize = True
        Me.lblSelectedObjectUpImageLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedObjectUpImageLabel.Location = New System.Drawing.Point(14, 196)
        Me.lblSelectedObjectUpImageLabel.Name = "lblSelectedObjectUpImageLabel"
        Me.lblSelectedObjectUpImageLabel.Size = New System.Drawing.Size(32, 13)
        Me.lblSelectedObjectUpImageLabel.TabIndex = 88
        Me.lblSelectedObjectUpImageLabel.Text = "File ="
        '
        'btnSelectedObjectHeightDec
        '
        Me.btnSelectedObjectHeightDec.Location = New System.Drawing.Point(136, 172)
        Me.btnSelectedObjectHeightDec.Name = "btnSelectedObjectHeightDec"
        Me.btnSelectedObjectHeightDec.Size = New System.Drawing.Size(20, 20)
        Me.btnSelectedObjectHeightDec.TabIndex = 87
        Me.btnSelectedObjectHeightDec.Text = "-"
        Me.ToolTip1.SetToolTip(Me.btnSelectedObjectHeightDec, "Decrease Selection Height")
        Me.btnSelectedObjectHeightDec.UseVisualStyleBackColor = True
        '
        'btnSelectedObjectHeightInc
        '
        Me.btnSelectedObjectHeightInc.Location = New System.Drawing.Point(115, 172)
        Me.btnSelectedObjectHeightInc.Name = "btnSelectedObjectHeightInc"
        Me.btnSelectedObjectHeightInc.Size = New System.Drawing.Size(20, 20)
        Me.btnSelectedObjectHeightInc.TabIndex = 86
        Me.btnSelectedObjectHeightInc.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btnSelectedObjectHeightInc, "Increase Selection Height")
        Me.btnSelectedObjectHeightInc.UseVisualStyleBackColor = True
        '
        'btnSelectedObjectWidthDec
        '
        Me.btnSelectedObjectWidthDec.Location = New System.Drawing.Point(136, 152)
        Me.btnSelectedObjectWidthDec.Name = "btnSelectedObjectWidthDec"
        Me.btnSelectedObjectWidthDec.Size = New System.Drawing.Size(20, 20)
        Me.btnSelectedObjectWidthDec.TabIndex = 85
        Me.btnSelectedObjectWidthDec.Text = "-"
        Me.ToolTip1.SetToolTip(Me.btnSelectedObjectWidthDec, "Decrease Selection Width")
        Me.btnSelectedObjectWidthDec.UseVisualStyleBackColor = True
        '
        'btnSelectedObjectWidthInc
        '
        Me.btnSelectedObjectWidthInc.Location = New System.Drawing.Point(115, 152)
        Me.btnSelectedObjectWidthInc.Name = "btnSelectedObjectWidthInc"
        Me.btnSelectedObjectWidthInc.Size = New System.Drawing.Size(20, 20)
        Me.btnSelectedObjectWidthInc.TabIndex = 84
        Me.btnSelectedObjectWidthInc.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btnSelectedObjectWidthInc, "Increase Selection Width")
        Me.btnSelectedObjectWidthInc.UseVisualStyleBackColor = True
        '
        'btnSelectedObjectYDec
        '
        Me.btnSelectedObjectYDec.Location = New System.Drawing.Point(136, 132)
        Me.btnSelectedObjectYDec.Name = "btnSelectedObjectYDec"
        Me.btnSelectedObjectYDec.Size = New System.Drawing.Size(20, 20)
        Me.btnSelectedObjectYDec.TabIndex = 83
        Me.btnSelectedObjectYDec.Text = "-"
        Me.ToolTip1.SetToolTip(Me.btnSelectedObjectYDec, "Nudge Selection Up")
        Me.btnSelectedObjectYDec.UseVisualStyleBackColor = True
        '
        'btnSelectedObjectYInc
        '
        Me.btnSelectedObjectYInc.Location = New System.Drawing.Point(115, 132)
        Me.btnSelectedObjectYInc.Name = "btnSelectedObjectYInc"
        Me.btnSelectedObjectYInc.Size = New System.Drawing.Size(20, 20)
        Me.btnSelectedObjectYInc.TabIndex = 82
        Me.btnSelectedObjectYInc.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btnSelectedObjectYInc, "Nudge Selection Down")
        Me.btnSelectedObjectYInc.UseVisualStyleBackColor = True
        '
        'btnSelectedObjectXDec
        '
        Me.btnSelectedObjectXDec.Location = New System.Drawing.Point(136, 112)
        Me.btnSelectedObjectXDec.Name = "btnSelectedObjectXDec"
        Me.btnSelectedObjectXDec.Size = New System.Drawing.Size(20, 20)
        Me.btnSelectedObjectXDec.TabIndex = 81
        Me.btnSelectedObjectXDec.Text = "-"
        Me.ToolTip1.SetToolTip(Me.btnSelectedObjectXDec, "Nudge Selection Left")
        Me.btnSelectedObjectXDec.UseVisualStyleBackColor = True
        '
        'btnSelectedObjectXInc
        '
        Me.btnSelectedObjectXInc.Location = New System.Drawing.Point(115, 112)
        Me.btnSelectedObjectXInc.Name = "btnSelectedObjectXInc"
        Me.btnSelectedObjectXInc.Size = New System.Drawing.Size(20, 20)
        Me.btnSelectedObjectXInc.TabIndex = 80
        Me.btnSelectedObjectXInc.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btnSelectedObjectXInc, "Nudge Selection Right")
        Me.btnSelectedObjectXInc.UseVisualStyleBackColor = True
        '
        'txtSelectedControlHeight
        '
        Me.txtSelectedControlHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelectedControlHeight.Location = New System.Drawing.Point(61, 173)
        Me.txtSelectedControlHeight.Name = "txtSelectedControlHeight"
        Me.txtSelectedControlHeight.Size = New System.Drawing.Size(48, 20)
        Me.txtSelectedControlHeight.TabIndex = 79
        '
        'txtSelectedControlWidth
        '
        Me.txtSelectedControlWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelectedControlWidth.Location = New System.Drawing.Point(61, 153)
        Me.txtSelectedControlWidth.Name = "txtSelectedControlWidth"
        Me.txtSelectedControlWidth.Size = New System.Drawing.Size(48, 20)
        Me.txtSelectedControlWidth.TabIndex = 78
        '
        'lblSelectedControlHeightLabel
        '
        Me.lblSelectedControlHeightLabel.AutoSize = True
        Me.lblSelectedControlHeightLabel.CausesValidation = False
        Me.lblSelectedControlHeightLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedControlHeightLabel.Location = New System.Drawing.Point(14, 176)
        Me.lblSelectedControlHeightLabel.Name = "lblSelectedControlHeightLabel"
        Me.lblSelectedControlHeightLabel.Size = New System.Drawing.Size(47, 13)
        Me.lblSelectedControlHeightLabel.TabIndex = 77
        Me.lblSelectedControlHeightLabel.Text = "Height ="
        '
        'lblSelectedControlWidthLabel
        '
        Me.lblSelectedControlWidthLabel.AutoSize = True
        Me.lblSelectedControlWidthLabel.CausesValidation = False
        Me.lblSelectedControlWidthLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedControlWidthLabel.Location = New System.Drawing.Point(14, 156)
        Me.lblSelectedControlWidthLabel.Name = "lblSelectedControlWidthLabel"
        Me.lblSelectedControlWidthLabel.Size = New System.Drawing.Size(44, 13)
        Me.lblSelectedControlWidthLabel.TabIndex = 76
        Me.lblSelectedControlWidthLabel.Text = "Width ="
        '
        'txtSelectedControlY
        '
        Me.txtSelectedControlY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelectedControlY.Location = New System.Drawing.Point(61, 133)
        Me.txtSelectedControlY.Name = "txtSelectedControlY"
        Me.txtSelectedControlY.Size = New System.Drawing.Size(48, 20)
        Me.txtSelectedControlY.TabIndex = 75
        '
        'txtSelectedControlX
        '
        Me.txtSelectedControlX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelectedControlX.Location = New System.Drawing.Point(61, 113)
        Me.txtSelectedControlX.Name = "txtSelectedControlX"
        Me.txtSelectedControlX.Size = New System.Drawing.Size(48, 20)
        Me.txtSelectedControlX.TabIndex = 74
        '
        'lblSelectedControlNameLabel
        '
        Me.lblSelectedControlNameLabel.AutoSize = True
        Me.lblSelectedControlNameLabel.CausesValidation = False
        Me.lblSelectedControlNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedControlNameLabel.Location = New System.Drawing.Point(14, 96)
        Me.lblSelectedControlNameLabel.Name = "lblSelectedControlNameLabel"
        Me.lblSelectedControlNameLabel.Size = New System.Drawing.Size(44, 13)
        Me.lblSelectedControlNameLabel.TabIndex = 73
        Me.lblSelectedControlNameLabel.Text = "Name ="
        '
        'lblSelectedControlYLabel
        '
        Me.lblSelectedControlYLabel.AutoSize = True
        Me.lblSelectedControlYLabel.CausesValidation = False
        Me.lblSelectedControlYLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedControlYLabel.Location = New System.Drawing.Point(14, 136)
        Me.lblSelectedControlYLabel.Name = "lblSelectedControlYLabel"
        Me.lblSelectedControlYLabel.Size = New System.Drawing.Size(23, 13)
        Me.lblSelectedControlYLabel.TabIndex = 72
        Me.lblSelectedControlYLabel.Text = "Y ="
        '
        'lblSelectedControlXLabel
        '
        Me.lblSelectedControlXLabel.AutoSize = True
        Me.lblSelectedControlXLabel.CausesValidation = False
        Me.lblSelectedControlXLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedControlXLabel.Location = New System.Drawing.Point(14, 116)
        Me.lblSelectedControlXLabel.Name = "lblSelectedControlXLabel"
        Me.lblSelectedControlXLabel.Size = New System.Drawing.Size(23, 13)
        Me.lblSelectedControlXLabel.TabIndex = 71
        Me.lblSelectedControlXLabel.Text = "X ="
        '
        'lblSelectedControlLabel
        '
        Me.lblSelectedControlLabel.AutoSize = True
        Me.lblSelectedControlLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedControlLabel.Location = New System.Drawing.Point(6, 76)
        Me.lblSelectedControlLabel.Name = "lblSelectedControlLabel"
        Me.lblSelectedControlLabel.Size = New System.Drawing.Size(83, 13)
        Me.lblSelectedControlLabel.TabIndex = 70
        Me.lblSelectedControlLabel.Text = "Selected Object"
        '
        'btnRemoveBackground
        '
        Me.btnRemoveBackground.BackgroundImage = CType(resources.GetObject("btnRemoveBackground.BackgroundImage"), System.Drawing.Image)
        Me.btnRemoveBackground.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRemoveBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveBackground.Location = New System.Drawing.Point(131, 48)
        Me.btnRemoveBackground.Name = "btnRemoveBackground"
        Me.btnRemoveBackground.Size = New System.Drawing.Size(25, 20)
        Me.btnRemoveBackground.TabIndex = 69
        Me.ToolTip1.SetToolTip(Me.btnRemoveBackground, "Remove background from page")
        Me.btnRemoveBackground.UseVisualStyleBackColor = True
        Me.btnRemoveBackground.Visible = False
        '
        'lblBackgroundImageName
        '
        Me.lblBackgroundImageName.AutoSize = True
        Me.lblBackgroundImageName.CausesValidation = False
        Me.lblBackgroundImageName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBackgroundImageName.Location = New System.Drawing.Point(14, 51)
        Me.lblBackgroundImageName.Name = "lblBackgroundImageName"
        Me.lblBackgroundImageName.Size = New System.Drawing.Size(95, 13)
        Me.lblBackgroundImageName.TabIndex = 68
        Me.lblBackgroundImageName.Text = "No image selected"
        '
        'btnSelectBackgroundImage
        '
        Me.btnSelectBackgroundImage.Location = New System.Drawing.Point(131, 27)
        Me.btnSelectBackgroundImage.Name = "btnSelectBackgroundImage"
        Me.btnSelectBackgroundImage.Size = New System.Drawing.Size(25, 20)
        Me.btnSelectBackgroundImage.TabIndex = 67
        Me.btnSelectBackgroundImage.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btnSelectBackgroundImage, "Select Background Image From File.")
        Me.btnSelectBackgroundImage.UseVisualStyleBackColor = True
        '
        'lblBackgroundImageHeading
        '
        Me.lblBackgroundImageHeading.AutoSize = True
        Me.lblBackgroundImageHeading.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBackgroundImageHeading.Location = New System.Drawing.Point(6, 31)
        Me.lblBackgroundImageHeading.Name = "lblBackgroundImageHeading"
        Me.lblBackgroundImageHeading.Size = New System.Drawing.Size(97, 13)
        Me.lblBackgroundImageHeading.TabIndex = 66
        Me.lblBackgroundImageHeading.Text = "Background Image"
        '
        'grpSystemProperties
        '
        Me.grpSystemProperties.Controls.Add(Me.btnUpdateSystemObjectName)
        Me.grpSystemProperties.Controls.Add(Me.txtSystemObjectName)
        Me.grpSystemProperties.Controls.Add(Me.lblSystemObjectName)
        Me.grpSystemProperties.Controls.Add(Me.Label4)
        Me.grpSystemProperties.Controls.Add(Me.grpVariableProperties)
        Me.grpSystemProperties.Controls.Add(Me.grpDeviceProperties)
        Me.grpSystemProperties.Controls.Add(Me.grpTemperatureProperties)
        Me.grpSystemProperties.Controls.Add(Me.grpTimerProperties)
        Me.grpSystemProperties.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSystemProperties.Location = New System.Drawing.Point(4, 4)
        Me.grpSystemProperties.Name = "grpSystemProperties"
        Me.grpSystemProperties.Size = New System.Drawing.Size(166, 385)
        Me.grpSystemProperties.TabIndex = 99
        Me.grpSystemProperties.TabStop = False
        Me.grpSystemProperties.Text = "Properties"
        Me.grpSystemProperties.Visible = False
        '
        'btnUpdateSystemObjectName
        '
        Me.btnUpdateSystemObjectName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdateSystemObjectName.Location = New System.Drawing.Point(115, 19)
        Me.btnUpdateSystemObjectName.Name = "btnUpdateSystemObjectName"
        Me.btnUpdateSystemObjectName.Size = New System.Drawing.Size(41, 27)
        Me.btnUpdateSystemObjectName.TabIndex = 98
        Me.btnUpdateSystemObjectName.Text = "Apply"
        Me.btnUpdateSystemObjectName.UseVisualStyleBackColor = True
        Me.btnUpdateSystemObjectName.Visible = False
        '
        'txtSystemObjectName
        '
        Me.txtSystemObjectName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSystemObjectName.Location = New System.Drawing.Point(61, 48)
        Me.txtSystemObjectName.Name = "txtSystemObjectName"
        Me.txtSystemObjectName.Size = New System.Drawing.Size(95, 20)
        Me.txtSystemObjectName.TabIndex = 93
        '
        'lblSystemObjectName
        '
        Me.lblSystemObjectName.AutoSize = True
        Me.lblSystemObjectName.CausesValidation = False
        Me.lblSystemObjectName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSystemObjectName.Location = New System.Drawing.Point(14, 51)
        Me.lblSystemObjectName.Name = "lblSystemObjectName"
        Me.lblSystemObjectName.Size = New System.Drawing.Size(44, 13)
        Me.lblSystemObjectName.TabIndex = 92
        Me.lblSystemObjectName.Text = "Name ="
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "Selected Object"
        '
        'grpVariableProperties
        '
        Me.grpVariableProperties.Controls.Add(Me.txtVariableHexString)
        Me.grpVariableProperties.Controls.Add(Me.lblVariableHexLabel)
        Me.grpVariableProperties.Controls.Add(Me.txtVariableASCIIString)
        Me.grpVariableProperties.Controls.Add(Me.lblVariableASCIILabel)
        Me.grpVariableProperties.Controls.Add(Me.chkVariableFalse)
        Me.grpVariableProperties.Controls.Add(Me.chkVariableTrue)
        Me.grpVariableProperties.Controls.Add(Me.Label22)
        Me.grpVariableProperties.Controls.Add(Me.rbVariableBoolean)
        Me.grpVariableProperties.Controls.Add(Me.rbVariableString)
        Me.grpVariableProperties.Controls.Add(Me.rbVariableNumber)
        Me.grpVariableProperties.Controls.Add(Me.txtVariableNumberValue)
        Me.grpVariableProperties.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpVariableProperties.Location = New System.Drawing.Point(6, 86)
        Me.grpVariableProperties.Name = "grpVariableProperties"
        Me.grpVariableProperties.Size = New System.Drawing.Size(154, 293)
        Me.grpVariableProperties.TabIndex = 95
        Me.grpVariableProperties.TabStop = False
        Me.grpVariableProperties.Text = "Variable Details"
        Me.grpVariableProperties.Visible = False
        '
        'txtVariableHexString
        '
        Me.txtVariableHexString.Location = New System.Drawing.Point(11, 223)
        Me.txtVariableHexString.Multiline = True
        Me.txtVariableHexString.Name = "txtVariableHexString"
        Me.txtVariableHexString.Size = New System.Drawing.Size(135, 57)
        Me.txtVariableHexString.TabIndex = 99
        Me.txtVariableHexString.Visible = False
        '
        'lblVariableHexLabel
        '
        Me.lblVariableHexLabel.AutoSize = True
        Me.lblVariableHexLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVariableHexLabel.Location = New System.Drawing.Point(11, 207)
        Me.lblVariableHexLabel.Name = "lblVariableHexLabel"
        Me.lblVariableHexLabel.Size = New System.Drawing.Size(26, 13)
        Me.lblVariableHexLabel.TabIndex = 98
        Me.lblVariableHexLabel.Text = "Hex"
        Me.lblVariableHexLabel.Visible = False
        '
        'txtVariableASCIIString
        '
        Me.txtVariableASCIIString.Location = New System.Drawing.Point(11, 166)
        Me.txtVariableASCIIString.Multiline = True
        Me.txtVariableASCIIString.Name = "txtVariableASCIIString"
        Me.txtVariableASCIIString.Size = New System.Drawing.Size(135, 38)
        Me.txtVariableASCIIString.TabIndex = 97
        Me.txtVariableASCIIString.Visible = False
        '
        'lblVariableASCIILabel
        '
        Me.lblVariableASCIILabel.AutoSize = True
        Me.lblVariableASCIILabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVariableASCIILabel.Location = New System.Drawing.Point(11, 150)
        Me.lblVariableASCIILabel.Name = "lblVariableASCIILabel"
        Me.lblVariableASCIILabel.Size = New System.Drawing.Size(34, 13)
        Me.lblVariableASCIILabel.TabIndex = 96
        Me.lblVariableASCIILabel.Text = "ASCII"
        Me.lblVariableASCIILabel.Visible = False
        '
        'chkVariableFalse
        '
        Me.chkVariableFalse.AutoSize = True
        Me.chkVariableFalse.Checked = True
        Me.chkVariableFalse.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVariableFalse.Location = New System.Drawing.Point(32, 173)
        Me.chkVariableFalse.Name = "chkVariableFalse"
        Me.chkVariableFalse.Size = New System.Drawing.Size(51, 17)
        Me.chkVariableFalse.TabIndex = 94
        Me.chkVariableFalse.Text = "False"
        Me.chkVariableFalse.UseVisualStyleBackColor = True
        Me.chkVariableFalse.Visible = False
        '
        'chkVariableTrue
        '
        Me.chkVariableTrue.AutoSize = True
        Me.chkVariableTrue.Location = New System.Drawing.Point(32, 150)
        Me.chkVariableTrue.Name = "chkVariableTrue"
        Me.chkVariableTrue.Size = New System.Drawing.Size(48, 17)
        Me.chkVariableTrue.TabIndex = 93
        Me.chkVariableTrue.Text = "True"
        Me.chkVariableTrue.UseVisualStyleBackColor = True
        Me.chkVariableTrue.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(8, 123)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(61, 13)
        Me.Label22.TabIndex = 92
        Me.Label22.Text = "Initial Value"
        '
        'rbVariableBoolean
        '
        Me.rbVariableBoolean.AutoSize = True
        Me.rbVariableBoolean.Location = New System.Drawing.Point(32, 81)
        Me.rbVariableBoolean.Name = "rbVariableBoolean"
        Me.rbVariableBoolean.Size = New System.Drawing.Size(64, 17)
        Me.rbVariableBoolean.TabIndex = 2
        Me.rbVariableBoolean.Text = "Boolean"
        Me.rbVariableBoolean.UseVisualStyleBackColor = True
        '
        'rbVariableString
        '
        Me.rbVariableString.AutoSize = True
        Me.rbVariableString.Location = New System.Drawing.Point(32, 55)
        Me.rbVariableString.Name = "rbVariableString"
        Me.rbVariableString.Size = New System.Drawing.Size(52, 17)
        Me.rbVariableString.TabIndex = 1
        Me.rbVariableString.Text = "String"
        Me.rbVariableString.UseVisualStyleBackColor = True
        '
        'rbVariableNumber
        '
        Me.rbVariableNumber.AutoSize = True
        Me.rbVariableNumber.Checked = True
        Me.rbVariableNumber.Location = New System.Drawing.Point(32, 28)
        Me.rbVariableNumber.Name = "rbVariableNumber"
        Me.rbVariableNumber.Size = New System.Drawing.Size(62, 17)
        Me.rbVariableNumber.TabIndex = 0
        Me.rbVariableNumber.TabStop = True
        Me.rbVariableNumber.Text = "Number"
        Me.rbVariableNumber.UseVisualStyleBackColor = True
        '
        'txtVariableNumberValue
        '
        Me.txtVariableNumberValue.Location = New System.Drawing.Point(32, 148)
        Me.txtVariableNumberValue.Name = "txtVariableNumberValue"
        Me.txtVariableNumberValue.Size = New System.Drawing.Size(97, 20)
        Me.txtVariableNumberValue.TabIndex = 95
        Me.txtVariableNumberValue.Text = "0"
        Me.txtVariableNumberValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grpDeviceProperties
        '
        Me.grpDeviceProperties.Controls.Add(Me.txtDevicePort)
        Me.grpDeviceProperties.Controls.Add(Me.Label24)
        Me.grpDeviceProperties.Controls.Add(Me.txtDeviceIP4)
        Me.grpDeviceProperties.Controls.Add(Me.txtDeviceIP3)
        Me.grpDeviceProperties.Controls.Add(Me.txtDeviceIP2)
        Me.grpDeviceProperties.Controls.Add(Me.txtDeviceIP1)
        Me.grpDeviceProperties.Controls.Add(Me.Label23)
        Me.grpDeviceProperties.Controls.Add(Me.rbDeviceUDP)
        Me.grpDeviceProperties.Controls.Add(Me.rbDeviceTCP)
        Me.grpDeviceProperties.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDeviceProperties.Location = New System.Drawing.Point(6, 86)
        Me.grpDeviceProperties.Name = "grpDeviceProperties"
        Me.grpDeviceProperties.Size = New System.Drawing.Size(154, 293)
        Me.grpDeviceProperties.TabIndex = 94
        Me.grpDeviceProperties.TabStop = False
        Me.grpDeviceProperties.Text = "Device Details"
        Me.grpDeviceProperties.Visible = False
        '
        'txtDevicePort
        '
        Me.txtDevicePort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDevicePort.Location = New System.Drawing.Point(23, 119)
        Me.txtDevicePort.MaxLength = 5
        Me.txtDevicePort.Name = "txtDevicePort"
        Me.txtDevicePort.Size = New System.Drawing.Size(55, 20)
        Me.txtDevicePort.TabIndex = 99
        Me.txtDevicePort.Text = "0"
        Me.txtDevicePort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(20, 103)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(26, 13)
        Me.Label24.TabIndex = 98
        Me.Label24.Text = "Port"
        '
        'txtDeviceIP4
        '
        Me.txtDeviceIP4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeviceIP4.Location = New System.Drawing.Point(116, 77)
        Me.txtDeviceIP4.MaxLength = 3
        Me.txtDeviceIP4.Name = "txtDeviceIP4"
        Me.txtDeviceIP4.Size = New System.Drawing.Size(25, 20)
        Me.txtDeviceIP4.TabIndex = 97
        Me.txtDeviceIP4.Text = "0"
        Me.txtDeviceIP4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDeviceIP3
        '
        Me.txtDeviceIP3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeviceIP3.Location = New System.Drawing.Point(85, 77)
        Me.txtDeviceIP3.MaxLength = 3
        Me.txtDeviceIP3.Name = "txtDeviceIP3"
        Me.txtDeviceIP3.Size = New System.Drawing.Size(25, 20)
        Me.txtDeviceIP3.TabIndex = 96
        Me.txtDeviceIP3.Text = "0"
        Me.txtDeviceIP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDeviceIP2
        '
        Me.txtDeviceIP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeviceIP2.Location = New System.Drawing.Point(54, 77)
        Me.txtDeviceIP2.MaxLength = 3
        Me.txtDeviceIP2.Name = "txtDeviceIP2"
        Me.txtDeviceIP2.Size = New System.Drawing.Size(25, 20)
        Me.txtDeviceIP2.TabIndex = 95
        Me.txtDeviceIP2.Text = "0"
        Me.txtDeviceIP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDeviceIP1
        '
        Me.txtDeviceIP1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeviceIP1.Location = New System.Drawing.Point(23, 78)
        Me.txtDeviceIP1.MaxLength = 3
        Me.txtDeviceIP1.Name = "txtDeviceIP1"
        Me.txtDeviceIP1.Size = New System.Drawing.Size(25, 20)
        Me.txtDeviceIP1.TabIndex = 94
        Me.txtDeviceIP1.Text = "0"
        Me.txtDeviceIP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(20, 62)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(58, 13)
        Me.Label23.TabIndex = 92
        Me.Label23.Text = "IP Address"
        '
        'rbDeviceUDP
        '
        Me.rbDeviceUDP.AutoSize = True
        Me.rbDeviceUDP.Location = New System.Drawing.Point(85, 30)
        Me.rbDeviceUDP.Name = "rbDeviceUDP"
        Me.rbDeviceUDP.Size = New System.Drawing.Size(48, 17)
        Me.rbDeviceUDP.TabIndex = 1
        Me.rbDeviceUDP.Text = "UDP"
        Me.rbDeviceUDP.UseVisualStyleBackColor = True
        '
        'rbDeviceTCP
        '
        Me.rbDeviceTCP.AutoSize = True
        Me.rbDeviceTCP.Checked = True
        Me.rbDeviceTCP.Location = New System.Drawing.Point(23, 30)
        Me.rbDeviceTCP.Name = "rbDeviceTCP"
        Me.rbDeviceTCP.Size = New System.Drawing.Size(46, 17)
        Me.rbDeviceTCP.TabIndex = 0
        Me.rbDeviceTCP.TabStop = True
        Me.rbDeviceTCP.Text = "TCP"
        Me.rbDeviceTCP.UseVisualStyleBackColor = True
        '
        'grpTemperatureProperties
        '
        Me.grpTemperatureProperties.Controls.Add(Me.GroupBox3)
        Me.grpTemperatureProperties.Controls.Add(Me.GroupBox2)
        Me.grpTemperatureProperties.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTemperatureProperties.Location = New System.Drawing.Point(6, 86)
        Me.grpTemperatureProperties.Name = "grpTemperatureProperties"
        Me.grpTemperatureProperties.Size = New System.Drawing.Size(154, 293)
        Me.grpTemperatureProperties.TabIndex = 97
        Me.grpTemperatureProperties.TabStop = False
        Me.grpTemperatureProperties.Text = "Temperature Sensor"
        Me.grpTemperatureProperties.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbTempTypePT100)
        Me.GroupBox3.Controls.Add(Me.rbTempTypePT1000)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 33)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(142, 80)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Sensor Type"
        '
        'rbTempTypePT100
        '
        Me.rbTempTypePT100.AutoSize = True
        Me.rbTempTypePT100.Checked = True
        Me.rbTempTypePT100.Location = New System.Drawing.Point(38, 24)
        Me.rbTempTypePT100.Name = "rbTempTypePT100"
        Me.rbTempTypePT100.Size = New System.Drawing.Size(57, 17)
        Me.rbTempTypePT100.TabIndex = 0
        Me.rbTempTypePT100.TabStop = True
        Me.rbTempTypePT100.Text = "PT100"
        Me.rbTempTypePT100.UseVisualStyleBackColor = True
        '
        'rbTempTypePT1000
        '
        Me.rbTempTypePT1000.AutoSize = True
        Me.rbTempTypePT1000.Location = New System.Drawing.Point(38, 46)
        Me.rbTempTypePT1000.Name = "rbTempTypePT1000"
        Me.rbTempTypePT1000.Size = New System.Drawing.Size(63, 17)
        Me.rbTempTypePT1000.TabIndex = 1
        Me.rbTempTypePT1000.Text = "PT1000"
        Me.rbTempTypePT1000.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbTempDegC)
        Me.GroupBox2.Controls.Add(Me.rbTempDegF)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 119)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(142, 80)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Display Units"
        '
        'rbTempDegC
        '
        Me.rbTempDegC.AutoSize = True
        Me.rbTempDegC.Checked = True
        Me.rbTempDegC.Font = New System.Drawing.Font("MS Outlook", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbTempDegC.Location = New System.Drawing.Point(38, 24)
        Me.rbTempDegC.Name = "rbTempDegC"
        Me.rbTempDegC.Size = New System.Drawing.Size(38, 19)
        Me.rbTempDegC.TabIndex = 2
        Me.rbTempDegC.TabStop = True
        Me.rbTempDegC.Text = "ºC"
        Me.rbTempDegC.UseVisualStyleBackColor = True
        '
        'rbTempDegF
        '
        Me.rbTempDegF.AutoSize = True
        Me.rbTempDegF.Font = New System.Drawing.Font("MS Outlook", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbTempDegF.Location = New System.Drawing.Point(38, 46)
        Me.rbTempDegF.Name = "rbTempDegF"
        Me.rbTempDegF.Size = New System.Drawing.Size(36, 19)
        Me.rbTempDegF.TabIndex = 3
        Me.rbTempDegF.Text = "ºF"
        Me.rbTempDegF.UseVisualStyleBackColor = True
        '
        'grpTimerProperties
        '
        Me.grpTimerProperties.Controls.Add(Me.Label21)
        Me.grpTimerProperties.Controls.Add(Me.Label20)
        Me.grpTimerProperties.Controls.Add(Me.Label19)
        Me.grpTimerProperties.Controls.Add(Me.Label18)
        Me.grpTimerProperties.Controls.Add(Me.Label17)
        Me.grpTimerProperties.Controls.Add(Me.Label16)
        Me.grpTimerProperties.Controls.Add(Me.Label12)
        Me.grpTimerProperties.Controls.Add(Me.Label11)
        Me.grpTimerProperties.Controls.Add(Me.chkTimerObjectSunday)
        Me.grpTimerProperties.Controls.Add(Me.chkTimerObjectSaturday)
        Me.grpTimerProperties.Controls.Add(Me.chkTimerObjectFriday)
        Me.grpTimerProperties.Controls.Add(Me.chkTimerObjectThursday)
        Me.grpTimerProperties.Controls.Add(Me.chkTimerObjectWednesday)
        Me.grpTimerProperties.Controls.Add(Me.chkTimerObjectTuesday)
        Me.grpTimerProperties.Controls.Add(Me.chkTimerObjectMonday)
        Me.grpTimerProperties.Controls.Add(Me.chkTimerObjectRunning)
        Me.grpTimerProperties.Controls.Add(Me.Label3)
        Me.grpTimerProperties.Controls.Add(Me.dtTimerObjectTime)
        Me.grpTimerProperties.Controls.Add(Me.dtTimerObjectDate)
        Me.grpTimerProperties.Controls.Add(Me.dtTimerObjectDailyTime)
        Me.grpTimerProperties.Controls.Add(Me.txtTimerObjectInterval)
        Me.grpTimerProperties.Controls.Add(Me.cboTimerObjectUnits)
        Me.grpTimerProperties.Controls.Add(Me.rbTimerDate)
        Me.grpTimerProperties.Controls.Add(Me.rbTimerDaily)
        Me.grpTimerProperties.Controls.Add(Me.rbTimerInterval)
        Me.grpTimerProperties.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTimerProperties.Location = New System.Drawing.Point(6, 86)
        Me.grpTimerProperties.Name = "grpTimerProperties"
        Me.grpTimerProperties.Size = New System.Drawing.Size(154, 293)
        Me.grpTimerProperties.TabIndex = 96
        Me.grpTimerProperties.TabStop = False
        Me.grpTimerProperties.Text = "Timer Details"
        Me.grpTimerProperties.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(32, 137)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(17, 13)
        Me.Label21.TabIndex = 114
        Me.Label21.Text = "At"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(134, 101)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(14, 13)
        Me.Label20.TabIndex = 113
        Me.Label20.Text = "S"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(117, 101)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(14, 13)
        Me.Label19.TabIndex = 112
        Me.Label19.Text = "S"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(100, 101)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(13, 13)
        Me.Label18.TabIndex = 111
        Me.Label18.Text = "F"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(83, 101)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(14, 13)
        Me.Label17.TabIndex = 110
        Me.Label17.Text = "T"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(66, 101)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(18, 13)
        Me.Label16.TabIndex = 109
        Me.Label16.Text = "W"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(49, 101)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(14, 13)
        Me.Label12.TabIndex = 108
        Me.Label12.Text = "T"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(32, 101)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(16, 13)
        Me.Label11.TabIndex = 107
        Me.Label11.Text = "M"
        '
        'chkTimerObjectSunday
        '
        Me.chkTimerObjectSunday.AutoSize = True
        Me.chkTimerObjectSunday.Location = New System.Drawing.Point(135, 114)
        Me.chkTimerObjectSunday.Name = "chkTimerObjectSunday"
        Me.chkTimerObjectSunday.Size = New System.Drawing.Size(15, 14)
        Me.chkTimerObjectSunday.TabIndex = 106
        Me.ToolTip1.SetToolTip(Me.chkTimerObjectSunday, "Sunday")
        Me.chkTimerObjectSunday.UseVisualStyleBackColor = True
        '
        'chkTimerObjectSaturday
        '
        Me.chkTimerObjectSaturday.AutoSize = True
        Me.chkTimerObjectSaturday.Location = New System.Drawing.Point(118, 114)
        Me.chkTimerObjectSaturday.Name = "chkTimerObjectSaturday"
        Me.chkTimerObjectSaturday.Size = New System.Drawing.Size(15, 14)
        Me.chkTimerObjectSaturday.TabIndex = 105
        Me.ToolTip1.SetToolTip(Me.chkTimerObjectSaturday, "Saturday")
        Me.chkTimerObjectSaturday.UseVisualStyleBackColor = True
        '
        'chkTimerObjectFriday
        '
        Me.chkTimerObjectFriday.AutoSize = True
        Me.chkTimerObjectFriday.Location = New System.Drawing.Point(101, 114)
        Me.chkTimerObjectFriday.Name = "chkTimerObjectFriday"
        Me.chkTimerObjectFriday.Size = New System.Drawing.Size(15, 14)
        Me.chkTimerObjectFriday.TabIndex = 104
        Me.ToolTip1.SetToolTip(Me.chkTimerObjectFriday, "Friday")
        Me.chkTimerObjectFriday.UseVisualStyleBackColor = True
        '
        'chkTimerObjectThursday
        '
        Me.chkTimerObjectThursday.AutoSize = True
        Me.chkTimerObjectThursday.Location = New System.Drawing.Point(84, 114)
        Me.chkTimerObjectThursday.Name = "chkTimerObjectThursday"
        Me.chkTimerObjectThursday.Size = New System.Drawing.Size(15, 14)
        Me.chkTimerObjectThursday.TabIndex = 103
        Me.ToolTip1.SetToolTip(Me.chkTimerObjectThursday, "Thursday")
        Me.chkTimerObjectThursday.UseVisualStyleBackColor = True
        '
        'chkTimerObjectWednesday
        '
        Me.chkTimerObjectWednesday.AutoSize = True
        Me.chkTimerObjectWednesday.Location = New System.Drawing.Point(67, 114)
        Me.chkTimerObjectWednesday.Name = "chkTimerObjectWednesday"
        Me.chkTimerObjectWednesday.Size = New System.Drawing.Size(15, 14)
        Me.chkTimerObjectWednesday.TabIndex = 102
        Me.ToolTip1.SetToolTip(Me.chkTimerObjectWednesday, "Wednesday")
        Me.chkTimerObjectWednesday.UseVisualStyleBackColor = True
        '
        'chkTimerObjectTuesday
        '
        Me.chkTimerObjectTuesday.AutoSize = True
        Me.chkTimerObjectTuesday.Location = New System.Drawing.Point(50, 114)
        Me.chkTimerObjectTuesday.Name = "chkTimerObjectTuesday"
        Me.chkTimerObjectTuesday.Size = New System.Drawing.Size(15, 14)
        Me.chkTimerObjectTuesday.TabIndex = 101
        Me.ToolTip1.SetToolTip(Me.chkTimerObjectTuesday, "Tuesday")
        Me.chkTimerObjectTuesday.UseVisualStyleBackColor = True
        '
        'chkTimerObjectMonday
        '
        Me.chkTimerObjectMonday.AutoSize = True
        Me.chkTimerObjectMonday.Location = New System.Drawing.Point(33, 114)
        Me.chkTimerObjectMonday.Name = "chkTimerObjectMonday"
        Me.chkTimerObjectMonday.Size = New System.Drawing.Size(15, 14)
        Me.chkTimerObjectMonday.TabIndex = 100
        Me.ToolTip1.SetToolTip(Me.chkTimerObjectMonday, "Monday")
        Me.chkTimerObjectMonday.UseVisualStyleBackColor = True
        '
        'chkTimerObjectRunning
        '
        Me.chkTimerObjectRunning.AutoSize = True
        Me.chkTimerObjectRunning.Checked = True
        Me.chkTimerObjectRunning.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTimerObjectRunning.Location = New System.Drawing.Point(11, 263)
        Me.chkTimerObjectRunning.Name = "chkTimerObjectRunning"
        Me.chkTimerObjectRunning.Size = New System.Drawing.Size(116, 17)
        Me.chkTimerObjectRunning.TabIndex = 99
        Me.chkTimerObjectRunning.Text = "Running at start up"
        Me.chkTimerObjectRunning.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(32, 211)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 13)
        Me.Label3.TabIndex = 98
        Me.Label3.Text = "At"
        '
        'dtTimerObjectTime
        '
        Me.dtTimerObjectTime.CustomFormat = "HH:mm"
        Me.dtTimerObjectTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtTimerObjectTime.Location = New System.Drawing.Point(50, 208)
        Me.dtTimerObjectTime.Name = "dtTimerObjectTime"
        Me.dtTimerObjectTime.ShowUpDown = True
        Me.dtTimerObjectTime.Size = New System.Drawing.Size(51, 20)
        Me.dtTimerObjectTime.TabIndex = 97
        '
        'dtTimerObjectDate
        '
        Me.dtTimerObjectDate.CustomFormat = "dd/MM"
        Me.dtTimerObjectDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtTimerObjectDate.Location = New System.Drawing.Point(50, 182)
        Me.dtTimerObjectDate.Name = "dtTimerObjectDate"
        Me.dtTimerObjectDate.Size = New System.Drawing.Size(51, 20)
        Me.dtTimerObjectDate.TabIndex = 96
        '
        'dtTimerObjectDailyTime
        '
        Me.dtTimerObjectDailyTime.CustomFormat = "HH:mm"
        Me.dtTimerObjectDailyTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtTimerObjectDailyTime.Location = New System.Drawing.Point(50, 134)
        Me.dtTimerObjectDailyTime.Name = "dtTimerObjectDailyTime"
        Me.dtTimerObjectDailyTime.ShowUpDown = True
        Me.dtTimerObjectDailyTime.Size = New System.Drawing.Size(51, 20)
        Me.dtTimerObjectDailyTime.TabIndex = 95
        '
        'txtTimerObjectInterval
        '
        Me.txtTimerObjectInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTimerObjectInterval.Location = New System.Drawing.Point(32, 50)
        Me.txtTimerObjectInterval.Name = "txtTimerObjectInterval"
        Me.txtTimerObjectInterval.Size = New System.Drawing.Size(51, 20)
        Me.txtTimerObjectInterval.TabIndex = 94
        Me.txtTimerObjectInterval.Text = "1"
        Me.txtTimerObjectInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboTimerObjectUnits
        '
        Me.cboTimerObjectUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTimerObjectUnits.FormattingEnabled = True
        Me.cboTimerObjectUnits.Items.AddRange(New Object() {"h", "m", "s", "ms"})
        Me.cboTimerObjectUnits.Location = New System.Drawing.Point(85, 50)
        Me.cboTimerObjectUnits.Name = "cboTimerObjectUnits"
        Me.cboTimerObjectUnits.Size = New System.Drawing.Size(39, 21)
        Me.cboTimerObjectUnits.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cboTimerObjectUnits, "Select from hours, minutes, seconds or milliseconds")
        '
        'rbTimerDate
        '
        Me.rbTimerDate.AutoSize = True
        Me.rbTimerDate.Location = New System.Drawing.Point(11, 160)
        Me.rbTimerDate.Name = "rbTimerDate"
        Me.rbTimerDate.Size = New System.Drawing.Size(48, 17)
        Me.rbTimerDate.TabIndex = 2
        Me.rbTimerDate.Text = "Date"
        Me.rbTimerDate.UseVisualStyleBackColor = True
        '
        'rbTimerDaily
        '
        Me.rbTimerDaily.AutoSize = True
        Me.rbTimerDaily.Location = New System.Drawing.Point(11, 78)
        Me.rbTimerDaily.Name = "rbTimerDaily"
        Me.rbTimerDaily.Size = New System.Drawing.Size(48, 17)
        Me.rbTimerDaily.TabIndex = 1
        Me.rbTimerDaily.Text = "Daily"
        Me.rbTimerDaily.UseVisualStyleBackColor = True
        '
        'rbTimerInterval
        '
        Me.rbTimerInterval.AutoSize = True
        Me.rbTimerInterval.Checked = True
        Me.rbTimerInterval.Location = New System.Drawing.Point(11, 28)
        Me.rbTimerInterval.Name = "rbTimerInterval"
        Me.rbTimerInterval.Size = New System.Drawing.Size(60, 17)
        Me.rbTimerInterval.TabIndex = 0
        Me.rbTimerInterval.TabStop = True
        Me.rbTimerInterval.Text = "Interval"
        Me.rbTimerInterval.UseVisualStyleBackColor = True
        '
        'grpScriptInstructions
        '
        Me.grpScriptInstructions.Controls.Add(Me.lblHelpText)
        Me.grpScriptInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpScriptInstructions.Location = New System.Drawing.Point(4, 4)
        Me.grpScriptInstructions.Name = "grpScriptInstructions"
        Me.grpScriptInstructions.Size = New System.Drawing.Size(166, 385)
        Me.grpScriptInstructions.TabIndex = 100
        Me.grpScriptInstructions.TabStop = False
        Me.grpScriptInstructions.Text = "Help"
        Me.grpScriptInstructions.Visible = False
        '
        'lblHelpText
        '
        Me.lblHelpText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpText.Location = New System.Drawing.Point(14, 26)
        Me.lblHelpText.Name = "lblHelpText"
        Me.lblHelpText.Size = New System.Drawing.Size(134, 350)
        Me.lblHelpText.TabIndex = 0
        Me.lblHelpText.Text = "Help"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkUseTheme)
        Me.GroupBox1.Controls.Add(Me.btnNetworkSettings)
        Me.GroupBox1.Controls.Add(Me.btnSystemSettings)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(170, 151)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Settings"
        '
        'chkUseTheme
        '
        Me.chkUseTheme.AutoSize = True
        Me.chkUseTheme.Checked = True
        Me.chkUseTheme.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseTheme.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseTheme.Location = New System.Drawing.Point(16, 134)
        Me.chkUseTheme.Name = "chkUseTheme"
        Me.chkUseTheme.Size = New System.Drawing.Size(140, 17)
        Me.chkUseTheme.TabIndex = 2
        Me.chkUseTheme.Text = "Auto select image group"
        Me.ToolTip1.SetToolTip(Me.chkUseTheme, "When checked, graphic objects of the same style will automatically be selected.")
        Me.chkUseTheme.UseVisualStyleBackColor = True
        '
        'btnNetworkSettings
        '
        Me.btnNetworkSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNetworkSettings.Location = New System.Drawing.Point(86, 44)
        Me.btnNetworkSettings.Name = "btnNetworkSettings"
        Me.btnNetworkSettings.Size = New System.Drawing.Size(70, 46)
        Me.btnNetworkSettings.TabIndex = 1
        Me.btnNetworkSettings.Text = "Network Settings"
        Me.btnNetworkSettings.UseVisualStyleBackColor = True
        '
        'btnSystemSettings
        '
        Me.btnSystemSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSystemSettings.Location = New System.Drawing.Point(9, 44)
        Me.btnSystemSettings.Name = "btnSystemSettings"
        Me.btnSystemSettings.Size = New System.Drawing.Size(70, 46)
        Me.btnSystemSettings.TabIndex = 0
        Me.btnSystemSettings.Text = "System Settings"
        Me.btnSystemSettings.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'CMSObject
        '
        Me.CMSObject.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMSObjectCut, Me.CMSObjectCopy, Me.CMSObjectPaste, Me.CMSObjectDelete, Me.ToolStripMenuItem2, Me.CMSObjectRotate})
        Me.CMSObject.Name = "CMSObject"
        Me.CMSObject.Size = New System.Drawing.Size(109, 120)
        '
        'CMSObjectCut
        '
        Me.CMSObjectCut.Name = "CMSObjectCut"
        Me.CMSObjectCut.Size = New System.Drawing.Size(108, 22)
        Me.CMSObjectCut.Text = "Cut"
        '
        'CMSObjectCopy
        '
        Me.CMSObjectCopy.Name = "CMSObjectCopy"
        Me.CMSObjectCopy.Size = New System.Drawing.Size(108, 22)
        Me.CMSObjectCopy.Text = "Copy"
        '
        'CMSObjectPaste
        '
        Me.CMSObjectPaste.Enabled = False
        Me.CMSObjectPaste.Name = "CMSObjectPaste"
        Me.CMSObjectPaste.Size = New System.Drawing.Size(108, 22)
        Me.CMSObjectPaste.Text = "Paste"
        '
        'CMSObjectDelete
        '
        Me.CMSObjectDelete.Name = "CMSObjectDelete"
        Me.CMSObjectDelete.Size = New System.Drawing.Size(108, 22)
        Me.CMSObjectDelete.Text = "Delete"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(105, 6)
        Me.ToolStripMenuItem2.Visible = False
        '
        'CMSObjectRotate
        '
        Me.CMSObjectRotate.Name = "CMSObjectRotate"
        Me.CMSObjectRotate.Size = New System.Drawing.Size(108, 22)
        Me.CMSObjectRotate.Text = "Rotate"
        Me.CMSObjectRotate.Visible = False
        '
        'tmrMoveHold
        '
        Me.tmrMoveHold.Interval = 500
        '
        'frmTouchscreen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(884, 562)
        Me.Controls.Add(Me.SplitLeftMain)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(900, 600)
        Me.Name = "frmTouchscreen"
        Me.Text = "Desginer"
        Me.SplitLeftMain.Panel1.ResumeLayout(False)
        Me.SplitLeftMain.Panel2.ResumeLayout(False)
        CType(Me.SplitLeftMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitLeftMain.ResumeLayout(False)
        Me.SplitLeft.Panel1.ResumeLayout(False)
        Me.SplitLeft.Panel1.PerformLayout()
        Me.SplitLeft.Panel2.ResumeLayout(False)
        Me.SplitLeft.Panel2.PerformLayout()
        CType(Me.SplitLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitLeft.ResumeLayout(False)
        Me.CMSTreeview.ResumeLayout(False)
        Me.SplitRightMain.Panel1.ResumeLayout(False)
        Me.SplitRightMain.Panel2.ResumeLayout(False)
        CType(Me.SplitRightMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitRightMain.ResumeLayout(False)
        Me.SplitCentre.Panel1.ResumeLayout(False)
        Me.SplitCentre.Panel2.ResumeLayout(False)
        CType(Me.SplitCentre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitCentre.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.tpDesign.ResumeLayout(False)
        Me.tpDesign.PerformLayout()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSystemObjects.ResumeLayout(False)
        Me.tpSystemObjects.PerformLayout()
        Me.tpScripting.ResumeLayout(False)
        Me.tpScripting.PerformLayout()
        Me.grpControls.ResumeLayout(False)
        Me.grpAttributes.ResumeLayout(False)
        Me.grpAttributes.PerformLayout()
        Me.grpVariableValue.ResumeLayout(False)
        Me.grpVariableValue.PerformLayout()
        Me.grpObjectValue.ResumeLayout(False)
        Me.grpObjectValue.PerformLayout()
        Me.grpAttributeDelay.ResumeLayout(False)
        Me.grpAttributeDelay.PerformLayout()
        Me.grpAttributePageSelect.ResumeLayout(False)
        Me.grpAttributePageSelect.PerformLayout()
        Me.grpAttributeSendCommand.ResumeLayout(False)
        Me.grpAttributeSendCommand.PerformLayout()
        CType(Me.nudAttributeSendCommandInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAttributeSendCommandRepeat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAttributeText.ResumeLayout(False)
        Me.grpAttributeText.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tpBackgrounds.ResumeLayout(False)
        Me.tpButtons.ResumeLayout(False)
        Me.tpSwitches.ResumeLayout(False)
        Me.tpIndicators.ResumeLayout(False)
        Me.tpText.ResumeLayout(False)
        Me.pnlAddTextControl.ResumeLayout(False)
        Me.pnlAddTextControl.PerformLayout()
        CType(Me.nudAddTextFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpBars.ResumeLayout(False)
        Me.tpSliders.ResumeLayout(False)
        Me.SplitRight.Panel1.ResumeLayout(False)
        Me.SplitRight.Panel2.ResumeLayout(False)
        CType(Me.SplitRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitRight.ResumeLayout(False)
        Me.grpPageProperties.ResumeLayout(False)
        Me.grpPageProperties.PerformLayout()
        CType(Me.nudHoldTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSystemProperties.ResumeLayout(False)
        Me.grpSystemProperties.PerformLayout()
        Me.grpVariableProperties.ResumeLayout(False)
        Me.grpVariableProperties.PerformLayout()
        Me.grpDeviceProperties.ResumeLayout(False)
        Me.grpDeviceProperties.PerformLayout()
        Me.grpTemperatureProperties.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpTimerProperties.ResumeLayout(False)
        Me.grpTimerProperties.PerformLayout()
        Me.grpScriptInstructions.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.CMSObject.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
