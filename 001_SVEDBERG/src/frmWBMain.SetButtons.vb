Imports LarcomAndYoung.Windows.Forms.ReSize
Imports MyControls

Partial Class frmWBMain
    Inherits System.Windows.Forms.Form
    'continuing the declarations from the first part which 
    'could not be done in one part because of the 64K restriction

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' True only while SetButtons is writing fit state into the controls. It is raised on entry and
    ''' lowered both on the early exit for a repeated step and at the normal end; the meniscus block
    ''' also raises and lowers it on the global current form around its own control changes.
    ''' </summary>
    Friend mblnSettingButtons As Boolean
    ''' <summary>
    ''' CurrentStep is the tb of the last completed SetButtons call. HighestStep only ever grows, so
    ''' it records the furthest step reached so far.
    ''' </summary>
    Public HighestStep, CurrentStep As Integer

    ''' <summary>
    ''' Indexed from 0 to Fit.MaxSpecies - 1 by step 2, so it must hold at least that many text
    ''' boxes; only element 0 of pbMeniscusMarker is touched here (hidden on step 1).
    ''' </summary>
    Friend txtVBarInput() As System.Windows.Forms.TextBox
    Friend pbMeniscusMarker() As System.Windows.Forms.PictureBox
    Public WithEvents txtTempInput As MyControls.FloatBox
    Public WithEvents optSOverD As System.Windows.Forms.RadioButton
    Public WithEvents optBuoyantMass As System.Windows.Forms.RadioButton
    Public WithEvents optTrueMass As System.Windows.Forms.RadioButton
    Public WithEvents chkUseSameVbar As System.Windows.Forms.CheckBox
    Public WithEvents txtDensityInput As MyControls.FloatBox
    Public WithEvents cmdSetConstraints As System.Windows.Forms.Button
    Public WithEvents chkConstraintsInUse As System.Windows.Forms.CheckBox
    Public WithEvents optFitD As System.Windows.Forms.RadioButton
    Public WithEvents optFitM As System.Windows.Forms.RadioButton
    Friend WithEvents optFluorescence As System.Windows.Forms.RadioButton
    Friend WithEvents dgParmsFitted As System.Windows.Forms.DataGrid
    Friend WithEvents dgParmsFixed As System.Windows.Forms.DataGrid
    Friend WithEvents chkUseBaseline As System.Windows.Forms.CheckBox
    Public WithEvents optMFM As System.Windows.Forms.RadioButton
    Public WithEvents optBehlke As System.Windows.Forms.RadioButton
    Friend WithEvents txtBaseline As System.Windows.Forms.TextBox
    Public WithEvents optFitC As System.Windows.Forms.RadioButton
    Public WithEvents optFitDeltaC As System.Windows.Forms.RadioButton
    Friend WithEvents chkOffset As System.Windows.Forms.CheckBox
    Friend WithEvents chkTIN As System.Windows.Forms.CheckBox
    Friend WithEvents chkRIN As System.Windows.Forms.CheckBox
    Public WithEvents optBehlkeBase As System.Windows.Forms.RadioButton
    Public WithEvents optSynthetic As System.Windows.Forms.RadioButton

#End Region

    Public Sub SetButtons(ByRef tb As Integer)
        ' tb = Tab Number
        Static LastStep As Integer
        Static Initialized As Boolean
        Static OldGraphOptions As NLLSQClass.GraphOptionsStructure
        Static OldGraphOptionsValid As Boolean
        Dim i, j As Integer
        Dim FirstLoop As Boolean
        ' When a fit is running, the abort flag is set and Application.DoEvents processes pending
        ' messages before any control is changed.
        If Fit.DoingFit Then
            Fit.WasAborted = True
            Application.DoEvents()
        End If

        If tb < 0 Then tb = 0
        mblnSettingButtons = True

        ' The shortcut applies only when the previous call ran to its end, because Initialized
        ' becomes True only on the last lines. Clearing it here means that any nested call made
        ' before this call finishes runs in full instead of returning early.
        If tb = LastStep And Initialized Then
            'vb.net SetButtons is another Property Set but the Me.Enabled = gblnWorking
            'statement is unnecessary, may as well  return if this  is the same step
            'repeatedly gain and lose working status from the recursive  call caused
            'in ActivatePanel by the recursive call on SetButtons
            mblnSettingButtons = False
            Exit Sub
        Else
            Initialized = False
        End If

        ' Each case copies Fit settings into the controls of one step, enables or disables
        ' controls that depend on those settings, then calls ActivatePanel(tb); several cases also
        ' write default values back into Fit.
        Select Case tb
            Case 0
                'vb.net- all legacy gra statements removed

                If Fit.Data.Scans.DoDespike Then
                    chkDespike.CheckState = CheckState.Checked
                Else
                    chkDespike.CheckState = CheckState.Unchecked
                End If
                ' Interference takes precedence over Fluorescence; absorbance is selected only
                ' when both are off.
                If Fit.Data.Scans.Interference Then
                    optInterference.Checked = True
                ElseIf Fit.Data.Scans.Fluorescence Then
                    optFluorescence.Checked = True
                Else
                    optAbsorbance.Checked = True
                End If
                If Fit.Data.Scans.LoadEveryN Then
                    chkLoadEveryN.CheckState = CheckState.Checked
                Else
                    chkLoadEveryN.CheckState = CheckState.Unchecked
                End If
                ' A zero interval is replaced by 2 and stored back into Fit, so the default
                ' persists after the spinner is loaded.
                If Fit.Data.Scans.LastLoadInterval = 0 Then
                    Fit.Data.Scans.LastLoadInterval = 2
                End If
                spnLoadEveryN.Value = Fit.Data.Scans.LastLoadInterval
                ' Likewise a zero threshold becomes 0.2, displayed as "0.200" by the format on the
                ' next line.
                If Fit.Data.Scans.SpikeThreshold = 0 Then
                    Fit.Data.Scans.SpikeThreshold = 0.2
                End If
                txtSpikeThreshold.Text = Format(Fit.Data.Scans.SpikeThreshold, "0.000")
                chkUseBaseline.Checked = Fit.Data.UseBaseline
                txtBaseline.Text = Fit.Data.BaseName
                LoadFileLists()
                If Fit.Data.Scans.ScansLoaded Then
                    cmdAddMoreScans.Enabled = True
                    cmdReplaceScans.Enabled = True
                    cmdRemoveScans.Enabled = True
                Else
                    cmdAddMoreScans.Enabled = False
                    cmdReplaceScans.Enabled = False
                    cmdRemoveScans.Enabled = False
                End If
                ' Despiking controls are usable only for absorbance data, that is, when neither
                ' interference nor fluorescence is set.
                If Not Fit.Data.Scans.Interference And Not Fit.Data.Scans.Fluorescence Then
                    chkDespike.Enabled = True
                    txtSpikeThreshold.Enabled = True
                Else
                    chkDespike.Enabled = False
                    txtSpikeThreshold.Enabled = False
                End If
                ActivatePanel(tb)
            Case 1
                txtMeniscus.Value = Fit.Data.Scans.Meniscus
                txtMeniscusClearance.Value = Fit.Data.Scans.MeniscusWidth
                txtBaseCutoff.Value = Fit.FitRMax
                txtCellBase.Value = Fit.Data.Scans.CellBase
                ' FitRMin is raised to at least the meniscus plus its clearance, e.g. Meniscus
                ' 5.90 and MeniscusWidth 0.05 give a minimum of 5.95; a larger FitRMin is left
                ' alone.
                If Fit.FitRMin < (Fit.Data.Scans.Meniscus + Fit.Data.Scans.MeniscusWidth) Then Fit.FitRMin = Fit.Data.Scans.Meniscus + Fit.Data.Scans.MeniscusWidth

                cmbFringeMethod.SelectedIndex = Fit.Data.Scans.FringeShiftMethod
                pbMeniscusMarker(0).Visible = False
                chkZoomMeniscus.Checked = False
                If Fit.Data.Scans.Interference Then
                    fraFringe.Enabled = True
                    chkFringeAuto.Enabled = True
                    chkFringeManual.Enabled = True
                    cmbFringeMethod.Enabled = True
                    chkShifted.Enabled = True
                Else
                    fraFringe.Enabled = False
                    chkFringeAuto.Enabled = False
                    chkFringeManual.Enabled = False
                    cmbFringeMethod.Enabled = False
                End If
                ' The chkShifted state set in this block is provisional: the MeniscusSet block
                ' further down sets chkShifted.Checked again.
                If Fit.Data.Scans.Interference Or Fit.Data.Scans.PseudoAbsorbance Then
                    fraJitter.Enabled = True
                    chkJitterAuto.Enabled = True
                    chkJitterManual.Enabled = True
                    chkShifted.Checked = True
                Else
                    fraJitter.Enabled = False
                    chkJitterAuto.Enabled = False
                    chkJitterManual.Enabled = False
                    chkShifted.Enabled = False
                End If
                ' DoMatch = 2 must be tested first because any nonzero value is True in the
                ' ElseIf: 2 means automatic jitter matching, another nonzero value means manual,
                ' and 0 clears both.
                If Fit.Data.Scans.DoMatch = 2 Then
                    chkJitterAuto.Checked = True
                ElseIf Fit.Data.Scans.DoMatch Then
                    chkJitterManual.Checked = True
                Else
                    chkJitterAuto.Checked = False
                    chkJitterManual.Checked = False
                End If
                If Fit.Data.Scans.FringeShiftOn Then
                    ' A fringe shift position of 0 means automatic placement; any other position
                    ' means it was set manually.
                    If Fit.Data.Scans.FringeShiftPosition = 0 Then
                        chkFringeAuto.Checked = True
                    Else
                        chkFringeManual.Checked = True
                    End If
                Else
                    chkFringeAuto.Checked = False
                    chkFringeManual.Checked = False
                End If
                ' When the 3D meniscus view is selected, the display is switched back to the 2D
                ' graph and the meniscus editing controls are re-enabled.
                If optMen3d.Checked Then
                    graScans3D.Visible = False
                    graSetMeniscus.Visible = True
                    graSetMeniscus.Enabled = True
                    optMen3d.Checked = False
                    opt2D.Checked = True
                    chkIDScans.Enabled = True
                    chkZoomMeniscus.Enabled = True
                    txtMeniscus.Enabled = True
                    txtMeniscusClearance.Enabled = True
                    txtBaseCutoff.Enabled = True

                End If
                ' UsedScans is recounted before it is used for the spinner limits below.
                Fit.Data.Scans.CountUsedScans()
                ' spnMenN is capped at half the used scans but never forced below 2. For example,
                ' 10 scans give a cap of 5, so a value of 8 becomes 5; with 3 scans the half is 1,
                ' so the value becomes 2.
                If spnMenN.Value > Fit.Data.Scans.UsedScans \ 2 Then
                    If Fit.Data.Scans.UsedScans \ 2 > 2 Then
                        spnMenN.Value = Fit.Data.Scans.UsedScans \ 2
                    Else
                        spnMenN.Value = 2
                    End If
                End If
                If Fit.Data.Scans.UsedScans > 1 Then
                    spnMenN.Enabled = True
                Else
                    spnMenN.Enabled = False
                End If
                ' The maximum is half the used scans; when that would not exceed the minimum,
                ' Minimum + 1 is used so that the range stays non-empty.
                If Fit.Data.Scans.UsedScans \ 2 > spnMenN.Minimum Then
                    spnMenN.Maximum = Fit.Data.Scans.UsedScans \ 2
                Else
                    spnMenN.Maximum = spnMenN.Minimum + 1
                End If

                txtMaxBuildup.Value = Fit.Data.BuildupLimit
                SetupBuildupLimit()
                If Fit.Data.LimitBuildup Then
                    chkLimitBuildup.Checked = True
                    txtMaxBuildup.Enabled = True
                Else
                    chkLimitBuildup.Checked = False
                    txtMaxBuildup.Enabled = False
                End If
                ' Once the meniscus is set, txtMaxBuildup is enabled whatever LimitBuildup says,
                ' overriding the enabled state chosen just above.
                If Fit.Data.Scans.MeniscusSet Then
                    grpMaxBuildup.Enabled = True
                    txtMaxBuildup.Enabled = True
                Else
                    grpMaxBuildup.Enabled = False
                End If
                chkIDScans.Checked = False
                ' The jitter tab page is present only for interference or fluorescence data; the
                ' Contains checks stop it from being added twice or removed when it is absent.
                If Fit.Data.Scans.Interference Or Fit.Data.Scans.Fluorescence Then
                    If Not (tabMeniscusOptions.TabPages.Contains(tbpgJitter)) Then tabMeniscusOptions.TabPages.Add(tbpgJitter)
                Else
                    If tabMeniscusOptions.TabPages.Contains(tbpgJitter) Then tabMeniscusOptions.TabPages.Remove(tbpgJitter)
                End If
                tabMeniscusOptions.SelectedIndex = 0
                If Not Fit.Data.Scans.MeniscusSet Then
                    opt2D.Checked = True
                    chkShifted.Checked = False
                    ' With the raw-scan limit on, more than 100 used scans and show-every not yet
                    ' checked, the global current form is switched to showing every Nth scan with
                    ' N = UsedScans \ 100 + 1, e.g. 250 scans give N = 3.
                    If Whole_boundary.gblnLimitRawScans And Whole_boundary.gscnCurrentScans.UsedScans > 100 And Not Whole_boundary.gfrmCurrentfrmMain.chkMenShowEvery.Checked Then
                        Whole_boundary.gfrmCurrentfrmMain.mblnSettingButtons = True
                        Whole_boundary.gfrmCurrentfrmMain.chkMenShowEvery.Checked = True
                        Whole_boundary.gfrmCurrentfrmMain.spnMenN.Value = Whole_boundary.gscnCurrentScans.UsedScans \ 100 + 1
                        Whole_boundary.gfrmCurrentfrmMain.mblnSettingButtons = False
                    End If
                Else
                    ' CBool makes any nonzero DoMatch, automatic or manual, count as a shift.
                    If (Fit.Data.Scans.FringeShiftOn Or CBool(Fit.Data.Scans.DoMatch)) Then
                        chkShifted.Checked = True
                    Else
                        chkShifted.Checked = False
                    End If
                End If

                ActivatePanel(tb)
                DisplayAllScans()
                ' Focus goes to the meniscus entry while the meniscus is still unset, otherwise to
                ' Next.
                If Not Fit.Data.Scans.MeniscusSet Then
                    txtMeniscus.Focus()
                Else
                    cmdNext.Focus()
                End If
            Case 2
                ' A species count of 0 is raised to 1 and stored back before the spinner is
                ' loaded.
                If Fit.NumSpecies = 0 Then Fit.NumSpecies = 1
                spnSpecies.Value = Fit.NumSpecies
                ' FuncType values 0 to 4 select a function radio button; 0 only shows the message
                ' and checks Behlke without changing Fit.FuncType here. Other values leave the
                ' radio buttons as they were.
                Select Case Fit.FuncType
                    Case 3
                        optBehlke.Checked = True
                    Case 4
                        optBehlkeBase.Checked = True
                    Case 1
                        optMFM.Checked = True
                    Case 2
                        optSynthetic.Checked = True
                    Case 0
                        MsgBox("Sorry, the old Fujita function is no longer supported. The Behlke boundary function is MUCH more accurate and will be used instead.", vbInformation, TheProgram)
                        optBehlke.Checked = True
                End Select
                If Fit.DoMW Then
                    optFitM.Checked = True
                Else
                    optFitD.Checked = True
                End If
                ' The vbar frame is enabled only for true-mass units; buoyant mass and s/D disable
                ' it.
                If Fit.kDaUnits = WBFit.MWUnitsEnum.TrueM Then
                    optTrueMass.Checked = True
                    EnableVBarFrame()
                ElseIf Fit.kDaUnits = WBFit.MWUnitsEnum.Buoyant Then
                    optBuoyantMass.Checked = True
                    DisableVbarFrame()
                Else
                    optSOverD.Checked = True
                    DisableVbarFrame()
                End If
                ' Constraints and the fraction/concentration choice apply only to multi-species
                ' models; with one species, DoConstraints is also forced to 0.
                If Fit.NumSpecies > 1 Then
                    chkConstraintsInUse.Enabled = True
                    cmdSetConstraints.Enabled = True
                    optFitFractions.Enabled = True
                    optFitConcentrations.Enabled = True
                Else
                    chkConstraintsInUse.Enabled = False
                    cmdSetConstraints.Enabled = False
                    optFitFractions.Enabled = False
                    optFitConcentrations.Enabled = False
                    Fit.DoConstraints = 0
                    chkConstraintsInUse.Checked = False
                End If
                If Fit.DoConstraints Then
                    chkConstraintsInUse.Checked = True
                Else
                    chkConstraintsInUse.Checked = False
                End If 'If Fit.DoConstraints Then
                txtDensityInput.Text = Format(Fit.Data.SolventDensity, "0.000000")
                For i = 0 To Fit.MaxSpecies - 1
                    txtVBarInput(i).Text = Format(Fit.Data.Vbar(i), "0.0000")
                Next i
                txtTempInput.Text = Format(Fit.Data.Scans.SampleTemp, "#0.0")
                ' FirstLoop becomes True as soon as any two of the MaxSpecies vbar values differ,
                ' and the nested Exit For statements stop both loops. For example, vbars 0.73,
                ' 0.73, 0.72 stop at i = 0, j = 2.
                For i = 0 To Fit.MaxSpecies - 1
                    For j = i + 1 To Fit.MaxSpecies - 1
                        If Fit.Data.Vbar(i) <> Fit.Data.Vbar(j) Then
                            FirstLoop = True
                            Exit For
                        End If
                    Next j
                    If FirstLoop Then
                        Exit For
                    End If
                Next i
                spnSections.Value = Fit.Data.DeltaCSections
                ' The delta-C section count is capped at half the used scans and written back into
                ' Fit, e.g. 30 scans with 20 sections give 15.
                If spnSections.Value > Fit.Data.Scans.UsedScans \ 2 Then
                    spnSections.Value = Fit.Data.Scans.UsedScans \ 2
                    Fit.Data.DeltaCSections = (spnSections.Value)
                End If
                ' The maximum is UsedScans \ 2 below 40 scans and 20 from 40 upward (39 scans give
                ' 19), and the spinner is disabled below 4 scans.
                If Fit.Data.Scans.UsedScans < 40 Then
                    spnSections.Maximum = Fit.Data.Scans.UsedScans \ 2
                Else
                    spnSections.Maximum = 20
                End If
                If Fit.Data.Scans.UsedScans < 4 Then
                    spnSections.Enabled = False
                Else
                    spnSections.Enabled = True
                End If
                ' In delta-C mode TIN, RIN and offset are all disabled; in concentration mode the
                ' offset is available only when neither TIN nor RIN is on.
                If Fit.Data.DeltaC Then
                    optFitDeltaC.Checked = True
                    chkTIN.Enabled = False
                    chkRIN.Enabled = False
                    chkOffset.Enabled = False
                Else
                    optFitC.Checked = True

                    If Fit.DoTIN Or Fit.DoRIN Then
                        chkOffset.Enabled = False
                    Else
                        chkOffset.Enabled = True
                    End If
                End If
                If Fit.DoTIN Then
                    chkTIN.Checked = True
                Else
                    chkTIN.Checked = False
                End If 'If Fit.DoTIN Then
                If Fit.DoRIN Then
                    chkRIN.Checked = True
                Else
                    chkRIN.Checked = False
                End If 'If Fit.DoRIN Then
                ' The offset box is checked automatically when neither TIN nor RIN is fitted and
                ' the box is enabled; this code never clears it.
                If Not Fit.DoTIN And Not Fit.DoRIN And chkOffset.Enabled Then chkOffset.Checked = True
                If Fit.FitFractions Then
                    optFitFractions.Checked = True
                Else
                    optFitConcentrations.Checked = True
                End If
                ' The same-vbar box is only ever checked here, when all vbars are equal; it is not
                ' unchecked when they differ.
                If Not FirstLoop Then
                    chkUseSameVbar.CheckState = CheckState.Checked
                End If
                If spnSpecies.Visible And spnSpecies.Enabled Then
                    spnSpecies.Focus()
                End If
                ' The s limits are copied only when they lie within the text boxes' limits;
                ' otherwise the boxes keep their previous values. The two limit check boxes are
                ' only ever set, never cleared, by this code.
                If Fit.Data.FitSMin >= txtSMin.LowerLimit Then txtSMin.Value = Fit.Data.FitSMin
                If Fit.Data.FitSMax <= txtSMax.UpperLimit Then txtSMax.Value = Fit.Data.FitSMax
                If Fit.Data.RMinFromS Then chkLimitSMin.Checked = True
                If Fit.Data.RMaxFromS Then chkLimitSMax.Checked = True
                ' A negative first species can be chosen only when concentrations, not fractions,
                ' are fitted.
                If Not Fit.FitFractions Then
                    chkFirstNegative.Enabled = True
                Else
                    chkFirstNegative.Enabled = False
                End If

                If Fit.Species1Negative Then
                    chkFirstNegative.Checked = True
                Else
                    chkFirstNegative.Checked = False
                End If
                ActivatePanel(tb)
                cmdNext.Focus()
            Case 3
                ' The model is set up if it is not already established, and the fit is prepared
                ' unless a fit has already completed, before the parameter formats and guesses are
                ' shown.
                If Not Fit.ModelEstablished Then Call SetModel(True)
                If Not Fit.FitCompleted Then Call DoFitSetup()
                Call SetParmFormats()
                ShowGuesses()
                ActivatePanel(tb)
            Case 4
                Me.UseWaitCursor = True
                tabFitMon.SelectedIndex = 0
                If Fit.IsSimulation Then
                    tabFitMon.SelectedIndex = 0
                End If
                If Not Fit.ModelEstablished Then Call SetModel(True)
                ' DoFitSetup is skipped for simulations and for completed fits; GC.Collect runs
                ' just before it.
                If Not Fit.FitCompleted And Not Fit.IsSimulation Then
                    GC.Collect()
                    Call DoFitSetup()
                End If 'If Not Fit.FitCompleted Then
                ShowFitMon()
                If LastStep <= 2 Then
                    tabFitMon.SelectedIndex = 0
                End If
                cmdCancelFit.Enabled = False
                ActivatePanel(tb)
                ' The current graph options are saved before being changed for the fit display,
                ' and step 6 restores them. The overrides remove varied point styles, the legend,
                ' data adjustment and every-Nth skipping, and turn on varied colours.
                OldGraphOptions = Fit.GraphOptions
                OldGraphOptionsValid = True
                Fit.GraphOptions.PointStylesVaried = False
                Fit.GraphOptions.SuppressLegend = True
                Fit.GraphOptions.AdjustData = False
                Fit.GraphOptions.DisplayEveryN = False  'do not like points skipped during fit
                Fit.GraphOptions.ColorsVaried = True
                ' With TIN fitted, the TIN values are also plotted as extra data.
                If Fit.DoTIN Then
                    Fit.GraphOptions.ShowExtraData = True
                    Fit.GraphOptions.ExtraData = Fit.TIN
                End If
                graFitOverlay.PePlot.PointSize = Gigasoft.ProEssentials.Enums.PointSize.Micro
                lblUserPrompt.Text = "calculating results from initial guesses"
                ' FunctionComputed is cleared before GraphY draws the curve for the initial
                ' guesses on graFitOverlay, while the prompt label shows the calculation message.
                Fit.FunctionComputed = False
                Call Fit.GraphY(3, False, False, 0.0!, 0!, 0!, 0!, 0, 0, 0, graFitOverlay)
                lblUserPrompt.Text = ""
                Me.UseWaitCursor = False
                cmdFit.Focus()
            Case 5
                Call ReportFit(Me)
                ' The graph button is enabled only when confidence intervals were computed with
                ' one of the two bootstrap or two Monte Carlo methods.
                If Fit.ConfidenceIntervalsComputed And (Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma Or Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma Or Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSearch) Then
                    cmdGraphBootstrap.Enabled = True
                Else
                    cmdGraphBootstrap.Enabled = False
                End If
                ' The button caption says bootstrap only for the two bootstrap methods; every
                ' other case, including a disabled button, gets the Monte Carlo caption.
                If Fit.ConfidenceIntervalsComputed And (Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma) Then
                    cmdGraphBootstrap.Text = "&Graph bootstrap results"
                Else
                    cmdGraphBootstrap.Text = "&Graph Monte Carlo results"
                End If
                ActivatePanel(tb)
                ' After ActivatePanel, child controls 0 and 1 of both parameter grids are enabled.
                dgParmsFitted.Controls(0).Enabled = True
                dgParmsFitted.Controls(1).Enabled = True
                dgParmsFixed.Controls(0).Enabled = True
                dgParmsFixed.Controls(1).Enabled = True

                cmdNext.Focus()
            Case 6
                ' The options saved on step 4 are restored only if step 4 has run at least once.
                If OldGraphOptionsValid Then
                    Fit.GraphOptions = OldGraphOptions
                End If
                If Fit.GraphOptions.ColorsVaried Then
                    chkVaryColors.Checked = True
                Else
                    chkVaryColors.Checked = False
                End If
                If Fit.GraphOptions.PointStylesVaried Then
                    chkVaryPoints.Checked = True
                Else
                    chkVaryPoints.Checked = False
                End If
                If Fit.GraphOptions.ShowSingleScan Then
                    chkSingleScan.Checked = True
                Else
                    chkSingleScan.Checked = False
                End If
                If Fit.GraphOptions.DisplayEveryN Then
                    chkEveryNth.Checked = True
                Else
                    chkEveryNth.Checked = False
                End If
                ' When graph list entry 2 is selected and a single scan is not being shown, the
                ' remove-TIN box mirrors SpreadResiduals; otherwise it mirrors AdjustData.
                If cmbGraphList.SelectedIndex = 2 _
                    And Not Fit.GraphOptions.ShowSingleScan Then
                    If Fit.GraphOptions.SpreadResiduals Then
                        chkRemoveTIN.Checked = True
                    Else
                        chkRemoveTIN.Checked = False
                    End If
                Else
                    If Fit.GraphOptions.AdjustData Then
                        chkRemoveTIN.Checked = True
                    Else
                        chkRemoveTIN.Checked = False
                    End If
                End If
                ' The legend box is the inverse of SuppressLegend.
                If Fit.GraphOptions.SuppressLegend Then
                    chkShowLegend.Checked = False
                Else
                    chkShowLegend.Checked = True
                End If
                spnGraphEveryN.Value = Fit.GraphOptions.N
                If Fit.DoTIN Then
                    Fit.GraphOptions.ShowExtraData = True
                End If
                ' An unselected graph list is set to its first entry, so GraphFromList below
                ' receives a valid index.
                If cmbGraphList.SelectedIndex = -1 Then
                    cmbGraphList.SelectedIndex = 0
                End If
                ' The scan number is clamped to NSets, and NSets becomes its maximum.
                spnScanNumber.Value = Fit.GraphOptions.ScanChoice
                If spnScanNumber.Value > Fit.NSets Then
                    spnScanNumber.Value = Fit.NSets
                End If
                spnScanNumber.Maximum = Fit.NSets
                ' The every-Nth spinner follows the same rule as spnMenN: capped at NSets \ 2 but
                ' not set below 2 (e.g. 10 sets give 5, 3 sets give 2).
                If spnGraphEveryN.Value > Fit.NSets \ 2 Then
                    If Fit.NSets \ 2 > 2 Then
                        spnGraphEveryN.Value = Fit.NSets \ 2
                    Else
                        spnGraphEveryN.Value = 2
                    End If
                End If
                spnGraphEveryN.Maximum = Fit.NSets \ 2
                ActivatePanel(tb)
                GraphFromList(cmbGraphList.SelectedIndex)
        End Select
        ' These updates run only after a full pass. Initialized enables the repeated-step
        ' shortcut, HighestStep never decreases, and CheckSequenceStatus runs with CurrentStep and
        ' HighestStep already updated.
        mblnSettingButtons = False
        Initialized = True
        CurrentStep = tb
        If CurrentStep > HighestStep Then HighestStep = CurrentStep
        LastStep = tb
        Call CheckSequenceStatus()
    End Sub

End Class
