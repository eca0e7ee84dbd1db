Partial Class frmWBMain
    Inherits System.Windows.Forms.Form

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWBMain))
        Me.opt2D.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.opt2D, "Standard 2D graph")
        Me.opt2D.UseVisualStyleBackColor = False
        Me.chkIDScans.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkIDScans.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HelpProvider1.SetHelpKeyword(Me.chkIDScans, "ID_points.html")
        Me.HelpProvider1.SetHelpNavigator(Me.chkIDScans, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkIDScans.Location = New System.Drawing.Point(379, 14)
        Me.chkIDScans.Name = "chkIDScans"
        Me.HelpProvider1.SetShowHelp(Me.chkIDScans, True)
        Me.chkIDScans.Size = New System.Drawing.Size(158, 27)
        Me.chkIDScans.TabIndex = 122
        Me.chkIDScans.Text = "&Identify scan and data point"
        Me.chkIDScans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkIDScans, "Identify scan name and data point values by clicking on data points; and optional" &
        "ly remove single bad data points")
        Me.chkJitterAuto.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkJitterAuto.BackColor = System.Drawing.SystemColors.Control
        Me.chkJitterAuto.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkJitterAuto.Enabled = False
        Me.chkJitterAuto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkJitterAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkJitterAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkJitterAuto.Location = New System.Drawing.Point(8, 17)
        Me.chkJitterAuto.Name = "chkJitterAuto"
        Me.chkJitterAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkJitterAuto.Size = New System.Drawing.Size(63, 19)
        Me.chkJitterAuto.TabIndex = 0
        Me.chkJitterAuto.Text = "Automatic"
        Me.chkJitterAuto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkJitterAuto, "Click to let computer automatically find region and remove jitter; click again to " &
        "toggle off")
        Me.chkJitterAuto.UseVisualStyleBackColor = False
        Me.chkJitterManual.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkJitterManual.BackColor = System.Drawing.SystemColors.Control
        Me.chkJitterManual.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkJitterManual.Enabled = False
        Me.chkJitterManual.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkJitterManual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkJitterManual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkJitterManual.Location = New System.Drawing.Point(77, 17)
        Me.chkJitterManual.Name = "chkJitterManual"
        Me.chkJitterManual.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkJitterManual.Size = New System.Drawing.Size(50, 19)
        Me.chkJitterManual.TabIndex = 1
        Me.chkJitterManual.Text = "Manual"
        Me.chkJitterManual.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkJitterManual, "Manually move two gray markers on graph to specify region for vertical alignment")
        Me.chkJitterManual.UseVisualStyleBackColor = False
        Me.chkFringeAuto.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFringeAuto.BackColor = System.Drawing.SystemColors.Control
        Me.chkFringeAuto.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFringeAuto.Enabled = False
        Me.chkFringeAuto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFringeAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFringeAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFringeAuto.Location = New System.Drawing.Point(8, 17)
        Me.chkFringeAuto.Name = "chkFringeAuto"
        Me.chkFringeAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFringeAuto.Size = New System.Drawing.Size(63, 19)
        Me.chkFringeAuto.TabIndex = 0
        Me.chkFringeAuto.Text = "Automatic"
        Me.chkFringeAuto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkFringeAuto, "Use default radial positions")
        Me.chkFringeAuto.UseVisualStyleBackColor = False
        Me.chkFringeManual.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFringeManual.BackColor = System.Drawing.SystemColors.Control
        Me.chkFringeManual.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFringeManual.Enabled = False
        Me.chkFringeManual.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFringeManual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFringeManual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFringeManual.Location = New System.Drawing.Point(188, 17)
        Me.chkFringeManual.Name = "chkFringeManual"
        Me.chkFringeManual.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFringeManual.Size = New System.Drawing.Size(50, 19)
        Me.chkFringeManual.TabIndex = 2
        Me.chkFringeManual.Text = "Manual"
        Me.chkFringeManual.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkFringeManual, "Specify radial position for alignment on graph")
        Me.chkFringeManual.UseVisualStyleBackColor = False
        Me.cmbFringeMethod.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFringeMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbFringeMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFringeMethod.Enabled = False
        Me.cmbFringeMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFringeMethod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbFringeMethod.Items.AddRange(New Object() {"Entire scan", "Near meniscus", "Middle half", "Outer eighth"})
        Me.cmbFringeMethod.Location = New System.Drawing.Point(79, 17)
        Me.cmbFringeMethod.Name = "cmbFringeMethod"
        Me.cmbFringeMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbFringeMethod.Size = New System.Drawing.Size(101, 21)
        Me.cmbFringeMethod.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmbFringeMethod, "Sets default radial region used for auto fringe jump removal")
        Me.spnMenN.Location = New System.Drawing.Point(167, 18)
        Me.spnMenN.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.spnMenN.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnMenN.Name = "spnMenN"
        Me.spnMenN.Size = New System.Drawing.Size(33, 20)
        Me.spnMenN.TabIndex = 124
        Me.spnMenN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.spnMenN, "Selects value of N")
        Me.spnMenN.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.chkMenShowEvery.Location = New System.Drawing.Point(8, 18)
        Me.chkMenShowEvery.Name = "chkMenShowEvery"
        Me.chkMenShowEvery.Size = New System.Drawing.Size(165, 19)
        Me.chkMenShowEvery.TabIndex = 123
        Me.chkMenShowEvery.Text = "Show every &Nth scan, N ="
        Me.ToolTip1.SetToolTip(Me.chkMenShowEvery, "Show only every Nth scan from fit to reduce graph clutter")
        Me.grpFitRegion.Controls.Add(Me.Label3)
        Me.grpFitRegion.Controls.Add(Me.txtBaseCutoff)
        Me.grpFitRegion.Controls.Add(Me._lblAny_3)
        Me.grpFitRegion.Controls.Add(Me.txtMeniscusClearance)
        Me.grpFitRegion.Location = New System.Drawing.Point(120, 2)
        Me.grpFitRegion.Name = "grpFitRegion"
        Me.grpFitRegion.Size = New System.Drawing.Size(217, 43)
        Me.grpFitRegion.TabIndex = 3
        Me.grpFitRegion.TabStop = False
        Me.grpFitRegion.Text = "Data fitting region (cm)"
        Me.ToolTip1.SetToolTip(Me.grpFitRegion, "These settings define a region that will be applied to all the scans")
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(3, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 124
        Me.Label3.Text = "start"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblAny_3.AutoSize = True
        Me._lblAny_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblAny_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblAny_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblAny_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me._lblAny_3, "cellbase.html")
        Me.HelpProvider1.SetHelpNavigator(Me._lblAny_3, System.Windows.Forms.HelpNavigator.Topic)
        Me._lblAny_3.Location = New System.Drawing.Point(72, 20)
        Me._lblAny_3.Name = "_lblAny_3"
        Me._lblAny_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me._lblAny_3, True)
        Me._lblAny_3.Size = New System.Drawing.Size(86, 13)
        Me._lblAny_3.TabIndex = 115
        Me._lblAny_3.Text = "from meniscus to"
        Me._lblAny_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkShifted.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkShifted.BackColor = System.Drawing.SystemColors.Control
        Me.chkShifted.Checked = True
        Me.chkShifted.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShifted.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShifted.Enabled = False
        Me.chkShifted.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShifted.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShifted.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShifted.Location = New System.Drawing.Point(11, 17)
        Me.chkShifted.Name = "chkShifted"
        Me.chkShifted.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShifted.Size = New System.Drawing.Size(125, 19)
        Me.chkShifted.TabIndex = 7
        Me.chkShifted.Text = "Show &corrected data"
        Me.chkShifted.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkShifted, "Display data corrected for jitter and/or fringe shifts")
        Me.chkShifted.UseVisualStyleBackColor = False
        Me.grpMaxBuildup.Controls.Add(Me.lblSig)
        Me.grpMaxBuildup.Controls.Add(Me.txtMaxBuildup)
        Me.grpMaxBuildup.Controls.Add(Me.chkLimitBuildup)
        Me.HelpProvider1.SetHelpKeyword(Me.grpMaxBuildup, "Maximum_buildup.html")
        Me.HelpProvider1.SetHelpNavigator(Me.grpMaxBuildup, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpMaxBuildup.Location = New System.Drawing.Point(417, 2)
        Me.grpMaxBuildup.Name = "grpMaxBuildup"
        Me.HelpProvider1.SetShowHelp(Me.grpMaxBuildup, True)
        Me.grpMaxBuildup.Size = New System.Drawing.Size(132, 44)
        Me.grpMaxBuildup.TabIndex = 8
        Me.grpMaxBuildup.TabStop = False
        Me.grpMaxBuildup.Text = "Max buildup at base"
        Me.ToolTip1.SetToolTip(Me.grpMaxBuildup, "Buildup at cell base is cut off above this level")
        Me.lblSig.AutoSize = True
        Me.lblSig.BackColor = System.Drawing.SystemColors.Control
        Me.lblSig.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSig.Location = New System.Drawing.Point(87, 20)
        Me.lblSig.Name = "lblSig"
        Me.lblSig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSig.Size = New System.Drawing.Size(38, 13)
        Me.lblSig.TabIndex = 123
        Me.lblSig.Text = "fringes"
        Me.lblSig.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.txtMaxBuildup.FormatRounded = False
        Me.txtMaxBuildup.FormatString = "#0.00"
        Me.txtMaxBuildup.FormatWithString = True
        Me.txtMaxBuildup.Location = New System.Drawing.Point(53, 18)
        Me.txtMaxBuildup.LowerLimit = CType(0.0!, Single)
        Me.txtMaxBuildup.Name = "txtMaxBuildup"
        Me.txtMaxBuildup.NextControl = Nothing
        Me.txtMaxBuildup.SignificantFigures = 3
        Me.txtMaxBuildup.Size = New System.Drawing.Size(34, 20)
        Me.txtMaxBuildup.TabIndex = 10
        Me.txtMaxBuildup.TestRange = True
        Me.txtMaxBuildup.Text = "21.40"
        Me.txtMaxBuildup.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtMaxBuildup, "Maximum allowed signal near cell base")
        Me.txtMaxBuildup.UpperLimit = CType(100.0!, Single)
        Me.txtMaxBuildup.Value = 21.4!
        Me.cmdNext.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.Enabled = False
        Me.cmdNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdNext, "hs170.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdNext, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdNext.Image = My.Resources.Resources.NavForward
        Me.cmdNext.Location = New System.Drawing.Point(500, 2)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdNext, True)
        Me.cmdNext.Size = New System.Drawing.Size(57, 23)
        Me.cmdNext.TabIndex = 1
        Me.cmdNext.Text = "&Next"
        Me.cmdNext.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdNext, "Move to next analysis step")
        Me.cmdNext.UseVisualStyleBackColor = False
        Me.cmdBack.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.Enabled = False
        Me.cmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdBack, "hs170.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdBack, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdBack.Image = My.Resources.Resources.NavBack
        Me.cmdBack.Location = New System.Drawing.Point(439, 2)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdBack, True)
        Me.cmdBack.Size = New System.Drawing.Size(58, 23)
        Me.cmdBack.TabIndex = 2
        Me.cmdBack.Text = "&Back"
        Me.cmdBack.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdBack.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdBack, "Return to previous analysis step")
        Me.cmdBack.UseVisualStyleBackColor = False
        Me.chkUseBaseline.Enabled = False
        Me.chkUseBaseline.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HelpProvider1.SetHelpKeyword(Me.chkUseBaseline, "hs865.html")
        Me.HelpProvider1.SetHelpNavigator(Me.chkUseBaseline, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkUseBaseline.Location = New System.Drawing.Point(53, 15)
        Me.chkUseBaseline.Name = "chkUseBaseline"
        Me.HelpProvider1.SetShowHelp(Me.chkUseBaseline, True)
        Me.chkUseBaseline.Size = New System.Drawing.Size(140, 20)
        Me.chkUseBaseline.TabIndex = 9
        Me.chkUseBaseline.Text = "Subtract baseline scan"
        Me.ToolTip1.SetToolTip(Me.chkUseBaseline, "Check to subtract loaded baseline from all scans")
        Me.cmdViewLog.BackColor = System.Drawing.SystemColors.Control
        Me.cmdViewLog.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdViewLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewLog.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdViewLog, "log_page.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdViewLog, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdViewLog.Image = My.Resources.Resources.Book_openHS
        Me.cmdViewLog.Location = New System.Drawing.Point(379, 2)
        Me.cmdViewLog.Name = "cmdViewLog"
        Me.cmdViewLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdViewLog, True)
        Me.cmdViewLog.Size = New System.Drawing.Size(58, 23)
        Me.cmdViewLog.TabIndex = 189
        Me.cmdViewLog.Text = "Log"
        Me.cmdViewLog.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdViewLog.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdViewLog, "View log of analysis history")
        Me.cmdViewLog.UseVisualStyleBackColor = False
        Me.cmdCopyLog.Location = New System.Drawing.Point(361, 458)
        Me.cmdCopyLog.Name = "cmdCopyLog"
        Me.cmdCopyLog.Size = New System.Drawing.Size(119, 22)
        Me.cmdCopyLog.TabIndex = 2
        Me.cmdCopyLog.Text = "&Copy to clipboard"
        Me.ToolTip1.SetToolTip(Me.cmdCopyLog, "Copy entire log (or current selection if there is one) to Clipboard as rich text")
        Me.cmdCopyLog.UseVisualStyleBackColor = True
        Me.cmdExitLog.Location = New System.Drawing.Point(490, 458)
        Me.cmdExitLog.Name = "cmdExitLog"
        Me.cmdExitLog.Size = New System.Drawing.Size(61, 22)
        Me.cmdExitLog.TabIndex = 1
        Me.cmdExitLog.Text = "&Return"
        Me.ToolTip1.SetToolTip(Me.cmdExitLog, "Return to current analysis page")
        Me.cmdExitLog.UseVisualStyleBackColor = True
        Me.cmdPrintLog.Location = New System.Drawing.Point(284, 458)
        Me.cmdPrintLog.Name = "cmdPrintLog"
        Me.cmdPrintLog.Size = New System.Drawing.Size(67, 22)
        Me.cmdPrintLog.TabIndex = 3
        Me.cmdPrintLog.Text = "&Print log"
        Me.ToolTip1.SetToolTip(Me.cmdPrintLog, "Print entire log or current selection (if any)")
        Me.cmdPrintLog.UseVisualStyleBackColor = True
        Me.chkGraphinReport.AutoSize = True
        Me.chkGraphinReport.Checked = True
        Me.chkGraphinReport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGraphinReport.Location = New System.Drawing.Point(12, 19)
        Me.chkGraphinReport.Name = "chkGraphinReport"
        Me.chkGraphinReport.Size = New System.Drawing.Size(93, 17)
        Me.chkGraphinReport.TabIndex = 0
        Me.chkGraphinReport.Text = "Include &Graph"
        Me.ToolTip1.SetToolTip(Me.chkGraphinReport, "Append a summary graph to the report")
        Me.chkGraphinReport.UseVisualStyleBackColor = True
        Me.cmdAddGraphToLog.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddGraphToLog.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddGraphToLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAddGraphToLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddGraphToLog.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddGraphToLog.Location = New System.Drawing.Point(487, 7)
        Me.cmdAddGraphToLog.Name = "cmdAddGraphToLog"
        Me.cmdAddGraphToLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddGraphToLog.Size = New System.Drawing.Size(70, 21)
        Me.cmdAddGraphToLog.TabIndex = 3
        Me.cmdAddGraphToLog.Text = "&Add to Log"
        Me.ToolTip1.SetToolTip(Me.cmdAddGraphToLog, "Paste current graph at end of log")
        Me.cmdAddGraphToLog.UseVisualStyleBackColor = False
        Me.optFitFractions.AutoSize = True
        Me.optFitFractions.Enabled = False
        Me.optFitFractions.Location = New System.Drawing.Point(7, 76)
        Me.optFitFractions.Name = "optFitFractions"
        Me.optFitFractions.Size = New System.Drawing.Size(141, 17)
        Me.optFitFractions.TabIndex = 3
        Me.optFitFractions.Text = "Fit total conc. && fractions"
        Me.ToolTip1.SetToolTip(Me.optFitFractions, "Fit the total loading concentration and species fractions (%) for species 2 and ab" &
        "ove")
        Me.optFitFractions.UseVisualStyleBackColor = True
        Me.optFitConcentrations.AutoSize = True
        Me.optFitConcentrations.Checked = True
        Me.optFitConcentrations.Enabled = False
        Me.optFitConcentrations.Location = New System.Drawing.Point(7, 58)
        Me.optFitConcentrations.Name = "optFitConcentrations"
        Me.optFitConcentrations.Size = New System.Drawing.Size(144, 17)
        Me.optFitConcentrations.TabIndex = 2
        Me.optFitConcentrations.TabStop = True
        Me.optFitConcentrations.Text = "Fit conc. of each species"
        Me.ToolTip1.SetToolTip(Me.optFitConcentrations, "Fit concentrations for each species, independently")
        Me.optFitConcentrations.UseVisualStyleBackColor = True
        Me.lblZScore.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblZScore.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZScore.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblZScore.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblZScore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZScore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblZScore.Location = New System.Drawing.Point(150, 88)
        Me.lblZScore.Name = "lblZScore"
        Me.lblZScore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblZScore.Size = New System.Drawing.Size(95, 14)
        Me.lblZScore.TabIndex = 192
        Me.lblZScore.Text = "13.9"
        Me.lblZScore.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblZScore, "Measures randomness of runs of consecutive positive and negative residuals (in un" &
        "its of standard deviations)")
        Me.lblZScore.Visible = False
        Me.spnSections.Location = New System.Drawing.Point(312, 34)
        Me.spnSections.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.spnSections.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnSections.Name = "spnSections"
        Me.spnSections.Size = New System.Drawing.Size(32, 20)
        Me.spnSections.TabIndex = 2
        Me.spnSections.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.spnSections, "Values > 1 split the scans into multiple groups to keep the scan pairs closer tog" &
        "ether in time (this helps for PBM fits)")
        Me.spnSections.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.cmdGraphBootstrap.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.cmdGraphBootstrap, "Graph_bootstrap_or_Monte_Carlo_results.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdGraphBootstrap, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdGraphBootstrap.Location = New System.Drawing.Point(427, 240)
        Me.cmdGraphBootstrap.Name = "cmdGraphBootstrap"
        Me.HelpProvider1.SetShowHelp(Me.cmdGraphBootstrap, True)
        Me.cmdGraphBootstrap.Size = New System.Drawing.Size(121, 36)
        Me.cmdGraphBootstrap.TabIndex = 5
        Me.cmdGraphBootstrap.Text = "&Graph bootstrap results"
        Me.ToolTip1.SetToolTip(Me.cmdGraphBootstrap, "Graph the distribution of parameter values from the Monte Carlo or bootstrap meth" &
        "ods")
        Me.cmdGraphBootstrap.UseVisualStyleBackColor = True
        Me.cmdImportFromCofS.BackColor = System.Drawing.SystemColors.Control
        Me.cmdImportFromCofS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImportFromCofS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdImportFromCofS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImportFromCofS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.cmdImportFromCofS, "Import_from_SEDFIT_c(s)_button.html")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdImportFromCofS, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdImportFromCofS.Location = New System.Drawing.Point(8, 35)
        Me.cmdImportFromCofS.Name = "cmdImportFromCofS"
        Me.cmdImportFromCofS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.cmdImportFromCofS, True)
        Me.cmdImportFromCofS.Size = New System.Drawing.Size(154, 20)
        Me.cmdImportFromCofS.TabIndex = 1
        Me.cmdImportFromCofS.Text = "Import from SEDFIT c(s)"
        Me.ToolTip1.SetToolTip(Me.cmdImportFromCofS, "Read in a c(s) distribution and set species parameters from that")
        Me.cmdImportFromCofS.UseVisualStyleBackColor = False
        Me.txtSMax.FormatRounded = True
        Me.txtSMax.FormatString = ""
        Me.txtSMax.FormatWithString = False
        Me.txtSMax.Location = New System.Drawing.Point(272, 16)
        Me.txtSMax.LowerLimit = CType(0.01!, Single)
        Me.txtSMax.Name = "txtSMax"
        Me.txtSMax.NextControl = Nothing
        Me.txtSMax.SignificantFigures = 3
        Me.txtSMax.Size = New System.Drawing.Size(36, 20)
        Me.txtSMax.TabIndex = 3
        Me.txtSMax.TestRange = True
        Me.txtSMax.Text = "6.50"
        Me.txtSMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtSMax, "Exclude species sedimenting faster than this limit by adjusting the radial range " &
        "for each scan")
        Me.txtSMax.UpperLimit = CType(1.0E+38!, Single)
        Me.txtSMax.Value = 6.5!
        Me.chkLimitSMax.AutoSize = True
        Me.chkLimitSMax.Location = New System.Drawing.Point(174, 17)
        Me.chkLimitSMax.Name = "chkLimitSMax"
        Me.chkLimitSMax.Size = New System.Drawing.Size(91, 17)
        Me.chkLimitSMax.TabIndex = 2
        Me.chkLimitSMax.Text = "Limit S(max) ="
        Me.ToolTip1.SetToolTip(Me.chkLimitSMax, "If checked the upper radius limit for each scan is adjusted to exclude species abo" &
        "ve the maximum sedimentation coefficient")
        Me.chkLimitSMax.UseVisualStyleBackColor = True
        Me.txtSMin.FormatRounded = True
        Me.txtSMin.FormatString = ""
        Me.txtSMin.FormatWithString = False
        Me.txtSMin.Location = New System.Drawing.Point(107, 16)
        Me.txtSMin.LowerLimit = CType(0.01!, Single)
        Me.txtSMin.Name = "txtSMin"
        Me.txtSMin.NextControl = Me.txtSMax
        Me.txtSMin.SignificantFigures = 3
        Me.txtSMin.Size = New System.Drawing.Size(37, 20)
        Me.txtSMin.TabIndex = 1
        Me.txtSMin.TestRange = True
        Me.txtSMin.Text = "2.50"
        Me.txtSMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtSMin, "Exclude species sedimenting more slowly than this limit by adjusting the radial " &
        "range for each scan")
        Me.txtSMin.UpperLimit = CType(1.0E+38!, Single)
        Me.txtSMin.Value = 2.5!
        Me.chkLimitSMin.AutoSize = True
        Me.chkLimitSMin.Location = New System.Drawing.Point(12, 17)
        Me.chkLimitSMin.Name = "chkLimitSMin"
        Me.chkLimitSMin.Size = New System.Drawing.Size(88, 17)
        Me.chkLimitSMin.TabIndex = 0
        Me.chkLimitSMin.Text = "Limit S(min) ="
        Me.ToolTip1.SetToolTip(Me.chkLimitSMin, "If checked the lower radius limit for each scan is adjusted to exclude species bel" &
        "ow the minimum sedimentation coefficient")
        Me.chkLimitSMin.UseVisualStyleBackColor = True
        Me.optTPlot.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTPlot.BackColor = System.Drawing.SystemColors.Control
        Me.optTPlot.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTPlot.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optTPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTPlot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTPlot.Location = New System.Drawing.Point(80, 16)
        Me.optTPlot.Name = "optTPlot"
        Me.optTPlot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTPlot.Size = New System.Drawing.Size(38, 21)
        Me.optTPlot.TabIndex = 4
        Me.optTPlot.Text = "Temp"
        Me.optTPlot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.optTPlot, "Display graph of sample temperature vs. time")
        Me.optTPlot.UseVisualStyleBackColor = False
        Me.spnLogZoom.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.spnLogZoom.Location = New System.Drawing.Point(233, 460)
        Me.spnLogZoom.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.spnLogZoom.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.spnLogZoom.Name = "spnLogZoom"
        Me.spnLogZoom.Size = New System.Drawing.Size(39, 20)
        Me.spnLogZoom.TabIndex = 4
        Me.spnLogZoom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.spnLogZoom, "Change the displayed size of the text and graphs in the Log")
        Me.spnLogZoom.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.mnuFileListContext.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuFileListContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowHeader, Me.mnuEditScan})
        Me.mnuFileListContext.Name = "mnuFileListContext"
        Me.mnuFileListContext.Size = New System.Drawing.Size(197, 48)
        Me.mnuShowHeader.Name = "mnuShowHeader"
        Me.mnuShowHeader.Size = New System.Drawing.Size(196, 22)
        Me.mnuShowHeader.Text = "&Show scan header info"
        Me.mnuEditScan.Name = "mnuEditScan"
        Me.mnuEditScan.Size = New System.Drawing.Size(196, 22)
        Me.mnuEditScan.Text = "&Edit scan with Notepad"
        Me.cmdShowConstraint.BackColor = System.Drawing.SystemColors.Control
        Me.cmdShowConstraint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowConstraint.Enabled = False
        Me.cmdShowConstraint.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdShowConstraint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowConstraint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowConstraint.Location = New System.Drawing.Point(433, 245)
        Me.cmdShowConstraint.Name = "cmdShowConstraint"
        Me.cmdShowConstraint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowConstraint.Size = New System.Drawing.Size(109, 26)
        Me.cmdShowConstraint.TabIndex = 19
        Me.cmdShowConstraint.Text = "&Show constraints"
        Me.cmdShowConstraint.UseVisualStyleBackColor = False
        Me.cmdShowConstraint.Visible = False
        Me.fraPrintReport.BackColor = System.Drawing.SystemColors.Control
        Me.fraPrintReport.Controls.Add(Me.chkGraphinReport)
        Me.fraPrintReport.Controls.Add(Me.cmdSendReportToClipboard)
        Me.fraPrintReport.Controls.Add(Me.cmdPrintReport)
        Me.fraPrintReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPrintReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.fraPrintReport, "hlp_results_x7.html")
        Me.HelpProvider1.SetHelpNavigator(Me.fraPrintReport, System.Windows.Forms.HelpNavigator.Topic)
        Me.fraPrintReport.Location = New System.Drawing.Point(427, 107)
        Me.fraPrintReport.Name = "fraPrintReport"
        Me.fraPrintReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.fraPrintReport, True)
        Me.fraPrintReport.Size = New System.Drawing.Size(121, 122)
        Me.fraPrintReport.TabIndex = 4
        Me.fraPrintReport.TabStop = False
        Me.fraPrintReport.Text = "Create Reports"
        Me._fraFitStatistics_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraFitStatistics_1.Controls.Add(Me.lblZlabel)
        Me._fraFitStatistics_1.Controls.Add(Me.lblZScore)
        Me._fraFitStatistics_1.Controls.Add(Me._lblResults1_3)
        Me._fraFitStatistics_1.Controls.Add(Me.lblReducedChiSq)
        Me._fraFitStatistics_1.Controls.Add(Me._lblResults1_2)
        Me._fraFitStatistics_1.Controls.Add(Me.lblResults4)
        Me._fraFitStatistics_1.Controls.Add(Me.lblRMS)
        Me._fraFitStatistics_1.Controls.Add(Me._lblResults1_4)
        Me._fraFitStatistics_1.Controls.Add(Me.lblDegFreedom)
        Me._fraFitStatistics_1.Controls.Add(Me.lblSSQ)
        Me._fraFitStatistics_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraFitStatistics_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me._fraFitStatistics_1, "hlp_results_x3.html")
        Me.HelpProvider1.SetHelpNavigator(Me._fraFitStatistics_1, System.Windows.Forms.HelpNavigator.Topic)
        Me._fraFitStatistics_1.Location = New System.Drawing.Point(300, 283)
        Me._fraFitStatistics_1.Name = "_fraFitStatistics_1"
        Me._fraFitStatistics_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me._fraFitStatistics_1, True)
        Me._fraFitStatistics_1.Size = New System.Drawing.Size(257, 108)
        Me._fraFitStatistics_1.TabIndex = 6
        Me._fraFitStatistics_1.TabStop = False
        Me._fraFitStatistics_1.Text = "Fit statistics"
        Me.lblZlabel.BackColor = System.Drawing.SystemColors.Control
        Me.lblZlabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblZlabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZlabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblZlabel.Location = New System.Drawing.Point(15, 89)
        Me.lblZlabel.Name = "lblZlabel"
        Me.lblZlabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblZlabel.Size = New System.Drawing.Size(133, 14)
        Me.lblZlabel.TabIndex = 193
        Me.lblZlabel.Text = "Runs test Z"
        Me.lblZlabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblZlabel.Visible = False
        Me._lblResults1_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblResults1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblResults1_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblResults1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblResults1_3.Location = New System.Drawing.Point(15, 70)
        Me._lblResults1_3.Name = "_lblResults1_3"
        Me._lblResults1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblResults1_3.Size = New System.Drawing.Size(133, 14)
        Me._lblResults1_3.TabIndex = 191
        Me._lblResults1_3.Text = "Reduced chi squared"
        Me._lblResults1_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblResults1_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblResults1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblResults1_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblResults1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblResults1_2.Location = New System.Drawing.Point(15, 32)
        Me._lblResults1_2.Name = "_lblResults1_2"
        Me._lblResults1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblResults1_2.Size = New System.Drawing.Size(133, 15)
        Me._lblResults1_2.TabIndex = 12
        Me._lblResults1_2.Text = "Degrees of freedom"
        Me._lblResults1_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblResults4.BackColor = System.Drawing.SystemColors.Control
        Me.lblResults4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblResults4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResults4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblResults4.Location = New System.Drawing.Point(15, 14)
        Me.lblResults4.Name = "lblResults4"
        Me.lblResults4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblResults4.Size = New System.Drawing.Size(133, 14)
        Me.lblResults4.TabIndex = 11
        Me.lblResults4.Text = "Sum of squared residuals"
        Me.lblResults4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblResults1_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblResults1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblResults1_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblResults1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblResults1_4.Location = New System.Drawing.Point(15, 51)
        Me._lblResults1_4.Name = "_lblResults1_4"
        Me._lblResults1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblResults1_4.Size = New System.Drawing.Size(133, 15)
        Me._lblResults1_4.TabIndex = 9
        Me._lblResults1_4.Text = "RMS residual"
        Me._lblResults1_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblCorrelationMessage.BackColor = System.Drawing.SystemColors.Window
        Me.lblCorrelationMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCorrelationMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCorrelationMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCorrelationMessage.ForeColor = System.Drawing.Color.DarkRed
        Me.HelpProvider1.SetHelpKeyword(Me.lblCorrelationMessage, "hlp_results_x4.html")
        Me.HelpProvider1.SetHelpNavigator(Me.lblCorrelationMessage, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblCorrelationMessage.Image = CType(resources.GetObject("lblCorrelationMessage.Image"), System.Drawing.Image)
        Me.lblCorrelationMessage.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblCorrelationMessage.Location = New System.Drawing.Point(300, 396)
        Me.lblCorrelationMessage.Name = "lblCorrelationMessage"
        Me.lblCorrelationMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.lblCorrelationMessage, True)
        Me.lblCorrelationMessage.Size = New System.Drawing.Size(257, 52)
        Me.lblCorrelationMessage.TabIndex = 7
        Me.lblCorrelationMessage.Text = "     Warning---there are 7 parameters with cross-correlations > 0.97 and 3 param" &
    "eters above 0.99"
        Me.lblCorrelationMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.graVarious.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graVarious.Location = New System.Drawing.Point(3, 78)
        Me.graVarious.MatchRightYScale = True
        Me.graVarious.MatchTopXScale = True
        Me.graVarious.Name = "graVarious"
        Me.graVarious.RoundOnZoom = False
        Me.graVarious.RYAxisScientific = False
        Me.graVarious.RYLabelFormat = ""
        Me.graVarious.RYTicDecimals = 0
        Me.graVarious.Size = New System.Drawing.Size(558, 370)
        Me.graVarious.TabIndex = 179
        Me.graVarious.Text = "Pesgo1"
        Me.graVarious.XAxisLogScale = False
        Me.graVarious.XAxisScientific = False
        Me.graVarious.XLabelFormat = ""
        Me.graVarious.XTicDecimals = 0
        Me.graVarious.YAxisLogScale = False
        Me.graVarious.YAxisScientific = False
        Me.graVarious.YLabelFormat = ""
        Me.graVarious.YTicDecimals = 0
        Me._lblAny_19.AutoSize = True
        Me._lblAny_19.BackColor = System.Drawing.SystemColors.Control
        Me._lblAny_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblAny_19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblAny_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblAny_19.Location = New System.Drawing.Point(2, 9)
        Me._lblAny_19.Name = "_lblAny_19"
        Me._lblAny_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblAny_19.Size = New System.Drawing.Size(131, 13)
        Me._lblAny_19.TabIndex = 176
        Me._lblAny_19.Text = "Select graph type from list:"
        Me._lblAny_19.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.fraMWUnits.BackColor = System.Drawing.SystemColors.Control
        Me.fraMWUnits.Controls.Add(Me.txtTempInput)
        Me.fraMWUnits.Controls.Add(Me.optSOverD)
        Me.fraMWUnits.Controls.Add(Me.optBuoyantMass)
        Me.fraMWUnits.Controls.Add(Me.optTrueMass)
        Me.fraMWUnits.Controls.Add(Me._lblAny_11)
        Me.fraMWUnits.Controls.Add(Me._lblAny_4)
        Me.fraMWUnits.Controls.Add(Me._lblAny_5)
        Me.fraMWUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraMWUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.fraMWUnits, "f.a3iy.html")
        Me.HelpProvider1.SetHelpNavigator(Me.fraMWUnits, System.Windows.Forms.HelpNavigator.Topic)
        Me.fraMWUnits.Location = New System.Drawing.Point(10, 276)
        Me.fraMWUnits.Name = "fraMWUnits"
        Me.fraMWUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.fraMWUnits, True)
        Me.fraMWUnits.Size = New System.Drawing.Size(190, 173)
        Me.fraMWUnits.TabIndex = 6
        Me.fraMWUnits.TabStop = False
        Me.fraMWUnits.Text = "Molar mass units"
        Me._lblAny_11.BackColor = System.Drawing.SystemColors.Control
        Me._lblAny_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblAny_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblAny_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblAny_11.Location = New System.Drawing.Point(23, 78)
        Me._lblAny_11.Name = "_lblAny_11"
        Me._lblAny_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblAny_11.Size = New System.Drawing.Size(115, 20)
        Me._lblAny_11.TabIndex = 2
        Me._lblAny_11.Text = "&Temperature (°C)"
        Me._lblAny_11.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblAny_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblAny_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblAny_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblAny_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblAny_4.Location = New System.Drawing.Point(22, 63)
        Me._lblAny_4.Name = "_lblAny_4"
        Me._lblAny_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblAny_4.Size = New System.Drawing.Size(169, 20)
        Me._lblAny_4.TabIndex = 37
        Me._lblAny_4.Text = "(temperature must be known)"
        Me._lblAny_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblAny_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblAny_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblAny_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblAny_5.Location = New System.Drawing.Point(21, 117)
        Me._lblAny_5.Name = "_lblAny_5"
        Me._lblAny_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblAny_5.Size = New System.Drawing.Size(167, 50)
        Me._lblAny_5.TabIndex = 5
        Me._lblAny_5.Text = "(temperature, solvent density and solute partial specific volume must be known)"
        Me.fraVBar.BackColor = System.Drawing.SystemColors.Control
        Me.fraVBar.Controls.Add(Me._lblVbar_5)
        Me.fraVBar.Controls.Add(Me._txtVBarInput_5)
        Me.fraVBar.Controls.Add(Me._txtVBarInput_4)
        Me.fraVBar.Controls.Add(Me.chkUseSameVbar)
        Me.fraVBar.Controls.Add(Me._txtVBarInput_3)
        Me.fraVBar.Controls.Add(Me._txtVBarInput_2)
        Me.fraVBar.Controls.Add(Me.txtDensityInput)
        Me.fraVBar.Controls.Add(Me._txtVBarInput_0)
        Me.fraVBar.Controls.Add(Me._txtVBarInput_1)
        Me.fraVBar.Controls.Add(Me._lblVbar_4)
        Me.fraVBar.Controls.Add(Me._lblVbar_3)
        Me.fraVBar.Controls.Add(Me._lblVbar_2)
        Me.fraVBar.Controls.Add(Me._lblVbar_1)
        Me.fraVBar.Controls.Add(Me.lblSolventDensity)
        Me.fraVBar.Controls.Add(Me._lblVbar_0)
        Me.fraVBar.Enabled = False
        Me.fraVBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraVBar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.fraVBar, "hs1090.html")
        Me.HelpProvider1.SetHelpNavigator(Me.fraVBar, System.Windows.Forms.HelpNavigator.Topic)
        Me.fraVBar.Location = New System.Drawing.Point(210, 276)
        Me.fraVBar.Name = "fraVBar"
        Me.fraVBar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.fraVBar, True)
        Me.fraVBar.Size = New System.Drawing.Size(344, 173)
        Me.fraVBar.TabIndex = 7
        Me.fraVBar.TabStop = False
        Me.fraVBar.Text = "Density and partial specific volumes"
        Me._lblVbar_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblVbar_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblVbar_5.Enabled = False
        Me._lblVbar_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblVbar_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblVbar_5.Location = New System.Drawing.Point(172, 126)
        Me._lblVbar_5.Name = "_lblVbar_5"
        Me._lblVbar_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblVbar_5.Size = New System.Drawing.Size(120, 14)
        Me._lblVbar_5.TabIndex = 12
        Me._lblVbar_5.Text = "species &6 vbar (mL/g)"
        Me._lblVbar_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblVbar_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblVbar_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblVbar_4.Enabled = False
        Me._lblVbar_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblVbar_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblVbar_4.Location = New System.Drawing.Point(172, 100)
        Me._lblVbar_4.Name = "_lblVbar_4"
        Me._lblVbar_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblVbar_4.Size = New System.Drawing.Size(120, 14)
        Me._lblVbar_4.TabIndex = 10
        Me._lblVbar_4.Text = "species &5 vbar (mL/g)"
        Me._lblVbar_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblVbar_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblVbar_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblVbar_3.Enabled = False
        Me._lblVbar_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblVbar_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblVbar_3.Location = New System.Drawing.Point(172, 74)
        Me._lblVbar_3.Name = "_lblVbar_3"
        Me._lblVbar_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblVbar_3.Size = New System.Drawing.Size(120, 14)
        Me._lblVbar_3.TabIndex = 8
        Me._lblVbar_3.Text = "species &4 vbar (mL/g)"
        Me._lblVbar_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblVbar_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblVbar_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblVbar_2.Enabled = False
        Me._lblVbar_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblVbar_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblVbar_2.Location = New System.Drawing.Point(1, 126)
        Me._lblVbar_2.Name = "_lblVbar_2"
        Me._lblVbar_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblVbar_2.Size = New System.Drawing.Size(121, 14)
        Me._lblVbar_2.TabIndex = 6
        Me._lblVbar_2.Text = "species &3 vbar (mL/g)"
        Me._lblVbar_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblVbar_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblVbar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblVbar_1.Enabled = False
        Me._lblVbar_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblVbar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblVbar_1.Location = New System.Drawing.Point(1, 100)
        Me._lblVbar_1.Name = "_lblVbar_1"
        Me._lblVbar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblVbar_1.Size = New System.Drawing.Size(121, 14)
        Me._lblVbar_1.TabIndex = 4
        Me._lblVbar_1.Text = "species &2 vbar (mL/g)"
        Me._lblVbar_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSolventDensity.BackColor = System.Drawing.SystemColors.Control
        Me.lblSolventDensity.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSolventDensity.Enabled = False
        Me.lblSolventDensity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSolventDensity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSolventDensity.Location = New System.Drawing.Point(67, 20)
        Me.lblSolventDensity.Name = "lblSolventDensity"
        Me.lblSolventDensity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSolventDensity.Size = New System.Drawing.Size(134, 17)
        Me.lblSolventDensity.TabIndex = 1
        Me.lblSolventDensity.Text = "&solvent density (g/mL)"
        Me.lblSolventDensity.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblVbar_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblVbar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblVbar_0.Enabled = False
        Me._lblVbar_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblVbar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblVbar_0.Location = New System.Drawing.Point(1, 74)
        Me._lblVbar_0.Name = "_lblVbar_0"
        Me._lblVbar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblVbar_0.Size = New System.Drawing.Size(121, 14)
        Me._lblVbar_0.TabIndex = 2
        Me._lblVbar_0.Text = "vbar (mL/g)"
        Me._lblVbar_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.fraOptions.BackColor = System.Drawing.SystemColors.Control
        Me.fraOptions.Controls.Add(Me.grpSpeciesOptions)
        Me.fraOptions.Controls.Add(Me.chkConvertS20w)
        Me.fraOptions.Controls.Add(Me.grpOffset)
        Me.fraOptions.Controls.Add(Me.fraFuncType)
        Me.fraOptions.Controls.Add(Me.grpDataOptions)
        Me.fraOptions.Controls.Add(Me.fraDorM)
        Me.fraOptions.Controls.Add(Me.grpConstraint)
        Me.fraOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraOptions.Location = New System.Drawing.Point(10, 2)
        Me.fraOptions.Name = "fraOptions"
        Me.fraOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraOptions.Size = New System.Drawing.Size(545, 271)
        Me.fraOptions.TabIndex = 52
        Me.fraOptions.TabStop = False
        Me.fraOptions.Text = "Fitting options"
        Me.grpSpeciesOptions.Controls.Add(Me.chkFirstNegative)
        Me.grpSpeciesOptions.Controls.Add(Me.cmdImportFromCofS)
        Me.grpSpeciesOptions.Controls.Add(Me.optFitConcentrations)
        Me.grpSpeciesOptions.Controls.Add(Me.optFitFractions)
        Me.grpSpeciesOptions.Controls.Add(Me.spnSpecies)
        Me.grpSpeciesOptions.Controls.Add(Me.lblSpecies)
        Me.HelpProvider1.SetHelpKeyword(Me.grpSpeciesOptions, "hlp_select_model.html")

	End Sub


End Class
