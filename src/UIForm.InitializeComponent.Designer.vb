Partial Friend Class UIForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UIForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.optBHeadRoundFin = New System.Windows.Forms.RadioButton()
        Me.optBHeadCounterSunk = New System.Windows.Forms.RadioButton()
        Me.optBHeadRoundSquare = New System.Windows.Forms.RadioButton()
        Me.optBHeadRound = New System.Windows.Forms.RadioButton()
        Me.optBHeadTHead = New System.Windows.Forms.RadioButton()
        Me.optBHeadSquare = New System.Windows.Forms.RadioButton()
        Me.optBHeadHexStruct = New System.Windows.Forms.RadioButton()
        Me.optBHeadHex = New System.Windows.Forms.RadioButton()
        Me.optSHeadNone = New System.Windows.Forms.RadioButton()
        Me.optSHeadThumb = New System.Windows.Forms.RadioButton()
        Me.optSHeadWing = New System.Windows.Forms.RadioButton()
        Me.optSHeadOval = New System.Windows.Forms.RadioButton()
        Me.optSHeadCountersunk = New System.Windows.Forms.RadioButton()
        Me.optSHeadSocket = New System.Windows.Forms.RadioButton()
        Me.optSHeadRound = New System.Windows.Forms.RadioButton()
        Me.optSHeadPan = New System.Windows.Forms.RadioButton()
        Me.optSHeadFillister = New System.Windows.Forms.RadioButton()
        Me.optSHeadCheese = New System.Windows.Forms.RadioButton()
        Me.optSHeadFlange = New System.Windows.Forms.RadioButton()
        Me.optSHeadWasher = New System.Windows.Forms.RadioButton()
        Me.optSHeadHex = New System.Windows.Forms.RadioButton()
        Me.optSCrossType1 = New System.Windows.Forms.RadioButton()
        Me.optSCrossType2 = New System.Windows.Forms.RadioButton()
        Me.optSCrossHex = New System.Windows.Forms.RadioButton()
        Me.optSCrossType3 = New System.Windows.Forms.RadioButton()
        Me.optSCrossType1A = New System.Windows.Forms.RadioButton()
        Me.optSCrossSlot = New System.Windows.Forms.RadioButton()
        Me.optNTypesStandard = New System.Windows.Forms.RadioButton()
        Me.optNTypesWasherFace = New System.Windows.Forms.RadioButton()
        Me.optNTypesInsertLocking = New System.Windows.Forms.RadioButton()
        Me.optNTypesSelfLocking = New System.Windows.Forms.RadioButton()
        Me.optNTypesCastle = New System.Windows.Forms.RadioButton()
        Me.optNTypesDome = New System.Windows.Forms.RadioButton()
        Me.optNTypesWing = New System.Windows.Forms.RadioButton()
        Me.optNTypesSquare = New System.Windows.Forms.RadioButton()
        Me.optWTypesSquare = New System.Windows.Forms.RadioButton()
        Me.optWTypesCrinkle = New System.Windows.Forms.RadioButton()
        Me.optWTypesITeeth = New System.Windows.Forms.RadioButton()
        Me.optWTypesETeeth = New System.Windows.Forms.RadioButton()
        Me.optWTypesRoundTaper = New System.Windows.Forms.RadioButton()
        Me.optWTypesDoubleCoil = New System.Windows.Forms.RadioButton()
        Me.optWTypesSingleCoil = New System.Windows.Forms.RadioButton()
        Me.optWTypesPlain = New System.Windows.Forms.RadioButton()
        Me.optWTypesChamfered = New System.Windows.Forms.RadioButton()
        Me.optPTypesGrooved = New System.Windows.Forms.RadioButton()
        Me.optPTypesSpring = New System.Windows.Forms.RadioButton()
        Me.optPTypesTaper = New System.Windows.Forms.RadioButton()
        Me.optPTypesCotter = New System.Windows.Forms.RadioButton()
        Me.optPTypesParallel = New System.Windows.Forms.RadioButton()
        Me.optRTypesESL = New System.Windows.Forms.RadioButton()
        Me.optRTypesISL = New System.Windows.Forms.RadioButton()
        Me.optRTypesERing = New System.Windows.Forms.RadioButton()
        Me.optRTypesInternal = New System.Windows.Forms.RadioButton()
        Me.optRTypesLugExternal = New System.Windows.Forms.RadioButton()
        Me.optRTypesExternal = New System.Windows.Forms.RadioButton()
        Me.optMetric = New System.Windows.Forms.RadioButton()
        Me.optEnglish = New System.Windows.Forms.RadioButton()
        Me.cboMaterial = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.ctlTabs = New System.Windows.Forms.TabControl()
        Me._ctlTabs_TabPage0 = New System.Windows.Forms.TabPage()
        Me.fraBHeadTypes = New System.Windows.Forms.GroupBox()
        Me.fraBBodyTypes = New System.Windows.Forms.GroupBox()
        Me.imgBBodyShoulderBody = New System.Windows.Forms.PictureBox()
        Me.imgBBodyReducedBody = New System.Windows.Forms.PictureBox()
        Me.imgBBodyReducedThread = New System.Windows.Forms.PictureBox()
        Me.imgBBodyShoulderThread = New System.Windows.Forms.PictureBox()
        Me.imgBBodyStandThread = New System.Windows.Forms.PictureBox()
        Me.imgBBodyStandBody = New System.Windows.Forms.PictureBox()
        Me.optBBodyReduced = New System.Windows.Forms.RadioButton()
        Me.optBBodyShoulder = New System.Windows.Forms.RadioButton()
        Me.optBBodyStandard = New System.Windows.Forms.RadioButton()
        Me.fraBParameters = New System.Windows.Forms.GroupBox()
        Me.lblBParamOverrideThreadLength = New System.Windows.Forms.Label()
        Me.txtBOverrideThreadLength = New System.Windows.Forms.TextBox()
        Me.cboBParamWeight = New System.Windows.Forms.ComboBox()
        Me.cboBParamBodyDiameter = New System.Windows.Forms.ComboBox()
        Me.cboBParamAddWasher = New System.Windows.Forms.ComboBox()
        Me.chkBParamAddWasher = New System.Windows.Forms.CheckBox()
        Me.cboBParamAddNut = New System.Windows.Forms.ComboBox()
        Me.chkBParamAddNut = New System.Windows.Forms.CheckBox()
        Me.cboBParamLength = New System.Windows.Forms.ComboBox()
        Me.cboBParamThreads = New System.Windows.Forms.ComboBox()
        Me.cboBParamNSize = New System.Windows.Forms.ComboBox()
        Me.cmdBParamNSizes = New System.Windows.Forms.Button()
        Me.lblBParamBodyDiameter = New System.Windows.Forms.Label()
        Me.lblBParamLength = New System.Windows.Forms.Label()
        Me.lblBParamThreads = New System.Windows.Forms.Label()
        Me.lblBParamNSize = New System.Windows.Forms.Label()
        Me.imgBParamDgmBot = New System.Windows.Forms.PictureBox()
        Me.imgBParamDgmMid = New System.Windows.Forms.PictureBox()
        Me.imgBParamDgmTop = New System.Windows.Forms.PictureBox()
        Me.fraBCosmeticThread = New System.Windows.Forms.GroupBox()
        Me.cboBCallout = New System.Windows.Forms.ComboBox()
        Me.chkBTransferCallout = New System.Windows.Forms.CheckBox()
        Me.chkBTransferThread = New System.Windows.Forms.CheckBox()
        Me.lblBCallout = New System.Windows.Forms.Label()
        Me._ctlTabs_TabPage1 = New System.Windows.Forms.TabPage()
        Me.fraSBodyTypes = New System.Windows.Forms.GroupBox()
        Me.imgSBodyReducedBody = New System.Windows.Forms.PictureBox()
        Me.imgSBodyReducedScrew = New System.Windows.Forms.PictureBox()
        Me.imgSBodyNoHead = New System.Windows.Forms.PictureBox()
        Me.imgSBodyShoulderScrew = New System.Windows.Forms.PictureBox()
        Me.imgSBodyShoulderBody = New System.Windows.Forms.PictureBox()
        Me.imgSBodyHexScrew = New System.Windows.Forms.PictureBox()
        Me.imgSBodyHexBody = New System.Windows.Forms.PictureBox()
        Me.optSBodyReduced = New System.Windows.Forms.RadioButton()
        Me.optSBodyNoBody = New System.Windows.Forms.RadioButton()
        Me.optSBodyShoulder = New System.Windows.Forms.RadioButton()
        Me.optSBodyStandard = New System.Windows.Forms.RadioButton()
        Me.fraSParameters = New System.Windows.Forms.GroupBox()
        Me.lblSParamOverrideThreadLength = New System.Windows.Forms.Label()
        Me.txtSOverrideThreadLength = New System.Windows.Forms.TextBox()
        Me.cboSBDiamBodyDiameter = New System.Windows.Forms.ComboBox()
        Me.cboSParamPointTypes = New System.Windows.Forms.ComboBox()
        Me.cboSParamLength = New System.Windows.Forms.ComboBox()
        Me.cboSParamThreads = New System.Windows.Forms.ComboBox()
        Me.cboSParamNSize = New System.Windows.Forms.ComboBox()
        Me.cmdSParamNSizes = New System.Windows.Forms.Button()
        Me.lblSParamBodyDiameter = New System.Windows.Forms.Label()
        Me.lblSParamPointTypes = New System.Windows.Forms.Label()
        Me.lblSParamLength = New System.Windows.Forms.Label()
        Me.lblSParamThreads = New System.Windows.Forms.Label()
        Me.lblSParamNSize = New System.Windows.Forms.Label()
        Me.imgSParamDgmBottom = New System.Windows.Forms.PictureBox()
        Me.imgSParamDgmTop = New System.Windows.Forms.PictureBox()
        Me.fraSCrossRecesses = New System.Windows.Forms.GroupBox()
        Me.fraSCosmeticThreads = New System.Windows.Forms.GroupBox()
        Me.cboSCallout = New System.Windows.Forms.ComboBox()
        Me.chkSTransferThread = New System.Windows.Forms.CheckBox()
        Me.chkSTransferCallout = New System.Windows.Forms.CheckBox()
        Me.lblSCallout = New System.Windows.Forms.Label()
        Me.fraSHeadTypes = New System.Windows.Forms.GroupBox()
        Me._ctlTabs_TabPage2 = New System.Windows.Forms.TabPage()
        Me.fraNTypes = New System.Windows.Forms.GroupBox()
        Me.fraNSize = New System.Windows.Forms.GroupBox()
        Me.cboNSizeThreads = New System.Windows.Forms.ComboBox()
        Me.cboNSizeNSize = New System.Windows.Forms.ComboBox()
        Me.imgNSizeStandard = New System.Windows.Forms.PictureBox()
        Me.cmdNSizeNSizes = New System.Windows.Forms.Button()
        Me.optNSizeHeavy = New System.Windows.Forms.RadioButton()
        Me.optNSizeStandard = New System.Windows.Forms.RadioButton()
        Me.lblNSizeThreads = New System.Windows.Forms.Label()
        Me.lblNSizeNSize = New System.Windows.Forms.Label()
        Me.optNSizeJam = New System.Windows.Forms.RadioButton()
        Me.imgNSizeHeavy = New System.Windows.Forms.PictureBox()
        Me.imgNSizeJam = New System.Windows.Forms.PictureBox()
        Me.fraNCosmeticThreads = New System.Windows.Forms.GroupBox()
        Me.cboNCallout = New System.Windows.Forms.ComboBox()
        Me.chkNTransferThread = New System.Windows.Forms.CheckBox()
        Me.chkNTransferCallout = New System.Windows.Forms.CheckBox()
        Me.lblNCallout = New System.Windows.Forms.Label()
        Me._ctlTabs_TabPage3 = New System.Windows.Forms.TabPage()
        Me.fraWTypes = New System.Windows.Forms.GroupBox()
        Me.fraWSize = New System.Windows.Forms.GroupBox()
        Me.cboWSizeNSize = New System.Windows.Forms.ComboBox()
        Me.lblWSizeNSize = New System.Windows.Forms.Label()
        Me.cmdWSizeNSizes = New System.Windows.Forms.Button()
        Me.optWSizeNarrow = New System.Windows.Forms.RadioButton()
        Me.optWSizeWide = New System.Windows.Forms.RadioButton()
        Me.optWSizeRegular = New System.Windows.Forms.RadioButton()
        Me._ctlTabs_TabPage4 = New System.Windows.Forms.TabPage()
        Me.fraPinsType = New System.Windows.Forms.GroupBox()
        Me.fraPSize = New System.Windows.Forms.GroupBox()
        Me.cboPSizeLength = New System.Windows.Forms.ComboBox()
        Me.cboPSizeNSize = New System.Windows.Forms.ComboBox()
        Me.cmdPParamNSizes = New System.Windows.Forms.Button()
        Me.lblPSizeLength = New System.Windows.Forms.Label()
        Me.lblPSizeNSize = New System.Windows.Forms.Label()
        Me._ctlTabs_TabPage5 = New System.Windows.Forms.TabPage()
        Me.fraRTypes = New System.Windows.Forms.GroupBox()
        Me.fraRSize = New System.Windows.Forms.GroupBox()
        Me.cboRSizeHousingDiameter = New System.Windows.Forms.ComboBox()
        Me.cboRSizeShaftDiameter = New System.Windows.Forms.ComboBox()
        Me.lblRSizeHousingDiameter = New System.Windows.Forms.Label()
        Me.lblRSizeShaftDiameter = New System.Windows.Forms.Label()
        Me.lblMaterial = New System.Windows.Forms.Label()
        Me.StatusBar = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ctlTabs.SuspendLayout()
        Me._ctlTabs_TabPage0.SuspendLayout()
        Me.fraBHeadTypes.SuspendLayout()
        Me.fraBBodyTypes.SuspendLayout()
        CType(Me.imgBBodyShoulderBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBBodyReducedBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBBodyReducedThread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBBodyShoulderThread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBBodyStandThread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBBodyStandBody, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraBParameters.SuspendLayout()
        CType(Me.imgBParamDgmBot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBParamDgmMid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBParamDgmTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraBCosmeticThread.SuspendLayout()
        Me._ctlTabs_TabPage1.SuspendLayout()
        Me.fraSBodyTypes.SuspendLayout()
        CType(Me.imgSBodyReducedBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSBodyReducedScrew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSBodyNoHead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSBodyShoulderScrew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSBodyShoulderBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSBodyHexScrew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSBodyHexBody, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraSParameters.SuspendLayout()
        CType(Me.imgSParamDgmBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSParamDgmTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraSCrossRecesses.SuspendLayout()
        Me.fraSCosmeticThreads.SuspendLayout()
        Me.fraSHeadTypes.SuspendLayout()
        Me._ctlTabs_TabPage2.SuspendLayout()
        Me.fraNTypes.SuspendLayout()
        Me.fraNSize.SuspendLayout()
        CType(Me.imgNSizeStandard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNSizeHeavy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNSizeJam, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraNCosmeticThreads.SuspendLayout()
        Me._ctlTabs_TabPage3.SuspendLayout()
        Me.fraWTypes.SuspendLayout()
        Me.fraWSize.SuspendLayout()
        Me._ctlTabs_TabPage4.SuspendLayout()
        Me.fraPinsType.SuspendLayout()
        Me.fraPSize.SuspendLayout()
        Me._ctlTabs_TabPage5.SuspendLayout()
        Me.fraRTypes.SuspendLayout()
        Me.fraRSize.SuspendLayout()
        Me.StatusBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'optBHeadRoundFin
        '
        resources.ApplyResources(Me.optBHeadRoundFin, "optBHeadRoundFin")
        Me.optBHeadRoundFin.BackColor = System.Drawing.SystemColors.Control
        Me.optBHeadRoundFin.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBHeadRoundFin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBHeadRoundFin.Name = "optBHeadRoundFin"
        Me.optBHeadRoundFin.TabStop = True
        Me.optBHeadRoundFin.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.optBHeadRoundFin, resources.GetString("optBHeadRoundFin.ToolTip"))
        Me.optBHeadRoundFin.UseVisualStyleBackColor = False
        '
        'optBHeadCounterSunk
        '
        resources.ApplyResources(Me.optBHeadCounterSunk, "optBHeadCounterSunk")
        Me.optBHeadCounterSunk.BackColor = System.Drawing.SystemColors.Control
        Me.optBHeadCounterSunk.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBHeadCounterSunk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBHeadCounterSunk.Name = "optBHeadCounterSunk"
        Me.optBHeadCounterSunk.TabStop = True
        Me.optBHeadCounterSunk.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.optBHeadCounterSunk, resources.GetString("optBHeadCounterSunk.ToolTip"))
        Me.optBHeadCounterSunk.UseVisualStyleBackColor = False
        '
        'optBHeadRoundSquare
        '
        resources.ApplyResources(Me.optBHeadRoundSquare, "optBHeadRoundSquare")
        Me.optBHeadRoundSquare.BackColor = System.Drawing.SystemColors.Control
        Me.optBHeadRoundSquare.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBHeadRoundSquare.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBHeadRoundSquare.Name = "optBHeadRoundSquare"
        Me.optBHeadRoundSquare.TabStop = True
        Me.optBHeadRoundSquare.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.optBHeadRoundSquare, resources.GetString("optBHeadRoundSquare.ToolTip"))
        Me.optBHeadRoundSquare.UseVisualStyleBackColor = False
        '
        'optBHeadRound
        '
        resources.ApplyResources(Me.optBHeadRound, "optBHeadRound")
        Me.optBHeadRound.BackColor = System.Drawing.SystemColors.Control
        Me.optBHeadRound.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBHeadRound.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBHeadRound.Name = "optBHeadRound"
        Me.optBHeadRound.TabStop = True
        Me.optBHeadRound.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.optBHeadRound, resources.GetString("optBHeadRound.ToolTip"))
        Me.optBHeadRound.UseVisualStyleBackColor = False
        '
        'optBHeadTHead
        '
        resources.ApplyResources(Me.optBHeadTHead, "optBHeadTHead")
        Me.optBHeadTHead.BackColor = System.Drawing.SystemColors.Control
        Me.optBHeadTHead.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBHeadTHead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBHeadTHead.Name = "optBHeadTHead"
        Me.optBHeadTHead.TabStop = True
        Me.optBHeadTHead.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.optBHeadTHead, resources.GetString("optBHeadTHead.ToolTip"))
        Me.optBHeadTHead.UseVisualStyleBackColor = False
        '
        'optBHeadSquare
        '
        resources.ApplyResources(Me.optBHeadSquare, "optBHeadSquare")
        Me.optBHeadSquare.BackColor = System.Drawing.SystemColors.Control
        Me.optBHeadSquare.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBHeadSquare.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBHeadSquare.Name = "optBHeadSquare"
        Me.optBHeadSquare.TabStop = True
        Me.optBHeadSquare.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.optBHeadSquare, resources.GetString("optBHeadSquare.ToolTip"))
        Me.optBHeadSquare.UseVisualStyleBackColor = False
        '
        'optBHeadHexStruct
        '
        resources.ApplyResources(Me.optBHeadHexStruct, "optBHeadHexStruct")
        Me.optBHeadHexStruct.BackColor = System.Drawing.SystemColors.Control
        Me.optBHeadHexStruct.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBHeadHexStruct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBHeadHexStruct.Name = "optBHeadHexStruct"
        Me.optBHeadHexStruct.TabStop = True
        Me.optBHeadHexStruct.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.optBHeadHexStruct, resources.GetString("optBHeadHexStruct.ToolTip"))
        Me.optBHeadHexStruct.UseVisualStyleBackColor = False
        '
        'optBHeadHex
        '
        resources.ApplyResources(Me.optBHeadHex, "optBHeadHex")
        Me.optBHeadHex.BackColor = System.Drawing.SystemColors.Control
        Me.optBHeadHex.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBHeadHex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBHeadHex.Name = "optBHeadHex"
        Me.optBHeadHex.TabStop = True
        Me.optBHeadHex.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.optBHeadHex, resources.GetString("optBHeadHex.ToolTip"))
        Me.optBHeadHex.UseVisualStyleBackColor = False
        '
        'optSHeadNone
        '
        resources.ApplyResources(Me.optSHeadNone, "optSHeadNone")
        Me.optSHeadNone.BackColor = System.Drawing.SystemColors.Control
        Me.optSHeadNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSHeadNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSHeadNone.Name = "optSHeadNone"
        Me.optSHeadNone.TabStop = True
        Me.optSHeadNone.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSHeadNone, resources.GetString("optSHeadNone.ToolTip"))
        Me.optSHeadNone.UseVisualStyleBackColor = False
        '
        'optSHeadThumb
        '
        resources.ApplyResources(Me.optSHeadThumb, "optSHeadThumb")
        Me.optSHeadThumb.BackColor = System.Drawing.SystemColors.Control
        Me.optSHeadThumb.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSHeadThumb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSHeadThumb.Name = "optSHeadThumb"
        Me.optSHeadThumb.TabStop = True
        Me.optSHeadThumb.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSHeadThumb, resources.GetString("optSHeadThumb.ToolTip"))
        Me.optSHeadThumb.UseVisualStyleBackColor = False
        '
        'optSHeadWing
        '
        resources.ApplyResources(Me.optSHeadWing, "optSHeadWing")
        Me.optSHeadWing.BackColor = System.Drawing.SystemColors.Control
        Me.optSHeadWing.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSHeadWing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSHeadWing.Name = "optSHeadWing"
        Me.optSHeadWing.TabStop = True
        Me.optSHeadWing.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSHeadWing, resources.GetString("optSHeadWing.ToolTip"))
        Me.optSHeadWing.UseVisualStyleBackColor = False
        '
        'optSHeadOval
        '
        resources.ApplyResources(Me.optSHeadOval, "optSHeadOval")
        Me.optSHeadOval.BackColor = System.Drawing.SystemColors.Control
        Me.optSHeadOval.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSHeadOval.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSHeadOval.Name = "optSHeadOval"
        Me.optSHeadOval.TabStop = True
        Me.optSHeadOval.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSHeadOval, resources.GetString("optSHeadOval.ToolTip"))
        Me.optSHeadOval.UseVisualStyleBackColor = False
        '
        'optSHeadCountersunk
        '
        resources.ApplyResources(Me.optSHeadCountersunk, "optSHeadCountersunk")
        Me.optSHeadCountersunk.BackColor = System.Drawing.SystemColors.Control
        Me.optSHeadCountersunk.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSHeadCountersunk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSHeadCountersunk.Name = "optSHeadCountersunk"
        Me.optSHeadCountersunk.TabStop = True
        Me.optSHeadCountersunk.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSHeadCountersunk, resources.GetString("optSHeadCountersunk.ToolTip"))
        Me.optSHeadCountersunk.UseVisualStyleBackColor = False
        '
        'optSHeadSocket
        '
        resources.ApplyResources(Me.optSHeadSocket, "optSHeadSocket")
        Me.optSHeadSocket.BackColor = System.Drawing.SystemColors.Control
        Me.optSHeadSocket.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSHeadSocket.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSHeadSocket.Name = "optSHeadSocket"
        Me.optSHeadSocket.TabStop = True
        Me.optSHeadSocket.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSHeadSocket, resources.GetString("optSHeadSocket.ToolTip"))
        Me.optSHeadSocket.UseVisualStyleBackColor = False
        '
        'optSHeadRound
        '
        resources.ApplyResources(Me.optSHeadRound, "optSHeadRound")
        Me.optSHeadRound.BackColor = System.Drawing.SystemColors.Control
        Me.optSHeadRound.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSHeadRound.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSHeadRound.Name = "optSHeadRound"
        Me.optSHeadRound.TabStop = True
        Me.optSHeadRound.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSHeadRound, resources.GetString("optSHeadRound.ToolTip"))
        Me.optSHeadRound.UseVisualStyleBackColor = False
        '
        'optSHeadPan
        '
        resources.ApplyResources(Me.optSHeadPan, "optSHeadPan")
        Me.optSHeadPan.BackColor = System.Drawing.SystemColors.Control
        Me.optSHeadPan.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSHeadPan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSHeadPan.Name = "optSHeadPan"
        Me.optSHeadPan.TabStop = True
        Me.optSHeadPan.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSHeadPan, resources.GetString("optSHeadPan.ToolTip"))
        Me.optSHeadPan.UseVisualStyleBackColor = False
        '
        'optSHeadFillister
        '
        resources.ApplyResources(Me.optSHeadFillister, "optSHeadFillister")
        Me.optSHeadFillister.BackColor = System.Drawing.SystemColors.Control
        Me.optSHeadFillister.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSHeadFillister.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSHeadFillister.Name = "optSHeadFillister"
        Me.optSHeadFillister.TabStop = True
        Me.optSHeadFillister.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSHeadFillister, resources.GetString("optSHeadFillister.ToolTip"))
        Me.optSHeadFillister.UseVisualStyleBackColor = False
        '
        'optSHeadCheese
        '
        resources.ApplyResources(Me.optSHeadCheese, "optSHeadCheese")
        Me.optSHeadCheese.BackColor = System.Drawing.SystemColors.Control
        Me.optSHeadCheese.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSHeadCheese.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSHeadCheese.Name = "optSHeadCheese"
        Me.optSHeadCheese.TabStop = True
        Me.optSHeadCheese.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSHeadCheese, resources.GetString("optSHeadCheese.ToolTip"))
        Me.optSHeadCheese.UseVisualStyleBackColor = False
        '
        'optSHeadFlange
        '
        resources.ApplyResources(Me.optSHeadFlange, "optSHeadFlange")
        Me.optSHeadFlange.BackColor = System.Drawing.SystemColors.Control
        Me.optSHeadFlange.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSHeadFlange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSHeadFlange.Name = "optSHeadFlange"
        Me.optSHeadFlange.TabStop = True
        Me.optSHeadFlange.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSHeadFlange, resources.GetString("optSHeadFlange.ToolTip"))
        Me.optSHeadFlange.UseVisualStyleBackColor = False
        '
        'optSHeadWasher
        '
        resources.ApplyResources(Me.optSHeadWasher, "optSHeadWasher")
        Me.optSHeadWasher.BackColor = System.Drawing.SystemColors.Control
        Me.optSHeadWasher.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSHeadWasher.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSHeadWasher.Name = "optSHeadWasher"
        Me.optSHeadWasher.TabStop = True
        Me.optSHeadWasher.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSHeadWasher, resources.GetString("optSHeadWasher.ToolTip"))
        Me.optSHeadWasher.UseVisualStyleBackColor = False
        '
        'optSHeadHex
        '
        resources.ApplyResources(Me.optSHeadHex, "optSHeadHex")
        Me.optSHeadHex.BackColor = System.Drawing.SystemColors.Control
        Me.optSHeadHex.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSHeadHex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSHeadHex.Name = "optSHeadHex"
        Me.optSHeadHex.TabStop = True
        Me.optSHeadHex.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSHeadHex, resources.GetString("optSHeadHex.ToolTip"))
        Me.optSHeadHex.UseVisualStyleBackColor = False
        '
        'optSCrossType1
        '
        resources.ApplyResources(Me.optSCrossType1, "optSCrossType1")
        Me.optSCrossType1.BackColor = System.Drawing.SystemColors.Control
        Me.optSCrossType1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSCrossType1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSCrossType1.Name = "optSCrossType1"
        Me.optSCrossType1.TabStop = True
        Me.optSCrossType1.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSCrossType1, resources.GetString("optSCrossType1.ToolTip"))
        Me.optSCrossType1.UseVisualStyleBackColor = False
        '
        'optSCrossType2
        '
        resources.ApplyResources(Me.optSCrossType2, "optSCrossType2")
        Me.optSCrossType2.BackColor = System.Drawing.SystemColors.Control
        Me.optSCrossType2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSCrossType2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSCrossType2.Name = "optSCrossType2"
        Me.optSCrossType2.TabStop = True
        Me.optSCrossType2.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSCrossType2, resources.GetString("optSCrossType2.ToolTip"))
        Me.optSCrossType2.UseVisualStyleBackColor = False
        '
        'optSCrossHex
        '
        resources.ApplyResources(Me.optSCrossHex, "optSCrossHex")
        Me.optSCrossHex.BackColor = System.Drawing.SystemColors.Control
        Me.optSCrossHex.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSCrossHex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSCrossHex.Name = "optSCrossHex"
        Me.optSCrossHex.TabStop = True
        Me.optSCrossHex.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSCrossHex, resources.GetString("optSCrossHex.ToolTip"))
        Me.optSCrossHex.UseVisualStyleBackColor = False
        '
        'optSCrossType3
        '
        resources.ApplyResources(Me.optSCrossType3, "optSCrossType3")
        Me.optSCrossType3.BackColor = System.Drawing.SystemColors.Control
        Me.optSCrossType3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSCrossType3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSCrossType3.Name = "optSCrossType3"
        Me.optSCrossType3.TabStop = True
        Me.optSCrossType3.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSCrossType3, resources.GetString("optSCrossType3.ToolTip"))
        Me.optSCrossType3.UseVisualStyleBackColor = False
        '
        'optSCrossType1A
        '
        resources.ApplyResources(Me.optSCrossType1A, "optSCrossType1A")
        Me.optSCrossType1A.BackColor = System.Drawing.SystemColors.Control
        Me.optSCrossType1A.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSCrossType1A.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSCrossType1A.Name = "optSCrossType1A"
        Me.optSCrossType1A.TabStop = True
        Me.optSCrossType1A.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSCrossType1A, resources.GetString("optSCrossType1A.ToolTip"))
        Me.optSCrossType1A.UseVisualStyleBackColor = False
        '
        'optSCrossSlot
        '
        resources.ApplyResources(Me.optSCrossSlot, "optSCrossSlot")
        Me.optSCrossSlot.BackColor = System.Drawing.SystemColors.Control
        Me.optSCrossSlot.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSCrossSlot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSCrossSlot.Name = "optSCrossSlot"
        Me.optSCrossSlot.TabStop = True
        Me.optSCrossSlot.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.optSCrossSlot, resources.GetString("optSCrossSlot.ToolTip"))
        Me.optSCrossSlot.UseVisualStyleBackColor = False
        '
        'optNTypesStandard
        '
        resources.ApplyResources(Me.optNTypesStandard, "optNTypesStandard")
        Me.optNTypesStandard.BackColor = System.Drawing.SystemColors.Control
        Me.optNTypesStandard.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNTypesStandard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNTypesStandard.Name = "optNTypesStandard"
        Me.optNTypesStandard.TabStop = True
        Me.optNTypesStandard.Tag = "2"
        Me.ToolTip1.SetToolTip(Me.optNTypesStandard, resources.GetString("optNTypesStandard.ToolTip"))
        Me.optNTypesStandard.UseVisualStyleBackColor = False
        '
        'optNTypesWasherFace
        '
        resources.ApplyResources(Me.optNTypesWasherFace, "optNTypesWasherFace")
        Me.optNTypesWasherFace.BackColor = System.Drawing.SystemColors.Control
        Me.optNTypesWasherFace.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNTypesWasherFace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNTypesWasherFace.Name = "optNTypesWasherFace"
        Me.optNTypesWasherFace.TabStop = True
        Me.optNTypesWasherFace.Tag = "2"
        Me.ToolTip1.SetToolTip(Me.optNTypesWasherFace, resources.GetString("optNTypesWasherFace.ToolTip"))
        Me.optNTypesWasherFace.UseVisualStyleBackColor = False
        '
        'optNTypesInsertLocking
        '
        resources.ApplyResources(Me.optNTypesInsertLocking, "optNTypesInsertLocking")
        Me.optNTypesInsertLocking.BackColor = System.Drawing.SystemColors.Control
        Me.optNTypesInsertLocking.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNTypesInsertLocking.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNTypesInsertLocking.Name = "optNTypesInsertLocking"
        Me.optNTypesInsertLocking.TabStop = True
        Me.optNTypesInsertLocking.Tag = "2"
        Me.ToolTip1.SetToolTip(Me.optNTypesInsertLocking, resources.GetString("optNTypesInsertLocking.ToolTip"))
        Me.optNTypesInsertLocking.UseVisualStyleBackColor = False
        '
        'optNTypesSelfLocking
        '
        resources.ApplyResources(Me.optNTypesSelfLocking, "optNTypesSelfLocking")
        Me.optNTypesSelfLocking.BackColor = System.Drawing.SystemColors.Control
        Me.optNTypesSelfLocking.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNTypesSelfLocking.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNTypesSelfLocking.Name = "optNTypesSelfLocking"
        Me.optNTypesSelfLocking.TabStop = True
        Me.optNTypesSelfLocking.Tag = "2"
        Me.ToolTip1.SetToolTip(Me.optNTypesSelfLocking, resources.GetString("optNTypesSelfLocking.ToolTip"))
        Me.optNTypesSelfLocking.UseVisualStyleBackColor = False
        '
        'optNTypesCastle
        '
        resources.ApplyResources(Me.optNTypesCastle, "optNTypesCastle")
        Me.optNTypesCastle.BackColor = System.Drawing.SystemColors.Control
        Me.optNTypesCastle.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNTypesCastle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNTypesCastle.Name = "optNTypesCastle"
        Me.optNTypesCastle.TabStop = True
        Me.optNTypesCastle.Tag = "2"
        Me.ToolTip1.SetToolTip(Me.optNTypesCastle, resources.GetString("optNTypesCastle.ToolTip"))
        Me.optNTypesCastle.UseVisualStyleBackColor = False
        '
        'optNTypesDome
        '
        resources.ApplyResources(Me.optNTypesDome, "optNTypesDome")
        Me.optNTypesDome.BackColor = System.Drawing.SystemColors.Control
        Me.optNTypesDome.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNTypesDome.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNTypesDome.Name = "optNTypesDome"
        Me.optNTypesDome.TabStop = True
        Me.optNTypesDome.Tag = "2"
        Me.ToolTip1.SetToolTip(Me.optNTypesDome, resources.GetString("optNTypesDome.ToolTip"))
        Me.optNTypesDome.UseVisualStyleBackColor = False
        '
        'optNTypesWing
        '
        resources.ApplyResources(Me.optNTypesWing, "optNTypesWing")
        Me.optNTypesWing.BackColor = System.Drawing.SystemColors.Control
        Me.optNTypesWing.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNTypesWing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNTypesWing.Name = "optNTypesWing"
        Me.optNTypesWing.TabStop = True
        Me.optNTypesWing.Tag = "2"
        Me.ToolTip1.SetToolTip(Me.optNTypesWing, resources.GetString("optNTypesWing.ToolTip"))
        Me.optNTypesWing.UseVisualStyleBackColor = False
        '
        'optNTypesSquare
        '
        resources.ApplyResources(Me.optNTypesSquare, "optNTypesSquare")
        Me.optNTypesSquare.BackColor = System.Drawing.SystemColors.Control
        Me.optNTypesSquare.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNTypesSquare.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNTypesSquare.Name = "optNTypesSquare"
        Me.optNTypesSquare.TabStop = True
        Me.optNTypesSquare.Tag = "2"
        Me.ToolTip1.SetToolTip(Me.optNTypesSquare, resources.GetString("optNTypesSquare.ToolTip"))
        Me.optNTypesSquare.UseVisualStyleBackColor = False
        '
        'optWTypesSquare
        '
        resources.ApplyResources(Me.optWTypesSquare, "optWTypesSquare")
        Me.optWTypesSquare.BackColor = System.Drawing.SystemColors.Control
        Me.optWTypesSquare.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWTypesSquare.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWTypesSquare.Name = "optWTypesSquare"
        Me.optWTypesSquare.TabStop = True
        Me.optWTypesSquare.Tag = "3"
        Me.ToolTip1.SetToolTip(Me.optWTypesSquare, resources.GetString("optWTypesSquare.ToolTip"))
        Me.optWTypesSquare.UseVisualStyleBackColor = False
        '
        'optWTypesCrinkle
        '
        resources.ApplyResources(Me.optWTypesCrinkle, "optWTypesCrinkle")
        Me.optWTypesCrinkle.BackColor = System.Drawing.SystemColors.Control
        Me.optWTypesCrinkle.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWTypesCrinkle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWTypesCrinkle.Name = "optWTypesCrinkle"
        Me.optWTypesCrinkle.TabStop = True
        Me.optWTypesCrinkle.Tag = "3"
        Me.ToolTip1.SetToolTip(Me.optWTypesCrinkle, resources.GetString("optWTypesCrinkle.ToolTip"))
        Me.optWTypesCrinkle.UseVisualStyleBackColor = False
        '
        'optWTypesITeeth
        '
        resources.ApplyResources(Me.optWTypesITeeth, "optWTypesITeeth")
        Me.optWTypesITeeth.BackColor = System.Drawing.SystemColors.Control
        Me.optWTypesITeeth.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWTypesITeeth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWTypesITeeth.Name = "optWTypesITeeth"
        Me.optWTypesITeeth.TabStop = True
        Me.optWTypesITeeth.Tag = "3"
        Me.ToolTip1.SetToolTip(Me.optWTypesITeeth, resources.GetString("optWTypesITeeth.ToolTip"))
        Me.optWTypesITeeth.UseVisualStyleBackColor = False
        '
        'optWTypesETeeth
        '
        resources.ApplyResources(Me.optWTypesETeeth, "optWTypesETeeth")
        Me.optWTypesETeeth.BackColor = System.Drawing.SystemColors.Control
        Me.optWTypesETeeth.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWTypesETeeth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWTypesETeeth.Name = "optWTypesETeeth"
        Me.optWTypesETeeth.TabStop = True
        Me.optWTypesETeeth.Tag = "3"
        Me.ToolTip1.SetToolTip(Me.optWTypesETeeth, resources.GetString("optWTypesETeeth.ToolTip"))
        Me.optWTypesETeeth.UseVisualStyleBackColor = False
        '
        'optWTypesRoundTaper
        '
        resources.ApplyResources(Me.optWTypesRoundTaper, "optWTypesRoundTaper")
        Me.optWTypesRoundTaper.BackColor = System.Drawing.SystemColors.Control
        Me.optWTypesRoundTaper.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWTypesRoundTaper.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWTypesRoundTaper.Name = "optWTypesRoundTaper"
        Me.optWTypesRoundTaper.TabStop = True
        Me.optWTypesRoundTaper.Tag = "3"
        Me.ToolTip1.SetToolTip(Me.optWTypesRoundTaper, resources.GetString("optWTypesRoundTaper.ToolTip"))
        Me.optWTypesRoundTaper.UseVisualStyleBackColor = False
        '
        'optWTypesDoubleCoil
        '
        resources.ApplyResources(Me.optWTypesDoubleCoil, "optWTypesDoubleCoil")
        Me.optWTypesDoubleCoil.BackColor = System.Drawing.SystemColors.Control
        Me.optWTypesDoubleCoil.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWTypesDoubleCoil.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWTypesDoubleCoil.Name = "optWTypesDoubleCoil"
        Me.optWTypesDoubleCoil.TabStop = True
        Me.optWTypesDoubleCoil.Tag = "3"
        Me.ToolTip1.SetToolTip(Me.optWTypesDoubleCoil, resources.GetString("optWTypesDoubleCoil.ToolTip"))
        Me.optWTypesDoubleCoil.UseVisualStyleBackColor = False
        '
        'optWTypesSingleCoil
        '
        resources.ApplyResources(Me.optWTypesSingleCoil, "optWTypesSingleCoil")
        Me.optWTypesSingleCoil.BackColor = System.Drawing.SystemColors.Control
        Me.optWTypesSingleCoil.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWTypesSingleCoil.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWTypesSingleCoil.Name = "optWTypesSingleCoil"
        Me.optWTypesSingleCoil.TabStop = True
        Me.optWTypesSingleCoil.Tag = "3"
        Me.ToolTip1.SetToolTip(Me.optWTypesSingleCoil, resources.GetString("optWTypesSingleCoil.ToolTip"))
        Me.optWTypesSingleCoil.UseVisualStyleBackColor = False
        '
        'optWTypesPlain
        '
        resources.ApplyResources(Me.optWTypesPlain, "optWTypesPlain")
        Me.optWTypesPlain.BackColor = System.Drawing.SystemColors.Control
        Me.optWTypesPlain.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWTypesPlain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWTypesPlain.Name = "optWTypesPlain"
        Me.optWTypesPlain.TabStop = True
        Me.optWTypesPlain.Tag = "3"
        Me.ToolTip1.SetToolTip(Me.optWTypesPlain, resources.GetString("optWTypesPlain.ToolTip"))
        Me.optWTypesPlain.UseVisualStyleBackColor = False
        '
        'optWTypesChamfered
        '
        resources.ApplyResources(Me.optWTypesChamfered, "optWTypesChamfered")
        Me.optWTypesChamfered.BackColor = System.Drawing.SystemColors.Control
        Me.optWTypesChamfered.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWTypesChamfered.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWTypesChamfered.Name = "optWTypesChamfered"
        Me.optWTypesChamfered.TabStop = True
        Me.optWTypesChamfered.Tag = "3"
        Me.ToolTip1.SetToolTip(Me.optWTypesChamfered, resources.GetString("optWTypesChamfered.ToolTip"))
        Me.optWTypesChamfered.UseVisualStyleBackColor = False
        '
        'optPTypesGrooved
        '
        resources.ApplyResources(Me.optPTypesGrooved, "optPTypesGrooved")
        Me.optPTypesGrooved.BackColor = System.Drawing.SystemColors.Control
        Me.optPTypesGrooved.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPTypesGrooved.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPTypesGrooved.Name = "optPTypesGrooved"
        Me.optPTypesGrooved.TabStop = True
        Me.optPTypesGrooved.Tag = "4"
        Me.ToolTip1.SetToolTip(Me.optPTypesGrooved, resources.GetString("optPTypesGrooved.ToolTip"))
        Me.optPTypesGrooved.UseVisualStyleBackColor = False
        '
        'optPTypesSpring
        '
        resources.ApplyResources(Me.optPTypesSpring, "optPTypesSpring")
        Me.optPTypesSpring.BackColor = System.Drawing.SystemColors.Control
        Me.optPTypesSpring.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPTypesSpring.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPTypesSpring.Name = "optPTypesSpring"
        Me.optPTypesSpring.TabStop = True
        Me.optPTypesSpring.Tag = "4"
        Me.ToolTip1.SetToolTip(Me.optPTypesSpring, resources.GetString("optPTypesSpring.ToolTip"))
        Me.optPTypesSpring.UseVisualStyleBackColor = False
        '
        'optPTypesTaper
        '
        resources.ApplyResources(Me.optPTypesTaper, "optPTypesTaper")
        Me.optPTypesTaper.BackColor = System.Drawing.SystemColors.Control
        Me.optPTypesTaper.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPTypesTaper.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPTypesTaper.Name = "optPTypesTaper"
        Me.optPTypesTaper.TabStop = True
        Me.optPTypesTaper.Tag = "4"
        Me.ToolTip1.SetToolTip(Me.optPTypesTaper, resources.GetString("optPTypesTaper.ToolTip"))
        Me.optPTypesTaper.UseVisualStyleBackColor = False
        '
        'optPTypesCotter
        '
        resources.ApplyResources(Me.optPTypesCotter, "optPTypesCotter")
        Me.optPTypesCotter.BackColor = System.Drawing.SystemColors.Control
        Me.optPTypesCotter.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPTypesCotter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPTypesCotter.Name = "optPTypesCotter"
        Me.optPTypesCotter.TabStop = True
        Me.optPTypesCotter.Tag = "4"
        Me.ToolTip1.SetToolTip(Me.optPTypesCotter, resources.GetString("optPTypesCotter.ToolTip"))
        Me.optPTypesCotter.UseVisualStyleBackColor = False
        '
        'optPTypesParallel
        '
        resources.ApplyResources(Me.optPTypesParallel, "optPTypesParallel")
        Me.optPTypesParallel.BackColor = System.Drawing.SystemColors.Control
        Me.optPTypesParallel.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPTypesParallel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPTypesParallel.Name = "optPTypesParallel"
        Me.optPTypesParallel.TabStop = True
        Me.optPTypesParallel.Tag = "4"
        Me.ToolTip1.SetToolTip(Me.optPTypesParallel, resources.GetString("optPTypesParallel.ToolTip"))
        Me.optPTypesParallel.UseVisualStyleBackColor = False
        '
        'optRTypesESL
        '
        resources.ApplyResources(Me.optRTypesESL, "optRTypesESL")
        Me.optRTypesESL.BackColor = System.Drawing.SystemColors.Control
        Me.optRTypesESL.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRTypesESL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRTypesESL.Name = "optRTypesESL"
        Me.optRTypesESL.TabStop = True
        Me.optRTypesESL.Tag = "5"
        Me.ToolTip1.SetToolTip(Me.optRTypesESL, resources.GetString("optRTypesESL.ToolTip"))
        Me.optRTypesESL.UseVisualStyleBackColor = False
        '
        'optRTypesISL
        '
        resources.ApplyResources(Me.optRTypesISL, "optRTypesISL")
        Me.optRTypesISL.BackColor = System.Drawing.SystemColors.Control
        Me.optRTypesISL.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRTypesISL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRTypesISL.Name = "optRTypesISL"
        Me.optRTypesISL.TabStop = True
        Me.optRTypesISL.Tag = "5"
        Me.ToolTip1.SetToolTip(Me.optRTypesISL, resources.GetString("optRTypesISL.ToolTip"))
        Me.optRTypesISL.UseVisualStyleBackColor = False
        '
        'optRTypesERing
        '
        resources.ApplyResources(Me.optRTypesERing, "optRTypesERing")
        Me.optRTypesERing.BackColor = System.Drawing.SystemColors.Control
        Me.optRTypesERing.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRTypesERing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRTypesERing.Name = "optRTypesERing"
        Me.optRTypesERing.TabStop = True
        Me.optRTypesERing.Tag = "5"
        Me.ToolTip1.SetToolTip(Me.optRTypesERing, resources.GetString("optRTypesERing.ToolTip"))
        Me.optRTypesERing.UseVisualStyleBackColor = False
        '
        'optRTypesInternal
        '
        resources.ApplyResources(Me.optRTypesInternal, "optRTypesInternal")
        Me.optRTypesInternal.BackColor = System.Drawing.SystemColors.Control
        Me.optRTypesInternal.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRTypesInternal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRTypesInternal.Name = "optRTypesInternal"
        Me.optRTypesInternal.TabStop = True
        Me.optRTypesInternal.Tag = "5"
        Me.ToolTip1.SetToolTip(Me.optRTypesInternal, resources.GetString("optRTypesInternal.ToolTip"))
        Me.optRTypesInternal.UseVisualStyleBackColor = False
        '
        'optRTypesLugExternal
        '
        resources.ApplyResources(Me.optRTypesLugExternal, "optRTypesLugExternal")
        Me.optRTypesLugExternal.BackColor = System.Drawing.SystemColors.Control
        Me.optRTypesLugExternal.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRTypesLugExternal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRTypesLugExternal.Name = "optRTypesLugExternal"
        Me.optRTypesLugExternal.TabStop = True
        Me.optRTypesLugExternal.Tag = "5"
        Me.ToolTip1.SetToolTip(Me.optRTypesLugExternal, resources.GetString("optRTypesLugExternal.ToolTip"))
        Me.optRTypesLugExternal.UseVisualStyleBackColor = False
        '
        'optRTypesExternal
        '
        resources.ApplyResources(Me.optRTypesExternal, "optRTypesExternal")
        Me.optRTypesExternal.BackColor = System.Drawing.SystemColors.Control
        Me.optRTypesExternal.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRTypesExternal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRTypesExternal.Name = "optRTypesExternal"
        Me.optRTypesExternal.TabStop = True
        Me.optRTypesExternal.Tag = "5"
        Me.ToolTip1.SetToolTip(Me.optRTypesExternal, resources.GetString("optRTypesExternal.ToolTip"))
        Me.optRTypesExternal.UseVisualStyleBackColor = False
        '
        'optMetric
        '
        Me.optMetric.BackColor = System.Drawing.SystemColors.Control
        Me.optMetric.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.optMetric, "optMetric")
        Me.optMetric.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMetric.Name = "optMetric"
        Me.optMetric.TabStop = True
        Me.optMetric.UseVisualStyleBackColor = False
        '
        'optEnglish
        '
        Me.optEnglish.BackColor = System.Drawing.SystemColors.Control
        Me.optEnglish.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.optEnglish, "optEnglish")
        Me.optEnglish.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEnglish.Name = "optEnglish"
        Me.optEnglish.TabStop = True
        Me.optEnglish.UseVisualStyleBackColor = False
        '
        'cboMaterial
        '
        Me.cboMaterial.BackColor = System.Drawing.SystemColors.Window
        Me.cboMaterial.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboMaterial, "cboMaterial")
        Me.cboMaterial.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboMaterial.Name = "cboMaterial"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdOK, "cmdOK")
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'ctlTabs
        '
        resources.ApplyResources(Me.ctlTabs, "ctlTabs")
        Me.ctlTabs.Controls.Add(Me._ctlTabs_TabPage0)
        Me.ctlTabs.Controls.Add(Me._ctlTabs_TabPage1)
        Me.ctlTabs.Controls.Add(Me._ctlTabs_TabPage2)
        Me.ctlTabs.Controls.Add(Me._ctlTabs_TabPage3)
        Me.ctlTabs.Controls.Add(Me._ctlTabs_TabPage4)
        Me.ctlTabs.Controls.Add(Me._ctlTabs_TabPage5)
        Me.ctlTabs.Name = "ctlTabs"
        Me.ctlTabs.SelectedIndex = 0
        '
        '_ctlTabs_TabPage0
        '
        Me._ctlTabs_TabPage0.Controls.Add(Me.fraBHeadTypes)
        Me._ctlTabs_TabPage0.Controls.Add(Me.fraBBodyTypes)
        Me._ctlTabs_TabPage0.Controls.Add(Me.fraBParameters)
        Me._ctlTabs_TabPage0.Controls.Add(Me.fraBCosmeticThread)
        resources.ApplyResources(Me._ctlTabs_TabPage0, "_ctlTabs_TabPage0")
        Me._ctlTabs_TabPage0.Name = "_ctlTabs_TabPage0"
        '
        'fraBHeadTypes
        '
        Me.fraBHeadTypes.BackColor = System.Drawing.SystemColors.Control
        Me.fraBHeadTypes.Controls.Add(Me.optBHeadRoundFin)
        Me.fraBHeadTypes.Controls.Add(Me.optBHeadCounterSunk)
        Me.fraBHeadTypes.Controls.Add(Me.optBHeadRoundSquare)
        Me.fraBHeadTypes.Controls.Add(Me.optBHeadRound)
        Me.fraBHeadTypes.Controls.Add(Me.optBHeadTHead)
        Me.fraBHeadTypes.Controls.Add(Me.optBHeadSquare)
        Me.fraBHeadTypes.Controls.Add(Me.optBHeadHexStruct)
        Me.fraBHeadTypes.Controls.Add(Me.optBHeadHex)
        resources.ApplyResources(Me.fraBHeadTypes, "fraBHeadTypes")
        Me.fraBHeadTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraBHeadTypes.Name = "fraBHeadTypes"
        Me.fraBHeadTypes.TabStop = False
        '
        'fraBBodyTypes
        '
        Me.fraBBodyTypes.BackColor = System.Drawing.SystemColors.Control
        Me.fraBBodyTypes.Controls.Add(Me.imgBBodyShoulderBody)
        Me.fraBBodyTypes.Controls.Add(Me.imgBBodyReducedBody)
        Me.fraBBodyTypes.Controls.Add(Me.imgBBodyReducedThread)
        Me.fraBBodyTypes.Controls.Add(Me.imgBBodyShoulderThread)
        Me.fraBBodyTypes.Controls.Add(Me.imgBBodyStandThread)
        Me.fraBBodyTypes.Controls.Add(Me.imgBBodyStandBody)
        Me.fraBBodyTypes.Controls.Add(Me.optBBodyReduced)
        Me.fraBBodyTypes.Controls.Add(Me.optBBodyShoulder)
        Me.fraBBodyTypes.Controls.Add(Me.optBBodyStandard)
        resources.ApplyResources(Me.fraBBodyTypes, "fraBBodyTypes")
        Me.fraBBodyTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraBBodyTypes.Name = "fraBBodyTypes"
        Me.fraBBodyTypes.TabStop = False
        '
        'imgBBodyShoulderBody
        '
        Me.imgBBodyShoulderBody.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgBBodyShoulderBody, "imgBBodyShoulderBody")
        Me.imgBBodyShoulderBody.Name = "imgBBodyShoulderBody"
        Me.imgBBodyShoulderBody.TabStop = False
        '
        'imgBBodyReducedBody
        '
        Me.imgBBodyReducedBody.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgBBodyReducedBody, "imgBBodyReducedBody")
        Me.imgBBodyReducedBody.Name = "imgBBodyReducedBody"
        Me.imgBBodyReducedBody.TabStop = False
        '
        'imgBBodyReducedThread
        '
        Me.imgBBodyReducedThread.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgBBodyReducedThread, "imgBBodyReducedThread")
        Me.imgBBodyReducedThread.Name = "imgBBodyReducedThread"
        Me.imgBBodyReducedThread.TabStop = False
        '
        'imgBBodyShoulderThread
        '
        Me.imgBBodyShoulderThread.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgBBodyShoulderThread, "imgBBodyShoulderThread")
        Me.imgBBodyShoulderThread.Name = "imgBBodyShoulderThread"
        Me.imgBBodyShoulderThread.TabStop = False
        '
        'imgBBodyStandThread
        '
        Me.imgBBodyStandThread.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgBBodyStandThread, "imgBBodyStandThread")
        Me.imgBBodyStandThread.Name = "imgBBodyStandThread"
        Me.imgBBodyStandThread.TabStop = False
        '
        'imgBBodyStandBody
        '
        Me.imgBBodyStandBody.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgBBodyStandBody, "imgBBodyStandBody")
        Me.imgBBodyStandBody.Name = "imgBBodyStandBody"
        Me.imgBBodyStandBody.TabStop = False
        '
        'optBBodyReduced
        '
        Me.optBBodyReduced.BackColor = System.Drawing.SystemColors.Control
        Me.optBBodyReduced.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.optBBodyReduced, "optBBodyReduced")
        Me.optBBodyReduced.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBBodyReduced.Name = "optBBodyReduced"
        Me.optBBodyReduced.Tag = "0"
        Me.optBBodyReduced.UseVisualStyleBackColor = False
        '
        'optBBodyShoulder
        '
        Me.optBBodyShoulder.BackColor = System.Drawing.SystemColors.Control
        Me.optBBodyShoulder.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.optBBodyShoulder, "optBBodyShoulder")
        Me.optBBodyShoulder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBBodyShoulder.Name = "optBBodyShoulder"
        Me.optBBodyShoulder.Tag = "0"
        Me.optBBodyShoulder.UseVisualStyleBackColor = False
        '
        'optBBodyStandard
        '
        Me.optBBodyStandard.BackColor = System.Drawing.SystemColors.Control
        Me.optBBodyStandard.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.optBBodyStandard, "optBBodyStandard")
        Me.optBBodyStandard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBBodyStandard.Name = "optBBodyStandard"
        Me.optBBodyStandard.Tag = "0"
        Me.optBBodyStandard.UseVisualStyleBackColor = False
        '
        'fraBParameters
        '
        Me.fraBParameters.BackColor = System.Drawing.SystemColors.Control
        Me.fraBParameters.Controls.Add(Me.lblBParamOverrideThreadLength)
        Me.fraBParameters.Controls.Add(Me.txtBOverrideThreadLength)
        Me.fraBParameters.Controls.Add(Me.cboBParamWeight)
        Me.fraBParameters.Controls.Add(Me.cboBParamBodyDiameter)
        Me.fraBParameters.Controls.Add(Me.cboBParamAddWasher)
        Me.fraBParameters.Controls.Add(Me.chkBParamAddWasher)
        Me.fraBParameters.Controls.Add(Me.cboBParamAddNut)
        Me.fraBParameters.Controls.Add(Me.chkBParamAddNut)
        Me.fraBParameters.Controls.Add(Me.cboBParamLength)
        Me.fraBParameters.Controls.Add(Me.cboBParamThreads)
        Me.fraBParameters.Controls.Add(Me.cboBParamNSize)
        Me.fraBParameters.Controls.Add(Me.cmdBParamNSizes)
        Me.fraBParameters.Controls.Add(Me.lblBParamBodyDiameter)
        Me.fraBParameters.Controls.Add(Me.lblBParamLength)
        Me.fraBParameters.Controls.Add(Me.lblBParamThreads)
        Me.fraBParameters.Controls.Add(Me.lblBParamNSize)
        Me.fraBParameters.Controls.Add(Me.imgBParamDgmBot)
        Me.fraBParameters.Controls.Add(Me.imgBParamDgmMid)
        Me.fraBParameters.Controls.Add(Me.imgBParamDgmTop)
        resources.ApplyResources(Me.fraBParameters, "fraBParameters")
        Me.fraBParameters.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraBParameters.Name = "fraBParameters"
        Me.fraBParameters.TabStop = False
        '
        'lblBParamOverrideThreadLength
        '
        resources.ApplyResources(Me.lblBParamOverrideThreadLength, "lblBParamOverrideThreadLength")
        Me.lblBParamOverrideThreadLength.Name = "lblBParamOverrideThreadLength"
        '
        'txtBOverrideThreadLength
        '
        resources.ApplyResources(Me.txtBOverrideThreadLength, "txtBOverrideThreadLength")
        Me.txtBOverrideThreadLength.Name = "txtBOverrideThreadLength"
        '
        'cboBParamWeight
        '
        Me.cboBParamWeight.BackColor = System.Drawing.SystemColors.Window
        Me.cboBParamWeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboBParamWeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboBParamWeight, "cboBParamWeight")
        Me.cboBParamWeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboBParamWeight.Items.AddRange(New Object() {resources.GetString("cboBParamWeight.Items"), resources.GetString("cboBParamWeight.Items1")})
        Me.cboBParamWeight.Name = "cboBParamWeight"
        '
        'cboBParamBodyDiameter
        '
        Me.cboBParamBodyDiameter.BackColor = System.Drawing.SystemColors.Window
        Me.cboBParamBodyDiameter.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboBParamBodyDiameter, "cboBParamBodyDiameter")
        Me.cboBParamBodyDiameter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboBParamBodyDiameter.Name = "cboBParamBodyDiameter"
        Me.cboBParamBodyDiameter.Tag = "0"
        '
        'cboBParamAddWasher
        '
        Me.cboBParamAddWasher.BackColor = System.Drawing.SystemColors.Window
        Me.cboBParamAddWasher.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboBParamAddWasher.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboBParamAddWasher, "cboBParamAddWasher")
        Me.cboBParamAddWasher.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboBParamAddWasher.Items.AddRange(New Object() {resources.GetString("cboBParamAddWasher.Items"), resources.GetString("cboBParamAddWasher.Items1"), resources.GetString("cboBParamAddWasher.Items2"), resources.GetString("cboBParamAddWasher.Items3"), resources.GetString("cboBParamAddWasher.Items4"), resources.GetString("cboBParamAddWasher.Items5"), resources.GetString("cboBParamAddWasher.Items6"), resources.GetString("cboBParamAddWasher.Items7"), resources.GetString("cboBParamAddWasher.Items8")})
        Me.cboBParamAddWasher.Name = "cboBParamAddWasher"
        Me.cboBParamAddWasher.Tag = "0"
        '
        'chkBParamAddWasher
        '
        Me.chkBParamAddWasher.BackColor = System.Drawing.SystemColors.Control
        Me.chkBParamAddWasher.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkBParamAddWasher, "chkBParamAddWasher")
        Me.chkBParamAddWasher.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBParamAddWasher.Name = "chkBParamAddWasher"
        Me.chkBParamAddWasher.Tag = "0"
        Me.chkBParamAddWasher.UseVisualStyleBackColor = False
        '
        'cboBParamAddNut
        '
        Me.cboBParamAddNut.BackColor = System.Drawing.SystemColors.Window
        Me.cboBParamAddNut.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboBParamAddNut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboBParamAddNut, "cboBParamAddNut")
        Me.cboBParamAddNut.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboBParamAddNut.Items.AddRange(New Object() {resources.GetString("cboBParamAddNut.Items"), resources.GetString("cboBParamAddNut.Items1"), resources.GetString("cboBParamAddNut.Items2"), resources.GetString("cboBParamAddNut.Items3"), resources.GetString("cboBParamAddNut.Items4"), resources.GetString("cboBParamAddNut.Items5"), resources.GetString("cboBParamAddNut.Items6"), resources.GetString("cboBParamAddNut.Items7")})
        Me.cboBParamAddNut.Name = "cboBParamAddNut"
        Me.cboBParamAddNut.Tag = "0"
        '
        'chkBParamAddNut
        '
        Me.chkBParamAddNut.BackColor = System.Drawing.SystemColors.Control
        Me.chkBParamAddNut.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkBParamAddNut, "chkBParamAddNut")
        Me.chkBParamAddNut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBParamAddNut.Name = "chkBParamAddNut"
        Me.chkBParamAddNut.Tag = "0"
        Me.chkBParamAddNut.UseVisualStyleBackColor = False
        '
        'cboBParamLength
        '
        Me.cboBParamLength.BackColor = System.Drawing.SystemColors.Window
        Me.cboBParamLength.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboBParamLength, "cboBParamLength")
        Me.cboBParamLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboBParamLength.Name = "cboBParamLength"
        Me.cboBParamLength.Tag = "0"
        '
        'cboBParamThreads
        '
        Me.cboBParamThreads.BackColor = System.Drawing.SystemColors.Window
        Me.cboBParamThreads.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboBParamThreads, "cboBParamThreads")
        Me.cboBParamThreads.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboBParamThreads.Name = "cboBParamThreads"
        Me.cboBParamThreads.Tag = "0"
        '
        'cboBParamNSize
        '
        Me.cboBParamNSize.BackColor = System.Drawing.SystemColors.Window
        Me.cboBParamNSize.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboBParamNSize, "cboBParamNSize")
        Me.cboBParamNSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboBParamNSize.Name = "cboBParamNSize"
        Me.cboBParamNSize.Tag = "0"
        '
        'cmdBParamNSizes
        '
        Me.cmdBParamNSizes.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBParamNSizes.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdBParamNSizes, "cmdBParamNSizes")
        Me.cmdBParamNSizes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBParamNSizes.Name = "cmdBParamNSizes"
        Me.cmdBParamNSizes.Tag = "0"
        Me.cmdBParamNSizes.UseVisualStyleBackColor = False
        '
        'lblBParamBodyDiameter
        '
        Me.lblBParamBodyDiameter.BackColor = System.Drawing.SystemColors.Control
        Me.lblBParamBodyDiameter.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblBParamBodyDiameter, "lblBParamBodyDiameter")
        Me.lblBParamBodyDiameter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBParamBodyDiameter.Name = "lblBParamBodyDiameter"
        '
        'lblBParamLength
        '
        Me.lblBParamLength.BackColor = System.Drawing.SystemColors.Control
        Me.lblBParamLength.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblBParamLength, "lblBParamLength")
        Me.lblBParamLength.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBParamLength.Name = "lblBParamLength"
        '
        'lblBParamThreads
        '
        Me.lblBParamThreads.BackColor = System.Drawing.SystemColors.Control
        Me.lblBParamThreads.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblBParamThreads, "lblBParamThreads")
        Me.lblBParamThreads.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBParamThreads.Name = "lblBParamThreads"
        '
        'lblBParamNSize
        '
        Me.lblBParamNSize.BackColor = System.Drawing.SystemColors.Control
        Me.lblBParamNSize.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblBParamNSize, "lblBParamNSize")
        Me.lblBParamNSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBParamNSize.Name = "lblBParamNSize"
        '
        'imgBParamDgmBot
        '
        Me.imgBParamDgmBot.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgBParamDgmBot, "imgBParamDgmBot")
        Me.imgBParamDgmBot.Name = "imgBParamDgmBot"
        Me.imgBParamDgmBot.TabStop = False
        '
        'imgBParamDgmMid
        '
        Me.imgBParamDgmMid.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgBParamDgmMid, "imgBParamDgmMid")
        Me.imgBParamDgmMid.Name = "imgBParamDgmMid"
        Me.imgBParamDgmMid.TabStop = False
        '
        'imgBParamDgmTop
        '
        Me.imgBParamDgmTop.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgBParamDgmTop, "imgBParamDgmTop")
        Me.imgBParamDgmTop.Name = "imgBParamDgmTop"
        Me.imgBParamDgmTop.TabStop = False
        '
        'fraBCosmeticThread
        '
        Me.fraBCosmeticThread.BackColor = System.Drawing.SystemColors.Control
        Me.fraBCosmeticThread.Controls.Add(Me.cboBCallout)
        Me.fraBCosmeticThread.Controls.Add(Me.chkBTransferCallout)
        Me.fraBCosmeticThread.Controls.Add(Me.chkBTransferThread)
        Me.fraBCosmeticThread.Controls.Add(Me.lblBCallout)
        resources.ApplyResources(Me.fraBCosmeticThread, "fraBCosmeticThread")
        Me.fraBCosmeticThread.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraBCosmeticThread.Name = "fraBCosmeticThread"
        Me.fraBCosmeticThread.TabStop = False
        '
        'cboBCallout
        '
        Me.cboBCallout.BackColor = System.Drawing.SystemColors.Window
        Me.cboBCallout.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboBCallout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboBCallout, "cboBCallout")
        Me.cboBCallout.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboBCallout.Name = "cboBCallout"
        '
        'chkBTransferCallout
        '
        Me.chkBTransferCallout.BackColor = System.Drawing.SystemColors.Control
        Me.chkBTransferCallout.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkBTransferCallout, "chkBTransferCallout")
        Me.chkBTransferCallout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBTransferCallout.Name = "chkBTransferCallout"
        Me.chkBTransferCallout.UseVisualStyleBackColor = False
        '
        'chkBTransferThread
        '
        Me.chkBTransferThread.BackColor = System.Drawing.SystemColors.Control
        Me.chkBTransferThread.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkBTransferThread, "chkBTransferThread")
        Me.chkBTransferThread.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBTransferThread.Name = "chkBTransferThread"
        Me.chkBTransferThread.UseVisualStyleBackColor = False
        '
        'lblBCallout
        '
        Me.lblBCallout.BackColor = System.Drawing.SystemColors.Control
        Me.lblBCallout.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblBCallout, "lblBCallout")
        Me.lblBCallout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBCallout.Name = "lblBCallout"
        '
        '_ctlTabs_TabPage1
        '
        Me._ctlTabs_TabPage1.Controls.Add(Me.fraSBodyTypes)
        Me._ctlTabs_TabPage1.Controls.Add(Me.fraSParameters)
        Me._ctlTabs_TabPage1.Controls.Add(Me.fraSCrossRecesses)
        Me._ctlTabs_TabPage1.Controls.Add(Me.fraSCosmeticThreads)
        Me._ctlTabs_TabPage1.Controls.Add(Me.fraSHeadTypes)
        resources.ApplyResources(Me._ctlTabs_TabPage1, "_ctlTabs_TabPage1")
        Me._ctlTabs_TabPage1.Name = "_ctlTabs_TabPage1"
        '
        'fraSBodyTypes
        '
        Me.fraSBodyTypes.BackColor = System.Drawing.SystemColors.Control
        Me.fraSBodyTypes.Controls.Add(Me.imgSBodyReducedBody)
        Me.fraSBodyTypes.Controls.Add(Me.imgSBodyReducedScrew)
        Me.fraSBodyTypes.Controls.Add(Me.imgSBodyNoHead)
        Me.fraSBodyTypes.Controls.Add(Me.imgSBodyShoulderScrew)
        Me.fraSBodyTypes.Controls.Add(Me.imgSBodyShoulderBody)
        Me.fraSBodyTypes.Controls.Add(Me.imgSBodyHexScrew)
        Me.fraSBodyTypes.Controls.Add(Me.imgSBodyHexBody)
        Me.fraSBodyTypes.Controls.Add(Me.optSBodyReduced)
        Me.fraSBodyTypes.Controls.Add(Me.optSBodyNoBody)
        Me.fraSBodyTypes.Controls.Add(Me.optSBodyShoulder)
        Me.fraSBodyTypes.Controls.Add(Me.optSBodyStandard)
        resources.ApplyResources(Me.fraSBodyTypes, "fraSBodyTypes")
        Me.fraSBodyTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSBodyTypes.Name = "fraSBodyTypes"
        Me.fraSBodyTypes.TabStop = False
        '
        'imgSBodyReducedBody
        '
        Me.imgSBodyReducedBody.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgSBodyReducedBody, "imgSBodyReducedBody")
        Me.imgSBodyReducedBody.Name = "imgSBodyReducedBody"
        Me.imgSBodyReducedBody.TabStop = False
        '
        'imgSBodyReducedScrew
        '
        Me.imgSBodyReducedScrew.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgSBodyReducedScrew, "imgSBodyReducedScrew")
        Me.imgSBodyReducedScrew.Name = "imgSBodyReducedScrew"
        Me.imgSBodyReducedScrew.TabStop = False
        '
        'imgSBodyNoHead
        '
        Me.imgSBodyNoHead.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgSBodyNoHead, "imgSBodyNoHead")
        Me.imgSBodyNoHead.Name = "imgSBodyNoHead"
        Me.imgSBodyNoHead.TabStop = False
        '
        'imgSBodyShoulderScrew
        '
        Me.imgSBodyShoulderScrew.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgSBodyShoulderScrew, "imgSBodyShoulderScrew")
        Me.imgSBodyShoulderScrew.Name = "imgSBodyShoulderScrew"
        Me.imgSBodyShoulderScrew.TabStop = False
        '
        'imgSBodyShoulderBody
        '
        Me.imgSBodyShoulderBody.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgSBodyShoulderBody, "imgSBodyShoulderBody")
        Me.imgSBodyShoulderBody.Name = "imgSBodyShoulderBody"
        Me.imgSBodyShoulderBody.TabStop = False
        '
        'imgSBodyHexScrew
        '
        Me.imgSBodyHexScrew.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgSBodyHexScrew, "imgSBodyHexScrew")
        Me.imgSBodyHexScrew.Name = "imgSBodyHexScrew"
        Me.imgSBodyHexScrew.TabStop = False
        '
        'imgSBodyHexBody
        '
        Me.imgSBodyHexBody.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgSBodyHexBody, "imgSBodyHexBody")
        Me.imgSBodyHexBody.Name = "imgSBodyHexBody"
        Me.imgSBodyHexBody.TabStop = False
        '
        'optSBodyReduced
        '
        Me.optSBodyReduced.BackColor = System.Drawing.SystemColors.Control
        Me.optSBodyReduced.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.optSBodyReduced, "optSBodyReduced")
        Me.optSBodyReduced.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSBodyReduced.Name = "optSBodyReduced"
        Me.optSBodyReduced.Tag = "1"
        Me.optSBodyReduced.UseVisualStyleBackColor = False
        '
        'optSBodyNoBody
        '
        Me.optSBodyNoBody.BackColor = System.Drawing.SystemColors.Control
        Me.optSBodyNoBody.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.optSBodyNoBody, "optSBodyNoBody")
        Me.optSBodyNoBody.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSBodyNoBody.Name = "optSBodyNoBody"
        Me.optSBodyNoBody.Tag = "1"
        Me.optSBodyNoBody.UseVisualStyleBackColor = False
        '
        'optSBodyShoulder
        '
        Me.optSBodyShoulder.BackColor = System.Drawing.SystemColors.Control
        Me.optSBodyShoulder.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.optSBodyShoulder, "optSBodyShoulder")
        Me.optSBodyShoulder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSBodyShoulder.Name = "optSBodyShoulder"
        Me.optSBodyShoulder.Tag = "1"
        Me.optSBodyShoulder.UseVisualStyleBackColor = False
        '
        'optSBodyStandard
        '
        Me.optSBodyStandard.BackColor = System.Drawing.SystemColors.Control
        Me.optSBodyStandard.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.optSBodyStandard, "optSBodyStandard")
        Me.optSBodyStandard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSBodyStandard.Name = "optSBodyStandard"
        Me.optSBodyStandard.Tag = "1"
        Me.optSBodyStandard.UseVisualStyleBackColor = False
        '
        'fraSParameters
        '
        Me.fraSParameters.BackColor = System.Drawing.SystemColors.Control
        Me.fraSParameters.Controls.Add(Me.lblSParamOverrideThreadLength)
        Me.fraSParameters.Controls.Add(Me.txtSOverrideThreadLength)
        Me.fraSParameters.Controls.Add(Me.cboSBDiamBodyDiameter)
        Me.fraSParameters.Controls.Add(Me.cboSParamPointTypes)
        Me.fraSParameters.Controls.Add(Me.cboSParamLength)
        Me.fraSParameters.Controls.Add(Me.cboSParamThreads)
        Me.fraSParameters.Controls.Add(Me.cboSParamNSize)
        Me.fraSParameters.Controls.Add(Me.cmdSParamNSizes)
        Me.fraSParameters.Controls.Add(Me.lblSParamBodyDiameter)
        Me.fraSParameters.Controls.Add(Me.lblSParamPointTypes)
        Me.fraSParameters.Controls.Add(Me.lblSParamLength)
        Me.fraSParameters.Controls.Add(Me.lblSParamThreads)
        Me.fraSParameters.Controls.Add(Me.lblSParamNSize)
        Me.fraSParameters.Controls.Add(Me.imgSParamDgmBottom)
        Me.fraSParameters.Controls.Add(Me.imgSParamDgmTop)
        resources.ApplyResources(Me.fraSParameters, "fraSParameters")
        Me.fraSParameters.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSParameters.Name = "fraSParameters"
        Me.fraSParameters.TabStop = False
        '
        'lblSParamOverrideThreadLength
        '
        resources.ApplyResources(Me.lblSParamOverrideThreadLength, "lblSParamOverrideThreadLength")
        Me.lblSParamOverrideThreadLength.Name = "lblSParamOverrideThreadLength"
        '
        'txtSOverrideThreadLength
        '
        resources.ApplyResources(Me.txtSOverrideThreadLength, "txtSOverrideThreadLength")
        Me.txtSOverrideThreadLength.Name = "txtSOverrideThreadLength"
        '
        'cboSBDiamBodyDiameter
        '
        Me.cboSBDiamBodyDiameter.BackColor = System.Drawing.SystemColors.Window
        Me.cboSBDiamBodyDiameter.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboSBDiamBodyDiameter, "cboSBDiamBodyDiameter")
        Me.cboSBDiamBodyDiameter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSBDiamBodyDiameter.Name = "cboSBDiamBodyDiameter"
        Me.cboSBDiamBodyDiameter.Tag = "1"
        '
        'cboSParamPointTypes
        '
        Me.cboSParamPointTypes.BackColor = System.Drawing.SystemColors.Window
        Me.cboSParamPointTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboSParamPointTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboSParamPointTypes, "cboSParamPointTypes")
        Me.cboSParamPointTypes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSParamPointTypes.Items.AddRange(New Object() {resources.GetString("cboSParamPointTypes.Items"), resources.GetString("cboSParamPointTypes.Items1"), resources.GetString("cboSParamPointTypes.Items2"), resources.GetString("cboSParamPointTypes.Items3"), resources.GetString("cboSParamPointTypes.Items4")})
        Me.cboSParamPointTypes.Name = "cboSParamPointTypes"
        Me.cboSParamPointTypes.Tag = "1"
        '
        'cboSParamLength
        '
        Me.cboSParamLength.BackColor = System.Drawing.SystemColors.Window
        Me.cboSParamLength.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboSParamLength, "cboSParamLength")
        Me.cboSParamLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSParamLength.Name = "cboSParamLength"
        Me.cboSParamLength.Tag = "1"
        '
        'cboSParamThreads
        '
        Me.cboSParamThreads.BackColor = System.Drawing.SystemColors.Window
        Me.cboSParamThreads.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboSParamThreads, "cboSParamThreads")
        Me.cboSParamThreads.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSParamThreads.Name = "cboSParamThreads"
        Me.cboSParamThreads.Tag = "1"
        '
        'cboSParamNSize
        '
        Me.cboSParamNSize.BackColor = System.Drawing.SystemColors.Window
        Me.cboSParamNSize.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboSParamNSize, "cboSParamNSize")
        Me.cboSParamNSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSParamNSize.Name = "cboSParamNSize"
        Me.cboSParamNSize.Tag = "1"
        '
        'cmdSParamNSizes
        '
        Me.cmdSParamNSizes.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSParamNSizes.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdSParamNSizes, "cmdSParamNSizes")
        Me.cmdSParamNSizes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSParamNSizes.Name = "cmdSParamNSizes"
        Me.cmdSParamNSizes.Tag = "1"
        Me.cmdSParamNSizes.UseVisualStyleBackColor = False
        '
        'lblSParamBodyDiameter
        '
        Me.lblSParamBodyDiameter.BackColor = System.Drawing.SystemColors.Control
        Me.lblSParamBodyDiameter.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblSParamBodyDiameter, "lblSParamBodyDiameter")
        Me.lblSParamBodyDiameter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSParamBodyDiameter.Name = "lblSParamBodyDiameter"
        '
        'lblSParamPointTypes
        '
        Me.lblSParamPointTypes.BackColor = System.Drawing.SystemColors.Control
        Me.lblSParamPointTypes.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblSParamPointTypes, "lblSParamPointTypes")
        Me.lblSParamPointTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSParamPointTypes.Name = "lblSParamPointTypes"
        '
        'lblSParamLength
        '
        Me.lblSParamLength.BackColor = System.Drawing.SystemColors.Control
        Me.lblSParamLength.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblSParamLength, "lblSParamLength")
        Me.lblSParamLength.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSParamLength.Name = "lblSParamLength"
        '
        'lblSParamThreads
        '
        Me.lblSParamThreads.BackColor = System.Drawing.SystemColors.Control
        Me.lblSParamThreads.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblSParamThreads, "lblSParamThreads")
        Me.lblSParamThreads.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSParamThreads.Name = "lblSParamThreads"
        '
        'lblSParamNSize
        '
        Me.lblSParamNSize.BackColor = System.Drawing.SystemColors.Control
        Me.lblSParamNSize.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblSParamNSize, "lblSParamNSize")
        Me.lblSParamNSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSParamNSize.Name = "lblSParamNSize"
        '
        'imgSParamDgmBottom
        '
        Me.imgSParamDgmBottom.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgSParamDgmBottom, "imgSParamDgmBottom")
        Me.imgSParamDgmBottom.Name = "imgSParamDgmBottom"
        Me.imgSParamDgmBottom.TabStop = False
        '
        'imgSParamDgmTop
        '
        Me.imgSParamDgmTop.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgSParamDgmTop, "imgSParamDgmTop")
        Me.imgSParamDgmTop.Name = "imgSParamDgmTop"
        Me.imgSParamDgmTop.TabStop = False
        '
        'fraSCrossRecesses
        '
        Me.fraSCrossRecesses.BackColor = System.Drawing.SystemColors.Control
        Me.fraSCrossRecesses.Controls.Add(Me.optSCrossType1)
        Me.fraSCrossRecesses.Controls.Add(Me.optSCrossType2)
        Me.fraSCrossRecesses.Controls.Add(Me.optSCrossHex)
        Me.fraSCrossRecesses.Controls.Add(Me.optSCrossType3)
        Me.fraSCrossRecesses.Controls.Add(Me.optSCrossType1A)
        Me.fraSCrossRecesses.Controls.Add(Me.optSCrossSlot)
        resources.ApplyResources(Me.fraSCrossRecesses, "fraSCrossRecesses")
        Me.fraSCrossRecesses.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSCrossRecesses.Name = "fraSCrossRecesses"
        Me.fraSCrossRecesses.TabStop = False
        '
        'fraSCosmeticThreads
        '
        Me.fraSCosmeticThreads.BackColor = System.Drawing.SystemColors.Control
        Me.fraSCosmeticThreads.Controls.Add(Me.cboSCallout)
        Me.fraSCosmeticThreads.Controls.Add(Me.chkSTransferThread)
        Me.fraSCosmeticThreads.Controls.Add(Me.chkSTransferCallout)
        Me.fraSCosmeticThreads.Controls.Add(Me.lblSCallout)
        resources.ApplyResources(Me.fraSCosmeticThreads, "fraSCosmeticThreads")
        Me.fraSCosmeticThreads.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSCosmeticThreads.Name = "fraSCosmeticThreads"
        Me.fraSCosmeticThreads.TabStop = False
        '
        'cboSCallout
        '
        Me.cboSCallout.BackColor = System.Drawing.SystemColors.Window
        Me.cboSCallout.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboSCallout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboSCallout, "cboSCallout")
        Me.cboSCallout.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSCallout.Name = "cboSCallout"
        '
        'chkSTransferThread
        '
        Me.chkSTransferThread.BackColor = System.Drawing.SystemColors.Control
        Me.chkSTransferThread.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkSTransferThread, "chkSTransferThread")
        Me.chkSTransferThread.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSTransferThread.Name = "chkSTransferThread"
        Me.chkSTransferThread.UseVisualStyleBackColor = False
        '
        'chkSTransferCallout
        '
        Me.chkSTransferCallout.BackColor = System.Drawing.SystemColors.Control
        Me.chkSTransferCallout.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkSTransferCallout, "chkSTransferCallout")
        Me.chkSTransferCallout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSTransferCallout.Name = "chkSTransferCallout"
        Me.chkSTransferCallout.UseVisualStyleBackColor = False
        '
        'lblSCallout
        '
        Me.lblSCallout.BackColor = System.Drawing.SystemColors.Control
        Me.lblSCallout.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblSCallout, "lblSCallout")
        Me.lblSCallout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSCallout.Name = "lblSCallout"
        '
        'fraSHeadTypes
        '
        Me.fraSHeadTypes.BackColor = System.Drawing.SystemColors.Control
        Me.fraSHeadTypes.Controls.Add(Me.optSHeadNone)
        Me.fraSHeadTypes.Controls.Add(Me.optSHeadThumb)
        Me.fraSHeadTypes.Controls.Add(Me.optSHeadWing)
        Me.fraSHeadTypes.Controls.Add(Me.optSHeadOval)
        Me.fraSHeadTypes.Controls.Add(Me.optSHeadCountersunk)
        Me.fraSHeadTypes.Controls.Add(Me.optSHeadSocket)
        Me.fraSHeadTypes.Controls.Add(Me.optSHeadRound)
        Me.fraSHeadTypes.Controls.Add(Me.optSHeadPan)
        Me.fraSHeadTypes.Controls.Add(Me.optSHeadFillister)
        Me.fraSHeadTypes.Controls.Add(Me.optSHeadCheese)
        Me.fraSHeadTypes.Controls.Add(Me.optSHeadFlange)
        Me.fraSHeadTypes.Controls.Add(Me.optSHeadWasher)
        Me.fraSHeadTypes.Controls.Add(Me.optSHeadHex)
        resources.ApplyResources(Me.fraSHeadTypes, "fraSHeadTypes")
        Me.fraSHeadTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSHeadTypes.Name = "fraSHeadTypes"
        Me.fraSHeadTypes.TabStop = False
        '
        '_ctlTabs_TabPage2
        '
        Me._ctlTabs_TabPage2.Controls.Add(Me.fraNTypes)
        Me._ctlTabs_TabPage2.Controls.Add(Me.fraNSize)
        Me._ctlTabs_TabPage2.Controls.Add(Me.fraNCosmeticThreads)
        resources.ApplyResources(Me._ctlTabs_TabPage2, "_ctlTabs_TabPage2")
        Me._ctlTabs_TabPage2.Name = "_ctlTabs_TabPage2"
        '
        'fraNTypes
        '
        Me.fraNTypes.BackColor = System.Drawing.SystemColors.Control
        Me.fraNTypes.Controls.Add(Me.optNTypesStandard)
        Me.fraNTypes.Controls.Add(Me.optNTypesWasherFace)
        Me.fraNTypes.Controls.Add(Me.optNTypesInsertLocking)
        Me.fraNTypes.Controls.Add(Me.optNTypesSelfLocking)
        Me.fraNTypes.Controls.Add(Me.optNTypesCastle)
        Me.fraNTypes.Controls.Add(Me.optNTypesDome)
        Me.fraNTypes.Controls.Add(Me.optNTypesWing)
        Me.fraNTypes.Controls.Add(Me.optNTypesSquare)
        resources.ApplyResources(Me.fraNTypes, "fraNTypes")
        Me.fraNTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraNTypes.Name = "fraNTypes"
        Me.fraNTypes.TabStop = False
        '
        'fraNSize
        '
        Me.fraNSize.BackColor = System.Drawing.SystemColors.Control
        Me.fraNSize.Controls.Add(Me.cboNSizeThreads)
        Me.fraNSize.Controls.Add(Me.cboNSizeNSize)
        Me.fraNSize.Controls.Add(Me.imgNSizeStandard)
        Me.fraNSize.Controls.Add(Me.cmdNSizeNSizes)
        Me.fraNSize.Controls.Add(Me.optNSizeHeavy)
        Me.fraNSize.Controls.Add(Me.optNSizeStandard)
        Me.fraNSize.Controls.Add(Me.lblNSizeThreads)
        Me.fraNSize.Controls.Add(Me.lblNSizeNSize)
        Me.fraNSize.Controls.Add(Me.optNSizeJam)
        Me.fraNSize.Controls.Add(Me.imgNSizeHeavy)
        Me.fraNSize.Controls.Add(Me.imgNSizeJam)
        resources.ApplyResources(Me.fraNSize, "fraNSize")
        Me.fraNSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraNSize.Name = "fraNSize"
        Me.fraNSize.TabStop = False
        '
        'cboNSizeThreads
        '
        Me.cboNSizeThreads.BackColor = System.Drawing.SystemColors.Window
        Me.cboNSizeThreads.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboNSizeThreads, "cboNSizeThreads")
        Me.cboNSizeThreads.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboNSizeThreads.Name = "cboNSizeThreads"
        Me.cboNSizeThreads.Tag = "2"
        '
        'cboNSizeNSize
        '
        Me.cboNSizeNSize.BackColor = System.Drawing.SystemColors.Window
        Me.cboNSizeNSize.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboNSizeNSize, "cboNSizeNSize")
        Me.cboNSizeNSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboNSizeNSize.Name = "cboNSizeNSize"
        Me.cboNSizeNSize.Tag = "2"
        '
        'imgNSizeStandard
        '
        Me.imgNSizeStandard.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgNSizeStandard, "imgNSizeStandard")
        Me.imgNSizeStandard.Name = "imgNSizeStandard"
        Me.imgNSizeStandard.TabStop = False
        '
        'cmdNSizeNSizes
        '
        Me.cmdNSizeNSizes.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNSizeNSizes.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdNSizeNSizes, "cmdNSizeNSizes")
        Me.cmdNSizeNSizes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNSizeNSizes.Name = "cmdNSizeNSizes"
        Me.cmdNSizeNSizes.Tag = "2"
        Me.cmdNSizeNSizes.UseVisualStyleBackColor = False
        '
        'optNSizeHeavy
        '
        Me.optNSizeHeavy.BackColor = System.Drawing.SystemColors.Control
        Me.optNSizeHeavy.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.optNSizeHeavy, "optNSizeHeavy")
        Me.optNSizeHeavy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNSizeHeavy.Name = "optNSizeHeavy"
        Me.optNSizeHeavy.Tag = "2"
        Me.optNSizeHeavy.UseVisualStyleBackColor = False
        '
        'optNSizeStandard
        '
        Me.optNSizeStandard.BackColor = System.Drawing.SystemColors.Control
        Me.optNSizeStandard.Checked = True
        Me.optNSizeStandard.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.optNSizeStandard, "optNSizeStandard")
        Me.optNSizeStandard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNSizeStandard.Name = "optNSizeStandard"
        Me.optNSizeStandard.TabStop = True
        Me.optNSizeStandard.Tag = "2"
        Me.optNSizeStandard.UseVisualStyleBackColor = False
        '
        'lblNSizeThreads
        '
        Me.lblNSizeThreads.BackColor = System.Drawing.SystemColors.Control
        Me.lblNSizeThreads.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblNSizeThreads, "lblNSizeThreads")
        Me.lblNSizeThreads.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNSizeThreads.Name = "lblNSizeThreads"
        '
        'lblNSizeNSize
        '
        Me.lblNSizeNSize.BackColor = System.Drawing.SystemColors.Control
        Me.lblNSizeNSize.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblNSizeNSize, "lblNSizeNSize")
        Me.lblNSizeNSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNSizeNSize.Name = "lblNSizeNSize"
        '
        'optNSizeJam
        '
        Me.optNSizeJam.BackColor = System.Drawing.SystemColors.Control
        Me.optNSizeJam.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.optNSizeJam, "optNSizeJam")
        Me.optNSizeJam.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNSizeJam.Name = "optNSizeJam"
        Me.optNSizeJam.Tag = "2"
        Me.optNSizeJam.UseVisualStyleBackColor = False
        '
        'imgNSizeHeavy
        '
        Me.imgNSizeHeavy.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgNSizeHeavy, "imgNSizeHeavy")
        Me.imgNSizeHeavy.Name = "imgNSizeHeavy"
        Me.imgNSizeHeavy.TabStop = False
        '
        'imgNSizeJam
        '
        Me.imgNSizeJam.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.imgNSizeJam, "imgNSizeJam")
        Me.imgNSizeJam.Name = "imgNSizeJam"
        Me.imgNSizeJam.TabStop = False
        '
        'fraNCosmeticThreads
        '
        Me.fraNCosmeticThreads.BackColor = System.Drawing.SystemColors.Control
        Me.fraNCosmeticThreads.Controls.Add(Me.cboNCallout)
        Me.fraNCosmeticThreads.Controls.Add(Me.chkNTransferThread)
        Me.fraNCosmeticThreads.Controls.Add(Me.chkNTransferCallout)
        Me.fraNCosmeticThreads.Controls.Add(Me.lblNCallout)
        resources.ApplyResources(Me.fraNCosmeticThreads, "fraNCosmeticThreads")
        Me.fraNCosmeticThreads.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraNCosmeticThreads.Name = "fraNCosmeticThreads"
        Me.fraNCosmeticThreads.TabStop = False
        '
        'cboNCallout
        '
        Me.cboNCallout.BackColor = System.Drawing.SystemColors.Window
        Me.cboNCallout.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboNCallout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboNCallout, "cboNCallout")
        Me.cboNCallout.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboNCallout.Name = "cboNCallout"
        '
        'chkNTransferThread
        '
        Me.chkNTransferThread.BackColor = System.Drawing.SystemColors.Control
        Me.chkNTransferThread.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkNTransferThread, "chkNTransferThread")
        Me.chkNTransferThread.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNTransferThread.Name = "chkNTransferThread"
        Me.chkNTransferThread.UseVisualStyleBackColor = False
        '
        'chkNTransferCallout
        '
        Me.chkNTransferCallout.BackColor = System.Drawing.SystemColors.Control
        Me.chkNTransferCallout.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.chkNTransferCallout, "chkNTransferCallout")
        Me.chkNTransferCallout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNTransferCallout.Name = "chkNTransferCallout"
        Me.chkNTransferCallout.UseVisualStyleBackColor = False
        '
        'lblNCallout
        '
        Me.lblNCallout.BackColor = System.Drawing.SystemColors.Control
        Me.lblNCallout.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblNCallout, "lblNCallout")
        Me.lblNCallout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCallout.Name = "lblNCallout"
        '
        '_ctlTabs_TabPage3
        '
        Me._ctlTabs_TabPage3.Controls.Add(Me.fraWTypes)
        Me._ctlTabs_TabPage3.Controls.Add(Me.fraWSize)
        resources.ApplyResources(Me._ctlTabs_TabPage3, "_ctlTabs_TabPage3")
        Me._ctlTabs_TabPage3.Name = "_ctlTabs_TabPage3"
        '
        'fraWTypes
        '
        Me.fraWTypes.BackColor = System.Drawing.SystemColors.Control
        Me.fraWTypes.Controls.Add(Me.optWTypesSquare)
        Me.fraWTypes.Controls.Add(Me.optWTypesCrinkle)
        Me.fraWTypes.Controls.Add(Me.optWTypesITeeth)
        Me.fraWTypes.Controls.Add(Me.optWTypesETeeth)
        Me.fraWTypes.Controls.Add(Me.optWTypesRoundTaper)
        Me.fraWTypes.Controls.Add(Me.optWTypesDoubleCoil)
        Me.fraWTypes.Controls.Add(Me.optWTypesSingleCoil)
        Me.fraWTypes.Controls.Add(Me.optWTypesPlain)
        Me.fraWTypes.Controls.Add(Me.optWTypesChamfered)
        resources.ApplyResources(Me.fraWTypes, "fraWTypes")
        Me.fraWTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraWTypes.Name = "fraWTypes"
        Me.fraWTypes.TabStop = False
        '
        'fraWSize
        '
        Me.fraWSize.BackColor = System.Drawing.SystemColors.Control
        Me.fraWSize.Controls.Add(Me.cboWSizeNSize)
        Me.fraWSize.Controls.Add(Me.lblWSizeNSize)
        Me.fraWSize.Controls.Add(Me.cmdWSizeNSizes)
        Me.fraWSize.Controls.Add(Me.optWSizeNarrow)
        Me.fraWSize.Controls.Add(Me.optWSizeWide)
        Me.fraWSize.Controls.Add(Me.optWSizeRegular)
        resources.ApplyResources(Me.fraWSize, "fraWSize")
        Me.fraWSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraWSize.Name = "fraWSize"
        Me.fraWSize.TabStop = False
        '
        'cboWSizeNSize
        '
        Me.cboWSizeNSize.BackColor = System.Drawing.SystemColors.Window
        Me.cboWSizeNSize.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboWSizeNSize, "cboWSizeNSize")
        Me.cboWSizeNSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboWSizeNSize.Name = "cboWSizeNSize"
        Me.cboWSizeNSize.Tag = "3"
        '
        'lblWSizeNSize
        '
        Me.lblWSizeNSize.BackColor = System.Drawing.SystemColors.Control
        Me.lblWSizeNSize.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblWSizeNSize, "lblWSizeNSize")
        Me.lblWSizeNSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWSizeNSize.Name = "lblWSizeNSize"
        '
        'cmdWSizeNSizes
        '
        Me.cmdWSizeNSizes.BackColor = System.Drawing.SystemColors.Control
        Me.cmdWSizeNSizes.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdWSizeNSizes, "cmdWSizeNSizes")
        Me.cmdWSizeNSizes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdWSizeNSizes.Name = "cmdWSizeNSizes"
        Me.cmdWSizeNSizes.Tag = "3"
        Me.cmdWSizeNSizes.UseVisualStyleBackColor = False
        '
        'optWSizeNarrow
        '
        Me.optWSizeNarrow.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.optWSizeNarrow, "optWSizeNarrow")
        Me.optWSizeNarrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWSizeNarrow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWSizeNarrow.Name = "optWSizeNarrow"
        Me.optWSizeNarrow.TabStop = True
        Me.optWSizeNarrow.Tag = "3"
        Me.optWSizeNarrow.UseVisualStyleBackColor = False
        '
        'optWSizeWide
        '
        Me.optWSizeWide.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.optWSizeWide, "optWSizeWide")
        Me.optWSizeWide.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWSizeWide.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWSizeWide.Name = "optWSizeWide"
        Me.optWSizeWide.TabStop = True
        Me.optWSizeWide.Tag = "3"
        Me.optWSizeWide.UseVisualStyleBackColor = False
        '
        'optWSizeRegular
        '
        Me.optWSizeRegular.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.optWSizeRegular, "optWSizeRegular")
        Me.optWSizeRegular.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWSizeRegular.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWSizeRegular.Name = "optWSizeRegular"
        Me.optWSizeRegular.TabStop = True
        Me.optWSizeRegular.Tag = "3"
        Me.optWSizeRegular.UseVisualStyleBackColor = False
        '
        '_ctlTabs_TabPage4
        '
        Me._ctlTabs_TabPage4.Controls.Add(Me.fraPinsType)
        Me._ctlTabs_TabPage4.Controls.Add(Me.fraPSize)
        resources.ApplyResources(Me._ctlTabs_TabPage4, "_ctlTabs_TabPage4")
        Me._ctlTabs_TabPage4.Name = "_ctlTabs_TabPage4"
        '
        'fraPinsType
        '
        Me.fraPinsType.BackColor = System.Drawing.SystemColors.Control
        Me.fraPinsType.Controls.Add(Me.optPTypesGrooved)
        Me.fraPinsType.Controls.Add(Me.optPTypesSpring)
        Me.fraPinsType.Controls.Add(Me.optPTypesTaper)
        Me.fraPinsType.Controls.Add(Me.optPTypesCotter)
        Me.fraPinsType.Controls.Add(Me.optPTypesParallel)
        resources.ApplyResources(Me.fraPinsType, "fraPinsType")
        Me.fraPinsType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPinsType.Name = "fraPinsType"
        Me.fraPinsType.TabStop = False
        '
        'fraPSize
        '
        Me.fraPSize.BackColor = System.Drawing.SystemColors.Control
        Me.fraPSize.Controls.Add(Me.cboPSizeLength)
        Me.fraPSize.Controls.Add(Me.cboPSizeNSize)
        Me.fraPSize.Controls.Add(Me.cmdPParamNSizes)
        Me.fraPSize.Controls.Add(Me.lblPSizeLength)
        Me.fraPSize.Controls.Add(Me.lblPSizeNSize)
        resources.ApplyResources(Me.fraPSize, "fraPSize")
        Me.fraPSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPSize.Name = "fraPSize"
        Me.fraPSize.TabStop = False
        '
        'cboPSizeLength
        '
        Me.cboPSizeLength.BackColor = System.Drawing.SystemColors.Window
        Me.cboPSizeLength.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboPSizeLength, "cboPSizeLength")
        Me.cboPSizeLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPSizeLength.Name = "cboPSizeLength"
        Me.cboPSizeLength.Tag = "4"
        '
        'cboPSizeNSize
        '
        Me.cboPSizeNSize.BackColor = System.Drawing.SystemColors.Window
        Me.cboPSizeNSize.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboPSizeNSize, "cboPSizeNSize")
        Me.cboPSizeNSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPSizeNSize.Name = "cboPSizeNSize"
        Me.cboPSizeNSize.Tag = "4"
        '
        'cmdPParamNSizes
        '
        Me.cmdPParamNSizes.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPParamNSizes.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdPParamNSizes, "cmdPParamNSizes")
        Me.cmdPParamNSizes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPParamNSizes.Name = "cmdPParamNSizes"
        Me.cmdPParamNSizes.Tag = "4"
        Me.cmdPParamNSizes.UseVisualStyleBackColor = False
        '
        'lblPSizeLength
        '
        Me.lblPSizeLength.BackColor = System.Drawing.SystemColors.Control
        Me.lblPSizeLength.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblPSizeLength, "lblPSizeLength")
        Me.lblPSizeLength.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPSizeLength.Name = "lblPSizeLength"
        '
        'lblPSizeNSize
        '
        Me.lblPSizeNSize.BackColor = System.Drawing.SystemColors.Control
        Me.lblPSizeNSize.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblPSizeNSize, "lblPSizeNSize")
        Me.lblPSizeNSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPSizeNSize.Name = "lblPSizeNSize"
        '
        '_ctlTabs_TabPage5
        '
        Me._ctlTabs_TabPage5.Controls.Add(Me.fraRTypes)
        Me._ctlTabs_TabPage5.Controls.Add(Me.fraRSize)
        resources.ApplyResources(Me._ctlTabs_TabPage5, "_ctlTabs_TabPage5")
        Me._ctlTabs_TabPage5.Name = "_ctlTabs_TabPage5"
        '
        'fraRTypes
        '
        Me.fraRTypes.BackColor = System.Drawing.SystemColors.Control
        Me.fraRTypes.Controls.Add(Me.optRTypesESL)
        Me.fraRTypes.Controls.Add(Me.optRTypesISL)
        Me.fraRTypes.Controls.Add(Me.optRTypesERing)
        Me.fraRTypes.Controls.Add(Me.optRTypesInternal)
        Me.fraRTypes.Controls.Add(Me.optRTypesLugExternal)
        Me.fraRTypes.Controls.Add(Me.optRTypesExternal)
        resources.ApplyResources(Me.fraRTypes, "fraRTypes")
        Me.fraRTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraRTypes.Name = "fraRTypes"
        Me.fraRTypes.TabStop = False
        '
        'fraRSize
        '
        Me.fraRSize.BackColor = System.Drawing.SystemColors.Control
        Me.fraRSize.Controls.Add(Me.cboRSizeHousingDiameter)
        Me.fraRSize.Controls.Add(Me.cboRSizeShaftDiameter)
        Me.fraRSize.Controls.Add(Me.lblRSizeHousingDiameter)
        Me.fraRSize.Controls.Add(Me.lblRSizeShaftDiameter)
        resources.ApplyResources(Me.fraRSize, "fraRSize")
        Me.fraRSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraRSize.Name = "fraRSize"
        Me.fraRSize.TabStop = False
        '
        'cboRSizeHousingDiameter
        '
        Me.cboRSizeHousingDiameter.BackColor = System.Drawing.SystemColors.Window
        Me.cboRSizeHousingDiameter.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboRSizeHousingDiameter, "cboRSizeHousingDiameter")
        Me.cboRSizeHousingDiameter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboRSizeHousingDiameter.Name = "cboRSizeHousingDiameter"
        Me.cboRSizeHousingDiameter.Tag = "6"
        '
        'cboRSizeShaftDiameter
        '
        Me.cboRSizeShaftDiameter.BackColor = System.Drawing.SystemColors.Window
        Me.cboRSizeShaftDiameter.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cboRSizeShaftDiameter, "cboRSizeShaftDiameter")
        Me.cboRSizeShaftDiameter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboRSizeShaftDiameter.Name = "cboRSizeShaftDiameter"
        Me.cboRSizeShaftDiameter.Tag = "6"
        '
        'lblRSizeHousingDiameter
        '
        Me.lblRSizeHousingDiameter.BackColor = System.Drawing.SystemColors.Control
        Me.lblRSizeHousingDiameter.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblRSizeHousingDiameter, "lblRSizeHousingDiameter")
        Me.lblRSizeHousingDiameter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRSizeHousingDiameter.Name = "lblRSizeHousingDiameter"
        '
        'lblRSizeShaftDiameter
        '
        Me.lblRSizeShaftDiameter.BackColor = System.Drawing.SystemColors.Control
        Me.lblRSizeShaftDiameter.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblRSizeShaftDiameter, "lblRSizeShaftDiameter")
        Me.lblRSizeShaftDiameter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRSizeShaftDiameter.Name = "lblRSizeShaftDiameter"
        '
        'lblMaterial
        '
        Me.lblMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaterial.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblMaterial, "lblMaterial")
        Me.lblMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaterial.Name = "lblMaterial"
        '
        'StatusBar
        '
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        resources.ApplyResources(Me.StatusBar, "StatusBar")
        Me.StatusBar.Name = "StatusBar"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        '
        'UIForm
        '
        Me.AcceptButton = Me.cmdOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.optMetric)
        Me.Controls.Add(Me.optEnglish)
        Me.Controls.Add(Me.cboMaterial)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.ctlTabs)
        Me.Controls.Add(Me.lblMaterial)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UIForm"
        Me.ShowInTaskbar = False
        Me.ctlTabs.ResumeLayout(False)
        Me._ctlTabs_TabPage0.ResumeLayout(False)
        Me.fraBHeadTypes.ResumeLayout(False)
        Me.fraBBodyTypes.ResumeLayout(False)
        CType(Me.imgBBodyShoulderBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBBodyReducedBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBBodyReducedThread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBBodyShoulderThread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBBodyStandThread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBBodyStandBody, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraBParameters.ResumeLayout(False)
        Me.fraBParameters.PerformLayout()
        CType(Me.imgBParamDgmBot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBParamDgmMid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBParamDgmTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraBCosmeticThread.ResumeLayout(False)
        Me._ctlTabs_TabPage1.ResumeLayout(False)
        Me.fraSBodyTypes.ResumeLayout(False)
        CType(Me.imgSBodyReducedBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSBodyReducedScrew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSBodyNoHead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSBodyShoulderScrew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSBodyShoulderBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSBodyHexScrew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSBodyHexBody, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraSParameters.ResumeLayout(False)
        Me.fraSParameters.PerformLayout()
        CType(Me.imgSParamDgmBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSParamDgmTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraSCrossRecesses.ResumeLayout(False)
        Me.fraSCosmeticThreads.ResumeLayout(False)
        Me.fraSHeadTypes.ResumeLayout(False)
        Me._ctlTabs_TabPage2.ResumeLayout(False)
        Me.fraNTypes.ResumeLayout(False)
        Me.fraNSize.ResumeLayout(False)
        CType(Me.imgNSizeStandard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNSizeHeavy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNSizeJam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraNCosmeticThreads.ResumeLayout(False)
        Me._ctlTabs_TabPage3.ResumeLayout(False)
        Me.fraWTypes.ResumeLayout(False)
        Me.fraWSize.ResumeLayout(False)
        Me._ctlTabs_TabPage4.ResumeLayout(False)
        Me.fraPinsType.ResumeLayout(False)
        Me.fraPSize.ResumeLayout(False)
        Me._ctlTabs_TabPage5.ResumeLayout(False)
        Me.fraRTypes.ResumeLayout(False)
        Me.fraRSize.ResumeLayout(False)
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
