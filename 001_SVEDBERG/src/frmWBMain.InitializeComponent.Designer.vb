Partial Class frmWBMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtTempInput = New MyControls.FloatBox()
        Me.optSOverD = New System.Windows.Forms.RadioButton()
        Me.optBuoyantMass = New System.Windows.Forms.RadioButton()
        Me.optTrueMass = New System.Windows.Forms.RadioButton()
        Me._txtVBarInput_4 = New MyControls.FloatBox()
        Me.chkUseSameVbar = New System.Windows.Forms.CheckBox()
        Me._txtVBarInput_3 = New MyControls.FloatBox()
        Me._txtVBarInput_2 = New MyControls.FloatBox()
        Me.txtDensityInput = New MyControls.FloatBox()
        Me._txtVBarInput_0 = New MyControls.FloatBox()
        Me._txtVBarInput_1 = New MyControls.FloatBox()
        Me.cmdSetConstraints = New System.Windows.Forms.Button()
        Me.chkConstraintsInUse = New System.Windows.Forms.CheckBox()
        Me.optMFM = New System.Windows.Forms.RadioButton()
        Me.optBehlke = New System.Windows.Forms.RadioButton()
        Me.optFitD = New System.Windows.Forms.RadioButton()
        Me.optFitM = New System.Windows.Forms.RadioButton()
        Me.cmdSetBounds = New System.Windows.Forms.Button()
        Me.cmdCancelGuesses = New System.Windows.Forms.Button()
        Me.txtConvergenceInput = New MyControls.FloatBox()
        Me.txtAccuracyInput = New MyControls.FloatBox()
        Me.cmdPage2 = New System.Windows.Forms.Button()
        Me.cmdSimulate = New System.Windows.Forms.Button()
        Me.lblAlpha = New System.Windows.Forms.Label()
        Me.cmdFitMonPage2 = New System.Windows.Forms.Button()
        Me.cmdCancelFit = New System.Windows.Forms.Button()
        Me.cmdNextIter = New System.Windows.Forms.Button()
        Me.cmdFit = New System.Windows.Forms.Button()
        Me.cmdComputeConfidence = New System.Windows.Forms.Button()
        Me.cmdViewCorr = New System.Windows.Forms.Button()
        Me.cmdSendReportToClipboard = New System.Windows.Forms.Button()
        Me.cmdPrintReport = New System.Windows.Forms.Button()
        Me.lblReducedChiSq = New System.Windows.Forms.Label()
        Me.lblRMS = New System.Windows.Forms.Label()
        Me.lblDegFreedom = New System.Windows.Forms.Label()
        Me.lblSSQ = New System.Windows.Forms.Label()
        Me.cmdCopyGraph = New System.Windows.Forms.Button()
        Me.cmdPrintGraph = New System.Windows.Forms.Button()
        Me.cmbGraphList = New System.Windows.Forms.ComboBox()
        Me.cmdLoad = New System.Windows.Forms.Button()
        Me.optInterference = New System.Windows.Forms.RadioButton()
        Me.optAbsorbance = New System.Windows.Forms.RadioButton()
        Me.txtSpikeThreshold = New MyControls.FloatBox()
        Me.chkDespike = New System.Windows.Forms.CheckBox()
        Me.chkLoadEveryN = New System.Windows.Forms.CheckBox()
        Me.cmdAddMoreScans = New System.Windows.Forms.Button()
        Me.cmdReplaceScans = New System.Windows.Forms.Button()
        Me.cmdRemoveScans = New System.Windows.Forms.Button()
        Me.lstFileList = New System.Windows.Forms.CheckedListBox()
        Me.cmdClaverie = New System.Windows.Forms.Button()
        Me.spnCell = New System.Windows.Forms.NumericUpDown()
        Me.lblFitStatus = New System.Windows.Forms.Label()
        Me.lblIterNum = New System.Windows.Forms.Label()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.optFluorescence = New System.Windows.Forms.RadioButton()
        Me.spnLoadEveryN = New System.Windows.Forms.NumericUpDown()
        Me.chkPreselect = New System.Windows.Forms.CheckBox()
        Me.spnSpecies = New System.Windows.Forms.NumericUpDown()
        Me.fraCell = New System.Windows.Forms.GroupBox()
        Me.dgParmsFixed = New System.Windows.Forms.DataGrid()
        Me.dgParmsFitted = New System.Windows.Forms.DataGrid()
        Me.cmdBaselineSelect = New System.Windows.Forms.Button()
        Me.optFitC = New System.Windows.Forms.RadioButton()
        Me.optFitDeltaC = New System.Windows.Forms.RadioButton()
        Me.optBehlkeBase = New System.Windows.Forms.RadioButton()
        Me.optSynthetic = New System.Windows.Forms.RadioButton()
        Me.chkConvertS20w = New System.Windows.Forms.CheckBox()
        Me._txtVBarInput_5 = New MyControls.FloatBox()
        Me.chkRIN = New System.Windows.Forms.CheckBox()
        Me.chkTIN = New System.Windows.Forms.CheckBox()
        Me.chkOffset = New System.Windows.Forms.CheckBox()
        Me.chkSingleScan = New System.Windows.Forms.CheckBox()
        Me.spnScanNumber = New System.Windows.Forms.NumericUpDown()
        Me.spnGraphEveryN = New System.Windows.Forms.NumericUpDown()
        Me.chkEveryNth = New System.Windows.Forms.CheckBox()
        Me.chkShowLegend = New System.Windows.Forms.CheckBox()
        Me.chkVaryColors = New System.Windows.Forms.CheckBox()
        Me.chkVaryPoints = New System.Windows.Forms.CheckBox()
        Me.chkRemoveTIN = New System.Windows.Forms.CheckBox()
        Me.txtMeniscus = New MyControls.FloatBox()
        Me.txtMeniscusClearance = New MyControls.FloatBox()
        Me.txtBaseCutoff = New MyControls.FloatBox()
        Me.txtCellBase = New MyControls.FloatBox()
        Me.chkLimitBuildup = New System.Windows.Forms.CheckBox()
        Me.chkZoomMeniscus = New System.Windows.Forms.CheckBox()
        Me.optMen3d = New System.Windows.Forms.RadioButton()
        Me.opt2D = New System.Windows.Forms.RadioButton()
        Me.chkIDScans = New System.Windows.Forms.CheckBox()
        Me.chkJitterAuto = New System.Windows.Forms.CheckBox()
        Me.chkJitterManual = New System.Windows.Forms.CheckBox()
        Me.chkFringeAuto = New System.Windows.Forms.CheckBox()
        Me.chkFringeManual = New System.Windows.Forms.CheckBox()
        Me.cmbFringeMethod = New System.Windows.Forms.ComboBox()
        Me.spnMenN = New System.Windows.Forms.NumericUpDown()
        Me.chkMenShowEvery = New System.Windows.Forms.CheckBox()
        Me.grpFitRegion = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me._lblAny_3 = New System.Windows.Forms.Label()
        Me.chkShifted = New System.Windows.Forms.CheckBox()
        Me.grpMaxBuildup = New System.Windows.Forms.GroupBox()
        Me.lblSig = New System.Windows.Forms.Label()
        Me.txtMaxBuildup = New MyControls.FloatBox()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.chkUseBaseline = New System.Windows.Forms.CheckBox()
        Me.cmdViewLog = New System.Windows.Forms.Button()
        Me.cmdCopyLog = New System.Windows.Forms.Button()
        Me.cmdExitLog = New System.Windows.Forms.Button()
        Me.cmdPrintLog = New System.Windows.Forms.Button()
        Me.chkGraphinReport = New System.Windows.Forms.CheckBox()
        Me.cmdAddGraphToLog = New System.Windows.Forms.Button()
        Me.optFitFractions = New System.Windows.Forms.RadioButton()
        Me.optFitConcentrations = New System.Windows.Forms.RadioButton()
        Me.lblZScore = New System.Windows.Forms.Label()
        Me.spnSections = New System.Windows.Forms.NumericUpDown()
        Me.cmdGraphBootstrap = New System.Windows.Forms.Button()
        Me.cmdImportFromCofS = New System.Windows.Forms.Button()
        Me.txtSMax = New MyControls.FloatBox()
        Me.chkLimitSMax = New System.Windows.Forms.CheckBox()
        Me.txtSMin = New MyControls.FloatBox()
        Me.chkLimitSMin = New System.Windows.Forms.CheckBox()
        Me.optTPlot = New System.Windows.Forms.RadioButton()
        Me.spnLogZoom = New System.Windows.Forms.NumericUpDown()
        Me.mnuFileListContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuShowHeader = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditScan = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdShowConstraint = New System.Windows.Forms.Button()
        Me.fraPrintReport = New System.Windows.Forms.GroupBox()
        Me._fraFitStatistics_1 = New System.Windows.Forms.GroupBox()
        Me.lblZlabel = New System.Windows.Forms.Label()
        Me._lblResults1_3 = New System.Windows.Forms.Label()
        Me._lblResults1_2 = New System.Windows.Forms.Label()
        Me.lblResults4 = New System.Windows.Forms.Label()
        Me._lblResults1_4 = New System.Windows.Forms.Label()
        Me.lblCorrelationMessage = New System.Windows.Forms.Label()
        Me.graVarious = New MyControls.MyPesgo()
        Me._lblAny_19 = New System.Windows.Forms.Label()
        Me.fraMWUnits = New System.Windows.Forms.GroupBox()
        Me._lblAny_11 = New System.Windows.Forms.Label()
        Me._lblAny_4 = New System.Windows.Forms.Label()
        Me._lblAny_5 = New System.Windows.Forms.Label()
        Me.fraVBar = New System.Windows.Forms.GroupBox()
        Me._lblVbar_5 = New System.Windows.Forms.Label()
        Me._lblVbar_4 = New System.Windows.Forms.Label()
        Me._lblVbar_3 = New System.Windows.Forms.Label()
        Me._lblVbar_2 = New System.Windows.Forms.Label()
        Me._lblVbar_1 = New System.Windows.Forms.Label()
        Me.lblSolventDensity = New System.Windows.Forms.Label()
        Me._lblVbar_0 = New System.Windows.Forms.Label()
        Me.fraOptions = New System.Windows.Forms.GroupBox()
        Me.grpSpeciesOptions = New System.Windows.Forms.GroupBox()
        Me.chkFirstNegative = New System.Windows.Forms.CheckBox()
        Me.lblSpecies = New System.Windows.Forms.Label()
        Me.grpOffset = New System.Windows.Forms.GroupBox()
        Me.fraFuncType = New System.Windows.Forms.GroupBox()
        Me.grpDataOptions = New System.Windows.Forms.GroupBox()
        Me.grpPBM = New System.Windows.Forms.GroupBox()
        Me.lblS2 = New System.Windows.Forms.Label()
        Me.lblS = New System.Windows.Forms.Label()
        Me.lblSegments = New System.Windows.Forms.Label()
        Me.fraDorM = New System.Windows.Forms.GroupBox()
        Me.grpConstraint = New System.Windows.Forms.GroupBox()
        Me._lblGuess1_0 = New System.Windows.Forms.Label()
        Me._lblGuess3_0 = New System.Windows.Forms.Label()
        Me._lblGuess2_0 = New System.Windows.Forms.Label()
        Me.fraConvControl = New System.Windows.Forms.GroupBox()
        Me._lblGuessLabel_1 = New System.Windows.Forms.Label()
        Me._lblGuessLabel_0 = New System.Windows.Forms.Label()
        Me.tabFitMon = New System.Windows.Forms.TabControl()
        Me._tabFitMon_TabPage0 = New System.Windows.Forms.TabPage()
        Me.graFitOverlay = New MyControls.MyPesgo()
        Me._tabFitMon_TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblFitMon3_1 = New System.Windows.Forms.Label()
        Me.lblFitMon2_1 = New System.Windows.Forms.Label()
        Me.lblFitMon1_1 = New System.Windows.Forms.Label()
        Me.lblFitMon3_0 = New System.Windows.Forms.Label()
        Me.lblFitMon2_0 = New System.Windows.Forms.Label()
        Me._lblFitMon5_1 = New System.Windows.Forms.Label()
        Me.lblFitMon1_0 = New System.Windows.Forms.Label()
        Me._pbMeniscusMarker_0 = New System.Windows.Forms.PictureBox()
        Me.graScans3D = New Gigasoft.ProEssentials.Pe3do()
        Me.lbl_Any_20 = New System.Windows.Forms.Label()
        Me._lblAny_1 = New System.Windows.Forms.Label()
        Me.fraDataType = New System.Windows.Forms.GroupBox()
        Me.fraLoadOptions = New System.Windows.Forms.GroupBox()
        Me._lblAny_0 = New System.Windows.Forms.Label()
        Me._lblAny_7 = New System.Windows.Forms.Label()
        Me._pbMeniscusMarker_1 = New System.Windows.Forms.PictureBox()
        Me.docPrintDoc = New System.Drawing.Printing.PrintDocument()
        Me.dlgFileOpen = New System.Windows.Forms.OpenFileDialog()
        Me.Panel0 = New System.Windows.Forms.Panel()
        Me.grpBaseline = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBaseline = New System.Windows.Forms.TextBox()
        Me.grpPreselect = New System.Windows.Forms.GroupBox()
        Me.mnuNavigationContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuGoTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPage0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPage1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPage2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPage3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPage4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPage5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPage6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloseAllButThis = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pbCutoff = New System.Windows.Forms.PictureBox()
        Me.graSetMeniscus = New MyControls.MyPesgo()
        Me.tabMeniscusOptions = New System.Windows.Forms.TabControl()
        Me.tbpgPositions = New System.Windows.Forms.TabPage()
        Me.grpCellBase = New System.Windows.Forms.GroupBox()
        Me.grpMeniscus = New System.Windows.Forms.GroupBox()
        Me.tbpgMenDisplay = New System.Windows.Forms.TabPage()
        Me.grpMenData = New System.Windows.Forms.GroupBox()
        Me.fraMenDisplay = New System.Windows.Forms.GroupBox()
        Me.tbpgJitter = New System.Windows.Forms.TabPage()
        Me.fraFringe = New System.Windows.Forms.GroupBox()
        Me.fraJitter = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me._lblGuess1_1 = New System.Windows.Forms.Label()
        Me._lblGuess3_1 = New System.Windows.Forms.Label()
        Me._lblGuess2_1 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me._lblFitMon5_2 = New System.Windows.Forms.Label()
        Me._lblFitMon5_0 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.grpGraphOptions = New System.Windows.Forms.GroupBox()
        Me.graResid3D = New Gigasoft.ProEssentials.Pe3do()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.lblUserPrompt = New System.Windows.Forms.Label()
        Me.ReSize1 = New LarcomAndYoung.Windows.Forms.ReSize(Me.components)
        Me.pnlNavStatus = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.LogPanel = New System.Windows.Forms.Panel()
        Me.lblLogZoom = New System.Windows.Forms.Label()
        Me.rtbLog = New MyControls.MyRichTextBox()
        Me.docLogPrintDoc = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.rtbReport = New MyControls.MyRichTextBox()
        CType(Me.spnCell, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnLoadEveryN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnSpecies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraCell.SuspendLayout()
        CType(Me.dgParmsFixed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgParmsFitted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnScanNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnGraphEveryN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnMenN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFitRegion.SuspendLayout()
        Me.grpMaxBuildup.SuspendLayout()
        CType(Me.spnSections, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnLogZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuFileListContext.SuspendLayout()
        Me.fraPrintReport.SuspendLayout()
        Me._fraFitStatistics_1.SuspendLayout()
        Me.fraMWUnits.SuspendLayout()
        Me.fraVBar.SuspendLayout()
        Me.fraOptions.SuspendLayout()
        Me.grpSpeciesOptions.SuspendLayout()
        Me.grpOffset.SuspendLayout()
        Me.fraFuncType.SuspendLayout()
        Me.grpDataOptions.SuspendLayout()
        Me.grpPBM.SuspendLayout()
        Me.fraDorM.SuspendLayout()
        Me.grpConstraint.SuspendLayout()
        Me.fraConvControl.SuspendLayout()
        Me.tabFitMon.SuspendLayout()
        Me._tabFitMon_TabPage0.SuspendLayout()
        Me._tabFitMon_TabPage1.SuspendLayout()
        CType(Me._pbMeniscusMarker_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraDataType.SuspendLayout()
        Me.fraLoadOptions.SuspendLayout()
        CType(Me._pbMeniscusMarker_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel0.SuspendLayout()
        Me.grpBaseline.SuspendLayout()
        Me.grpPreselect.SuspendLayout()
        Me.mnuNavigationContext.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pbCutoff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMeniscusOptions.SuspendLayout()
        Me.tbpgPositions.SuspendLayout()
        Me.grpCellBase.SuspendLayout()
        Me.grpMeniscus.SuspendLayout()
        Me.tbpgMenDisplay.SuspendLayout()
        Me.grpMenData.SuspendLayout()
        Me.fraMenDisplay.SuspendLayout()
        Me.tbpgJitter.SuspendLayout()
        Me.fraFringe.SuspendLayout()
        Me.fraJitter.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.grpGraphOptions.SuspendLayout()
        Me.pnlNavStatus.SuspendLayout()
        Me.LogPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        '
        'txtTempInput
        '
        Me.txtTempInput.AcceptsReturn = True
        Me.txtTempInput.BackColor = System.Drawing.SystemColors.Window
        Me.txtTempInput.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTempInput.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTempInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTempInput.FormatRounded = False
        Me.txtTempInput.FormatString = Nothing
        Me.txtTempInput.FormatWithString = False
        Me.txtTempInput.Location = New System.Drawing.Point(140, 76)
        Me.txtTempInput.LowerLimit = -1.0E+38!
        Me.txtTempInput.MaxLength = 0
        Me.txtTempInput.Name = "txtTempInput"
        Me.txtTempInput.NextControl = Nothing
        Me.txtTempInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTempInput.SignificantFigures = 5
        Me.txtTempInput.Size = New System.Drawing.Size(33, 20)
        Me.txtTempInput.TabIndex = 2
        Me.txtTempInput.TestRange = True
        Me.txtTempInput.Text = "0"
        Me.txtTempInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtTempInput, "Sample Temperature")
        Me.txtTempInput.UpperLimit = 1.0E+38!
        Me.txtTempInput.Value = 0!
        '
        'optSOverD
        '
        Me.optSOverD.AutoSize = True
        Me.optSOverD.BackColor = System.Drawing.SystemColors.Control
        Me.optSOverD.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSOverD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSOverD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSOverD.Location = New System.Drawing.Point(7, 20)
        Me.optSOverD.Name = "optSOverD"
        Me.optSOverD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSOverD.Size = New System.Drawing.Size(139, 17)
        Me.optSOverD.TabIndex = 0
        Me.optSOverD.TabStop = True
        Me.optSOverD.Text = "s/D (Svedberg per Fick)"
        Me.ToolTip1.SetToolTip(Me.optSOverD, "give results as buoyant molecular weight in units of Svedberg per Fick")
        Me.optSOverD.UseVisualStyleBackColor = False
        '
        'optBuoyantMass
        '
        Me.optBuoyantMass.AutoSize = True
        Me.optBuoyantMass.BackColor = System.Drawing.SystemColors.Control
        Me.optBuoyantMass.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBuoyantMass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBuoyantMass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBuoyantMass.Location = New System.Drawing.Point(7, 46)
        Me.optBuoyantMass.Name = "optBuoyantMass"
        Me.optBuoyantMass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBuoyantMass.Size = New System.Drawing.Size(119, 17)
        Me.optBuoyantMass.TabIndex = 1
        Me.optBuoyantMass.TabStop = True
        Me.optBuoyantMass.Text = "buoyant mass (kDa)"
        Me.ToolTip1.SetToolTip(Me.optBuoyantMass, "give results as buoyant molecular weight in units of kilodaltons (sample temperat" & _
        "ure must be known)")
        Me.optBuoyantMass.UseVisualStyleBackColor = False
        '
        'optTrueMass
        '
        Me.optTrueMass.AutoSize = True
        Me.optTrueMass.BackColor = System.Drawing.SystemColors.Control
        Me.optTrueMass.Checked = True
        Me.optTrueMass.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTrueMass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTrueMass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTrueMass.Location = New System.Drawing.Point(7, 98)
        Me.optTrueMass.Name = "optTrueMass"
        Me.optTrueMass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTrueMass.Size = New System.Drawing.Size(127, 17)
        Me.optTrueMass.TabIndex = 3
        Me.optTrueMass.TabStop = True
        Me.optTrueMass.Text = "true molar mass (kDa)"
        Me.ToolTip1.SetToolTip(Me.optTrueMass, "give results as true molecular weight in units of kilodaltons (partial specific v" & _
        "olume, solvent density, and temperature must be known)")
        Me.optTrueMass.UseVisualStyleBackColor = False
        '
        '_txtVBarInput_4
        '
        Me._txtVBarInput_4.AcceptsReturn = True
        Me._txtVBarInput_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtVBarInput_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtVBarInput_4.Enabled = False
        Me._txtVBarInput_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtVBarInput_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtVBarInput_4.FormatRounded = False
        Me._txtVBarInput_4.FormatString = Nothing
        Me._txtVBarInput_4.FormatWithString = False
        Me._txtVBarInput_4.Location = New System.Drawing.Point(293, 98)
        Me._txtVBarInput_4.LowerLimit = -1.0E+38!
        Me._txtVBarInput_4.MaxLength = 0
        Me._txtVBarInput_4.Name = "_txtVBarInput_4"
        Me._txtVBarInput_4.NextControl = Nothing
        Me._txtVBarInput_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtVBarInput_4.SignificantFigures = 5
        Me._txtVBarInput_4.Size = New System.Drawing.Size(45, 20)
        Me._txtVBarInput_4.TabIndex = 11
        Me._txtVBarInput_4.TestRange = True
        Me._txtVBarInput_4.Text = "0.7328"
        Me._txtVBarInput_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me._txtVBarInput_4, "partial specific volume for species 5")
        Me._txtVBarInput_4.UpperLimit = 1.0E+38!
        Me._txtVBarInput_4.Value = 0.7328!
        '
        'chkUseSameVbar
        '
        Me.chkUseSameVbar.AutoSize = True
        Me.chkUseSameVbar.BackColor = System.Drawing.SystemColors.Control
        Me.chkUseSameVbar.Checked = True
        Me.chkUseSameVbar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseSameVbar.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUseSameVbar.Enabled = False
        Me.chkUseSameVbar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseSameVbar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseSameVbar.Location = New System.Drawing.Point(26, 46)
        Me.chkUseSameVbar.Name = "chkUseSameVbar"
        Me.chkUseSameVbar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseSameVbar.Size = New System.Drawing.Size(265, 17)
        Me.chkUseSameVbar.TabIndex = 1
        Me.chkUseSameVbar.Text = "&Use the same partial specific volume for all species"
        Me.ToolTip1.SetToolTip(Me.chkUseSameVbar, "If checked all species have the same partial specific volume")
        Me.chkUseSameVbar.UseVisualStyleBackColor = False
        '
        '_txtVBarInput_3
        '
        Me._txtVBarInput_3.AcceptsReturn = True
        Me._txtVBarInput_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtVBarInput_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtVBarInput_3.Enabled = False
        Me._txtVBarInput_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtVBarInput_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtVBarInput_3.FormatRounded = False
        Me._txtVBarInput_3.FormatString = Nothing
        Me._txtVBarInput_3.FormatWithString = False
        Me._txtVBarInput_3.Location = New System.Drawing.Point(293, 72)
        Me._txtVBarInput_3.LowerLimit = -1.0E+38!
        Me._txtVBarInput_3.MaxLength = 0
        Me._txtVBarInput_3.Name = "_txtVBarInput_3"
        Me._txtVBarInput_3.NextControl = Nothing
        Me._txtVBarInput_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtVBarInput_3.SignificantFigures = 5
        Me._txtVBarInput_3.Size = New System.Drawing.Size(45, 20)
        Me._txtVBarInput_3.TabIndex = 9
        Me._txtVBarInput_3.TestRange = True
        Me._txtVBarInput_3.Text = "0.7328"
        Me._txtVBarInput_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me._txtVBarInput_3, "partial specific volume for species 4")
        Me._txtVBarInput_3.UpperLimit = 1.0E+38!
        Me._txtVBarInput_3.Value = 0.7328!
        '
        '_txtVBarInput_2
        '
        Me._txtVBarInput_2.AcceptsReturn = True
        Me._txtVBarInput_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtVBarInput_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtVBarInput_2.Enabled = False
        Me._txtVBarInput_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtVBarInput_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtVBarInput_2.FormatRounded = False
        Me._txtVBarInput_2.FormatString = Nothing
        Me._txtVBarInput_2.FormatWithString = False
        Me._txtVBarInput_2.Location = New System.Drawing.Point(122, 124)
        Me._txtVBarInput_2.LowerLimit = -1.0E+38!
        Me._txtVBarInput_2.MaxLength = 0
        Me._txtVBarInput_2.Name = "_txtVBarInput_2"
        Me._txtVBarInput_2.NextControl = Nothing
        Me._txtVBarInput_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtVBarInput_2.SignificantFigures = 5
        Me._txtVBarInput_2.Size = New System.Drawing.Size(45, 20)
        Me._txtVBarInput_2.TabIndex = 7
        Me._txtVBarInput_2.TestRange = True
        Me._txtVBarInput_2.Text = "0.7328"
        Me._txtVBarInput_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me._txtVBarInput_2, "partial specific volume for species 3")
        Me._txtVBarInput_2.UpperLimit = 1.0E+38!
        Me._txtVBarInput_2.Value = 0.7328!
        '
        'txtDensityInput
        '
        Me.txtDensityInput.AcceptsReturn = True
        Me.txtDensityInput.BackColor = System.Drawing.SystemColors.Window
        Me.txtDensityInput.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDensityInput.Enabled = False
        Me.txtDensityInput.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDensityInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDensityInput.FormatRounded = False
        Me.txtDensityInput.FormatString = Nothing
        Me.txtDensityInput.FormatWithString = False
        Me.txtDensityInput.Location = New System.Drawing.Point(204, 18)
        Me.txtDensityInput.LowerLimit = -1.0E+38!
        Me.txtDensityInput.MaxLength = 0
        Me.txtDensityInput.Name = "txtDensityInput"
        Me.txtDensityInput.NextControl = Nothing
        Me.txtDensityInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDensityInput.SignificantFigures = 5
        Me.txtDensityInput.Size = New System.Drawing.Size(61, 20)
        Me.txtDensityInput.TabIndex = 0
        Me.txtDensityInput.TestRange = True
        Me.txtDensityInput.Text = "1.005325"
        Me.txtDensityInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtDensityInput, "Enter the solvent density in grams per milliliter")
        Me.txtDensityInput.UpperLimit = 1.0E+38!
        Me.txtDensityInput.Value = 1.005325!
        '
        '_txtVBarInput_0
        '
        Me._txtVBarInput_0.AcceptsReturn = True
        Me._txtVBarInput_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtVBarInput_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtVBarInput_0.Enabled = False
        Me._txtVBarInput_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtVBarInput_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtVBarInput_0.FormatRounded = False
        Me._txtVBarInput_0.FormatString = Nothing
        Me._txtVBarInput_0.FormatWithString = False
        Me._txtVBarInput_0.Location = New System.Drawing.Point(122, 72)
        Me._txtVBarInput_0.LowerLimit = -1.0E+38!
        Me._txtVBarInput_0.MaxLength = 0
        Me._txtVBarInput_0.Name = "_txtVBarInput_0"
        Me._txtVBarInput_0.NextControl = Nothing
        Me._txtVBarInput_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtVBarInput_0.SignificantFigures = 5
        Me._txtVBarInput_0.Size = New System.Drawing.Size(45, 20)
        Me._txtVBarInput_0.TabIndex = 3
        Me._txtVBarInput_0.TestRange = True
        Me._txtVBarInput_0.Text = "0.7328"
        Me._txtVBarInput_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me._txtVBarInput_0, "partial specific volume for species 1")
        Me._txtVBarInput_0.UpperLimit = 1.0E+38!
        Me._txtVBarInput_0.Value = 0.7328!
        '
        '_txtVBarInput_1
        '
        Me._txtVBarInput_1.AcceptsReturn = True
        Me._txtVBarInput_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtVBarInput_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtVBarInput_1.Enabled = False
        Me._txtVBarInput_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtVBarInput_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtVBarInput_1.FormatRounded = False
        Me._txtVBarInput_1.FormatString = Nothing
        Me._txtVBarInput_1.FormatWithString = False
        Me._txtVBarInput_1.Location = New System.Drawing.Point(122, 98)
        Me._txtVBarInput_1.LowerLimit = -1.0E+38!
        Me._txtVBarInput_1.MaxLength = 0
        Me._txtVBarInput_1.Name = "_txtVBarInput_1"
        Me._txtVBarInput_1.NextControl = Nothing
        Me._txtVBarInput_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtVBarInput_1.SignificantFigures = 5
        Me._txtVBarInput_1.Size = New System.Drawing.Size(45, 20)
        Me._txtVBarInput_1.TabIndex = 5
        Me._txtVBarInput_1.TestRange = True
        Me._txtVBarInput_1.Text = "0.7328"
        Me._txtVBarInput_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me._txtVBarInput_1, "partial specific volume for species 2")
        Me._txtVBarInput_1.UpperLimit = 1.0E+38!
        Me._txtVBarInput_1.Value = 0.7328!
        '
        'cmdSetConstraints
        '
        Me.cmdSetConstraints.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSetConstraints.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSetConstraints.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSetConstraints.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetConstraints.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdSetConstraints, "11a2ula.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdSetConstraints, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdSetConstraints.Location = New System.Drawing.Point(240, 11)
        Me.cmdSetConstraints.Name = "cmdSetConstraints"
        Me.cmdSetConstraints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdSetConstraints, True)
        Me.cmdSetConstraints.Size = New System.Drawing.Size(123, 21)
        Me.cmdSetConstraints.TabIndex = 1
        Me.cmdSetConstraints.Text = "Set constraint &values"
        Me.ToolTip1.SetToolTip(Me.cmdSetConstraints, "Establish or remove constraints")
        Me.cmdSetConstraints.UseVisualStyleBackColor = False
        '
        'chkConstraintsInUse
        '
        Me.chkConstraintsInUse.AutoSize = True
        Me.chkConstraintsInUse.BackColor = System.Drawing.SystemColors.Control
        Me.chkConstraintsInUse.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkConstraintsInUse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConstraintsInUse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.chkConstraintsInUse, "11a2ula.html")
        Me.HelpProvider1.SetHelpNavigator(Me.chkConstraintsInUse, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkConstraintsInUse.Location = New System.Drawing.Point(10, 15)
        Me.chkConstraintsInUse.Name = "chkConstraintsInUse"
        Me.chkConstraintsInUse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.chkConstraintsInUse, True)
        Me.chkConstraintsInUse.Size = New System.Drawing.Size(204, 17)
        Me.chkConstraintsInUse.TabIndex = 0
        Me.chkConstraintsInUse.Text = "Constrain M or s &ratios among species"
        Me.ToolTip1.SetToolTip(Me.chkConstraintsInUse, "For multi-species fits constrain values to be consistent with series of oligomers" & _
        "")
        Me.chkConstraintsInUse.UseVisualStyleBackColor = False
        '
        'optMFM
        '
        Me.optMFM.AutoSize = True
        Me.optMFM.BackColor = System.Drawing.SystemColors.Control
        Me.optMFM.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMFM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMFM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMFM.Location = New System.Drawing.Point(7, 55)
        Me.optMFM.Name = "optMFM"
        Me.optMFM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMFM.Size = New System.Drawing.Size(49, 17)
        Me.optMFM.TabIndex = 2
        Me.optMFM.Text = "M&FM"
        Me.ToolTip1.SetToolTip(Me.optMFM, "modified Fujita-MacCosham function; no longer recommended; provided for backward" & _
        "-compatibility")
        Me.optMFM.UseVisualStyleBackColor = False
        '
        'optBehlke
        '
        Me.optBehlke.AutoSize = True
        Me.optBehlke.BackColor = System.Drawing.SystemColors.Control
        Me.optBehlke.Checked = True
        Me.optBehlke.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBehlke.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBehlke.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBehlke.Location = New System.Drawing.Point(7, 37)
        Me.optBehlke.Name = "optBehlke"
        Me.optBehlke.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBehlke.Size = New System.Drawing.Size(146, 17)
        Me.optBehlke.TabIndex = 1
        Me.optBehlke.TabStop = True
        Me.optBehlke.Text = "&Behlke boundary function"
        Me.ToolTip1.SetToolTip(Me.optBehlke, "higher accuracy function for moving boundary only")
        Me.optBehlke.UseVisualStyleBackColor = False
        '
        'optFitD
        '
        Me.optFitD.AutoSize = True
        Me.optFitD.BackColor = System.Drawing.SystemColors.Control
        Me.optFitD.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFitD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFitD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFitD.Location = New System.Drawing.Point(16, 17)
        Me.optFitD.Name = "optFitD"
        Me.optFitD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFitD.Size = New System.Drawing.Size(125, 17)
        Me.optFitD.TabIndex = 0
        Me.optFitD.TabStop = True
        Me.optFitD.Text = "fit &D for each species"
        Me.ToolTip1.SetToolTip(Me.optFitD, "Fit a diffusion coefficient for each species")
        Me.optFitD.UseVisualStyleBackColor = False
        '
        'optFitM
        '
        Me.optFitM.AutoSize = True
        Me.optFitM.BackColor = System.Drawing.SystemColors.Control
        Me.optFitM.Checked = True
        Me.optFitM.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFitM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFitM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFitM.Location = New System.Drawing.Point(171, 17)
        Me.optFitM.Name = "optFitM"
        Me.optFitM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFitM.Size = New System.Drawing.Size(155, 17)
        Me.optFitM.TabIndex = 1
        Me.optFitM.TabStop = True
        Me.optFitM.Text = "fit &M (s/D ratio) instead of D"
        Me.ToolTip1.SetToolTip(Me.optFitM, "Fit to ratio of sedimentation to diffusion coefficient (proportional to buoyant " & _
        "mass) rather than diffusion coefficient")
        Me.optFitM.UseVisualStyleBackColor = False
        '
        'cmdSetBounds
        '
        Me.cmdSetBounds.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSetBounds.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSetBounds.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSetBounds.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetBounds.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdSetBounds, "rdfil..html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdSetBounds, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdSetBounds.Location = New System.Drawing.Point(221, 414)
        Me.cmdSetBounds.Name = "cmdSetBounds"
        Me.cmdSetBounds.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdSetBounds, True)
        Me.cmdSetBounds.Size = New System.Drawing.Size(109, 35)
        Me.cmdSetBounds.TabIndex = 5
        Me.cmdSetBounds.Text = "Adjust parameter upper/lower limits"
        Me.ToolTip1.SetToolTip(Me.cmdSetBounds, "Set upper and lower limits on parameters to help convergence")
        Me.cmdSetBounds.UseVisualStyleBackColor = False
        '
        'cmdCancelGuesses
        '
        Me.cmdCancelGuesses.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelGuesses.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancelGuesses.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancelGuesses.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelGuesses.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdCancelGuesses, "hlp_cancel_x.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdCancelGuesses, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdCancelGuesses.Location = New System.Drawing.Point(452, 414)
        Me.cmdCancelGuesses.Name = "cmdCancelGuesses"
        Me.cmdCancelGuesses.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdCancelGuesses, True)
        Me.cmdCancelGuesses.Size = New System.Drawing.Size(97, 35)
        Me.cmdCancelGuesses.TabIndex = 24
        Me.cmdCancelGuesses.Text = "Cancel changes"
        Me.ToolTip1.SetToolTip(Me.cmdCancelGuesses, "Revert to former guesses")
        Me.cmdCancelGuesses.UseVisualStyleBackColor = False
        '
        'txtConvergenceInput
        '
        Me.txtConvergenceInput.AcceptsReturn = True
        Me.txtConvergenceInput.BackColor = System.Drawing.SystemColors.Window
        Me.txtConvergenceInput.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtConvergenceInput.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConvergenceInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtConvergenceInput.FormatRounded = False
        Me.txtConvergenceInput.FormatString = Nothing
        Me.txtConvergenceInput.FormatWithString = False
        Me.txtConvergenceInput.Location = New System.Drawing.Point(142, 17)
        Me.txtConvergenceInput.LowerLimit = -1.0E+38!
        Me.txtConvergenceInput.MaxLength = 0
        Me.txtConvergenceInput.Name = "txtConvergenceInput"
        Me.txtConvergenceInput.NextControl = Nothing
        Me.txtConvergenceInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtConvergenceInput.SignificantFigures = 5
        Me.txtConvergenceInput.Size = New System.Drawing.Size(34, 20)
        Me.txtConvergenceInput.TabIndex = 27
        Me.txtConvergenceInput.TestRange = True
        Me.txtConvergenceInput.Text = "0"
        Me.txtConvergenceInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtConvergenceInput, "Stop fit when variance change is this percentage of a statistically significant c" & _
        "hange")
        Me.txtConvergenceInput.UpperLimit = 1.0E+38!
        Me.txtConvergenceInput.Value = 0!
        '
        'txtAccuracyInput
        '
        Me.txtAccuracyInput.AcceptsReturn = True
        Me.txtAccuracyInput.BackColor = System.Drawing.SystemColors.Window
        Me.txtAccuracyInput.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAccuracyInput.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAccuracyInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAccuracyInput.FormatRounded = False
        Me.txtAccuracyInput.FormatString = Nothing
        Me.txtAccuracyInput.FormatWithString = False
        Me.txtAccuracyInput.Location = New System.Drawing.Point(142, 43)
        Me.txtAccuracyInput.LowerLimit = -1.0E+38!
        Me.txtAccuracyInput.MaxLength = 0
        Me.txtAccuracyInput.Name = "txtAccuracyInput"
        Me.txtAccuracyInput.NextControl = Nothing
        Me.txtAccuracyInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAccuracyInput.SignificantFigures = 5
        Me.txtAccuracyInput.Size = New System.Drawing.Size(34, 20)
        Me.txtAccuracyInput.TabIndex = 26
        Me.txtAccuracyInput.TestRange = True
        Me.txtAccuracyInput.Text = "0"
        Me.txtAccuracyInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtAccuracyInput, "Stop fit when changes in all parameters are less than this percentage")
        Me.txtAccuracyInput.UpperLimit = 1.0E+38!
        Me.txtAccuracyInput.Value = 0!
        '
        'cmdPage2
        '
        Me.cmdPage2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPage2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPage2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPage2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPage2.Location = New System.Drawing.Point(346, 414)
        Me.cmdPage2.Name = "cmdPage2"
        Me.cmdPage2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPage2.Size = New System.Drawing.Size(92, 35)
        Me.cmdPage2.TabIndex = 173
        Me.cmdPage2.Text = "Page &2"
        Me.ToolTip1.SetToolTip(Me.cmdPage2, "Show remaining parameters ")
        Me.cmdPage2.UseVisualStyleBackColor = False
        Me.cmdPage2.Visible = False
        '
        'cmdSimulate
        '
        Me.cmdSimulate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSimulate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSimulate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSimulate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSimulate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdSimulate, "hs1265.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdSimulate, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdSimulate.Location = New System.Drawing.Point(298, 3)
        Me.cmdSimulate.Name = "cmdSimulate"
        Me.cmdSimulate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdSimulate, True)
        Me.cmdSimulate.Size = New System.Drawing.Size(59, 20)
        Me.cmdSimulate.TabIndex = 174
        Me.cmdSimulate.Text = "&Simulate"
        Me.ToolTip1.SetToolTip(Me.cmdSimulate, "Calculate fit function using current parameters")
        Me.cmdSimulate.UseVisualStyleBackColor = False
        '
        'lblAlpha
        '
        Me.lblAlpha.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblAlpha.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAlpha.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAlpha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlpha.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.lblAlpha, "hlp_increment_reduction.html")
        Me.HelpProvider1.SetHelpNavigator(Me.lblAlpha, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblAlpha.Location = New System.Drawing.Point(484, 381)
        Me.lblAlpha.Name = "lblAlpha"
        Me.lblAlpha.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.lblAlpha, True)
        Me.lblAlpha.Size = New System.Drawing.Size(47, 16)
        Me.lblAlpha.TabIndex = 166
        Me.lblAlpha.Text = "1.0000"
        Me.lblAlpha.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblAlpha, "Factor by which calculated increment was multiplied in order to reduce variance;" & _
        " low value indicates difficulty finding improved fit")
        '
        'cmdFitMonPage2
        '
        Me.cmdFitMonPage2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFitMonPage2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFitMonPage2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdFitMonPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFitMonPage2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFitMonPage2.Location = New System.Drawing.Point(504, 360)
        Me.cmdFitMonPage2.Name = "cmdFitMonPage2"
        Me.cmdFitMonPage2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFitMonPage2.Size = New System.Drawing.Size(51, 19)
        Me.cmdFitMonPage2.TabIndex = 164
        Me.cmdFitMonPage2.Text = "Page &2"
        Me.ToolTip1.SetToolTip(Me.cmdFitMonPage2, "Press to view other page of parameter values")
        Me.cmdFitMonPage2.UseVisualStyleBackColor = False
        Me.cmdFitMonPage2.Visible = False
        '
        'cmdCancelFit
        '
        Me.cmdCancelFit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelFit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancelFit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelFit.Enabled = False
        Me.cmdCancelFit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancelFit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelFit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdCancelFit, "hlp_fit_monitor3.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdCancelFit, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdCancelFit.Location = New System.Drawing.Point(499, 3)
        Me.cmdCancelFit.Name = "cmdCancelFit"
        Me.cmdCancelFit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdCancelFit, True)
        Me.cmdCancelFit.Size = New System.Drawing.Size(55, 20)
        Me.cmdCancelFit.TabIndex = 22
        Me.cmdCancelFit.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancelFit, "Cancel current fitting operation")
        Me.cmdCancelFit.UseVisualStyleBackColor = False
        '
        'cmdNextIter
        '
        Me.cmdNextIter.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNextIter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNextIter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdNextIter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNextIter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdNextIter, "hlp_fit_monitor2.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdNextIter, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdNextIter.Location = New System.Drawing.Point(422, 3)
        Me.cmdNextIter.Name = "cmdNextIter"
        Me.cmdNextIter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdNextIter, True)
        Me.cmdNextIter.Size = New System.Drawing.Size(69, 20)
        Me.cmdNextIter.TabIndex = 21
        Me.cmdNextIter.Text = "1 &Iteration"
        Me.ToolTip1.SetToolTip(Me.cmdNextIter, "Do one round of fit optimization")
        Me.cmdNextIter.UseVisualStyleBackColor = False
        '
        'cmdFit
        '
        Me.cmdFit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdFit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdFit, "hlp_fit_monitor1.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdFit, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdFit.Location = New System.Drawing.Point(366, 3)
        Me.cmdFit.Name = "cmdFit"
        Me.cmdFit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdFit, True)
        Me.cmdFit.Size = New System.Drawing.Size(46, 20)
        Me.cmdFit.TabIndex = 20
        Me.cmdFit.Text = "Do &fit"
        Me.ToolTip1.SetToolTip(Me.cmdFit, "Complete fit optimization ")
        Me.cmdFit.UseVisualStyleBackColor = False
        '
        'cmdComputeConfidence
        '
        Me.cmdComputeConfidence.BackColor = System.Drawing.SystemColors.Control
        Me.cmdComputeConfidence.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdComputeConfidence.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdComputeConfidence.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdComputeConfidence.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdComputeConfidence, "hlp_results_x6.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdComputeConfidence, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdComputeConfidence.Location = New System.Drawing.Point(427, 63)
        Me.cmdComputeConfidence.Name = "cmdComputeConfidence"
        Me.cmdComputeConfidence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdComputeConfidence, True)
        Me.cmdComputeConfidence.Size = New System.Drawing.Size(121, 36)
        Me.cmdComputeConfidence.TabIndex = 3
        Me.cmdComputeConfidence.Text = "Compute confidence &intervals"
        Me.ToolTip1.SetToolTip(Me.cmdComputeConfidence, "Perform more rigorous calculation of the uncertainty in each fitting parameters")
        Me.cmdComputeConfidence.UseVisualStyleBackColor = False
        '
        'cmdViewCorr
        '
        Me.cmdViewCorr.BackColor = System.Drawing.SystemColors.Control
        Me.cmdViewCorr.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdViewCorr.Enabled = False
        Me.cmdViewCorr.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdViewCorr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()


    End Sub


End Class
