Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.HelpProvider1.SetHelpNavigator(Me.grpSpeciesOptions, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpSpeciesOptions.Location = New System.Drawing.Point(8, 14)
        Me.grpSpeciesOptions.Name = "grpSpeciesOptions"
        Me.HelpProvider1.SetShowHelp(Me.grpSpeciesOptions, True)
        Me.grpSpeciesOptions.Size = New System.Drawing.Size(170, 113)
        Me.grpSpeciesOptions.TabIndex = 0
        Me.grpSpeciesOptions.TabStop = False
        Me.grpSpeciesOptions.Text = "Multi-species options"
        '
        'chkFirstNegative
        '
        Me.chkFirstNegative.AutoSize = True
        Me.chkFirstNegative.Location = New System.Drawing.Point(7, 93)
        Me.chkFirstNegative.Name = "chkFirstNegative"
        Me.chkFirstNegative.Size = New System.Drawing.Size(134, 17)
        Me.chkFirstNegative.TabIndex = 4
        Me.chkFirstNegative.Text = "Species #1 is negative"
        Me.chkFirstNegative.UseVisualStyleBackColor = True
        '
        'lblSpecies
        '
        Me.lblSpecies.AutoSize = True
        Me.lblSpecies.BackColor = System.Drawing.SystemColors.Control
        Me.lblSpecies.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpecies.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpecies.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.lblSpecies, "hlp_select_model.html")
        Me.HelpProvider1.SetHelpNavigator(Me.lblSpecies, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblSpecies.Location = New System.Drawing.Point(10, 15)
        Me.lblSpecies.Name = "lblSpecies"
        Me.lblSpecies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.lblSpecies, True)
        Me.lblSpecies.Size = New System.Drawing.Size(104, 13)
        Me.lblSpecies.TabIndex = 194
        Me.lblSpecies.Text = "Number of species ="
        Me.lblSpecies.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'grpOffset
        '
        Me.grpOffset.Controls.Add(Me.chkRIN)
        Me.grpOffset.Controls.Add(Me.chkTIN)
        Me.grpOffset.Controls.Add(Me.chkOffset)
        Me.HelpProvider1.SetHelpKeyword(Me.grpOffset, "baseline_fitting.html")
        Me.HelpProvider1.SetHelpNavigator(Me.grpOffset, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpOffset.Location = New System.Drawing.Point(183, 155)
        Me.grpOffset.Name = "grpOffset"
        Me.HelpProvider1.SetShowHelp(Me.grpOffset, True)
        Me.grpOffset.Size = New System.Drawing.Size(352, 72)
        Me.grpOffset.TabIndex = 4
        Me.grpOffset.TabStop = False
        Me.grpOffset.Text = "Baseline fitting options"
        '
        'fraFuncType
        '
        Me.fraFuncType.BackColor = System.Drawing.SystemColors.Control
        Me.fraFuncType.Controls.Add(Me.optSynthetic)
        Me.fraFuncType.Controls.Add(Me.optMFM)
        Me.fraFuncType.Controls.Add(Me.optBehlke)
        Me.fraFuncType.Controls.Add(Me.optBehlkeBase)
        Me.fraFuncType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraFuncType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.fraFuncType, "Fitting_function_options.html")
        Me.HelpProvider1.SetHelpNavigator(Me.fraFuncType, System.Windows.Forms.HelpNavigator.Topic)
        Me.fraFuncType.Location = New System.Drawing.Point(8, 129)
        Me.fraFuncType.Name = "fraFuncType"
        Me.fraFuncType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.fraFuncType, True)
        Me.fraFuncType.Size = New System.Drawing.Size(167, 98)
        Me.fraFuncType.TabIndex = 1
        Me.fraFuncType.TabStop = False
        Me.fraFuncType.Text = "Fitting function options"
        '
        'grpDataOptions
        '
        Me.grpDataOptions.BackColor = System.Drawing.SystemColors.Control
        Me.grpDataOptions.Controls.Add(Me.grpPBM)
        Me.grpDataOptions.Controls.Add(Me.lblSegments)
        Me.grpDataOptions.Controls.Add(Me.spnSections)
        Me.grpDataOptions.Controls.Add(Me.optFitC)
        Me.grpDataOptions.Controls.Add(Me.optFitDeltaC)
        Me.grpDataOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDataOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.grpDataOptions, "data_options.html")
        Me.HelpProvider1.SetHelpNavigator(Me.grpDataOptions, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpDataOptions.Location = New System.Drawing.Point(183, 14)
        Me.grpDataOptions.Name = "grpDataOptions"
        Me.grpDataOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.grpDataOptions, True)
        Me.grpDataOptions.Size = New System.Drawing.Size(352, 97)
        Me.grpDataOptions.TabIndex = 2
        Me.grpDataOptions.TabStop = False
        Me.grpDataOptions.Text = "Data options"
        '
        'grpPBM
        '
        Me.grpPBM.Controls.Add(Me.lblS2)
        Me.grpPBM.Controls.Add(Me.txtSMax)
        Me.grpPBM.Controls.Add(Me.chkLimitSMax)
        Me.grpPBM.Controls.Add(Me.lblS)
        Me.grpPBM.Controls.Add(Me.txtSMin)
        Me.grpPBM.Controls.Add(Me.chkLimitSMin)
        Me.grpPBM.Location = New System.Drawing.Point(8, 53)
        Me.grpPBM.Name = "grpPBM"
        Me.grpPBM.Size = New System.Drawing.Size(336, 39)
        Me.grpPBM.TabIndex = 2
        Me.grpPBM.TabStop = False
        Me.grpPBM.Text = "Partial boundary modeling (PBM)"
        '
        'lblS2
        '
        Me.lblS2.AutoSize = True
        Me.lblS2.Location = New System.Drawing.Point(309, 18)
        Me.lblS2.Name = "lblS2"
        Me.lblS2.Size = New System.Drawing.Size(14, 13)
        Me.lblS2.TabIndex = 5
        Me.lblS2.Text = "S"
        '
        'lblS
        '
        Me.lblS.AutoSize = True
        Me.lblS.Location = New System.Drawing.Point(145, 18)
        Me.lblS.Name = "lblS"
        Me.lblS.Size = New System.Drawing.Size(14, 13)
        Me.lblS.TabIndex = 2
        Me.lblS.Text = "S"
        '
        'lblSegments
        '
        Me.lblSegments.AutoSize = True
        Me.lblSegments.Location = New System.Drawing.Point(237, 36)
        Me.lblSegments.Name = "lblSegments"
        Me.lblSegments.Size = New System.Drawing.Size(68, 13)
        Me.lblSegments.TabIndex = 3
        Me.lblSegments.Text = "# of sections"
        Me.lblSegments.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraDorM
        '
        Me.fraDorM.BackColor = System.Drawing.SystemColors.Control
        Me.fraDorM.Controls.Add(Me.optFitD)
        Me.fraDorM.Controls.Add(Me.optFitM)
        Me.fraDorM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDorM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.fraDorM, "hlp_select_model_M_or_D.html")
        Me.HelpProvider1.SetHelpNavigator(Me.fraDorM, System.Windows.Forms.HelpNavigator.Topic)
        Me.fraDorM.Location = New System.Drawing.Point(183, 114)
        Me.fraDorM.Name = "fraDorM"
        Me.fraDorM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.fraDorM, True)
        Me.fraDorM.Size = New System.Drawing.Size(352, 39)
        Me.fraDorM.TabIndex = 3
        Me.fraDorM.TabStop = False
        Me.fraDorM.Text = "Fit for diffusion or mass"
        '
        'grpConstraint
        '
        Me.grpConstraint.Controls.Add(Me.cmdSetConstraints)
        Me.grpConstraint.Controls.Add(Me.chkConstraintsInUse)
        Me.HelpProvider1.SetHelpKeyword(Me.grpConstraint, "11a2ula.html")
        Me.HelpProvider1.SetHelpNavigator(Me.grpConstraint, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpConstraint.Location = New System.Drawing.Point(8, 228)
        Me.grpConstraint.Name = "grpConstraint"
        Me.HelpProvider1.SetShowHelp(Me.grpConstraint, True)
        Me.grpConstraint.Size = New System.Drawing.Size(374, 36)
        Me.grpConstraint.TabIndex = 5
        Me.grpConstraint.TabStop = False
        Me.grpConstraint.Text = "Parameter Constraints"
        '
        '_lblGuess1_0
        '
        Me._lblGuess1_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblGuess1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGuess1_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGuess1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblGuess1_0.Location = New System.Drawing.Point(17, 16)
        Me._lblGuess1_0.Name = "_lblGuess1_0"
        Me._lblGuess1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblGuess1_0.Size = New System.Drawing.Size(89, 18)
        Me._lblGuess1_0.TabIndex = 72
        Me._lblGuess1_0.Text = "Parameter"
        Me._lblGuess1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblGuess3_0
        '
        Me._lblGuess3_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblGuess3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGuess3_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGuess3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me._lblGuess3_0, "hlp_fit_control.html")
        Me.HelpProvider1.SetHelpNavigator(Me._lblGuess3_0, System.Windows.Forms.HelpNavigator.Topic)
        Me._lblGuess3_0.Location = New System.Drawing.Point(198, 3)
        Me._lblGuess3_0.Name = "_lblGuess3_0"
        Me._lblGuess3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me._lblGuess3_0, True)
        Me._lblGuess3_0.Size = New System.Drawing.Size(74, 31)
        Me._lblGuess3_0.TabIndex = 73
        Me._lblGuess3_0.Text = "Fit this parameter?"
        Me._lblGuess3_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblGuess2_0
        '
        Me._lblGuess2_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblGuess2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGuess2_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGuess2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me._lblGuess2_0, "hlp_input_parameter.html")
        Me.HelpProvider1.SetHelpNavigator(Me._lblGuess2_0, System.Windows.Forms.HelpNavigator.Topic)
        Me._lblGuess2_0.Location = New System.Drawing.Point(118, 16)
        Me._lblGuess2_0.Name = "_lblGuess2_0"
        Me._lblGuess2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me._lblGuess2_0, True)
        Me._lblGuess2_0.Size = New System.Drawing.Size(67, 14)
        Me._lblGuess2_0.TabIndex = 74
        Me._lblGuess2_0.Text = "Value"
        Me._lblGuess2_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'fraConvControl
        '
        Me.fraConvControl.BackColor = System.Drawing.SystemColors.Control
        Me.fraConvControl.Controls.Add(Me.txtConvergenceInput)
        Me.fraConvControl.Controls.Add(Me.txtAccuracyInput)
        Me.fraConvControl.Controls.Add(Me._lblGuessLabel_1)
        Me.fraConvControl.Controls.Add(Me._lblGuessLabel_0)
        Me.fraConvControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraConvControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.fraConvControl, "hlp_convergence_factor.html")
        Me.HelpProvider1.SetHelpNavigator(Me.fraConvControl, System.Windows.Forms.HelpNavigator.Topic)
        Me.fraConvControl.Location = New System.Drawing.Point(20, 384)
        Me.fraConvControl.Name = "fraConvControl"
        Me.fraConvControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.fraConvControl, True)
        Me.fraConvControl.Size = New System.Drawing.Size(188, 65)
        Me.fraConvControl.TabIndex = 25
        Me.fraConvControl.TabStop = False
        Me.fraConvControl.Text = "Convergence control"
        '
        '_lblGuessLabel_1
        '
        Me._lblGuessLabel_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblGuessLabel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGuessLabel_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGuessLabel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblGuessLabel_1.Location = New System.Drawing.Point(7, 45)
        Me._lblGuessLabel_1.Name = "_lblGuessLabel_1"
        Me._lblGuessLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblGuessLabel_1.Size = New System.Drawing.Size(130, 16)
        Me._lblGuessLabel_1.TabIndex = 29
        Me._lblGuessLabel_1.Text = "Parameter precision (%)"
        Me._lblGuessLabel_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblGuessLabel_0
        '
        Me._lblGuessLabel_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblGuessLabel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGuessLabel_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGuessLabel_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblGuessLabel_0.Location = New System.Drawing.Point(7, 19)
        Me._lblGuessLabel_0.Name = "_lblGuessLabel_0"
        Me._lblGuessLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblGuessLabel_0.Size = New System.Drawing.Size(130, 16)
        Me._lblGuessLabel_0.TabIndex = 28
        Me._lblGuessLabel_0.Text = "Convergence factor (%)"
        Me._lblGuessLabel_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tabFitMon
        '
        Me.tabFitMon.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tabFitMon.Controls.Add(Me._tabFitMon_TabPage0)
        Me.tabFitMon.Controls.Add(Me._tabFitMon_TabPage1)
        Me.tabFitMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.tabFitMon, "hs1260.html")
        Me.HelpProvider1.SetHelpNavigator(Me.tabFitMon, System.Windows.Forms.HelpNavigator.Topic)
        Me.tabFitMon.HotTrack = True
        Me.tabFitMon.ItemSize = New System.Drawing.Size(341, 22)
        Me.tabFitMon.Location = New System.Drawing.Point(0, 26)
        Me.tabFitMon.Multiline = True
        Me.tabFitMon.Name = "tabFitMon"
        Me.tabFitMon.Padding = New System.Drawing.Point(20, 2)
        Me.tabFitMon.SelectedIndex = 1
        Me.HelpProvider1.SetShowHelp(Me.tabFitMon, True)
        Me.tabFitMon.Size = New System.Drawing.Size(570, 429)
        Me.tabFitMon.TabIndex = 163
        '
        '_tabFitMon_TabPage0
        '
        Me._tabFitMon_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me._tabFitMon_TabPage0.Controls.Add(Me.graFitOverlay)
        Me.HelpProvider1.SetHelpKeyword(Me._tabFitMon_TabPage0, "")
        Me.HelpProvider1.SetHelpNavigator(Me._tabFitMon_TabPage0, System.Windows.Forms.HelpNavigator.Topic)
        Me._tabFitMon_TabPage0.Location = New System.Drawing.Point(4, 4)
        Me._tabFitMon_TabPage0.Name = "_tabFitMon_TabPage0"
        Me.HelpProvider1.SetShowHelp(Me._tabFitMon_TabPage0, True)
        Me._tabFitMon_TabPage0.Size = New System.Drawing.Size(562, 399)
        Me._tabFitMon_TabPage0.TabIndex = 0
        Me._tabFitMon_TabPage0.Text = "Graphical fit monitor"
        Me._tabFitMon_TabPage0.ToolTipText = "Monitor fit convergence through graphs"
        '
        'graFitOverlay
        '
        Me.graFitOverlay.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graFitOverlay.Location = New System.Drawing.Point(0, 0)
        Me.graFitOverlay.MatchRightYScale = True
        Me.graFitOverlay.MatchTopXScale = True
        Me.graFitOverlay.Name = "graFitOverlay"
        Me.graFitOverlay.RoundOnZoom = False
        Me.graFitOverlay.RYAxisScientific = False
        Me.graFitOverlay.RYLabelFormat = ""
        Me.graFitOverlay.RYTicDecimals = 0
        Me.graFitOverlay.Size = New System.Drawing.Size(558, 403)
        Me.graFitOverlay.TabIndex = 0
        Me.graFitOverlay.Text = "Pesgo1"
        Me.graFitOverlay.XAxisLogScale = False
        Me.graFitOverlay.XAxisScientific = False
        Me.graFitOverlay.XLabelFormat = ""
        Me.graFitOverlay.XTicDecimals = 0
        Me.graFitOverlay.YAxisLogScale = False
        Me.graFitOverlay.YAxisScientific = False
        Me.graFitOverlay.YLabelFormat = ""
        Me.graFitOverlay.YTicDecimals = 0
        '
        '_tabFitMon_TabPage1
        '
        Me._tabFitMon_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me._tabFitMon_TabPage1.Controls.Add(Me.lblFitMon3_1)
        Me._tabFitMon_TabPage1.Controls.Add(Me.lblFitMon2_1)
        Me._tabFitMon_TabPage1.Controls.Add(Me.lblFitMon1_1)
        Me._tabFitMon_TabPage1.Controls.Add(Me.lblFitMon3_0)
        Me._tabFitMon_TabPage1.Controls.Add(Me.lblFitMon2_0)
        Me._tabFitMon_TabPage1.Controls.Add(Me._lblFitMon5_1)
        Me._tabFitMon_TabPage1.Controls.Add(Me.lblAlpha)
        Me._tabFitMon_TabPage1.Controls.Add(Me.lblFitMon1_0)
        Me._tabFitMon_TabPage1.Controls.Add(Me.cmdFitMonPage2)
        Me.HelpProvider1.SetHelpKeyword(Me._tabFitMon_TabPage1, "hs1260.html")
        Me.HelpProvider1.SetHelpNavigator(Me._tabFitMon_TabPage1, System.Windows.Forms.HelpNavigator.Topic)
        Me._tabFitMon_TabPage1.Location = New System.Drawing.Point(4, 4)
        Me._tabFitMon_TabPage1.Name = "_tabFitMon_TabPage1"
        Me.HelpProvider1.SetShowHelp(Me._tabFitMon_TabPage1, True)
        Me._tabFitMon_TabPage1.Size = New System.Drawing.Size(562, 399)
        Me._tabFitMon_TabPage1.TabIndex = 1
        Me._tabFitMon_TabPage1.Text = "Fitting parameters monitor"
        Me._tabFitMon_TabPage1.ToolTipText = "Monitor parameter values during fitting"
        '
        'lblFitMon3_1
        '
        Me.lblFitMon3_1.BackColor = System.Drawing.SystemColors.Control
        Me.lblFitMon3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFitMon3_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblFitMon3_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFitMon3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFitMon3_1.Location = New System.Drawing.Point(467, 6)
        Me.lblFitMon3_1.Name = "lblFitMon3_1"
        Me.lblFitMon3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFitMon3_1.Size = New System.Drawing.Size(60, 26)
        Me.lblFitMon3_1.TabIndex = 173
        Me.lblFitMon3_1.Text = "Previous Value"
        Me.lblFitMon3_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFitMon3_1.Visible = False
        '
        'lblFitMon2_1
        '
        Me.lblFitMon2_1.BackColor = System.Drawing.SystemColors.Control
        Me.lblFitMon2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFitMon2_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblFitMon2_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFitMon2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpNavigator(Me.lblFitMon2_1, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblFitMon2_1.Location = New System.Drawing.Point(388, 6)
        Me.lblFitMon2_1.Name = "lblFitMon2_1"
        Me.lblFitMon2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.lblFitMon2_1, True)
        Me.lblFitMon2_1.Size = New System.Drawing.Size(60, 26)
        Me.lblFitMon2_1.TabIndex = 174
        Me.lblFitMon2_1.Text = "Current Value"
        Me.lblFitMon2_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFitMon2_1.Visible = False
        '
        'lblFitMon1_1
        '
        Me.lblFitMon1_1.BackColor = System.Drawing.SystemColors.Control
        Me.lblFitMon1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFitMon1_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFitMon1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFitMon1_1.Location = New System.Drawing.Point(308, 13)
        Me.lblFitMon1_1.Name = "lblFitMon1_1"
        Me.lblFitMon1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFitMon1_1.Size = New System.Drawing.Size(73, 15)
        Me.lblFitMon1_1.TabIndex = 175
        Me.lblFitMon1_1.Text = "Parameter"
        Me.lblFitMon1_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblFitMon1_1.Visible = False
        '
        'lblFitMon3_0
        '
        Me.lblFitMon3_0.BackColor = System.Drawing.SystemColors.Control
        Me.lblFitMon3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFitMon3_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblFitMon3_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFitMon3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFitMon3_0.Location = New System.Drawing.Point(200, 6)
        Me.lblFitMon3_0.Name = "lblFitMon3_0"
        Me.lblFitMon3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFitMon3_0.Size = New System.Drawing.Size(60, 26)
        Me.lblFitMon3_0.TabIndex = 170
        Me.lblFitMon3_0.Text = "Previous Value"
        Me.lblFitMon3_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFitMon2_0
        '
        Me.lblFitMon2_0.BackColor = System.Drawing.SystemColors.Control
        Me.lblFitMon2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFitMon2_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblFitMon2_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFitMon2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpNavigator(Me.lblFitMon2_0, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblFitMon2_0.Location = New System.Drawing.Point(117, 6)
        Me.lblFitMon2_0.Name = "lblFitMon2_0"
        Me.lblFitMon2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.lblFitMon2_0, True)
        Me.lblFitMon2_0.Size = New System.Drawing.Size(60, 26)
        Me.lblFitMon2_0.TabIndex = 171
        Me.lblFitMon2_0.Text = "Current Value"
        Me.lblFitMon2_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblFitMon5_1
        '
        Me._lblFitMon5_1.AutoSize = True
        Me._lblFitMon5_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblFitMon5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFitMon5_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFitMon5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me._lblFitMon5_1, "hlp_increment_reduction.html")
        Me.HelpProvider1.SetHelpNavigator(Me._lblFitMon5_1, System.Windows.Forms.HelpNavigator.Topic)
        Me._lblFitMon5_1.Location = New System.Drawing.Point(309, 383)
        Me._lblFitMon5_1.Name = "_lblFitMon5_1"
        Me._lblFitMon5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me._lblFitMon5_1, True)
        Me._lblFitMon5_1.Size = New System.Drawing.Size(165, 13)
        Me._lblFitMon5_1.TabIndex = 165
        Me._lblFitMon5_1.Text = "Increment Reduction Factor"
        Me._lblFitMon5_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFitMon1_0
        '
        Me.lblFitMon1_0.BackColor = System.Drawing.SystemColors.Control
        Me.lblFitMon1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFitMon1_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFitMon1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFitMon1_0.Location = New System.Drawing.Point(38, 13)
        Me.lblFitMon1_0.Name = "lblFitMon1_0"
        Me.lblFitMon1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFitMon1_0.Size = New System.Drawing.Size(73, 15)
        Me.lblFitMon1_0.TabIndex = 172
        Me.lblFitMon1_0.Text = "Parameter"
        Me.lblFitMon1_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_pbMeniscusMarker_0
        '
        Me._pbMeniscusMarker_0.BackColor = System.Drawing.Color.Red
        Me._pbMeniscusMarker_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._pbMeniscusMarker_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._pbMeniscusMarker_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._pbMeniscusMarker_0.Location = New System.Drawing.Point(80, 81)
        Me._pbMeniscusMarker_0.Name = "_pbMeniscusMarker_0"
        Me._pbMeniscusMarker_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._pbMeniscusMarker_0.Size = New System.Drawing.Size(2, 287)
        Me._pbMeniscusMarker_0.TabIndex = 142
        Me._pbMeniscusMarker_0.TabStop = False
        Me._pbMeniscusMarker_0.Visible = False
        '
        'graScans3D
        '
        Me.graScans3D.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graScans3D.Location = New System.Drawing.Point(3, 85)
        Me.graScans3D.Name = "graScans3D"
        Me.graScans3D.Size = New System.Drawing.Size(558, 368)
        Me.graScans3D.TabIndex = 187
        Me.graScans3D.Text = "Pe3do1"
        '
        'lbl_Any_20
        '
        Me.lbl_Any_20.AutoSize = True
        Me.lbl_Any_20.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_Any_20.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_Any_20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Any_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_Any_20.Location = New System.Drawing.Point(240, 384)
        Me.lbl_Any_20.Name = "lbl_Any_20"
        Me.lbl_Any_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_Any_20.Size = New System.Drawing.Size(99, 13)
        Me.lbl_Any_20.TabIndex = 148
        Me.lbl_Any_20.Text = "Sample description:"
        '
        '_lblAny_1
        '
        Me._lblAny_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblAny_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblAny_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblAny_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblAny_1.Location = New System.Drawing.Point(358, 12)
        Me._lblAny_1.Name = "_lblAny_1"
        Me._lblAny_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblAny_1.Size = New System.Drawing.Size(147, 45)
        Me._lblAny_1.TabIndex = 106
        Me._lblAny_1.Text = "Scans currently loaded in memory (checked scans will be used for fitting):"
        '
        'fraDataType
        '
        Me.fraDataType.BackColor = System.Drawing.SystemColors.Control
        Me.fraDataType.Controls.Add(Me.optFluorescence)
        Me.fraDataType.Controls.Add(Me.optInterference)
        Me.fraDataType.Controls.Add(Me.optAbsorbance)
        Me.fraDataType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDataType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDataType.Location = New System.Drawing.Point(10, 29)
        Me.fraDataType.Name = "fraDataType"
        Me.fraDataType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraDataType.Size = New System.Drawing.Size(101, 75)
        Me.fraDataType.TabIndex = 1
        Me.fraDataType.TabStop = False
        Me.fraDataType.Text = "Data type"
        '
        'fraLoadOptions
        '
        Me.fraLoadOptions.BackColor = System.Drawing.SystemColors.Control
        Me.fraLoadOptions.Controls.Add(Me.spnLoadEveryN)
        Me.fraLoadOptions.Controls.Add(Me.txtSpikeThreshold)
        Me.fraLoadOptions.Controls.Add(Me.chkDespike)
        Me.fraLoadOptions.Controls.Add(Me.chkLoadEveryN)
        Me.fraLoadOptions.Controls.Add(Me._lblAny_0)
        Me.fraLoadOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraLoadOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.fraLoadOptions, "hs860.html")
        Me.HelpProvider1.SetHelpNavigator(Me.fraLoadOptions, System.Windows.Forms.HelpNavigator.Topic)
        Me.fraLoadOptions.Location = New System.Drawing.Point(60, 292)
        Me.fraLoadOptions.Name = "fraLoadOptions"
        Me.fraLoadOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.fraLoadOptions, True)
        Me.fraLoadOptions.Size = New System.Drawing.Size(225, 82)
        Me.fraLoadOptions.TabIndex = 6
        Me.fraLoadOptions.TabStop = False
        Me.fraLoadOptions.Text = "Data loading options"
        '
        '_lblAny_0
        '
        Me._lblAny_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblAny_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblAny_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._lblAny_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblAny_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblAny_0.Location = New System.Drawing.Point(200, 54)
        Me._lblAny_0.Name = "_lblAny_0"
        Me._lblAny_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblAny_0.Size = New System.Drawing.Size(22, 14)
        Me._lblAny_0.TabIndex = 88
        Me._lblAny_0.Text = "OD"
        '
        '_lblAny_7
        '
        Me._lblAny_7.AutoSize = True
        Me._lblAny_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblAny_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblAny_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblAny_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblAny_7.Location = New System.Drawing.Point(43, 20)
        Me._lblAny_7.Name = "_lblAny_7"
        Me._lblAny_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblAny_7.Size = New System.Drawing.Size(21, 13)
        Me._lblAny_7.TabIndex = 123
        Me._lblAny_7.Text = "cm"
        Me._lblAny_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_pbMeniscusMarker_1
        '
        Me._pbMeniscusMarker_1.BackColor = System.Drawing.Color.Red
        Me._pbMeniscusMarker_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._pbMeniscusMarker_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._pbMeniscusMarker_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._pbMeniscusMarker_1.Location = New System.Drawing.Point(187, 85)
        Me._pbMeniscusMarker_1.Name = "_pbMeniscusMarker_1"
        Me._pbMeniscusMarker_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._pbMeniscusMarker_1.Size = New System.Drawing.Size(1, 286)
        Me._pbMeniscusMarker_1.TabIndex = 188
        Me._pbMeniscusMarker_1.TabStop = False
        Me._pbMeniscusMarker_1.Visible = False
        '
        'Panel0
        '
        Me.Panel0.Controls.Add(Me.grpBaseline)
        Me.Panel0.Controls.Add(Me.grpPreselect)
        Me.Panel0.Controls.Add(Me.cmdLoad)
        Me.Panel0.Controls.Add(Me.cmdReplaceScans)
        Me.Panel0.Controls.Add(Me.cmdAddMoreScans)
        Me.Panel0.Controls.Add(Me.cmdRemoveScans)
        Me.Panel0.Controls.Add(Me.fraLoadOptions)
        Me.Panel0.Controls.Add(Me.cmdClaverie)
        Me.Panel0.Controls.Add(Me.txtComment)
        Me.Panel0.Controls.Add(Me.lstFileList)
        Me.Panel0.Controls.Add(Me.lbl_Any_20)
        Me.Panel0.Controls.Add(Me._lblAny_1)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel0, "hs780.html")
        Me.HelpProvider1.SetHelpNavigator(Me.Panel0, System.Windows.Forms.HelpNavigator.Topic)
        Me.Panel0.Location = New System.Drawing.Point(0, 0)
        Me.Panel0.Name = "Panel0"
        Me.HelpProvider1.SetShowHelp(Me.Panel0, True)
        Me.Panel0.Size = New System.Drawing.Size(572, 458)
        Me.Panel0.TabIndex = 185
        '
        'grpBaseline
        '
        Me.grpBaseline.Controls.Add(Me.Label1)
        Me.grpBaseline.Controls.Add(Me.txtBaseline)
        Me.grpBaseline.Controls.Add(Me.cmdBaselineSelect)
        Me.grpBaseline.Controls.Add(Me.chkUseBaseline)
        Me.grpBaseline.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.grpBaseline, "hs865.html")
        Me.HelpProvider1.SetHelpNavigator(Me.grpBaseline, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpBaseline.Location = New System.Drawing.Point(307, 312)
        Me.grpBaseline.Name = "grpBaseline"
        Me.HelpProvider1.SetShowHelp(Me.grpBaseline, True)
        Me.grpBaseline.Size = New System.Drawing.Size(226, 62)
        Me.grpBaseline.TabIndex = 7
        Me.grpBaseline.TabStop = False
        Me.grpBaseline.Text = "Baseline scan usage"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 154
        Me.Label1.Text = "Scan file ="
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBaseline
        '
        Me.txtBaseline.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBaseline.Location = New System.Drawing.Point(72, 37)
        Me.txtBaseline.Name = "txtBaseline"
        Me.txtBaseline.ReadOnly = True
        Me.txtBaseline.Size = New System.Drawing.Size(67, 19)
        Me.txtBaseline.TabIndex = 152
        Me.txtBaseline.Text = "000121.ra1"
        Me.txtBaseline.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpPreselect
        '
        Me.grpPreselect.Controls.Add(Me.chkPreselect)
        Me.grpPreselect.Controls.Add(Me.fraDataType)
        Me.grpPreselect.Controls.Add(Me.fraCell)
        Me.HelpProvider1.SetHelpKeyword(Me.grpPreselect, "hs790.html")
        Me.HelpProvider1.SetHelpNavigator(Me.grpPreselect, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpPreselect.Location = New System.Drawing.Point(60, 6)
        Me.grpPreselect.Name = "grpPreselect"
        Me.HelpProvider1.SetShowHelp(Me.grpPreselect, True)
        Me.grpPreselect.Size = New System.Drawing.Size(223, 112)
        Me.grpPreselect.TabIndex = 149
        Me.grpPreselect.TabStop = False
        '
        'mnuNavigationContext
        '
        Me.mnuNavigationContext.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuNavigationContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGoTo, Me.ToolStripSeparator1, Me.mnuFileSave, Me.mnuFileClose, Me.mnuCloseAllButThis})
        Me.mnuNavigationContext.Name = "mnuNavigationContextStrip"
        Me.mnuNavigationContext.ShowCheckMargin = True
        Me.mnuNavigationContext.Size = New System.Drawing.Size(239, 114)
        '
        'mnuGoTo
        '
        Me.mnuGoTo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPage0, Me.mnuPage1, Me.mnuPage2, Me.mnuPage3, Me.mnuPage4, Me.mnuPage5, Me.mnuPage6})
        Me.mnuGoTo.Name = "mnuGoTo"
        Me.mnuGoTo.Size = New System.Drawing.Size(238, 26)
        Me.mnuGoTo.Text = "&Go to Page"
        '
        'mnuPage0
        '
        Me.mnuPage0.Name = "mnuPage0"
        Me.mnuPage0.Size = New System.Drawing.Size(223, 22)
        Me.mnuPage0.Text = "Load Raw Scans"
        '
        'mnuPage1
        '
        Me.mnuPage1.Name = "mnuPage1"
        Me.mnuPage1.Size = New System.Drawing.Size(223, 22)
        Me.mnuPage1.Text = "Set Meniscus && Data Region"
        '
        'mnuPage2
        '
        Me.mnuPage2.Name = "mnuPage2"
        Me.mnuPage2.Size = New System.Drawing.Size(223, 22)
        Me.mnuPage2.Text = "Select fitting model"
        '
        'mnuPage3
        '
        Me.mnuPage3.Name = "mnuPage3"
        Me.mnuPage3.Size = New System.Drawing.Size(223, 22)
        Me.mnuPage3.Text = "Set/alter fitting parameters"
        '
        'mnuPage4
        '
        Me.mnuPage4.Name = "mnuPage4"
        Me.mnuPage4.Size = New System.Drawing.Size(223, 22)
        Me.mnuPage4.Text = "Perform least-squares fit"
        '
        'mnuPage5
        '
        Me.mnuPage5.Name = "mnuPage5"
        Me.mnuPage5.Size = New System.Drawing.Size(223, 22)
        Me.mnuPage5.Text = "Report fit results"
        '
        'mnuPage6
        '
        Me.mnuPage6.Name = "mnuPage6"
        Me.mnuPage6.Size = New System.Drawing.Size(223, 22)
        Me.mnuPage6.Text = "Graph fit results"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(235, 6)
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Image = Global.SVEDBERG.My.Resources.Resources.saveHS
        Me.mnuFileSave.Name = "mnuFileSave"
        Me.mnuFileSave.Size = New System.Drawing.Size(238, 26)
        Me.mnuFileSave.Text = "&Save This Analysis"
        '
        'mnuFileClose
        '
        Me.mnuFileClose.Name = "mnuFileClose"
        Me.mnuFileClose.Size = New System.Drawing.Size(238, 26)
        Me.mnuFileClose.Text = "&Close This Analysis"
        '
        'mnuCloseAllButThis
        '
        Me.mnuCloseAllButThis.Name = "mnuCloseAllButThis"
        Me.mnuCloseAllButThis.Size = New System.Drawing.Size(238, 26)
        Me.mnuCloseAllButThis.Text = "Close &All But This Analysis"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pbCutoff)
        Me.Panel1.Controls.Add(Me._pbMeniscusMarker_1)
        Me.Panel1.Controls.Add(Me.graSetMeniscus)
        Me.Panel1.Controls.Add(Me.graScans3D)
        Me.Panel1.Controls.Add(Me._pbMeniscusMarker_0)
        Me.Panel1.Controls.Add(Me.tabMeniscusOptions)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel1, "hs890.html")
        Me.HelpProvider1.SetHelpNavigator(Me.Panel1, System.Windows.Forms.HelpNavigator.Topic)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.HelpProvider1.SetShowHelp(Me.Panel1, True)
        Me.Panel1.Size = New System.Drawing.Size(572, 458)
        Me.Panel1.TabIndex = 186
        '
        'pbCutoff
        '
        Me.pbCutoff.BackColor = System.Drawing.Color.Red
        Me.pbCutoff.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbCutoff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pbCutoff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pbCutoff.Location = New System.Drawing.Point(35, 151)
        Me.pbCutoff.Name = "pbCutoff"
        Me.pbCutoff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pbCutoff.Size = New System.Drawing.Size(493, 2)
        Me.pbCutoff.TabIndex = 190
        Me.pbCutoff.TabStop = False
        Me.pbCutoff.Visible = False
        '
        'graSetMeniscus
        '
        Me.graSetMeniscus.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graSetMeniscus.Location = New System.Drawing.Point(3, 85)
        Me.graSetMeniscus.MatchRightYScale = True
        Me.graSetMeniscus.MatchTopXScale = True
        Me.graSetMeniscus.Name = "graSetMeniscus"
        Me.graSetMeniscus.RoundOnZoom = False
        Me.graSetMeniscus.RYAxisScientific = False
        Me.graSetMeniscus.RYLabelFormat = ""
        Me.graSetMeniscus.RYTicDecimals = 0
        Me.graSetMeniscus.Size = New System.Drawing.Size(558, 368)
        Me.graSetMeniscus.TabIndex = 7
        Me.graSetMeniscus.XAxisLogScale = False
        Me.graSetMeniscus.XAxisScientific = False
        Me.graSetMeniscus.XLabelFormat = ""
        Me.graSetMeniscus.XTicDecimals = 0
        Me.graSetMeniscus.YAxisLogScale = False
        Me.graSetMeniscus.YAxisScientific = False
        Me.graSetMeniscus.YLabelFormat = ""
        Me.graSetMeniscus.YTicDecimals = 0
        '
        'tabMeniscusOptions
        '
        Me.tabMeniscusOptions.Controls.Add(Me.tbpgPositions)
        Me.tabMeniscusOptions.Controls.Add(Me.tbpgMenDisplay)
        Me.tabMeniscusOptions.Controls.Add(Me.tbpgJitter)
        Me.tabMeniscusOptions.HotTrack = True
        Me.tabMeniscusOptions.ItemSize = New System.Drawing.Size(200, 24)
        Me.tabMeniscusOptions.Location = New System.Drawing.Point(2, 2)
        Me.tabMeniscusOptions.Name = "tabMeniscusOptions"
        Me.tabMeniscusOptions.Padding = New System.Drawing.Point(16, 3)
        Me.tabMeniscusOptions.SelectedIndex = 0
        Me.tabMeniscusOptions.ShowToolTips = True
        Me.tabMeniscusOptions.Size = New System.Drawing.Size(562, 74)
        Me.tabMeniscusOptions.TabIndex = 189
        '
        'tbpgPositions
        '
        Me.tbpgPositions.BackColor = System.Drawing.Color.Transparent
        Me.tbpgPositions.Controls.Add(Me.grpMaxBuildup)
        Me.tbpgPositions.Controls.Add(Me.grpCellBase)
        Me.tbpgPositions.Controls.Add(Me.grpFitRegion)
        Me.tbpgPositions.Controls.Add(Me.grpMeniscus)
        Me.tbpgPositions.Location = New System.Drawing.Point(4, 28)
        Me.tbpgPositions.Name = "tbpgPositions"
        Me.tbpgPositions.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpgPositions.Size = New System.Drawing.Size(554, 42)
        Me.tbpgPositions.TabIndex = 0
        Me.tbpgPositions.Text = "Cell && data parameters"
        Me.tbpgPositions.ToolTipText = "Set meniscus and data fitting region"
        Me.tbpgPositions.UseVisualStyleBackColor = True
        '
        'grpCellBase
        '
        Me.grpCellBase.Controls.Add(Me._lblAny_7)
        Me.grpCellBase.Controls.Add(Me.txtCellBase)
        Me.HelpProvider1.SetHelpKeyword(Me.grpCellBase, "cellbase_position.html")
        Me.HelpProvider1.SetHelpNavigator(Me.grpCellBase, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpCellBase.Location = New System.Drawing.Point(343, 2)
        Me.grpCellBase.Name = "grpCellBase"
        Me.HelpProvider1.SetShowHelp(Me.grpCellBase, True)
        Me.grpCellBase.Size = New System.Drawing.Size(69, 43)
        Me.grpCellBase.TabIndex = 6
        Me.grpCellBase.TabStop = False
        Me.grpCellBase.Text = "Cell base"
        '
        'grpMeniscus
        '
        Me.grpMeniscus.Controls.Add(Me.chkZoomMeniscus)
        Me.grpMeniscus.Controls.Add(Me.txtMeniscus)
        Me.grpMeniscus.Location = New System.Drawing.Point(6, 2)
        Me.grpMeniscus.Name = "grpMeniscus"
        Me.grpMeniscus.Size = New System.Drawing.Size(108, 43)
        Me.grpMeniscus.TabIndex = 0
        Me.grpMeniscus.TabStop = False
        Me.grpMeniscus.Text = "Meniscus at (cm)"
        '
        'tbpgMenDisplay
        '
        Me.tbpgMenDisplay.BackColor = System.Drawing.Color.Transparent
        Me.tbpgMenDisplay.Controls.Add(Me.grpMenData)
        Me.tbpgMenDisplay.Controls.Add(Me.chkIDScans)
        Me.tbpgMenDisplay.Controls.Add(Me.fraMenDisplay)
        Me.HelpProvider1.SetHelpKeyword(Me.tbpgMenDisplay, "Graph_display_options.html")
        Me.HelpProvider1.SetHelpNavigator(Me.tbpgMenDisplay, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbpgMenDisplay.Location = New System.Drawing.Point(4, 28)
        Me.tbpgMenDisplay.Name = "tbpgMenDisplay"
        Me.HelpProvider1.SetShowHelp(Me.tbpgMenDisplay, True)
        Me.tbpgMenDisplay.Size = New System.Drawing.Size(554, 42)
        Me.tbpgMenDisplay.TabIndex = 2
        Me.tbpgMenDisplay.Text = "Graph display options"
        Me.tbpgMenDisplay.ToolTipText = "Options for graph display"
        Me.tbpgMenDisplay.UseVisualStyleBackColor = True
        '
        'grpMenData
        '
        Me.grpMenData.BackColor = System.Drawing.SystemColors.Control
        Me.grpMenData.Controls.Add(Me.spnMenN)
        Me.grpMenData.Controls.Add(Me.chkMenShowEvery)
        Me.grpMenData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpMenData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.grpMenData, "hs940.html")
        Me.HelpProvider1.SetHelpNavigator(Me.grpMenData, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpMenData.Location = New System.Drawing.Point(18, 3)
        Me.grpMenData.Name = "grpMenData"
        Me.grpMenData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.grpMenData, True)
        Me.grpMenData.Size = New System.Drawing.Size(214, 43)
        Me.grpMenData.TabIndex = 125
        Me.grpMenData.TabStop = False
        Me.grpMenData.Text = "Data displayed"
        '
        'fraMenDisplay
        '
        Me.fraMenDisplay.BackColor = System.Drawing.SystemColors.Control
        Me.fraMenDisplay.Controls.Add(Me.optTPlot)
        Me.fraMenDisplay.Controls.Add(Me.optMen3d)
        Me.fraMenDisplay.Controls.Add(Me.opt2D)
        Me.fraMenDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraMenDisplay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.fraMenDisplay, "hs940.html")
        Me.HelpProvider1.SetHelpNavigator(Me.fraMenDisplay, System.Windows.Forms.HelpNavigator.Topic)
        Me.fraMenDisplay.Location = New System.Drawing.Point(242, 3)
        Me.fraMenDisplay.Name = "fraMenDisplay"
        Me.fraMenDisplay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.fraMenDisplay, True)
        Me.fraMenDisplay.Size = New System.Drawing.Size(127, 43)
        Me.fraMenDisplay.TabIndex = 7
        Me.fraMenDisplay.TabStop = False
        Me.fraMenDisplay.Text = "Graph type"
        '
        'tbpgJitter
        '
        Me.tbpgJitter.BackColor = System.Drawing.Color.Transparent
        Me.tbpgJitter.Controls.Add(Me.chkShifted)
        Me.tbpgJitter.Controls.Add(Me.fraFringe)
        Me.tbpgJitter.Controls.Add(Me.fraJitter)
        Me.HelpProvider1.SetHelpKeyword(Me.tbpgJitter, "Systematic_noise_tab.html")
        Me.HelpProvider1.SetHelpNavigator(Me.tbpgJitter, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbpgJitter.Location = New System.Drawing.Point(4, 28)
        Me.tbpgJitter.Name = "tbpgJitter"
        Me.tbpgJitter.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.tbpgJitter, True)
        Me.tbpgJitter.Size = New System.Drawing.Size(554, 42)
        Me.tbpgJitter.TabIndex = 1
        Me.tbpgJitter.Text = "Systematic noise correction options"
        Me.tbpgJitter.ToolTipText = "Options for algebraic removal of jitter and/or fringe jumps (TIN)"
        Me.tbpgJitter.UseVisualStyleBackColor = True
        '
        'fraFringe
        '
        Me.fraFringe.BackColor = System.Drawing.SystemColors.Control
        Me.fraFringe.Controls.Add(Me.chkFringeAuto)
        Me.fraFringe.Controls.Add(Me.chkFringeManual)
        Me.fraFringe.Controls.Add(Me.cmbFringeMethod)
        Me.fraFringe.Enabled = False
        Me.fraFringe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraFringe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.fraFringe, "6r6460.html")
        Me.HelpProvider1.SetHelpNavigator(Me.fraFringe, System.Windows.Forms.HelpNavigator.Topic)
        Me.fraFringe.Location = New System.Drawing.Point(299, 3)
        Me.fraFringe.Name = "fraFringe"
        Me.fraFringe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.fraFringe, True)
        Me.fraFringe.Size = New System.Drawing.Size(247, 43)
        Me.fraFringe.TabIndex = 6
        Me.fraFringe.TabStop = False
        Me.fraFringe.Text = "Integer fringe jump removal"
        '
        'fraJitter
        '
        Me.fraJitter.BackColor = System.Drawing.SystemColors.Control
        Me.fraJitter.Controls.Add(Me.chkJitterAuto)
        Me.fraJitter.Controls.Add(Me.chkJitterManual)
        Me.fraJitter.Enabled = False
        Me.fraJitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraJitter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.fraJitter, "1_9pj8m.html")
        Me.HelpProvider1.SetHelpNavigator(Me.fraJitter, System.Windows.Forms.HelpNavigator.Topic)
        Me.fraJitter.Location = New System.Drawing.Point(148, 3)
        Me.fraJitter.Name = "fraJitter"
        Me.fraJitter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.fraJitter, True)
        Me.fraJitter.Size = New System.Drawing.Size(139, 43)
        Me.fraJitter.TabIndex = 5
        Me.fraJitter.TabStop = False
        Me.fraJitter.Text = "Jitter removal"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.fraVBar)
        Me.Panel2.Controls.Add(Me.fraOptions)
        Me.Panel2.Controls.Add(Me.fraMWUnits)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel2, "hs1070.html")
        Me.HelpProvider1.SetHelpNavigator(Me.Panel2, System.Windows.Forms.HelpNavigator.Topic)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.HelpProvider1.SetShowHelp(Me.Panel2, True)
        Me.Panel2.Size = New System.Drawing.Size(572, 458)
        Me.Panel2.TabIndex = 190
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me._lblGuess1_1)
        Me.Panel3.Controls.Add(Me._lblGuess3_1)
        Me.Panel3.Controls.Add(Me._lblGuess2_1)
        Me.Panel3.Controls.Add(Me.cmdPage2)
        Me.Panel3.Controls.Add(Me.cmdSetBounds)
        Me.Panel3.Controls.Add(Me.cmdCancelGuesses)
        Me.Panel3.Controls.Add(Me._lblGuess1_0)
        Me.Panel3.Controls.Add(Me._lblGuess3_0)
        Me.Panel3.Controls.Add(Me._lblGuess2_0)
        Me.Panel3.Controls.Add(Me.fraConvControl)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel3, "hs1160.html")
        Me.HelpProvider1.SetHelpNavigator(Me.Panel3, System.Windows.Forms.HelpNavigator.Topic)
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.HelpProvider1.SetShowHelp(Me.Panel3, True)
        Me.Panel3.Size = New System.Drawing.Size(572, 458)
        Me.Panel3.TabIndex = 192
        '
        '_lblGuess1_1
        '
        Me._lblGuess1_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblGuess1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGuess1_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGuess1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblGuess1_1.Location = New System.Drawing.Point(292, 16)
        Me._lblGuess1_1.Name = "_lblGuess1_1"
        Me._lblGuess1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblGuess1_1.Size = New System.Drawing.Size(88, 18)
        Me._lblGuess1_1.TabIndex = 174
        Me._lblGuess1_1.Text = "Parameter"
        Me._lblGuess1_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblGuess3_1
        '
        Me._lblGuess3_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblGuess3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGuess3_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGuess3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me._lblGuess3_1, "hlp_fit_control.html")
        Me.HelpProvider1.SetHelpNavigator(Me._lblGuess3_1, System.Windows.Forms.HelpNavigator.Topic)
        Me._lblGuess3_1.Location = New System.Drawing.Point(472, 3)
        Me._lblGuess3_1.Name = "_lblGuess3_1"
        Me._lblGuess3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me._lblGuess3_1, True)
        Me._lblGuess3_1.Size = New System.Drawing.Size(73, 31)
        Me._lblGuess3_1.TabIndex = 175
        Me._lblGuess3_1.Text = "Fit this parameter?"
        Me._lblGuess3_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblGuess2_1
        '
        Me._lblGuess2_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblGuess2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblGuess2_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblGuess2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me._lblGuess2_1, "hlp_input_parameter.html")
        Me.HelpProvider1.SetHelpNavigator(Me._lblGuess2_1, System.Windows.Forms.HelpNavigator.Topic)
        Me._lblGuess2_1.Location = New System.Drawing.Point(392, 16)
        Me._lblGuess2_1.Name = "_lblGuess2_1"
        Me._lblGuess2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me._lblGuess2_1, True)
        Me._lblGuess2_1.Size = New System.Drawing.Size(66, 14)
        Me._lblGuess2_1.TabIndex = 176
        Me._lblGuess2_1.Text = "Value"
        Me._lblGuess2_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me._lblFitMon5_2)
        Me.Panel4.Controls.Add(Me._lblFitMon5_0)
        Me.Panel4.Controls.Add(Me.lblIterNum)
        Me.Panel4.Controls.Add(Me.lblFitStatus)
        Me.Panel4.Controls.Add(Me.tabFitMon)
        Me.Panel4.Controls.Add(Me.cmdSimulate)
        Me.Panel4.Controls.Add(Me.cmdCancelFit)
        Me.Panel4.Controls.Add(Me.cmdNextIter)
        Me.Panel4.Controls.Add(Me.cmdFit)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel4, "hs1240.html")
        Me.HelpProvider1.SetHelpNavigator(Me.Panel4, System.Windows.Forms.HelpNavigator.Topic)
    End Sub
End Class
