<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Preferences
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabSample = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSolventDensity = New MyControls.FloatBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSolventViscosity = New MyControls.FloatBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSoluteVBar = New MyControls.FloatBox()
        Me.chkCalcVBar20 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbFuncType = New System.Windows.Forms.ComboBox()
        Me.chkFitMW = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbMWUnits = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbBaseline = New System.Windows.Forms.ComboBox()
        Me.chkDoRIN = New System.Windows.Forms.CheckBox()
        Me.tabScans = New System.Windows.Forms.TabPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.spnMaxPtsPerSet = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbFringeShift = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtMeniscusWidth = New MyControls.FloatBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtFitRMax = New MyControls.FloatBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCellBase = New MyControls.FloatBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtBuildUpFactor = New MyControls.FloatBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtODLimit = New MyControls.FloatBox()
        Me.chkLimitRawScans = New System.Windows.Forms.CheckBox()
        Me.chkUseRainbow = New System.Windows.Forms.CheckBox()
        Me.chkStartPreselect = New System.Windows.Forms.CheckBox()
        Me.tabFitting = New System.Windows.Forms.TabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtConfidenceLevel = New MyControls.FloatBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtConvergenceLimit = New MyControls.FloatBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtParmsAccuracy = New MyControls.FloatBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtHighCorrelation = New MyControls.FloatBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtVeryHighCorrelation = New MyControls.FloatBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.spnMaxIterations = New System.Windows.Forms.NumericUpDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.spnYieldInterval = New System.Windows.Forms.NumericUpDown()
        Me.chkSpreadResiduals = New System.Windows.Forms.CheckBox()
        Me.tabFiles = New System.Windows.Forms.TabPage()
        Me.chkRememberScanFolder = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtDataDirectory = New System.Windows.Forms.TextBox()
        Me.cmdBrowseData = New System.Windows.Forms.Button()
        Me.chkStoreFitWithScans = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtSaveToDirectory = New System.Windows.Forms.TextBox()
        Me.cmdBrowseSave = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmbReportPrinter = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtReportFontSize = New MyControls.FloatBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.spnWindowSize = New System.Windows.Forms.NumericUpDown()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.TabControl1.SuspendLayout()
        Me.tabSample.SuspendLayout()
        Me.tabScans.SuspendLayout()
        Me.tabFitting.SuspendLayout()
        Me.tabFiles.SuspendLayout()
        CType(Me.spnMaxPtsPerSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnMaxIterations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnYieldInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnWindowSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabSample)
        Me.TabControl1.Controls.Add(Me.tabScans)
        Me.TabControl1.Controls.Add(Me.tabFitting)
        Me.TabControl1.Controls.Add(Me.tabFiles)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(452, 350)
        Me.TabControl1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Solvent density (g/ml)"
        '
        'txtSolventDensity
        '
        Me.txtSolventDensity.FormatRounded = False
        Me.txtSolventDensity.FormatString = ""
        Me.txtSolventDensity.FormatWithString = False
        Me.txtSolventDensity.Location = New System.Drawing.Point(330, 14)
        Me.txtSolventDensity.LowerLimit = 0.5!
        Me.txtSolventDensity.Name = "txtSolventDensity"
        Me.txtSolventDensity.NextControl = Nothing
        Me.txtSolventDensity.SignificantFigures = 5
        Me.txtSolventDensity.Size = New System.Drawing.Size(100, 22)
        Me.txtSolventDensity.TabIndex = 1
        Me.txtSolventDensity.TestRange = True
        Me.txtSolventDensity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSolventDensity.UpperLimit = 2.0!
        Me.ToolTip1.SetToolTip(Me.txtSolventDensity, "Enter the default solvent density in grams per milliliter")
        Me.txtSolventDensity.Value = 0.5!
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(300, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Solvent viscosity (cP)"
        '
        'txtSolventViscosity
        '
        Me.txtSolventViscosity.FormatRounded = False
        Me.txtSolventViscosity.FormatString = ""
        Me.txtSolventViscosity.FormatWithString = False
        Me.txtSolventViscosity.Location = New System.Drawing.Point(330, 44)
        Me.txtSolventViscosity.LowerLimit = 0.01!
        Me.txtSolventViscosity.Name = "txtSolventViscosity"
        Me.txtSolventViscosity.NextControl = Nothing
        Me.txtSolventViscosity.SignificantFigures = 5
        Me.txtSolventViscosity.Size = New System.Drawing.Size(100, 22)
        Me.txtSolventViscosity.TabIndex = 3
        Me.txtSolventViscosity.TestRange = True
        Me.txtSolventViscosity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSolventViscosity.UpperLimit = 1000.0!
        Me.ToolTip1.SetToolTip(Me.txtSolventViscosity, "Enter the default solvent viscosity in centipoise")
        Me.txtSolventViscosity.Value = 0.01!
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(300, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Solute partial specific volume (ml/g)"
        '
        'txtSoluteVBar
        '
        Me.txtSoluteVBar.FormatRounded = False
        Me.txtSoluteVBar.FormatString = ""
        Me.txtSoluteVBar.FormatWithString = False
        Me.txtSoluteVBar.Location = New System.Drawing.Point(330, 74)
        Me.txtSoluteVBar.LowerLimit = 0.01!
        Me.txtSoluteVBar.Name = "txtSoluteVBar"
        Me.txtSoluteVBar.NextControl = Nothing
        Me.txtSoluteVBar.SignificantFigures = 5
        Me.txtSoluteVBar.Size = New System.Drawing.Size(100, 22)
        Me.txtSoluteVBar.TabIndex = 5
        Me.txtSoluteVBar.TestRange = True
        Me.txtSoluteVBar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSoluteVBar.UpperLimit = 2.0!
        Me.ToolTip1.SetToolTip(Me.txtSoluteVBar, "Enter the default partial specific volume of the solute")
        Me.txtSoluteVBar.Value = 0.01!
        '
        'chkCalcVBar20
        '
        Me.chkCalcVBar20.Location = New System.Drawing.Point(10, 104)
        Me.chkCalcVBar20.Name = "chkCalcVBar20"
        Me.chkCalcVBar20.Size = New System.Drawing.Size(420, 22)
        Me.chkCalcVBar20.TabIndex = 6
        Me.chkCalcVBar20.Text = "Calculate v-bar at 20 C from v-bar at the run temperature"
        Me.chkCalcVBar20.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 137)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(190, 20)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Fitting function"
        '
        'cmbFuncType
        '
        Me.cmbFuncType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFuncType.FormattingEnabled = True
        Me.cmbFuncType.Items.AddRange(New Object() {"Fujita", "MFM", "synthetic boundary", "Behlke boundary", "Behlke with cell base"})
        Me.cmbFuncType.Location = New System.Drawing.Point(200, 134)
        Me.cmbFuncType.Name = "cmbFuncType"
        Me.cmbFuncType.Size = New System.Drawing.Size(230, 24)
        Me.cmbFuncType.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.cmbFuncType, "Fitting function of new analyses")
        '
        'chkFitMW
        '
        Me.chkFitMW.Location = New System.Drawing.Point(10, 164)
        Me.chkFitMW.Name = "chkFitMW"
        Me.chkFitMW.Size = New System.Drawing.Size(420, 22)
        Me.chkFitMW.TabIndex = 9
        Me.chkFitMW.Text = "Fit M (s/D ratio) instead of D"
        Me.chkFitMW.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 197)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(190, 20)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Units of M"
        '
        'cmbMWUnits
        '
        Me.cmbMWUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMWUnits.FormattingEnabled = True
        Me.cmbMWUnits.Items.AddRange(New Object() {"s/D (Svedberg per Fick)", "buoyant mass (kDa)", "true molar mass (kDa)"})
        Me.cmbMWUnits.Location = New System.Drawing.Point(200, 194)
        Me.cmbMWUnits.Name = "cmbMWUnits"
        Me.cmbMWUnits.Size = New System.Drawing.Size(230, 24)
        Me.cmbMWUnits.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.cmbMWUnits, "How M is reported when M is fitted")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 227)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(190, 20)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Baseline"
        '
        'cmbBaseline
        '
        Me.cmbBaseline.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBaseline.FormattingEnabled = True
        Me.cmbBaseline.Items.AddRange(New Object() {"none", "fit delta-c vs. radius (scan differencing)", "fit time-invariant noise (TIN)"})
        Me.cmbBaseline.Location = New System.Drawing.Point(200, 224)
        Me.cmbBaseline.Name = "cmbBaseline"
        Me.cmbBaseline.Size = New System.Drawing.Size(230, 24)
        Me.cmbBaseline.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.cmbBaseline, "Baseline treatment of new analyses")
        '
        'chkDoRIN
        '
        Me.chkDoRIN.Location = New System.Drawing.Point(10, 254)
        Me.chkDoRIN.Name = "chkDoRIN"
        Me.chkDoRIN.Size = New System.Drawing.Size(420, 22)
        Me.chkDoRIN.TabIndex = 14
        Me.chkDoRIN.Text = "Fit radially-invariant noise (RIN)"
        Me.chkDoRIN.UseVisualStyleBackColor = True
        '
        'tabSample
        '
        Me.tabSample.Controls.Add(Me.Label1)
        Me.tabSample.Controls.Add(Me.txtSolventDensity)
        Me.tabSample.Controls.Add(Me.Label2)
        Me.tabSample.Controls.Add(Me.txtSolventViscosity)
        Me.tabSample.Controls.Add(Me.Label3)
        Me.tabSample.Controls.Add(Me.txtSoluteVBar)
        Me.tabSample.Controls.Add(Me.chkCalcVBar20)
        Me.tabSample.Controls.Add(Me.Label4)
        Me.tabSample.Controls.Add(Me.cmbFuncType)
        Me.tabSample.Controls.Add(Me.chkFitMW)
        Me.tabSample.Controls.Add(Me.Label5)
        Me.tabSample.Controls.Add(Me.cmbMWUnits)
        Me.tabSample.Controls.Add(Me.Label6)
        Me.tabSample.Controls.Add(Me.cmbBaseline)
        Me.tabSample.Controls.Add(Me.chkDoRIN)
        Me.tabSample.Location = New System.Drawing.Point(4, 25)
        Me.tabSample.Name = "tabSample"
        Me.tabSample.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSample.Size = New System.Drawing.Size(444, 321)
        Me.tabSample.TabIndex = 0
        Me.tabSample.Text = "Sample and model"
        Me.tabSample.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(300, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Maximum points per scan"
        '
        'spnMaxPtsPerSet
        '
        Me.spnMaxPtsPerSet.Location = New System.Drawing.Point(330, 14)
        Me.spnMaxPtsPerSet.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.spnMaxPtsPerSet.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.spnMaxPtsPerSet.Name = "spnMaxPtsPerSet"
        Me.spnMaxPtsPerSet.Size = New System.Drawing.Size(100, 22)
        Me.spnMaxPtsPerSet.TabIndex = 1
        Me.spnMaxPtsPerSet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.spnMaxPtsPerSet.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.spnMaxPtsPerSet, "Largest number of points read from one scan")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(190, 20)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Fringe shift method"
        '
        'cmbFringeShift
        '
        Me.cmbFringeShift.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFringeShift.FormattingEnabled = True
        Me.cmbFringeShift.Items.AddRange(New Object() {"Entire scan", "Near meniscus", "Middle half", "Outer eighth"})
        Me.cmbFringeShift.Location = New System.Drawing.Point(200, 44)
        Me.cmbFringeShift.Name = "cmbFringeShift"
        Me.cmbFringeShift.Size = New System.Drawing.Size(230, 24)
        Me.cmbFringeShift.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cmbFringeShift, "Part of each interference scan used to measure fringe shifts")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 77)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(300, 20)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Meniscus width (cm)"
        '
        'txtMeniscusWidth
        '
        Me.txtMeniscusWidth.FormatRounded = False
        Me.txtMeniscusWidth.FormatString = ""
        Me.txtMeniscusWidth.FormatWithString = False
        Me.txtMeniscusWidth.Location = New System.Drawing.Point(330, 74)
        Me.txtMeniscusWidth.LowerLimit = 0.0!
        Me.txtMeniscusWidth.Name = "txtMeniscusWidth"
        Me.txtMeniscusWidth.NextControl = Nothing
        Me.txtMeniscusWidth.SignificantFigures = 5
        Me.txtMeniscusWidth.Size = New System.Drawing.Size(100, 22)
        Me.txtMeniscusWidth.TabIndex = 5
        Me.txtMeniscusWidth.TestRange = True
        Me.txtMeniscusWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMeniscusWidth.UpperLimit = 1.0!
        Me.ToolTip1.SetToolTip(Me.txtMeniscusWidth, "Width of the meniscus region in cm")
        Me.txtMeniscusWidth.Value = 0.0!
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 107)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(300, 20)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "End of fitting region (cm)"
        '
        'txtFitRMax
        '
        Me.txtFitRMax.FormatRounded = False
        Me.txtFitRMax.FormatString = ""
        Me.txtFitRMax.FormatWithString = False
        Me.txtFitRMax.Location = New System.Drawing.Point(330, 104)
        Me.txtFitRMax.LowerLimit = 0.0!
        Me.txtFitRMax.Name = "txtFitRMax"
        Me.txtFitRMax.NextControl = Nothing
        Me.txtFitRMax.SignificantFigures = 5
        Me.txtFitRMax.Size = New System.Drawing.Size(100, 22)
        Me.txtFitRMax.TabIndex = 7
        Me.txtFitRMax.TestRange = True
        Me.txtFitRMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtFitRMax.UpperLimit = 10.0!
        Me.ToolTip1.SetToolTip(Me.txtFitRMax, "Default outer radius of the fitted data in cm")
        Me.txtFitRMax.Value = 0.0!
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 137)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(300, 20)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Cell base (cm)"
        '
        'txtCellBase
        '
        Me.txtCellBase.FormatRounded = False
        Me.txtCellBase.FormatString = ""
        Me.txtCellBase.FormatWithString = False
        Me.txtCellBase.Location = New System.Drawing.Point(330, 134)
        Me.txtCellBase.LowerLimit = 0.0!
        Me.txtCellBase.Name = "txtCellBase"
        Me.txtCellBase.NextControl = Nothing
        Me.txtCellBase.SignificantFigures = 5
        Me.txtCellBase.Size = New System.Drawing.Size(100, 22)
        Me.txtCellBase.TabIndex = 9
        Me.txtCellBase.TestRange = True
        Me.txtCellBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtCellBase.UpperLimit = 10.0!
        Me.ToolTip1.SetToolTip(Me.txtCellBase, "Radius of the cell base in cm")
        Me.txtCellBase.Value = 0.0!
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(10, 167)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(300, 20)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Buildup limit factor"
        '
        'txtBuildUpFactor
        '
        Me.txtBuildUpFactor.FormatRounded = False
        Me.txtBuildUpFactor.FormatString = ""
        Me.txtBuildUpFactor.FormatWithString = False
        Me.txtBuildUpFactor.Location = New System.Drawing.Point(330, 164)
        Me.txtBuildUpFactor.LowerLimit = 0.0!
        Me.txtBuildUpFactor.Name = "txtBuildUpFactor"
        Me.txtBuildUpFactor.NextControl = Nothing
        Me.txtBuildUpFactor.SignificantFigures = 5
        Me.txtBuildUpFactor.Size = New System.Drawing.Size(100, 22)
        Me.txtBuildUpFactor.TabIndex = 11
        Me.txtBuildUpFactor.TestRange = True
        Me.txtBuildUpFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtBuildUpFactor.UpperLimit = 100.0!
        Me.ToolTip1.SetToolTip(Me.txtBuildUpFactor, "Maximum buildup at the base as a multiple of the estimated concentration")
        Me.txtBuildUpFactor.Value = 0.0!
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(10, 197)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(300, 20)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Absorbance limit (OD)"
        '
        'txtODLimit
        '
        Me.txtODLimit.FormatRounded = False
        Me.txtODLimit.FormatString = ""
        Me.txtODLimit.FormatWithString = False
        Me.txtODLimit.Location = New System.Drawing.Point(330, 194)
        Me.txtODLimit.LowerLimit = 0.0!
        Me.txtODLimit.Name = "txtODLimit"
        Me.txtODLimit.NextControl = Nothing
        Me.txtODLimit.SignificantFigures = 5
        Me.txtODLimit.Size = New System.Drawing.Size(100, 22)
        Me.txtODLimit.TabIndex = 13
        Me.txtODLimit.TestRange = True
        Me.txtODLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtODLimit.UpperLimit = 10.0!
        Me.ToolTip1.SetToolTip(Me.txtODLimit, "Highest absorbance used")
        Me.txtODLimit.Value = 0.0!
        '
        'chkLimitRawScans
        '
        Me.chkLimitRawScans.Location = New System.Drawing.Point(10, 224)
        Me.chkLimitRawScans.Name = "chkLimitRawScans"
        Me.chkLimitRawScans.Size = New System.Drawing.Size(420, 22)
        Me.chkLimitRawScans.TabIndex = 14
        Me.chkLimitRawScans.Text = "Show about 100 scans when more than 100 are loaded"
        Me.chkLimitRawScans.UseVisualStyleBackColor = True
        '
        'chkUseRainbow
        '
        Me.chkUseRainbow.Location = New System.Drawing.Point(10, 254)
        Me.chkUseRainbow.Name = "chkUseRainbow"
        Me.chkUseRainbow.Size = New System.Drawing.Size(420, 22)
        Me.chkUseRainbow.TabIndex = 15
        Me.chkUseRainbow.Text = "Rainbow colours for scans"
        Me.chkUseRainbow.UseVisualStyleBackColor = True
        '
        'chkStartPreselect
        '
        Me.chkStartPreselect.Location = New System.Drawing.Point(10, 284)
        Me.chkStartPreselect.Name = "chkStartPreselect"
        Me.chkStartPreselect.Size = New System.Drawing.Size(420, 22)
        Me.chkStartPreselect.TabIndex = 16
        Me.chkStartPreselect.Text = "Preselect data type and cell"
        Me.chkStartPreselect.UseVisualStyleBackColor = True
        '
        'tabScans
        '
        Me.tabScans.Controls.Add(Me.Label7)
        Me.tabScans.Controls.Add(Me.spnMaxPtsPerSet)
        Me.tabScans.Controls.Add(Me.Label8)
        Me.tabScans.Controls.Add(Me.cmbFringeShift)
        Me.tabScans.Controls.Add(Me.Label9)
        Me.tabScans.Controls.Add(Me.txtMeniscusWidth)
        Me.tabScans.Controls.Add(Me.Label10)
        Me.tabScans.Controls.Add(Me.txtFitRMax)
        Me.tabScans.Controls.Add(Me.Label11)
        Me.tabScans.Controls.Add(Me.txtCellBase)
        Me.tabScans.Controls.Add(Me.Label12)
        Me.tabScans.Controls.Add(Me.txtBuildUpFactor)
        Me.tabScans.Controls.Add(Me.Label13)
        Me.tabScans.Controls.Add(Me.txtODLimit)
        Me.tabScans.Controls.Add(Me.chkLimitRawScans)
        Me.tabScans.Controls.Add(Me.chkUseRainbow)
        Me.tabScans.Controls.Add(Me.chkStartPreselect)
        Me.tabScans.Location = New System.Drawing.Point(4, 25)
        Me.tabScans.Name = "tabScans"
        Me.tabScans.Padding = New System.Windows.Forms.Padding(3)
        Me.tabScans.Size = New System.Drawing.Size(444, 321)
        Me.tabScans.TabIndex = 1
        Me.tabScans.Text = "Scans"
        Me.tabScans.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(300, 20)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Confidence level (%)"
        '
        'txtConfidenceLevel
        '
        Me.txtConfidenceLevel.FormatRounded = False
        Me.txtConfidenceLevel.FormatString = ""
        Me.txtConfidenceLevel.FormatWithString = False
        Me.txtConfidenceLevel.Location = New System.Drawing.Point(330, 14)
        Me.txtConfidenceLevel.LowerLimit = 50.0!
        Me.txtConfidenceLevel.Name = "txtConfidenceLevel"
        Me.txtConfidenceLevel.NextControl = Nothing
        Me.txtConfidenceLevel.SignificantFigures = 5
        Me.txtConfidenceLevel.Size = New System.Drawing.Size(100, 22)
        Me.txtConfidenceLevel.TabIndex = 1
        Me.txtConfidenceLevel.TestRange = True
        Me.txtConfidenceLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtConfidenceLevel.UpperLimit = 99.99!
        Me.ToolTip1.SetToolTip(Me.txtConfidenceLevel, "Confidence level of the error limits, e.g. 95")
        Me.txtConfidenceLevel.Value = 50.0!
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(10, 47)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(300, 20)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Convergence factor (%)"
        '
        'txtConvergenceLimit
        '
        Me.txtConvergenceLimit.FormatRounded = False
        Me.txtConvergenceLimit.FormatString = ""
        Me.txtConvergenceLimit.FormatWithString = False
        Me.txtConvergenceLimit.Location = New System.Drawing.Point(330, 44)
        Me.txtConvergenceLimit.LowerLimit = 1E-06!
        Me.txtConvergenceLimit.Name = "txtConvergenceLimit"
        Me.txtConvergenceLimit.NextControl = Nothing
        Me.txtConvergenceLimit.SignificantFigures = 5
        Me.txtConvergenceLimit.Size = New System.Drawing.Size(100, 22)
        Me.txtConvergenceLimit.TabIndex = 3
        Me.txtConvergenceLimit.TestRange = True
        Me.txtConvergenceLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtConvergenceLimit.UpperLimit = 100.0!
        Me.ToolTip1.SetToolTip(Me.txtConvergenceLimit, "The fit has converged when the relative change in variance per degree of freedom is below this")
        Me.txtConvergenceLimit.Value = 1E-06!
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 77)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(300, 20)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Parameter precision (%)"
        '
        'txtParmsAccuracy
        '
        Me.txtParmsAccuracy.FormatRounded = False
        Me.txtParmsAccuracy.FormatString = ""
        Me.txtParmsAccuracy.FormatWithString = False
        Me.txtParmsAccuracy.Location = New System.Drawing.Point(330, 74)
        Me.txtParmsAccuracy.LowerLimit = 1E-06!
        Me.txtParmsAccuracy.Name = "txtParmsAccuracy"
        Me.txtParmsAccuracy.NextControl = Nothing
        Me.txtParmsAccuracy.SignificantFigures = 5
        Me.txtParmsAccuracy.Size = New System.Drawing.Size(100, 22)
        Me.txtParmsAccuracy.TabIndex = 5
        Me.txtParmsAccuracy.TestRange = True
        Me.txtParmsAccuracy.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtParmsAccuracy.UpperLimit = 100.0!
        Me.ToolTip1.SetToolTip(Me.txtParmsAccuracy, "The fit has converged when no parameter changes by more than this")
        Me.txtParmsAccuracy.Value = 1E-06!
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 107)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(300, 20)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "High correlation"
        '
        'txtHighCorrelation
        '
        Me.txtHighCorrelation.FormatRounded = False
        Me.txtHighCorrelation.FormatString = ""
        Me.txtHighCorrelation.FormatWithString = False
        Me.txtHighCorrelation.Location = New System.Drawing.Point(330, 104)
        Me.txtHighCorrelation.LowerLimit = 0.0!
        Me.txtHighCorrelation.Name = "txtHighCorrelation"
        Me.txtHighCorrelation.NextControl = Nothing
        Me.txtHighCorrelation.SignificantFigures = 5
        Me.txtHighCorrelation.Size = New System.Drawing.Size(100, 22)
        Me.txtHighCorrelation.TabIndex = 7
        Me.txtHighCorrelation.TestRange = True
        Me.txtHighCorrelation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtHighCorrelation.UpperLimit = 1.0!
        Me.ToolTip1.SetToolTip(Me.txtHighCorrelation, "Correlations above this are marked as high")
        Me.txtHighCorrelation.Value = 0.0!
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(10, 137)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(300, 20)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "Very high correlation"
        '
        'txtVeryHighCorrelation
        '
        Me.txtVeryHighCorrelation.FormatRounded = False
        Me.txtVeryHighCorrelation.FormatString = ""
        Me.txtVeryHighCorrelation.FormatWithString = False
        Me.txtVeryHighCorrelation.Location = New System.Drawing.Point(330, 134)
        Me.txtVeryHighCorrelation.LowerLimit = 0.0!
        Me.txtVeryHighCorrelation.Name = "txtVeryHighCorrelation"
        Me.txtVeryHighCorrelation.NextControl = Nothing
        Me.txtVeryHighCorrelation.SignificantFigures = 5
        Me.txtVeryHighCorrelation.Size = New System.Drawing.Size(100, 22)
        Me.txtVeryHighCorrelation.TabIndex = 9
        Me.txtVeryHighCorrelation.TestRange = True
        Me.txtVeryHighCorrelation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtVeryHighCorrelation.UpperLimit = 1.0!
        Me.ToolTip1.SetToolTip(Me.txtVeryHighCorrelation, "Correlations above this are marked as very high")
        Me.txtVeryHighCorrelation.Value = 0.0!
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(10, 167)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(300, 20)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "Maximum iterations"
        '
        'spnMaxIterations
        '
        Me.spnMaxIterations.Location = New System.Drawing.Point(330, 164)
        Me.spnMaxIterations.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.spnMaxIterations.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnMaxIterations.Name = "spnMaxIterations"
        Me.spnMaxIterations.Size = New System.Drawing.Size(100, 22)
        Me.spnMaxIterations.TabIndex = 11
        Me.spnMaxIterations.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.spnMaxIterations.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.spnMaxIterations, "Largest number of iterations of one fit")
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(10, 197)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(300, 20)
        Me.Label20.TabIndex = 12
        Me.Label20.Text = "Points between screen updates"
        '
        'spnYieldInterval
        '
        Me.spnYieldInterval.Location = New System.Drawing.Point(330, 194)
        Me.spnYieldInterval.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.spnYieldInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnYieldInterval.Name = "spnYieldInterval"
        Me.spnYieldInterval.Size = New System.Drawing.Size(100, 22)
        Me.spnYieldInterval.TabIndex = 13
        Me.spnYieldInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.spnYieldInterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.spnYieldInterval, "Number of points computed before the screen is updated during a fit")
        '
        'chkSpreadResiduals
        '
        Me.chkSpreadResiduals.Location = New System.Drawing.Point(10, 224)
        Me.chkSpreadResiduals.Name = "chkSpreadResiduals"
        Me.chkSpreadResiduals.Size = New System.Drawing.Size(420, 22)
        Me.chkSpreadResiduals.TabIndex = 14
        Me.chkSpreadResiduals.Text = "Spread residuals of multiple scans"
        Me.chkSpreadResiduals.UseVisualStyleBackColor = True
        '
        'tabFitting
        '
        Me.tabFitting.Controls.Add(Me.Label14)
        Me.tabFitting.Controls.Add(Me.txtConfidenceLevel)
        Me.tabFitting.Controls.Add(Me.Label15)
        Me.tabFitting.Controls.Add(Me.txtConvergenceLimit)
        Me.tabFitting.Controls.Add(Me.Label16)
        Me.tabFitting.Controls.Add(Me.txtParmsAccuracy)
        Me.tabFitting.Controls.Add(Me.Label17)
        Me.tabFitting.Controls.Add(Me.txtHighCorrelation)
        Me.tabFitting.Controls.Add(Me.Label18)
        Me.tabFitting.Controls.Add(Me.txtVeryHighCorrelation)
        Me.tabFitting.Controls.Add(Me.Label19)
        Me.tabFitting.Controls.Add(Me.spnMaxIterations)
        Me.tabFitting.Controls.Add(Me.Label20)
        Me.tabFitting.Controls.Add(Me.spnYieldInterval)
        Me.tabFitting.Controls.Add(Me.chkSpreadResiduals)
        Me.tabFitting.Location = New System.Drawing.Point(4, 25)
        Me.tabFitting.Name = "tabFitting"
        Me.tabFitting.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFitting.Size = New System.Drawing.Size(444, 321)
        Me.tabFitting.TabIndex = 2
        Me.tabFitting.Text = "Fitting"
        Me.tabFitting.UseVisualStyleBackColor = True
        '
        'chkRememberScanFolder
        '
        Me.chkRememberScanFolder.Location = New System.Drawing.Point(10, 14)
        Me.chkRememberScanFolder.Name = "chkRememberScanFolder"
        Me.chkRememberScanFolder.Size = New System.Drawing.Size(420, 22)
        Me.chkRememberScanFolder.TabIndex = 0
        Me.chkRememberScanFolder.Text = "Start in the scan folder used last"
        Me.chkRememberScanFolder.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(10, 47)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(420, 20)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Default scan folder"
        '
        'txtDataDirectory
        '
        Me.txtDataDirectory.Location = New System.Drawing.Point(10, 68)
        Me.txtDataDirectory.Name = "txtDataDirectory"
        Me.txtDataDirectory.Size = New System.Drawing.Size(330, 22)
        Me.txtDataDirectory.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtDataDirectory, "Folder where scans are looked for")
        '
        'cmdBrowseData
        '
        Me.cmdBrowseData.Location = New System.Drawing.Point(346, 67)
        Me.cmdBrowseData.Name = "cmdBrowseData"
        Me.cmdBrowseData.Size = New System.Drawing.Size(84, 26)
        Me.cmdBrowseData.TabIndex = 3
        Me.cmdBrowseData.Text = "Browse..."
        Me.cmdBrowseData.UseVisualStyleBackColor = True
        '
        'chkStoreFitWithScans
        '
        Me.chkStoreFitWithScans.Location = New System.Drawing.Point(10, 98)
        Me.chkStoreFitWithScans.Name = "chkStoreFitWithScans"
        Me.chkStoreFitWithScans.Size = New System.Drawing.Size(420, 22)
        Me.chkStoreFitWithScans.TabIndex = 4
        Me.chkStoreFitWithScans.Text = "Save analyses in the scan folder"
        Me.chkStoreFitWithScans.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(10, 131)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(420, 20)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "Folder for saved analyses"
        '
        'txtSaveToDirectory
        '
        Me.txtSaveToDirectory.Location = New System.Drawing.Point(10, 152)
        Me.txtSaveToDirectory.Name = "txtSaveToDirectory"
        Me.txtSaveToDirectory.Size = New System.Drawing.Size(330, 22)
        Me.txtSaveToDirectory.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtSaveToDirectory, "Folder where analyses are saved")
        '
        'cmdBrowseSave
        '
        Me.cmdBrowseSave.Location = New System.Drawing.Point(346, 151)
        Me.cmdBrowseSave.Name = "cmdBrowseSave"
        Me.cmdBrowseSave.Size = New System.Drawing.Size(84, 26)
        Me.cmdBrowseSave.TabIndex = 7
        Me.cmdBrowseSave.Text = "Browse..."
        Me.cmdBrowseSave.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(10, 185)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(190, 20)
        Me.Label23.TabIndex = 8
        Me.Label23.Text = "Report printer"
        '
        'cmbReportPrinter
        '
        Me.cmbReportPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReportPrinter.FormattingEnabled = True
        Me.cmbReportPrinter.Location = New System.Drawing.Point(200, 182)
        Me.cmbReportPrinter.Name = "cmbReportPrinter"
        Me.cmbReportPrinter.Size = New System.Drawing.Size(230, 24)
        Me.cmbReportPrinter.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.cmbReportPrinter, "Printer for reports")
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(10, 215)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(300, 20)
        Me.Label24.TabIndex = 10
        Me.Label24.Text = "Report font size (points)"
        '
        'txtReportFontSize
        '
        Me.txtReportFontSize.FormatRounded = False
        Me.txtReportFontSize.FormatString = ""
        Me.txtReportFontSize.FormatWithString = False
        Me.txtReportFontSize.Location = New System.Drawing.Point(330, 212)
        Me.txtReportFontSize.LowerLimit = 4.0!
        Me.txtReportFontSize.Name = "txtReportFontSize"
        Me.txtReportFontSize.NextControl = Nothing
        Me.txtReportFontSize.SignificantFigures = 5
        Me.txtReportFontSize.Size = New System.Drawing.Size(100, 22)
        Me.txtReportFontSize.TabIndex = 11
        Me.txtReportFontSize.TestRange = True
        Me.txtReportFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtReportFontSize.UpperLimit = 72.0!
        Me.ToolTip1.SetToolTip(Me.txtReportFontSize, "Font size of printed reports")
        Me.txtReportFontSize.Value = 4.0!
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(10, 245)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(300, 20)
        Me.Label25.TabIndex = 12
        Me.Label25.Text = "Window size (%)"
        '
        'spnWindowSize
        '
        Me.spnWindowSize.Location = New System.Drawing.Point(330, 242)
        Me.spnWindowSize.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.spnWindowSize.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.spnWindowSize.Name = "spnWindowSize"
        Me.spnWindowSize.Size = New System.Drawing.Size(100, 22)
        Me.spnWindowSize.TabIndex = 13
        Me.spnWindowSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.spnWindowSize.Value = New Decimal(New Integer() {50, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.spnWindowSize, "Size of the program windows in percent")
        '
        'tabFiles
        '
        Me.tabFiles.Controls.Add(Me.chkRememberScanFolder)
        Me.tabFiles.Controls.Add(Me.Label21)
        Me.tabFiles.Controls.Add(Me.txtDataDirectory)
        Me.tabFiles.Controls.Add(Me.cmdBrowseData)
        Me.tabFiles.Controls.Add(Me.chkStoreFitWithScans)
        Me.tabFiles.Controls.Add(Me.Label22)
        Me.tabFiles.Controls.Add(Me.txtSaveToDirectory)
        Me.tabFiles.Controls.Add(Me.cmdBrowseSave)
        Me.tabFiles.Controls.Add(Me.Label23)
        Me.tabFiles.Controls.Add(Me.cmbReportPrinter)
        Me.tabFiles.Controls.Add(Me.Label24)
        Me.tabFiles.Controls.Add(Me.txtReportFontSize)
        Me.tabFiles.Controls.Add(Me.Label25)
        Me.tabFiles.Controls.Add(Me.spnWindowSize)
        Me.tabFiles.Location = New System.Drawing.Point(4, 25)
        Me.tabFiles.Name = "tabFiles"
        Me.tabFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFiles.Size = New System.Drawing.Size(444, 321)
        Me.tabFiles.TabIndex = 3
        Me.tabFiles.Text = "Files and printing"
        Me.tabFiles.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(276, 366)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(88, 30)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.OkButton, "Save these settings; new analyses start with them")
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(372, 366)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 30)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Close without changing the settings")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Preferences
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(468, 404)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Preferences"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.TabControl1.ResumeLayout(False)
        Me.tabSample.ResumeLayout(False)
        Me.tabSample.PerformLayout()
        Me.tabScans.ResumeLayout(False)
        Me.tabScans.PerformLayout()
        Me.tabFitting.ResumeLayout(False)
        Me.tabFitting.PerformLayout()
        Me.tabFiles.ResumeLayout(False)
        Me.tabFiles.PerformLayout()
        CType(Me.spnMaxPtsPerSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnMaxIterations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnYieldInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnWindowSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents tabSample As TabPage
    Friend WithEvents Label1 As Label
    Friend WithEvents txtSolventDensity As MyControls.FloatBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtSolventViscosity As MyControls.FloatBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtSoluteVBar As MyControls.FloatBox
    Friend WithEvents chkCalcVBar20 As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cmbFuncType As ComboBox
    Friend WithEvents chkFitMW As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmbMWUnits As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cmbBaseline As ComboBox
    Friend WithEvents chkDoRIN As CheckBox
    Friend WithEvents tabScans As TabPage
    Friend WithEvents Label7 As Label
    Friend WithEvents spnMaxPtsPerSet As NumericUpDown
    Friend WithEvents Label8 As Label
    Friend WithEvents cmbFringeShift As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtMeniscusWidth As MyControls.FloatBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtFitRMax As MyControls.FloatBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtCellBase As MyControls.FloatBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtBuildUpFactor As MyControls.FloatBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtODLimit As MyControls.FloatBox
    Friend WithEvents chkLimitRawScans As CheckBox
    Friend WithEvents chkUseRainbow As CheckBox
    Friend WithEvents chkStartPreselect As CheckBox
    Friend WithEvents tabFitting As TabPage
    Friend WithEvents Label14 As Label
    Friend WithEvents txtConfidenceLevel As MyControls.FloatBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtConvergenceLimit As MyControls.FloatBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtParmsAccuracy As MyControls.FloatBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txtHighCorrelation As MyControls.FloatBox
    Friend WithEvents Label18 As Label
    Friend WithEvents txtVeryHighCorrelation As MyControls.FloatBox
    Friend WithEvents Label19 As Label
    Friend WithEvents spnMaxIterations As NumericUpDown
    Friend WithEvents Label20 As Label
    Friend WithEvents spnYieldInterval As NumericUpDown
    Friend WithEvents chkSpreadResiduals As CheckBox
    Friend WithEvents tabFiles As TabPage
    Friend WithEvents chkRememberScanFolder As CheckBox
    Friend WithEvents Label21 As Label
    Friend WithEvents txtDataDirectory As TextBox
    Friend WithEvents cmdBrowseData As Button
    Friend WithEvents chkStoreFitWithScans As CheckBox
    Friend WithEvents Label22 As Label
    Friend WithEvents txtSaveToDirectory As TextBox
    Friend WithEvents cmdBrowseSave As Button
    Friend WithEvents Label23 As Label
    Friend WithEvents cmbReportPrinter As ComboBox
    Friend WithEvents Label24 As Label
    Friend WithEvents txtReportFontSize As MyControls.FloatBox
    Friend WithEvents Label25 As Label
    Friend WithEvents spnWindowSize As NumericUpDown
    Friend WithEvents OkButton As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
End Class
