Partial Class frmWBMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Me.cmdViewCorr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdViewCorr, "hlp_results_x8.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdViewCorr, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdViewCorr.Location = New System.Drawing.Point(427, 15)
        Me.cmdViewCorr.Name = "cmdViewCorr"
        Me.cmdViewCorr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdViewCorr, True)
        Me.cmdViewCorr.Size = New System.Drawing.Size(121, 36)
        Me.cmdViewCorr.TabIndex = 2
        Me.cmdViewCorr.Text = "&View parameter cross-correlations"
        Me.ToolTip1.SetToolTip(Me.cmdViewCorr, "View cross-correlation matrix")
        Me.cmdViewCorr.UseVisualStyleBackColor = False
        Me.cmdSendReportToClipboard.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSendReportToClipboard.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSendReportToClipboard.Enabled = False
        Me.cmdSendReportToClipboard.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSendReportToClipboard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSendReportToClipboard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSendReportToClipboard.Location = New System.Drawing.Point(14, 76)
        Me.cmdSendReportToClipboard.Name = "cmdSendReportToClipboard"
        Me.cmdSendReportToClipboard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSendReportToClipboard.Size = New System.Drawing.Size(92, 36)
        Me.cmdSendReportToClipboard.TabIndex = 2
        Me.cmdSendReportToClipboard.Text = "Send &report to clipboard"
        Me.ToolTip1.SetToolTip(Me.cmdSendReportToClipboard, "Send a report to the clipboard as a rich text file")
        Me.cmdSendReportToClipboard.UseVisualStyleBackColor = False
        Me.cmdPrintReport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrintReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrintReport.Enabled = False
        Me.cmdPrintReport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPrintReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrintReport.Location = New System.Drawing.Point(14, 41)
        Me.cmdPrintReport.Name = "cmdPrintReport"
        Me.cmdPrintReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrintReport.Size = New System.Drawing.Size(92, 27)
        Me.cmdPrintReport.TabIndex = 1
        Me.cmdPrintReport.Text = "&Print report"
        Me.ToolTip1.SetToolTip(Me.cmdPrintReport, "Print a report after selecting the desired printer")
        Me.cmdPrintReport.UseVisualStyleBackColor = False
        Me.lblReducedChiSq.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblReducedChiSq.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReducedChiSq.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReducedChiSq.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblReducedChiSq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReducedChiSq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReducedChiSq.Location = New System.Drawing.Point(150, 69)
        Me.lblReducedChiSq.Name = "lblReducedChiSq"
        Me.lblReducedChiSq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReducedChiSq.Size = New System.Drawing.Size(95, 15)
        Me.lblReducedChiSq.TabIndex = 190
        Me.lblReducedChiSq.Text = "6.1234E-3"
        Me.lblReducedChiSq.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblReducedChiSq, "Chi squared divided by the number of degrees of freedom; for a perfect fit and ran" &
        "dom errors this should be 1")
        Me.lblRMS.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblRMS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRMS.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRMS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblRMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRMS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRMS.Location = New System.Drawing.Point(150, 50)
        Me.lblRMS.Name = "lblRMS"
        Me.lblRMS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRMS.Size = New System.Drawing.Size(95, 15)
        Me.lblRMS.TabIndex = 10
        Me.lblRMS.Text = "6.1234E-3"
        Me.lblRMS.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblRMS, "Square root of the mean squared residual (the average deviation)")
        Me.lblDegFreedom.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblDegFreedom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDegFreedom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDegFreedom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDegFreedom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDegFreedom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDegFreedom.Location = New System.Drawing.Point(150, 32)
        Me.lblDegFreedom.Name = "lblDegFreedom"
        Me.lblDegFreedom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDegFreedom.Size = New System.Drawing.Size(95, 14)
        Me.lblDegFreedom.TabIndex = 8
        Me.lblDegFreedom.Text = "2046"
        Me.lblDegFreedom.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDegFreedom, "Number of data points less the number of fitting parameters")
        Me.lblSSQ.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblSSQ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSSQ.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSSQ.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblSSQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSSQ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSSQ.Location = New System.Drawing.Point(150, 13)
        Me.lblSSQ.Name = "lblSSQ"
        Me.lblSSQ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSSQ.Size = New System.Drawing.Size(95, 15)
        Me.lblSSQ.TabIndex = 7
        Me.lblSSQ.Text = "6.54321E-2"
        Me.lblSSQ.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblSSQ, "This is the sum of the squared errors")
        Me.cmdCopyGraph.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCopyGraph.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCopyGraph.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCopyGraph.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopyGraph.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCopyGraph.Location = New System.Drawing.Point(440, 7)
        Me.cmdCopyGraph.Name = "cmdCopyGraph"
        Me.cmdCopyGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCopyGraph.Size = New System.Drawing.Size(42, 21)
        Me.cmdCopyGraph.TabIndex = 2
        Me.cmdCopyGraph.Text = "&Copy"
        Me.ToolTip1.SetToolTip(Me.cmdCopyGraph, "Copy high-resolution metafile image of this graph to Clipboard")
        Me.cmdCopyGraph.UseVisualStyleBackColor = False
        Me.cmdPrintGraph.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrintGraph.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrintGraph.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPrintGraph.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintGraph.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrintGraph.Location = New System.Drawing.Point(395, 7)
        Me.cmdPrintGraph.Name = "cmdPrintGraph"
        Me.cmdPrintGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrintGraph.Size = New System.Drawing.Size(40, 21)
        Me.cmdPrintGraph.TabIndex = 1
        Me.cmdPrintGraph.Text = "&Print"
        Me.ToolTip1.SetToolTip(Me.cmdPrintGraph, "Print this graph")
        Me.cmdPrintGraph.UseVisualStyleBackColor = False
        Me.cmbGraphList.BackColor = System.Drawing.SystemColors.Window
        Me.cmbGraphList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbGraphList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGraphList.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbGraphList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGraphList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbGraphList.Items.AddRange(New Object() {"Overlay data and fitted curves, fitted region", "Overlay data and fitted curves, entire scan", "Residuals, line graph", "Residuals, 2D grayscale/color ('bitmap')", "Residuals histogram & H score", "Summary, overlay + residuals, fitted region", "Summary, overlay + residuals, entire scan", "Fitted function", "Data being fitted", "Species plot for one scan"})
        Me.cmbGraphList.Location = New System.Drawing.Point(148, 7)
        Me.cmbGraphList.Name = "cmbGraphList"
        Me.cmbGraphList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbGraphList.Size = New System.Drawing.Size(242, 21)
        Me.cmbGraphList.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbGraphList, "Select desired graph from list")
        Me.cmdLoad.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLoad.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLoad.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdLoad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLoad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdLoad, "hs800.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdLoad, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdLoad.Location = New System.Drawing.Point(73, 136)
        Me.cmdLoad.Name = "cmdLoad"
        Me.cmdLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdLoad, True)
        Me.cmdLoad.Size = New System.Drawing.Size(194, 26)
        Me.cmdLoad.TabIndex = 2
        Me.cmdLoad.Text = "&Load new scan files"
        Me.ToolTip1.SetToolTip(Me.cmdLoad, "Load data for a new or different sample")
        Me.cmdLoad.UseVisualStyleBackColor = False
        Me.optInterference.BackColor = System.Drawing.SystemColors.Control
        Me.optInterference.Cursor = System.Windows.Forms.Cursors.Default
        Me.optInterference.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optInterference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optInterference.Location = New System.Drawing.Point(8, 34)
        Me.optInterference.Name = "optInterference"
        Me.optInterference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optInterference.Size = New System.Drawing.Size(90, 19)
        Me.optInterference.TabIndex = 1
        Me.optInterference.TabStop = True
        Me.optInterference.Text = "&Interference"
        Me.ToolTip1.SetToolTip(Me.optInterference, "Set File Open dialog to find interference scans")
        Me.optInterference.UseVisualStyleBackColor = False
        Me.optAbsorbance.BackColor = System.Drawing.SystemColors.Control
        Me.optAbsorbance.Checked = True
        Me.optAbsorbance.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAbsorbance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAbsorbance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAbsorbance.Location = New System.Drawing.Point(8, 15)
        Me.optAbsorbance.Name = "optAbsorbance"
        Me.optAbsorbance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAbsorbance.Size = New System.Drawing.Size(90, 18)
        Me.optAbsorbance.TabIndex = 0
        Me.optAbsorbance.TabStop = True
        Me.optAbsorbance.Text = "&Absorbance"
        Me.ToolTip1.SetToolTip(Me.optAbsorbance, "Set File Open dialog to find absorbance scans")
        Me.optAbsorbance.UseVisualStyleBackColor = False
        Me.txtSpikeThreshold.AcceptsReturn = True
        Me.txtSpikeThreshold.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpikeThreshold.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpikeThreshold.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpikeThreshold.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSpikeThreshold.FormatRounded = False
        Me.txtSpikeThreshold.FormatString = Nothing
        Me.txtSpikeThreshold.FormatWithString = False
        Me.txtSpikeThreshold.Location = New System.Drawing.Point(162, 51)
        Me.txtSpikeThreshold.LowerLimit = -1.0E+38!
        Me.txtSpikeThreshold.MaxLength = 0
        Me.txtSpikeThreshold.Name = "txtSpikeThreshold"
        Me.txtSpikeThreshold.NextControl = Nothing
        Me.txtSpikeThreshold.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSpikeThreshold.SignificantFigures = 5
        Me.txtSpikeThreshold.Size = New System.Drawing.Size(35, 20)
        Me.txtSpikeThreshold.TabIndex = 4
        Me.txtSpikeThreshold.TestRange = True
        Me.txtSpikeThreshold.Text = "0"
        Me.txtSpikeThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtSpikeThreshold, "Minimum OD jump considered to be a spike")
        Me.txtSpikeThreshold.UpperLimit = 1.0E+38!
        Me.txtSpikeThreshold.Value = 0!
        Me.chkDespike.BackColor = System.Drawing.SystemColors.Control
        Me.chkDespike.Checked = True
        Me.chkDespike.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDespike.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDespike.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDespike.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDespike.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDespike.Location = New System.Drawing.Point(8, 52)
        Me.chkDespike.Name = "chkDespike"
        Me.chkDespike.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDespike.Size = New System.Drawing.Size(155, 18)
        Me.chkDespike.TabIndex = 2
        Me.chkDespike.Text = "Despike, spike threshold ="
        Me.ToolTip1.SetToolTip(Me.chkDespike, "Remove single-point spikes from lamp misfiring")
        Me.chkDespike.UseVisualStyleBackColor = False
        Me.chkLoadEveryN.BackColor = System.Drawing.SystemColors.Control
        Me.chkLoadEveryN.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLoadEveryN.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLoadEveryN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLoadEveryN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLoadEveryN.Location = New System.Drawing.Point(8, 26)
        Me.chkLoadEveryN.Name = "chkLoadEveryN"
        Me.chkLoadEveryN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLoadEveryN.Size = New System.Drawing.Size(176, 15)
        Me.chkLoadEveryN.TabIndex = 0
        Me.chkLoadEveryN.Text = "Load only every Nth scan, N ="
        Me.ToolTip1.SetToolTip(Me.chkLoadEveryN, "Optionally load only every Nth scan selected in File Open dialog")
        Me.chkLoadEveryN.UseVisualStyleBackColor = False
        Me.cmdAddMoreScans.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddMoreScans.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddMoreScans.Enabled = False
        Me.cmdAddMoreScans.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAddMoreScans.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddMoreScans.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdAddMoreScans, "hs820.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdAddMoreScans, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdAddMoreScans.Location = New System.Drawing.Point(73, 214)
        Me.cmdAddMoreScans.Name = "cmdAddMoreScans"
        Me.cmdAddMoreScans.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdAddMoreScans, True)
        Me.cmdAddMoreScans.Size = New System.Drawing.Size(192, 26)
        Me.cmdAddMoreScans.TabIndex = 4
        Me.cmdAddMoreScans.Text = "Add &more scans for this sample"
        Me.ToolTip1.SetToolTip(Me.cmdAddMoreScans, "Add additional scans, retaining meniscus position and other settings")
        Me.cmdAddMoreScans.UseVisualStyleBackColor = False
        Me.cmdReplaceScans.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReplaceScans.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReplaceScans.Enabled = False
        Me.cmdReplaceScans.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdReplaceScans.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReplaceScans.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdReplaceScans, "hs810.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdReplaceScans, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdReplaceScans.Location = New System.Drawing.Point(73, 176)
        Me.cmdReplaceScans.Name = "cmdReplaceScans"
        Me.cmdReplaceScans.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdReplaceScans, True)
        Me.cmdReplaceScans.Size = New System.Drawing.Size(192, 26)
        Me.cmdReplaceScans.TabIndex = 3
        Me.cmdReplaceScans.Text = "&Replace scans for this sample"
        Me.ToolTip1.SetToolTip(Me.cmdReplaceScans, "Replace scans for the current sample, but retain meniscus position and other sett" &
        "ings")
        Me.cmdReplaceScans.UseVisualStyleBackColor = False
        Me.cmdRemoveScans.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRemoveScans.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemoveScans.Enabled = False
        Me.cmdRemoveScans.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRemoveScans.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveScans.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdRemoveScans, "hs830.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdRemoveScans, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdRemoveScans.Location = New System.Drawing.Point(73, 254)
        Me.cmdRemoveScans.Name = "cmdRemoveScans"
        Me.cmdRemoveScans.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdRemoveScans, True)
        Me.cmdRemoveScans.Size = New System.Drawing.Size(192, 26)
        Me.cmdRemoveScans.TabIndex = 5
        Me.cmdRemoveScans.Text = "&Delete selected scan"
        Me.ToolTip1.SetToolTip(Me.cmdRemoveScans, "Delete scan currently selected in file list")
        Me.cmdRemoveScans.UseVisualStyleBackColor = False
        Me.lstFileList.BackColor = System.Drawing.SystemColors.Window
        Me.lstFileList.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFileList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFileList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HelpProvider1.SetHelpKeyword(Me.lstFileList, "hs840.html")
        Me.HelpProvider1.SetHelpNavigator(Me.lstFileList, System.Windows.Forms.HelpNavigator.Topic)
        Me.lstFileList.IntegralHeight = False
        Me.lstFileList.Location = New System.Drawing.Point(360, 58)
        Me.lstFileList.Name = "lstFileList"
        Me.lstFileList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.lstFileList, True)
        Me.lstFileList.Size = New System.Drawing.Size(127, 241)
        Me.lstFileList.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.lstFileList, "Right-click on any scan name to see scan header or edit")
        Me.cmdClaverie.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HelpProvider1.SetHelpKeyword(Me.cmdClaverie, "hs870.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdClaverie, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdClaverie.Location = New System.Drawing.Point(63, 396)
        Me.cmdClaverie.Name = "cmdClaverie"
        Me.HelpProvider1.SetShowHelp(Me.cmdClaverie, True)
        Me.cmdClaverie.Size = New System.Drawing.Size(147, 34)
        Me.cmdClaverie.TabIndex = 10
        Me.cmdClaverie.Text = "Run &Claverie simulation to generate data"
        Me.ToolTip1.SetToolTip(Me.cmdClaverie, "Simulate velocity run using numerical integration of Lamm equation")
        Me.spnCell.Location = New System.Drawing.Point(30, 34)
        Me.spnCell.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.spnCell.Name = "spnCell"
        Me.spnCell.Size = New System.Drawing.Size(33, 20)
        Me.spnCell.TabIndex = 0
        Me.spnCell.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.spnCell, "Set File Open dialog to find files for this cell number; use cell 0 for simulatio" &
        "ns")
        Me.spnCell.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.lblFitStatus.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblFitStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFitStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFitStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFitStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.lblFitStatus, "hlp_fit_monitor4.html")
        Me.HelpProvider1.SetHelpNavigator(Me.lblFitStatus, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblFitStatus.Location = New System.Drawing.Point(45, 5)
        Me.lblFitStatus.Name = "lblFitStatus"
        Me.lblFitStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.lblFitStatus, True)
        Me.lblFitStatus.Size = New System.Drawing.Size(125, 17)
        Me.lblFitStatus.TabIndex = 175
        Me.lblFitStatus.Text = "waiting for command"
        Me.lblFitStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblFitStatus, "Current status of fitting operations")
        Me.lblIterNum.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblIterNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIterNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIterNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIterNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIterNum.Location = New System.Drawing.Point(267, 5)
        Me.lblIterNum.Name = "lblIterNum"
        Me.lblIterNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIterNum.Size = New System.Drawing.Size(21, 17)
        Me.lblIterNum.TabIndex = 176
        Me.lblIterNum.Text = "0"
        Me.lblIterNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblIterNum, "Number of cycles of fit optimization")
        Me.HelpProvider1.SetHelpKeyword(Me.txtComment, "hs880.html")
        Me.HelpProvider1.SetHelpNavigator(Me.txtComment, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtComment.Location = New System.Drawing.Point(240, 403)
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtComment, True)
        Me.txtComment.Size = New System.Drawing.Size(313, 20)
        Me.txtComment.TabIndex = 147
        Me.ToolTip1.SetToolTip(Me.txtComment, "Shows sample description stored in the scan header")
        Me.optFluorescence.Location = New System.Drawing.Point(8, 54)
        Me.optFluorescence.Name = "optFluorescence"
        Me.optFluorescence.Size = New System.Drawing.Size(90, 18)
        Me.optFluorescence.TabIndex = 2
        Me.optFluorescence.Text = "&Fluoresence"
        Me.ToolTip1.SetToolTip(Me.optFluorescence, "Set File Open dialog to find fluorescence scans")
        Me.spnLoadEveryN.Location = New System.Drawing.Point(180, 24)
        Me.spnLoadEveryN.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnLoadEveryN.Name = "spnLoadEveryN"
        Me.spnLoadEveryN.Size = New System.Drawing.Size(40, 20)
        Me.spnLoadEveryN.TabIndex = 1
        Me.spnLoadEveryN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.spnLoadEveryN, "Set value of N")
        Me.spnLoadEveryN.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.chkPreselect.Checked = True
        Me.chkPreselect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPreselect.Location = New System.Drawing.Point(30, 10)
        Me.chkPreselect.Name = "chkPreselect"
        Me.chkPreselect.Size = New System.Drawing.Size(173, 16)
        Me.chkPreselect.TabIndex = 2
        Me.chkPreselect.Text = "Preselect data type and cell"
        Me.ToolTip1.SetToolTip(Me.chkPreselect, "If checked File Open dialog shows only scans for selected data type and cell")
        Me.HelpProvider1.SetHelpKeyword(Me.spnSpecies, "hlp_select_model.html")
        Me.HelpProvider1.SetHelpNavigator(Me.spnSpecies, System.Windows.Forms.HelpNavigator.Topic)
        Me.spnSpecies.Location = New System.Drawing.Point(132, 14)
        Me.spnSpecies.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.spnSpecies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnSpecies.Name = "spnSpecies"
        Me.HelpProvider1.SetShowHelp(Me.spnSpecies, True)
        Me.spnSpecies.Size = New System.Drawing.Size(34, 20)
        Me.spnSpecies.TabIndex = 0
        Me.spnSpecies.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.spnSpecies, "Enter number of species in mixture (1-5)")
        Me.spnSpecies.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.fraCell.BackColor = System.Drawing.SystemColors.Control
        Me.fraCell.Controls.Add(Me.spnCell)
        Me.fraCell.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCell.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCell.Location = New System.Drawing.Point(120, 29)
        Me.fraCell.Name = "fraCell"
        Me.fraCell.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCell.Size = New System.Drawing.Size(93, 75)
        Me.fraCell.TabIndex = 0
        Me.fraCell.TabStop = False
        Me.fraCell.Text = "Cell number"
        Me.ToolTip1.SetToolTip(Me.fraCell, "Set File Open dialog to find files for this cell number; use cell 0 for simulatio" &
        "ns")
        Me.dgParmsFixed.AllowSorting = False
        Me.dgParmsFixed.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgParmsFixed.CaptionText = "Fixed, Constrained, & Implicit Parameters"
        Me.dgParmsFixed.DataMember = ""
        Me.dgParmsFixed.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.dgParmsFixed, "hlp_results_x2.html")
        Me.HelpProvider1.SetHelpNavigator(Me.dgParmsFixed, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgParmsFixed.Location = New System.Drawing.Point(10, 290)
        Me.dgParmsFixed.Name = "dgParmsFixed"
        Me.dgParmsFixed.PreferredColumnWidth = 180
        Me.dgParmsFixed.ReadOnly = True
        Me.dgParmsFixed.RowHeadersVisible = False
        Me.HelpProvider1.SetShowHelp(Me.dgParmsFixed, True)
        Me.dgParmsFixed.Size = New System.Drawing.Size(283, 159)
        Me.dgParmsFixed.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.dgParmsFixed, "Parameters held constant or computed via constraints")
        Me.dgParmsFitted.AllowSorting = False
        Me.dgParmsFitted.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgParmsFitted.CaptionText = "Fitted Parameters"
        Me.dgParmsFitted.DataMember = ""
        Me.dgParmsFitted.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgParmsFitted.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.dgParmsFitted.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.dgParmsFitted, "hlp_results_x.html")
        Me.HelpProvider1.SetHelpNavigator(Me.dgParmsFitted, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgParmsFitted.Location = New System.Drawing.Point(10, 13)
        Me.dgParmsFitted.Name = "dgParmsFitted"
        Me.dgParmsFitted.PreferredColumnWidth = 170
        Me.dgParmsFitted.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.dgParmsFitted, True)
        Me.dgParmsFitted.Size = New System.Drawing.Size(403, 267)
        Me.dgParmsFitted.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dgParmsFitted, "Parameter values giving best fit")
        Me.cmdBaselineSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBaselineSelect.Location = New System.Drawing.Point(147, 37)
        Me.cmdBaselineSelect.Name = "cmdBaselineSelect"
        Me.cmdBaselineSelect.Size = New System.Drawing.Size(70, 19)
        Me.cmdBaselineSelect.TabIndex = 8
        Me.cmdBaselineSelect.Text = "&Browse..."
        Me.ToolTip1.SetToolTip(Me.cmdBaselineSelect, "Browse to select and load a baseline scan")
        Me.optFitC.AutoSize = True
        Me.optFitC.BackColor = System.Drawing.SystemColors.Control
        Me.optFitC.Checked = True
        Me.optFitC.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFitC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFitC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFitC.Location = New System.Drawing.Point(7, 15)
        Me.optFitC.Name = "optFitC"
        Me.optFitC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFitC.Size = New System.Drawing.Size(149, 17)
        Me.optFitC.TabIndex = 0
        Me.optFitC.TabStop = True
        Me.optFitC.Text = "fit &concentration vs. radius"
        Me.ToolTip1.SetToolTip(Me.optFitC, "Fit concentration vs. radius")
        Me.optFitC.UseVisualStyleBackColor = False
        Me.optFitDeltaC.AutoSize = True
        Me.optFitDeltaC.BackColor = System.Drawing.SystemColors.Control
        Me.optFitDeltaC.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFitDeltaC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFitDeltaC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFitDeltaC.Location = New System.Drawing.Point(7, 34)
        Me.optFitDeltaC.Name = "optFitDeltaC"
        Me.optFitDeltaC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFitDeltaC.Size = New System.Drawing.Size(206, 17)
        Me.optFitDeltaC.TabIndex = 1
        Me.optFitDeltaC.TabStop = True
        Me.optFitDeltaC.Text = "fit &delta-c vs. radius (scan differencing)"
        Me.ToolTip1.SetToolTip(Me.optFitDeltaC, "Fit to differences between scan pairs (gives arithmetic subtraction of systematic" &
        " noise)")
        Me.optFitDeltaC.UseVisualStyleBackColor = False
        Me.optBehlkeBase.AutoSize = True
        Me.optBehlkeBase.BackColor = System.Drawing.SystemColors.Control
        Me.optBehlkeBase.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBehlkeBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBehlkeBase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBehlkeBase.Location = New System.Drawing.Point(7, 18)
        Me.optBehlkeBase.Name = "optBehlkeBase"
        Me.optBehlkeBase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBehlkeBase.Size = New System.Drawing.Size(141, 17)
        Me.optBehlkeBase.TabIndex = 0
        Me.optBehlkeBase.Text = "Behlke &function &w/ base"
        Me.ToolTip1.SetToolTip(Me.optBehlkeBase, "higher accuracy function for both moving boundary and buildup at cell base")
        Me.optBehlkeBase.UseVisualStyleBackColor = False
        Me.optSynthetic.AutoSize = True
        Me.optSynthetic.BackColor = System.Drawing.SystemColors.Control
        Me.optSynthetic.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSynthetic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSynthetic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSynthetic.Location = New System.Drawing.Point(7, 74)
        Me.optSynthetic.Name = "optSynthetic"
        Me.optSynthetic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSynthetic.Size = New System.Drawing.Size(116, 17)
        Me.optSynthetic.TabIndex = 3
        Me.optSynthetic.Text = "S&ynthetic boundary"
        Me.ToolTip1.SetToolTip(Me.optSynthetic, "simple function for synthetic boundary cells only; not recommended; primarily for " &
        "backward-compatibility")
        Me.optSynthetic.UseVisualStyleBackColor = False
        Me.chkConvertS20w.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkConvertS20w.BackColor = System.Drawing.SystemColors.Control
        Me.chkConvertS20w.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkConvertS20w.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConvertS20w.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.chkConvertS20w, "12uc04r.html")
        Me.HelpProvider1.SetHelpNavigator(Me.chkConvertS20w, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkConvertS20w.Location = New System.Drawing.Point(398, 238)
        Me.chkConvertS20w.Name = "chkConvertS20w"
        Me.chkConvertS20w.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.chkConvertS20w, True)
        Me.chkConvertS20w.Size = New System.Drawing.Size(122, 22)
        Me.chkConvertS20w.TabIndex = 2
        Me.chkConvertS20w.Text = "Con&vert to s(20,w)"
        Me.chkConvertS20w.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkConvertS20w, "Convert sedimentation coefficients to standard conditions")
        Me.chkConvertS20w.UseVisualStyleBackColor = True
        Me._txtVBarInput_5.AcceptsReturn = True
        Me._txtVBarInput_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtVBarInput_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtVBarInput_5.Enabled = False
        Me._txtVBarInput_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtVBarInput_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtVBarInput_5.FormatRounded = False
        Me._txtVBarInput_5.FormatString = Nothing
        Me._txtVBarInput_5.FormatWithString = False
        Me._txtVBarInput_5.Location = New System.Drawing.Point(293, 124)
        Me._txtVBarInput_5.LowerLimit = -1.0E+38!
        Me._txtVBarInput_5.MaxLength = 0
        Me._txtVBarInput_5.Name = "_txtVBarInput_5"
        Me._txtVBarInput_5.NextControl = Nothing
        Me._txtVBarInput_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtVBarInput_5.SignificantFigures = 5
        Me._txtVBarInput_5.Size = New System.Drawing.Size(45, 20)
        Me._txtVBarInput_5.TabIndex = 13
        Me._txtVBarInput_5.TestRange = True
        Me._txtVBarInput_5.Text = "0.7328"
        Me._txtVBarInput_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me._txtVBarInput_5, "partial specific volume for species 6")
        Me._txtVBarInput_5.UpperLimit = 1.0E+38!
        Me._txtVBarInput_5.Value = 0.7328!
        Me.chkRIN.AutoSize = True
        Me.chkRIN.Location = New System.Drawing.Point(7, 50)
        Me.chkRIN.Name = "chkRIN"
        Me.chkRIN.Size = New System.Drawing.Size(298, 17)
        Me.chkRIN.TabIndex = 2
        Me.chkRIN.Text = "Fit radially-invariant noise (RIN, offset varies scan-to-scan)"
        Me.ToolTip1.SetToolTip(Me.chkRIN, "Allow the average offset to vary from scan to scan")
        Me.chkTIN.AutoSize = True
        Me.chkTIN.Location = New System.Drawing.Point(7, 32)
        Me.chkTIN.Name = "chkTIN"
        Me.chkTIN.Size = New System.Drawing.Size(286, 17)
        Me.chkTIN.TabIndex = 1
        Me.chkTIN.Text = "Fit time-invariant noise (TIN, baseline varies with radius)"
        Me.ToolTip1.SetToolTip(Me.chkTIN, "Allow the baseline to vary across the cell (scratches, window distortion, etc.)")
        Me.chkOffset.AutoCheck = False
        Me.chkOffset.AutoSize = True
        Me.chkOffset.Location = New System.Drawing.Point(7, 15)
        Me.chkOffset.Name = "chkOffset"
        Me.chkOffset.Size = New System.Drawing.Size(271, 17)
        Me.chkOffset.TabIndex = 0
        Me.chkOffset.Text = "Fit simple baseline offset (same for all radii, all scans)"
        Me.ToolTip1.SetToolTip(Me.chkOffset, "Allow for a simple baseline offset (zero concentration does not give zero signal)" &
        "")
        Me.chkSingleScan.AutoSize = True
        Me.chkSingleScan.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSingleScan.Location = New System.Drawing.Point(7, 18)
        Me.chkSingleScan.Name = "chkSingleScan"
        Me.chkSingleScan.Size = New System.Drawing.Size(96, 18)
        Me.chkSingleScan.TabIndex = 0
        Me.chkSingleScan.Text = "&Single scan ="
        Me.ToolTip1.SetToolTip(Me.chkSingleScan, "If checked only a single scan among those being fitted is plotted, as determined b" &
        "y the up/down control to the right")
        Me.spnScanNumber.Location = New System.Drawing.Point(98, 18)
        Me.spnScanNumber.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.spnScanNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnScanNumber.Name = "spnScanNumber"
        Me.spnScanNumber.Size = New System.Drawing.Size(40, 20)
        Me.spnScanNumber.TabIndex = 1
        Me.spnScanNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.spnScanNumber, "Selects which scan to plot (sequence among those being fitted)")
        Me.spnScanNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnGraphEveryN.Location = New System.Drawing.Point(268, 18)
        Me.spnGraphEveryN.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.spnGraphEveryN.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnGraphEveryN.Name = "spnGraphEveryN"
        Me.spnGraphEveryN.Size = New System.Drawing.Size(34, 20)
        Me.spnGraphEveryN.TabIndex = 3
        Me.spnGraphEveryN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.spnGraphEveryN, "Selects value of N")
        Me.spnGraphEveryN.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.chkEveryNth.AutoSize = True
        Me.chkEveryNth.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkEveryNth.Location = New System.Drawing.Point(148, 18)
        Me.chkEveryNth.Name = "chkEveryNth"
        Me.chkEveryNth.Size = New System.Drawing.Size(125, 18)
        Me.chkEveryNth.TabIndex = 2
        Me.chkEveryNth.Text = "Every &Nth scan, N="
        Me.ToolTip1.SetToolTip(Me.chkEveryNth, "Show only every Nth scan from fit to reduce graph clutter")
        Me.chkShowLegend.AutoSize = True
        Me.chkShowLegend.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShowLegend.Location = New System.Drawing.Point(435, 7)
        Me.chkShowLegend.Name = "chkShowLegend"
        Me.chkShowLegend.Size = New System.Drawing.Size(94, 18)
        Me.chkShowLegend.TabIndex = 5
        Me.chkShowLegend.Text = "Show &legend"
        Me.ToolTip1.SetToolTip(Me.chkShowLegend, "Show graph legend")
        Me.chkVaryColors.AutoSize = True
        Me.chkVaryColors.Checked = True
        Me.chkVaryColors.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVaryColors.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkVaryColors.Location = New System.Drawing.Point(317, 7)
        Me.chkVaryColors.Name = "chkVaryColors"
        Me.chkVaryColors.Size = New System.Drawing.Size(110, 18)
        Me.chkVaryColors.TabIndex = 4
        Me.chkVaryColors.Text = "&Vary scan colors"
        Me.ToolTip1.SetToolTip(Me.chkVaryColors, "Vary colors for different scans; turn off for all scans black")
        Me.chkVaryPoints.AutoSize = True
        Me.chkVaryPoints.Checked = True
        Me.chkVaryPoints.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVaryPoints.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkVaryPoints.Location = New System.Drawing.Point(317, 25)
        Me.chkVaryPoints.Name = "chkVaryPoints"
        Me.chkVaryPoints.Size = New System.Drawing.Size(108, 18)
        Me.chkVaryPoints.TabIndex = 6
        Me.chkVaryPoints.Text = "Vary point st&yles"
        Me.ToolTip1.SetToolTip(Me.chkVaryPoints, "Vary point styles for different scans; if off all points are '+'")
        Me.chkRemoveTIN.AutoSize = True
        Me.chkRemoveTIN.Checked = True
        Me.chkRemoveTIN.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRemoveTIN.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRemoveTIN.Location = New System.Drawing.Point(435, 25)
        Me.chkRemoveTIN.Name = "chkRemoveTIN"
        Me.chkRemoveTIN.Size = New System.Drawing.Size(117, 18)
        Me.chkRemoveTIN.TabIndex = 7
        Me.chkRemoveTIN.Text = "Remove &TIN/RIN"
        Me.ToolTip1.SetToolTip(Me.chkRemoveTIN, "Subtract TIN and/or RIN from data that are graphed to give clean signals")
        Me.txtMeniscus.AcceptsReturn = True
        Me.txtMeniscus.AcceptsTab = True
        Me.txtMeniscus.BackColor = System.Drawing.SystemColors.Window
        Me.txtMeniscus.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMeniscus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMeniscus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMeniscus.FormatRounded = False
        Me.txtMeniscus.FormatString = "0.000##"
        Me.txtMeniscus.FormatWithString = True
        Me.HelpProvider1.SetHelpKeyword(Me.txtMeniscus, "meniscus.html")
        Me.HelpProvider1.SetHelpNavigator(Me.txtMeniscus, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtMeniscus.Location = New System.Drawing.Point(7, 18)
        Me.txtMeniscus.LowerLimit = 5.8!
        Me.txtMeniscus.MaxLength = 0
        Me.txtMeniscus.Name = "txtMeniscus"
        Me.txtMeniscus.NextControl = Me.txtMeniscusClearance
        Me.txtMeniscus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.txtMeniscus, True)
        Me.txtMeniscus.SignificantFigures = 5
        Me.txtMeniscus.Size = New System.Drawing.Size(45, 20)
        Me.txtMeniscus.TabIndex = 1
        Me.txtMeniscus.TestRange = True
        Me.txtMeniscus.Text = "5.9533"
        Me.txtMeniscus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtMeniscus, "Enter the meniscus position (cm) manually")
        Me.txtMeniscus.UpperLimit = 7.0!
        Me.txtMeniscus.Value = 5.9533!
        Me.txtMeniscus.WordWrap = False
        Me.txtMeniscusClearance.AcceptsReturn = True
        Me.txtMeniscusClearance.BackColor = System.Drawing.SystemColors.Window
        Me.txtMeniscusClearance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMeniscusClearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMeniscusClearance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMeniscusClearance.FormatRounded = False
        Me.txtMeniscusClearance.FormatString = Nothing
        Me.txtMeniscusClearance.FormatWithString = False
        Me.HelpProvider1.SetHelpKeyword(Me.txtMeniscusClearance, "417ij0.html")
        Me.HelpProvider1.SetHelpNavigator(Me.txtMeniscusClearance, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtMeniscusClearance.Location = New System.Drawing.Point(33, 18)
        Me.txtMeniscusClearance.LowerLimit = 0.001!
        Me.txtMeniscusClearance.MaxLength = 0
        Me.txtMeniscusClearance.Multiline = True
        Me.txtMeniscusClearance.Name = "txtMeniscusClearance"
        Me.txtMeniscusClearance.NextControl = Me.txtBaseCutoff
        Me.txtMeniscusClearance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.txtMeniscusClearance, True)
        Me.txtMeniscusClearance.SignificantFigures = 5
        Me.txtMeniscusClearance.Size = New System.Drawing.Size(37, 19)
        Me.txtMeniscusClearance.TabIndex = 4
        Me.txtMeniscusClearance.TestRange = True
        Me.txtMeniscusClearance.Text = "0.015"
        Me.txtMeniscusClearance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtMeniscusClearance, "Enter space before data is used")
        Me.txtMeniscusClearance.UpperLimit = 1.0!
        Me.txtMeniscusClearance.Value = 0.015!
        Me.txtBaseCutoff.AcceptsReturn = True
        Me.txtBaseCutoff.BackColor = System.Drawing.SystemColors.Window
        Me.txtBaseCutoff.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBaseCutoff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBaseCutoff.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBaseCutoff.FormatRounded = False
        Me.txtBaseCutoff.FormatString = "0.000"
        Me.txtBaseCutoff.FormatWithString = True
        Me.HelpProvider1.SetHelpKeyword(Me.txtBaseCutoff, "cellbase.html")
        Me.HelpProvider1.SetHelpNavigator(Me.txtBaseCutoff, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtBaseCutoff.Location = New System.Drawing.Point(173, 18)
        Me.txtBaseCutoff.LowerLimit = 6.0!
        Me.txtBaseCutoff.MaxLength = 0
        Me.txtBaseCutoff.Multiline = True
        Me.txtBaseCutoff.Name = "txtBaseCutoff"
        Me.txtBaseCutoff.NextControl = Me.txtCellBase
        Me.txtBaseCutoff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.txtBaseCutoff, True)
        Me.txtBaseCutoff.SignificantFigures = 5
        Me.txtBaseCutoff.Size = New System.Drawing.Size(37, 19)
        Me.txtBaseCutoff.TabIndex = 5
        Me.txtBaseCutoff.TestRange = True
        Me.txtBaseCutoff.Text = "7.140"
        Me.txtBaseCutoff.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtBaseCutoff, "This position defines the right-hand end of the data fitting region; in general it" &
        " should be set to exclude the region where solutes accumulate")
        Me.txtBaseCutoff.UpperLimit = 7.199!
        Me.txtBaseCutoff.Value = 7.14!
        Me.txtCellBase.FormatRounded = False
        Me.txtCellBase.FormatString = "0.000"
        Me.txtCellBase.FormatWithString = True
        Me.txtCellBase.Location = New System.Drawing.Point(7, 18)
        Me.txtCellBase.LowerLimit = 6.6!
        Me.txtCellBase.Name = "txtCellBase"
        Me.txtCellBase.NextControl = Me.chkLimitBuildup
        Me.txtCellBase.SignificantFigures = 3
        Me.txtCellBase.Size = New System.Drawing.Size(36, 20)
        Me.txtCellBase.TabIndex = 7
        Me.txtCellBase.TestRange = True
        Me.txtCellBase.Text = "7.200"
        Me.txtCellBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtCellBase.UpperLimit = 7.3!
        Me.txtCellBase.Value = 7.2!
        Me.chkLimitBuildup.AutoSize = True
        Me.chkLimitBuildup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLimitBuildup.Location = New System.Drawing.Point(7, 18)
        Me.chkLimitBuildup.Name = "chkLimitBuildup"
        Me.chkLimitBuildup.Size = New System.Drawing.Size(53, 18)
        Me.chkLimitBuildup.TabIndex = 9
        Me.chkLimitBuildup.Text = "&Limit"
        Me.ToolTip1.SetToolTip(Me.chkLimitBuildup, "Impose cutoff on data near cell base based on maximum signal")
        Me.chkLimitBuildup.UseVisualStyleBackColor = True
        Me.chkZoomMeniscus.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkZoomMeniscus.BackColor = System.Drawing.SystemColors.Control
        Me.chkZoomMeniscus.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkZoomMeniscus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkZoomMeniscus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkZoomMeniscus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.chkZoomMeniscus, "zoom_men.html")
        Me.HelpProvider1.SetHelpNavigator(Me.chkZoomMeniscus, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkZoomMeniscus.Location = New System.Drawing.Point(57, 17)
        Me.chkZoomMeniscus.Name = "chkZoomMeniscus"
        Me.chkZoomMeniscus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.chkZoomMeniscus, True)
        Me.chkZoomMeniscus.Size = New System.Drawing.Size(44, 20)
        Me.chkZoomMeniscus.TabIndex = 2
        Me.chkZoomMeniscus.Text = "Zoom"
        Me.chkZoomMeniscus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkZoomMeniscus, "Expand horizontal scale for easier viewing/setting of meniscus position")
        Me.chkZoomMeniscus.UseVisualStyleBackColor = False
        Me.optMen3d.Appearance = System.Windows.Forms.Appearance.Button
        Me.optMen3d.BackColor = System.Drawing.SystemColors.Control
        Me.optMen3d.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMen3d.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optMen3d.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMen3d.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMen3d.Location = New System.Drawing.Point(44, 17)
        Me.optMen3d.Name = "optMen3d"
        Me.optMen3d.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMen3d.Size = New System.Drawing.Size(30, 19)
        Me.optMen3d.TabIndex = 2
        Me.optMen3d.Text = "&3D"
        Me.optMen3d.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.optMen3d, "Display waterfall graph of data regions to be analyzed")
        Me.optMen3d.UseVisualStyleBackColor = False
        Me.opt2D.Appearance = System.Windows.Forms.Appearance.Button
        Me.opt2D.BackColor = System.Drawing.SystemColors.Control
        Me.opt2D.Checked = True
        Me.opt2D.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt2D.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.opt2D.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt2D.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt2D.Location = New System.Drawing.Point(7, 17)
        Me.opt2D.Name = "opt2D"
        Me.opt2D.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt2D.Size = New System.Drawing.Size(30, 19)
        Me.opt2D.TabIndex = 0
        Me.opt2D.TabStop = True
        Me.opt2D.Text = "&2D"
    End Sub

End Class
