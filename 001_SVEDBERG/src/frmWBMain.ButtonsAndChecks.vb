' Event handlers for the check boxes, buttons and lists of a step-by-step fitting form that loads
' scans, sets the meniscus, chooses parameters, then fits or simulates. cmdNext and cmdBack move
' CurrentStep and hand the target step to SetButtons, while the other handlers change the shared
' Fit object. After a change to data or settings, a handler usually clears stale state
' (InvalidateFitData, InvalidateFitResults, DidDespike, FunctionComputed), then calls
' CheckSequenceStatus and sets IsDirty. Handlers return early while IsInitializing or
' mblnSettingButtons is set, so code can change controls without setting off these side effects.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Gigasoft.ProEssentials.Enums
Imports Chart_Tools
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports LarcomAndYoung.Windows.Forms.ReSize
Imports System.Threading

Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form

#Region "Upgrade Helpers"
    ''' <summary>
    ''' Builds the shared form lazily, and builds it again if the stored one was disposed.
    ''' m_InitializingDefInstance is raised only while the constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As frmWBMain
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmWBMain()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmWBMain)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Turns off the whole vbar input group by calling EnableVbarFrame1 with False.
    ''' </summary>
    Private Sub DisableVbarFrame()

        EnableVbarFrame1(False)

    End Sub

    ''' <summary>
    ''' The density and species-0 controls always follow flag. Species 1 to 4 follow it only when
    ''' the same-vbar box is unchecked. When that box is checked they keep the disabled state set by
    ''' chkUseSameVbar_CheckedChanged, so enabling the frame does not reopen them.
    ''' </summary>
    Private Sub EnableVbarFrame1(ByRef flag As Boolean)

        If (IsInitializing) Then Exit Sub

        fraVBar.Enabled = flag
        lblSolventDensity.Enabled = flag
        chkUseSameVbar.Enabled = flag
        txtDensityInput.Enabled = flag
        _txtVBarInput_0.Enabled = flag
        lblVBar(0).Enabled = flag
        If chkUseSameVbar.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            _lblVbar_1.Enabled = flag
            _lblVbar_2.Enabled = flag
            _lblVbar_3.Enabled = flag
            _lblVbar_4.Enabled = flag
            _txtVBarInput_1.Enabled = flag
            _txtVBarInput_2.Enabled = flag
            _txtVBarInput_3.Enabled = flag
            _txtVBarInput_4.Enabled = flag

        End If
    End Sub

    ''' <summary>
    ''' Toggles despiking on the scan set and logs the current spike threshold.
    ''' </summary>
    Private Sub chkDespike_Checkchanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDespike.CheckedChanged
        If (IsInitializing) Then Exit Sub

        If chkDespike.Checked Then
            Fit.Data.Scans.DoDespike = True
            AddtoLog("Scan despiking turned on, spike threshold = " & VB.Format(Fit.Data.Scans.SpikeThreshold) & ".")
        Else
            Fit.Data.Scans.DoDespike = False
            AddtoLog("Scan despiking turned off.")
        End If

        ' Clears DidDespike for either choice, so the data counts as not yet despiked. cmdNext
        ' step 0 uses this flag to decide whether to log a despike.
        Fit.Data.Scans.DidDespike = False

    End Sub

    ''' <summary>
    ''' Shared handler for the parameter check boxes. The row index comes from the sender's Tag, and
    ''' ShownParmsMap turns the row into the index in Fit's parameter arrays. The change takes
    ''' effect only for visible rows.
    ''' </summary>
    Private Sub chkFitParm_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim index As Integer = CInt(CType(eventSender, System.Windows.Forms.CheckBox).Tag)
        If (IsInitializing) Then Exit Sub
        If chkFitParm(index).Visible Then
            If chkFitParm(index).CheckState = System.Windows.Forms.CheckState.Checked Then
                chkFitParm(index).Text = "Yes"
                Fit.ParmsFitted(ShownParmsMap(index)) = 0
                AddtoLog("Fitting of parameter " & Fit.ParmLabels(ShownParmsMap(index)) & " was turned on.")
            Else
                chkFitParm(index).Text = "No"
                ' An Indeterminate state also shows "No", but the fitted status is changed only
                ' for a true Unchecked.
                If chkFitParm(index).CheckState = System.Windows.Forms.CheckState.Unchecked Then Fit.ParmsFitted(ShownParmsMap(index)) = NLLSQClass.ParmStatusEnum.NotFitted
                AddtoLog("Fitting of parameter " & Fit.ParmLabels(ShownParmsMap(index)) & " was turned off.")
            End If
            ' When SetButtons-style code changes the box, only the label and status are updated.
            ' Fit results are invalidated and the form marked dirty only for user clicks.
            If Not mblnSettingButtons Then
                Fit.InvalidateFitResults()
                CheckSequenceStatus()
                IsDirty = True
            End If
        End If

    End Sub

    Private Sub chkLoadEveryN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLoadEveryN.CheckStateChanged
        If (IsInitializing) Then Exit Sub

        ' CheckState 0 is Unchecked. Checked and Indeterminate both enable the spinner.
        Select Case chkLoadEveryN.CheckState
            Case 0
                spnLoadEveryN.Enabled = False
            Case Else
                spnLoadEveryN.Enabled = True
        End Select
    End Sub

    Private Sub chkUseSameVbar_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUseSameVbar.CheckedChanged
        If (IsInitializing) Then Exit Sub

        If mblnSettingButtons Then Return
        Dim i As Integer

        ' Unchecking makes each species' vbar editable again. Checking copies species 0 into every
        ' other species and locks them. If MaxSpecies is 1, both loops do nothing.
        If Not chkUseSameVbar.Checked Then
            For i = 1 To Fit.MaxSpecies - 1
                txtVBarInput(i).Enabled = True
                lblVBar(i).Enabled = True
            Next
            lblVBar(0).Text = "species &1 vbar (mL/g)"
            AddtoLog("The constraint that the vbar for all species is the same was removed.")

        ElseIf chkUseSameVbar.Checked Then
            For i = 1 To Fit.MaxSpecies - 1
                Fit.Data.Vbar(i) = Fit.Data.Vbar(0)
                ' Vbar(1) was set to Vbar(0) on the first pass, so every box shows the species-0
                ' value.
                txtVBarInput(i).Text = VB.Format(Fit.Data.Vbar(1), "0.0000")
                txtVBarInput(i).Enabled = False
                lblVBar(i).Enabled = False
            Next
            lblVBar(0).Text = "vbar (mL/g)"
            ' Focus is requested only when the box is visible, because a hidden control cannot
            ' take focus.
            If txtVBarInput(0).Visible Then txtVBarInput(0).Focus()
            ResetUnits()
            AddtoLog("The vbar for all species was constrained to be the same (" & txtVBarInput(0).Text & " mL/g).")
        End If

    End Sub

    ''' <summary>
    ''' Any pending auto-jitter runs before the fringe method changes, so it uses the settings it
    ''' was queued with.
    ''' </summary>
    Private Sub cmbFringeMethod_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbFringeMethod.SelectedIndexChanged
        If mblnSettingButtons Then Return
        If (mblnAutoJitterPending) Then DoPendingAutoJitter()
        Fit.Data.Scans.FringeShiftMethod = CType(cmbFringeMethod.SelectedIndex, ScanClass.FringeShiftMethods)

        ' redo the fringe determination for all scans
        If chkFringeAuto.Checked Then
            chkFringeAuto.Checked = False
            chkFringeAuto.Checked = True
        End If

        DisplayAllScans()

    End Sub

    Private Sub cmbGraphList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbGraphList.SelectedIndexChanged
        If mblnSettingButtons Then Return
        GraphFromList(cmbGraphList.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Adds scans to the loaded set. If loading was cancelled, the abort flag is only cleared.
    ''' Otherwise despiking, fit data and the s-derived radius limits are reset, because they depend
    ''' on the scan set.
    ''' </summary>
    Private Sub cmdAddMoreScans_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddMoreScans.Click
        Dim strPasses(0) As String
        Dim dummy As Boolean
        LoadFileGroup(False, strPasses, dummy, False)
        If Not Fit.WasAborted Then
            Fit.Data.Scans.DidDespike = False
            Fit.IsNewData = True
            Fit.InvalidateFitData()
            Fit.Data.RMinFromS = False
            Fit.Data.RMaxFromS = False
            CheckSequenceStatus()
        Else
            Fit.WasAborted = False
        End If
    End Sub

    ''' <summary>
    ''' Steps back one step, with two exceptions. At step 4 a running fit is cancelled first. At
    ''' step 6 with no completed fit, one extra step is skipped, which undoes the skip cmdNext makes
    ''' at step 4. Example: CurrentStep 6, fit not completed, CurrentStep becomes 5 and
    ''' SetButtons(4) is called.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click

        Select Case CurrentStep
            Case 4
                If Fit.DoingFit Then cmdCancelFit.PerformClick()

            Case 6
                If Not Fit.FitCompleted Then
                    If Fit.DoTIN Or Fit.DoRIN Then
                        Fit.FunctionComputed = False
                    End If
                    CurrentStep -= 1
                End If
        End Select

        SetButtons(CurrentStep - 1)

    End Sub

    Private Sub cmdCancelFit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancelFit.Click

        ' return the progress bar to its normal state
        ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        If Not Fit.DoingFit Then Return

        Fit.AbortOperation()

        AddtoLog("Fitting manually terminated after " & VB.Format(Fit.Iterations) & " iterations.")
        lblFitStatus.Text = "fit canceled"

        ' DoingFit is cleared, so the next Fit or Next Iteration click sets up fresh arrays rather
        ' than resuming.
        Fit.DoingFit = False

        Fit.InvalidateFitResults()

        cmdSimulate.Enabled = True
        cmdCancelFit.Enabled = False

    End Sub


    ''' <summary>
    ''' Puts back the parameter values, fit statuses, accuracy and convergence limit from the
    ''' snapshot fields (OldParms, mintOldControl, msngOldPrecision, msngOldConvergence), then
    ''' redraws the guess grid.
    ''' </summary>
    Private Sub cmdCancelGuesses_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancelGuesses.Click
        Dim i As Integer

        ' restore the old values
        For i = 0 To Fit.MaxParms - 1
            Fit.Parms(i) = Fit.OldParms(i)
        Next
        For i = 0 To Fit.MaxParms - 1
            Fit.ParmsFitted(i) = mintOldControl(i)
        Next
        Fit.ParmsAccuracy = msngOldPrecision
        Fit.ConvergenceLimit = msngOldConvergence

        ' re-display them
        ShowGuesses()

    End Sub

    ''' <summary>
    ''' Reruns the confidence-limit calculation on the stored ParameterSets. The two bootstrap
    ''' search types take their round count from BootstrapRounds and are logged as block bootstrap.
    ''' The others use MonteCarloRounds. The two Sigma types ask for a confidence interval.
    ''' </summary>
    Private Sub ReCalcConfLimits()
        Dim intRounds As Integer
        Dim confinterval As Boolean
        Dim blnIsBlockBootstrap As Boolean = False

        With Fit
            If .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma Then
                intRounds = CInt(.BootstrapRounds)
                blnIsBlockBootstrap = True
            Else
                intRounds = CInt(.MonteCarloRounds)
            End If

            If .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma Then
                confinterval = True
            End If

            GNLLSQ_Pre_Post.CalcConfidenceLimits(intRounds, confinterval, .ParameterSets)
            GNLLSQ_Pre_Post.LogConfidenceCalc(intRounds, confinterval, blnIsBlockBootstrap, .NumOutliers)
        End With

        ' The form is marked dirty through the global current-form reference, not through Me.
        gfrmCurrentfrmMain.IsDirty = True

    End Sub


    Private Sub cmdCopyGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCopyGraph.Click

        With graVarious

            ' copy graph to clipboard
            .PeFunction.Image.MetafileToClipboard(20000, CInt(20000 * .Height / .Width))

        End With

    End Sub

    ''' <summary>
    ''' Runs a full fit in one call. PerformFit returns only when the fit stops, and then the
    ''' outcome is checked.
    ''' </summary>
    Private Sub cmdFit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFit.Click

        AddtoLog("Full fit started...")
        ' turn on the text output of fit monitor
        ' turn all other text outputting options off

        Fit.ShowIterations = -1 ' show at start

        cmdCancelFit.Enabled = True
        ' initiate the fitting--repeatedly call the fitting loop until the fit converges or it is aborted
        If Not Fit.DoingFit Then
            Fit.InitFitArrays() ' a finished fit released its work arrays
            Fit.Iterations = 0
            Fit.DoingFit = True
        End If

        ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        cmdCancelFit.Focus()
        cmdFit.Enabled = False
        cmdNextIter.Enabled = False
        cmdSimulate.Enabled = False
        Fit.WasAborted = False

        PerformFit(Me)

        ' return the progress bar to its normal state
        ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous

        IsDirty = True

        ' A completed fit logs its report and clicks Next, which moves the wizard on to the
        ' results.
        If Fit.FitCompleted Then ' yah, finished!

            AddReporttoLog(False)
            CheckSequenceStatus()
            cmdNext.PerformClick()

        Else
            AddtoLog("Fit not successfully completed.")
            CheckSequenceStatus()
        End If

    End Sub

    ''' <summary>
    ''' Loads a new group of scans. If the load was aborted, nothing else changes.
    ''' </summary>
    Private Sub cmdLoad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLoad.Click

        Dim strPasses(0) As String ' not used in this situation
        Dim blnHasParms As Boolean
        Dim tmpMCV As Boolean
        Dim tmpMC As Single
        Dim blnIsVelocityData As Boolean = True

        LoadFileGroup(blnIsVelocityData, strPasses, blnHasParms, False)
        If Fit.WasAborted Then
            Fit.WasAborted = False
            Exit Sub
        End If

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' DoEvents lets the wait cursor and the list updates paint before the slower work that
        ' follows.
        System.Windows.Forms.Application.DoEvents()

        ' 2-22-16
        RestoreNewDataState(False)

        ' see if it has save parms
        If blnHasParms Then
            ' When the loaded files include saved parameters, they are applied from the data
            ' directory.
            LoadSedfitParameters(Fit.DataFromDirectory, True, False, tmpMCV, tmpMC)
        End If

        UpdateTreeStatus()

        cmdAddMoreScans.Enabled = True
        cmdReplaceScans.Enabled = True
        cmdRemoveScans.Enabled = True
        System.Windows.Forms.Application.DoEvents()

        CheckSequenceStatus()

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        cmdNext.Focus()

        IsDirty = True ' forces to ask to save on a new load
        Cursor = System.Windows.Forms.Cursors.Default

        ' With the meniscus already set and parameters loaded, step 0 is skipped by clicking Next.
        ' For large sets, the meniscus graph is first limited to every Nth scan, with N =
        ' UsedScans \ 100 + 1. Example: 250 scans gives N = 3, so about 84 are drawn.
        ' mblnSettingButtons keeps these control changes from running their own handlers.
        If Fit.Data.Scans.MeniscusSet And blnHasParms Then
            If gblnLimitRawScans And gscnCurrentScans.UsedScans > 100 And Not gfrmCurrentfrmMain.chkMenShowEvery.Checked Then
                gfrmCurrentfrmMain.mblnSettingButtons = True
                gfrmCurrentfrmMain.chkMenShowEvery.Checked = True
                gfrmCurrentfrmMain.spnMenN.Value = gscnCurrentScans.UsedScans \ 100 + 1
                gfrmCurrentfrmMain.mblnSettingButtons = False
            End If
            cmdNext.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Zooms the meniscus graph to a window 0.06 on each side of the current meniscus. Example: a
    ''' meniscus at 5.90 shows 5.84 to 5.96. The scan-ID overlay is turned off first.
    ''' </summary>
    Private Sub chkZoomMeniscus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkZoomMeniscus.Click
        If chkIDScans.Checked Then chkIDScans.Checked = False

        If (mblnAutoJitterPending) Then DoPendingAutoJitter()

        ' set scale first, then can calculate the desired vertical scale, knowing the horizontal
        graSetMeniscus.PeGrid.Zoom.MaxX = Fit.Data.Scans.Meniscus + 0.06
        graSetMeniscus.PeGrid.Zoom.MinX = Fit.Data.Scans.Meniscus - 0.06
        ' The Y zoom starts from the configured manual range. AutoscaleZoomedAxes then fits it to
        ' the data inside the new X window, which is why X is set first.
        graSetMeniscus.PeGrid.Zoom.MaxY = graSetMeniscus.PeGrid.Configure.ManualMaxY
        graSetMeniscus.PeGrid.Zoom.MinY = graSetMeniscus.PeGrid.Configure.ManualMinY
        graSetMeniscus.PeUserInterface.Scrollbar.ScrollingHorzZoom = True

        AutoscaleZoomedAxes(graSetMeniscus)

        ' let PE redraw to get the new scale for sure
        graSetMeniscus.PeFunction.ReinitializeResetImage()

        graSetMeniscus.PeGrid.Zoom.Mode = True ' enable zooming
        lblUserPrompt.Text = "Hit Z to unzoom"
        graSetMeniscus.Focus()

    End Sub


    ''' <summary>
    ''' Finishes the current step and moves forward. Each case commits that step's choices to Fit,
    ''' and SetButtons(CurrentStep + 1) then shows the next step. A case may change CurrentStep
    ''' first to skip a step or to stay on the same one.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click

        Dim i As Integer

        Cursor = System.Windows.Forms.Cursors.WaitCursor

        Select Case CurrentStep
            Case 0
                ' update all the necessary values of things from the previous step and do the checks that become available then
                For i = 0 To lstFileList.Items.Count - 1
                    If lstFileList.GetItemChecked(i) Then
                        Fit.Data.Scans.ScansIncluded(i) = True
                    Else
                        Fit.Data.Scans.ScansIncluded(i) = False
                    End If
                Next i
                Fit.Data.MakeSetMap(False)

                ' step one has been completed--go on to step 2
                If Not Fit.Data.Scans.MeniscusSet Then
                    SetMeniscus()
                    txtMeniscus.Text = VB.Format(Fit.Data.Scans.Meniscus, "0.000##")
                    lblUserPrompt.Text = "Please confirm meniscus location (hit Enter or drag red marker)"
                    cmdNext.Enabled = False
                    txtMeniscus.Focus()
                Else
                    lblUserPrompt.Text = ""
                    cmdNext.Enabled = True
                    cmdNext.Focus()
                End If

                cmdBack.Enabled = True

                If Fit.Data.Scans.DoDespike And Not Fit.Data.Scans.DidDespike And Not Fit.Data.Scans.Interference And Not Fit.Data.Scans.Fluorescence Then AddtoLog("Scans despiked, spike threshold = " & VB.Format(Fit.Data.Scans.SpikeThreshold) & ".")

            Case 1
                ' initiate AUTO-jitter if it is pending.  Do it now, so that the s-distributed JIT notation gets added
                ' to the log *before* the model is logged (otherwise, the output is very confusing)
                If (mblnAutoJitterPending) Then DoPendingAutoJitter()

                ' The fit starts at the meniscus plus its width, so the meniscus region itself is
                ' left out.
                Fit.FitRMin = Fit.Data.Scans.Meniscus + Fit.Data.Scans.MeniscusWidth

                If Not Fit.DataLoaded Then
                    If Fit.Data.OneRange Then
                        ' 11-3-14--just do this once here, with full data range
                        Fit.Data.Scans.FindDespikedEnds(Fit.FitRMin, Fit.FitRMax)
                    End If

                    If Fit.Data.LimitBuildup Then
                        Fit.Data.DoLimitBuildup()
                    End If
                    CreateDataSet(True, True)
                End If

                ' Parameters 18 and 19 hold the meniscus and cell base, so they take the confirmed
                ' scan values here. Steps 3 and 4 copy them back, so edits made to these
                ' parameters reach the scans.
                Fit.Parms(18) = Fit.Data.Scans.Meniscus
                Fit.Parms(19) = Fit.Data.Scans.CellBase

                LogFitModel()

            Case 2
                If Not Fit.DataLoaded Then CreateDataSet(True, True)
                DoFitSetup()
                If Fit.DoConstraints Then DoConstraint()

            Case 3
                ' setup the graph control for this step
                If Not SetFitControl() Then
                    CurrentStep -= 1
                End If
                ' set the default values of the parms here so that the meniscus and cellbase aren't always displayed as the "original" values
                If Not Fit.DataLoaded Then CreateDataSet(True, True)
                Fit.Data.Scans.Meniscus = Fit.Parms(18)
                Fit.Data.Scans.CellBase = Fit.Parms(19)

            Case 4
                Fit.Data.Scans.Meniscus = Fit.Parms(18)
                Fit.Data.Scans.CellBase = Fit.Parms(19)
                ' Without a completed fit, one extra step is skipped, and cmdBack undoes this at
                ' step 6.
                If Not Fit.FitCompleted Then
                    CurrentStep += 1
                End If
                ' clear extra data graph
                If Not Fit.DoTIN Then
                    Fit.GraphOptions.ShowExtraData = False
                    ReDim Fit.GraphOptions.ExtraData(0, 0)
                End If

        End Select

        ' HighestStep grows by at most one per click, and only when the step being entered is past
        ' it.
        If HighestStep < CurrentStep + 1 Then HighestStep += 1

        SetButtons(CurrentStep + 1)
        Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs a single fit iteration. Arrays and variables are set up only when no fit is in
    ''' progress, and the pre-iteration processing runs only on iteration 0. Repeated clicks keep
    ''' stepping the same fit until it converges.
    ''' </summary>
    Private Sub cmdNextIter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNextIter.Click

        With Fit
            ' turn on just the subset on the fit monitor
            ' turn all other text outputting options off--don't print the log every iteration!
            .ShowIterations = 2

            ' initiate the fitting--repeatedly call the fitting loop until the fit converges or it is aborted
            If Not .DoingFit Then
                .InitFitArrays() ' a finished fit released its work arrays
                .InitFitVariables()
                .Iterations = 0
                .DoingFit = True
            End If
            .WasAborted = False

            If .Iterations = 0 Then
                ProcessPreIterate()
            End If

            cmdCancelFit.Enabled = True
            ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee

            If .Iterations = 0 Then
                AddtoLog("Single fit iteration started.")

            Else
                AddtoLog("Fit iteration # " & VB.Format(.Iterations) & " manually started.")

            End If

            GNLLSQ_Pre_Post.Iterate(Me)
            IsDirty = True

            ' On convergence the fit is finished and the progress bar reset. The wizard moves on
            ' only if FinishFit marks the fit completed.
            If .Converged Then ' yah, finished!
                GNLLSQ_Pre_Post.FinishFit(Me)

                ' return the progress bar to its normal state
                ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous

                If .FitCompleted Then
                    AddReporttoLog(False)
                    CheckSequenceStatus()
                    cmdNext.PerformClick()
                End If
            Else
                ' When not converged, DoingFit stays set, so the next click resumes the same fit.
                lblFitStatus.Text = "waiting for command"
            End If

        End With

    End Sub

    ''' <summary>
    ''' Switches the guess grid between pages. maxlines is the panel height divided by 28, minus 4,
    ''' and each page shows 2 * maxlines rows. Example: a height of 560 gives 16, so page 1 shows
    ''' rows 0 to 31 and page 2 shows row 32 up to ShownParms - 1.
    ''' </summary>
    Private Sub cmdPage2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPage2.Click
        Dim strFormat As String
        Dim i As Integer
        Dim maxlines As Integer = 14

        maxlines = CInt(Panel3.Height / 28 - 4)

        If mblnGuessPage2 Then
            ' need to put page one back up
            For i = 2 * maxlines To ShownParms - 1
                lblParameterName(i).Visible = False
                txtParmGuess(i).Visible = False
                chkFitParm(i).Visible = False
            Next
            For i = 0 To 2 * maxlines - 1
                lblParameterName(i).Visible = True
                txtParmGuess(i).Visible = True
                chkFitParm(i).Visible = True
                ' Only NotFittable locks a row on page 1. Every other status, including NotFitted,
                ' leaves the row editable.
                Select Case Fit.ParmsFitted(i)
                    Case NLLSQClass.ParmStatusEnum.NotFittable
                        txtParmGuess(i).Enabled = False
                        chkFitParm(i).Enabled = False
                    Case NLLSQClass.ParmStatusEnum.NotFitted
                        txtParmGuess(i).Enabled = True
                        chkFitParm(i).Enabled = True
                    Case Else
                        txtParmGuess(i).Enabled = True
                        chkFitParm(i).Enabled = True
                End Select
                strFormat = StripForm(Fit.ParmFormats(i))
                ' The value shown is the internal parameter converted by IntToExt, in that
                ' parameter's stripped display format.
                txtParmGuess(i).Text = VB.Format(Fit.IntToExt(Fit.Parms(i), i), strFormat)
                ' if it is simulation, there is no point in fitting, so disable fit buttons
                If Fit.IsSimulation Then
                    chkFitParm(i).Enabled = False
                End If
            Next
            cmdPage2.Text = "Page &2"
            mblnGuessPage2 = False
        Else
            For i = 0 To 2 * maxlines - 1
                lblParameterName(i).Visible = False
                txtParmGuess(i).Visible = False
                chkFitParm(i).Visible = False
            Next
            For i = 2 * maxlines To ShownParms - 1
                lblParameterName(i).Visible = True
                txtParmGuess(i).Visible = True
                chkFitParm(i).Visible = True
                ' On page 2, GeneralConstraint also locks the check box. The text box enabled
                ' state is changed only for rows below 3 * maxlines.
                Select Case Fit.ParmsFitted(i)
                    Case NLLSQClass.ParmStatusEnum.NotFittable
                        ' finish cleaning up the unknowns
                        If (i < 3 * maxlines) Then txtParmGuess(i).Enabled = False
                        txtParmGuess(i).Enabled = False
                        chkFitParm(i).Enabled = False
                    Case NLLSQClass.ParmStatusEnum.GeneralConstraint
                        If (i < 3 * maxlines) Then txtParmGuess(i).Enabled = False
                        chkFitParm(i).Enabled = False
                    Case NLLSQClass.ParmStatusEnum.NotFitted
                        If (i < 3 * maxlines) Then txtParmGuess(i).Enabled = True
                        chkFitParm(i).Enabled = True
                    Case Else
                        If (i < 3 * maxlines) Then txtParmGuess(i).Enabled = True
                        chkFitParm(i).Enabled = True
                End Select
                strFormat = StripForm(Fit.ParmFormats(i))
                txtParmGuess(i).Text = VB.Format(Fit.IntToExt(Fit.Parms(i), i), strFormat)
                ' if it is simulation, there is no point in fitting, so disable fit buttons
                If Fit.IsSimulation Then
                    chkFitParm(i).Enabled = False
                End If
            Next
            cmdPage2.Text = "Page &1"
            mblnGuessPage2 = True
        End If
    End Sub

    Private Sub cmdPrintGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintGraph.Click

        graVarious.PeFunction.Dialog.Print(True, 0, 0)

    End Sub

    ''' <summary>
    ''' Deletes the selected scans. If nothing is selected, it beeps and returns.
    ''' </summary>
    Private Sub cmdRemoveScans_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemoveScans.Click
        ' get selected scan, remove it
        Dim j As Integer

        If (lstFileList.SelectedItems.Count = 0) Then
            Beep()
            Exit Sub
        End If


        ' first, get the index #s to delete (working from the bottom to avoid confusion)
        For j = lstFileList.Items.Count - 1 To 0 Step -1
            If lstFileList.GetSelected(j) Then
                AddtoLog("Deleted scan " & lstFileList.Items(j).ToString & ".")
                Fit.Data.Scans.DeleteScan(j + 1)
                lstFileList.Items.RemoveAt(j)

            End If
        Next j

        ' works on chechedness of scans
        Fit.Data.Scans.ScansLoaded = False
        For j = 0 To lstFileList.Items.Count - 1
            If lstFileList.GetItemChecked(j) Then
                Fit.Data.Scans.ScansLoaded = True
                Exit For
            End If
        Next j


        Fit.Data.Scans.DidDespike = False
        Fit.IsNewData = True
        Fit.InvalidateFitData()
        Fit.Data.RMinFromS = False
        Fit.Data.RMaxFromS = False
        UpdateTreeStatus()
        IsDirty = True
        CheckSequenceStatus()

    End Sub

    Private Sub cmdReplaceScans_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReplaceScans.Click
        Dim strPasses(0) As String ' not used in this situation
        Dim dummy As Boolean

        LoadFileGroup(True, strPasses, dummy, True)
        If Not Fit.WasAborted Then
            Fit.Data.Scans.DidDespike = False
            Fit.IsNewData = True
            Fit.InvalidateFitData()
            Fit.Data.RMinFromS = False
            Fit.Data.RMaxFromS = False
            IsDirty = True
            CheckSequenceStatus()
        Else
            Fit.WasAborted = False
        End If

    End Sub

    Private Sub cmdSetBounds_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetBounds.Click

        Fit.GetBounds()

    End Sub


    ''' <summary>
    ''' Shows the constraint dialog, then keeps the "in use" box and the log in step with
    ''' Fit.DoConstraints, which is tested as bit flags.
    ''' </summary>
    Private Sub cmdSetConstraints_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetConstraints.Click
        If mblnSettingButtons Then Return

        Dim dlgConstraints As ConstraintForm

        dlgConstraints = New ConstraintForm
        dlgConstraints.ShowDialog()

        ' Constraints newly turned on tick the box with handlers held back, then each s and M link
        ' is written to the log with an indent.
        If Fit.DoConstraints And chkConstraintsInUse.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            ' they initiated some constraints
            mblnSettingButtons = True
            chkConstraintsInUse.CheckState = System.Windows.Forms.CheckState.Checked
            mblnSettingButtons = False
            AddtoLog("The following fitting constraints were imposed:")
            rtbLog.SelectionIndent = gintReportIndent
            Dim i As Integer
            If (gfitCurrentFit.DoConstraints And NLLSQClass.ConstraintEnum.SConstraint) Then
                For i = 0 To gfitCurrentFit.NumSConstraints - 1
                    rtbLog.AppendTextLine("s(" & VB.Format(gfitCurrentFit.SConstraints(i).Linked, "0") & ") is constrained to be " & VB.Format(gfitCurrentFit.SConstraints(i).Ratio) & " times s(" & VB.Format(gfitCurrentFit.SConstraints(i).LinkedTo, "0") & ")")
                Next i
            End If
            If (gfitCurrentFit.DoConstraints And NLLSQClass.ConstraintEnum.MConstraint) Then
                For i = 0 To gfitCurrentFit.NumMConstraints - 1
                    ' A positive ratio is logged as a fixed multiple. Otherwise the M link is
                    ' logged as scaled by the ratio of the two s values to the 3/2 power.
                    If gfitCurrentFit.MConstraints(i).Ratio > 0 Then
                        rtbLog.AppendTextLine("M(" & VB.Format(gfitCurrentFit.MConstraints(i).Linked, "0") & ") is constrained to be " & VB.Format(gfitCurrentFit.MConstraints(i).Ratio) & " times M(" & VB.Format(gfitCurrentFit.MConstraints(i).LinkedTo, "0") & ")")
                    Else
                        rtbLog.AppendTextLine("M(" & VB.Format(gfitCurrentFit.MConstraints(i).Linked, "0") & ") is constrained to equal M(" & VB.Format(gfitCurrentFit.MConstraints(i).LinkedTo, "0") & ") x [s(" & VB.Format(gfitCurrentFit.MConstraints(i).Linked, "0") & ")/s(" & VB.Format(gfitCurrentFit.MConstraints(i).LinkedTo, "0") & ")]^^3/2")
                    End If
                Next i
            End If
            rtbLog.SelectionIndent = 0

        ElseIf Fit.DoConstraints = 0 And chkConstraintsInUse.CheckState = System.Windows.Forms.CheckState.Checked Then
            mblnSettingButtons = True
            chkConstraintsInUse.CheckState = System.Windows.Forms.CheckState.Unchecked
            mblnSettingButtons = False
            AddtoLog("All fitting constraints were removed.")
        End If
        dlgConstraints.Dispose()
        CheckSequenceStatus()

    End Sub

    Private Sub cmdShowConstraint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShowConstraint.Click

        ShowConstraints()

    End Sub

    ''' <summary>
    ''' Fills YFit by computing fcn at each point of each set, using the current parameters without
    ''' fitting. Each set uses only its first SetCounts(j) rows of the NPts x NSets array.
    ''' </summary>
    Private Sub cmdSimulate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSimulate.Click
        Dim j As Integer
        Dim k As Integer

        With Fit
            ' Any running fit is cancelled first, so the simulation does not share arrays with it.
            If .DoingFit Then cmdCancelFit.PerformClick()

            ' don't forget to make the constraints, if they have been selected
            If .DoConstraints Then DoConstraint()

            ReDim .YFit(.NPts - 1, .NSets - 1)

            ' turn off the abort flag
            .WasAborted = False

            For j = 0 To .NSets - 1
                For k = 0 To .SetCounts(j) - 1
                    .YFit(k, j) = CSng(.fcn(k, j))
                    ' An abort raised while fcn is being computed leaves YFit partly filled and
                    ' skips the residual, graph and status updates.
                    If .WasAborted Then Exit Sub

                Next k
            Next j

            .CalcResiduals(True)

            lblFitStatus.Text = "simulation complete"
            UpdateFitGraph(graFitOverlay)
            .FunctionComputed = True
            ' The result is marked as a simulation, not a completed fit, so the fit state stays
            ' open.
            .FitCompleted = False
            .IsSimulation = True
            IsDirty = True
            CheckSequenceStatus()
            If tabFitMon.SelectedIndex = 1 Then
                tabFitMon.SelectedIndex = 0
            End If

        End With

    End Sub

    Private Sub cmdViewCorr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdViewCorr.Click

        'Calculate and display the correlation matrix
        Fit.ShowCorrelations(Me)

    End Sub

End Class
