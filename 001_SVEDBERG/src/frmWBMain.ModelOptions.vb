' Holds the option, scan-display and auto-jitter handlers of the main form, all working on the
' shared Fit object and its Data.Scans. Most handlers return at once while IsInitializing or
' mblnSettingButtons is set; code that changes controls itself raises mblnSettingButtons around
' the change so the matching handlers stay quiet. A handler that changes model options usually
' invalidates the fit results or data, sets IsDirty, calls CheckSequenceStatus and writes a line
' to the log. Some handlers set other check boxes without that guard, so those boxes' handlers run
' as well. AutoJitter picks the scan-matching window with the lowest deviation, and the graph
' handlers store a GraphOptions field and then redraw through GraphFromList.
Imports Gigasoft.ProEssentials
Imports MyControls


Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form


#Region "Shared and object reference variables"


#End Region

#Region "Member variables"

#End Region

#Region "Properties"

#End Region

#Region "Form level methods and events"

    ''' <summary>
    ''' Scales the log box by the ratio of the current display size to the design-time container
    ''' size held by ReSize1; for example, a height of 600 against a design height of 400 passes
    ''' 1.5.
    ''' </summary>
    Private Sub frmWBMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Static newff As FormWindowState = FormWindowState.Normal

        newff = Me.WindowState
        Dim c As Control
        c = CType(sender, Control)
        rtbLog.ResizeRTB(CType(c.DisplayRectangle.Height / ReSize1.DesignTimeHostContainerHeight, Single), CType(c.DisplayRectangle.Width / ReSize1.DesignTimeHostContainerWidth, Single))
    End Sub


#End Region


    ''' <summary>
    ''' Sets the scan type from the file name and loads the cell number from its last character.
    ''' mblnSettingButtons is held True for the whole method so the option handlers ignore the
    ''' changes made here.
    ''' </summary>
    Friend Sub SetFileTypeButtons()
        Dim ft As String, dat As Decimal
        mblnSettingButtons = True


        ' Takes the two characters after the first dot, upper-cased: "run.ip3" gives "IP". With no
        ' dot, InStr returns 0, so the first two characters of the name are used instead.
        ft = UCase(Mid(gstrTheFileName, InStr(gstrTheFileName, ".") + 1, 2))
        If ft = "IP" Then
            optInterference.Checked = True
            gscnCurrentScans.Interference = True
            gscnCurrentScans.Fluorescence = False
            ' Despike controls are enabled only in the absorbance branch.
            chkDespike.Enabled = False
            txtSpikeThreshold.Enabled = False

        ElseIf ft = "FI" Then
            optFluorescence.Checked = True
            gscnCurrentScans.Fluorescence = True
            gscnCurrentScans.Interference = False
            chkDespike.Enabled = False
            txtSpikeThreshold.Enabled = False

        Else
            optAbsorbance.Checked = True
            gscnCurrentScans.Fluorescence = False
            gscnCurrentScans.Interference = False
            chkDespike.Enabled = True
            txtSpikeThreshold.Enabled = True
        End If
        ' Val reads only the last character, so "run.ip3" gives 3 and a non-digit gives 0. The
        ' value is applied only inside the spinner's range, so a bad digit leaves spnCell
        ' unchanged and can't raise a range error.
        dat = CDec(Val(Microsoft.VisualBasic.Strings.Right(gstrTheFileName, 1)))
        If dat >= spnCell.Minimum And dat <= spnCell.Maximum Then
            spnCell.Value = dat
        End If

        mblnSettingButtons = False

    End Sub


    ''' <summary>
    ''' Checking the box opens ConstraintForm modally. If no constraint was set, the box is cleared
    ''' again. That clearing runs this handler a second time through the Else branch, which resets
    ''' the counts and logs the removal.
    ''' </summary>
    Private Sub chkConstraintsInUse_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkConstraintsInUse.CheckedChanged
        Dim cform As ConstraintForm
        Dim i As Integer

        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        If chkConstraintsInUse.Checked = True Then
            cform = New ConstraintForm
            cform.ShowDialog()
            cform.Dispose()
            If Fit.DoConstraints = 0 Then
                chkConstraintsInUse.Checked = False
            Else
                Fit.InvalidateFitResults()
                IsDirty = True
                CheckSequenceStatus()
                AddtoLog("The following fitting constraints were imposed:")
                ' The constraint list is indented in the log, and the indent is reset to 0
                ' afterwards so later log text is not indented.
                rtbLog.SelectionIndent = gintReportIndent
                ' DoConstraints is read as bit flags: bit 1 lists the s constraints and bit 2 the
                ' M constraints, so a value of 3 logs both lists.
                If (gfitCurrentFit.DoConstraints And 1) <> 0 Then
                    For i = 0 To gfitCurrentFit.NumSConstraints - 1
                        ' Each line reads like "s(2) is constrained to be 0.5 times s(1)"; the
                        ' ratio is formatted with no pattern.
                        rtbLog.AppendTextLine("s(" & Format(gfitCurrentFit.SConstraints(i).Linked, "0") & ") is constrained to be " & _
                             Format(gfitCurrentFit.SConstraints(i).Ratio) & " times s(" & Format(gfitCurrentFit.SConstraints(i).LinkedTo, "0") & ")")
                    Next i
                End If
                If (gfitCurrentFit.DoConstraints And 2) <> 0 Then
                    For i = 0 To gfitCurrentFit.NumMConstraints - 1
                        rtbLog.AppendTextLine("M(" & Format(gfitCurrentFit.MConstraints(i).Linked, "0") & ") is constrained to be " & _
                                Format(gfitCurrentFit.MConstraints(i).Ratio) & " times M(" & Format(gfitCurrentFit.MConstraints(i).LinkedTo, "0") & ")")
                    Next i
                End If
                rtbLog.SelectionIndent = 0
            End If
        Else
            ' Unchecking clears the flag and both counts together, so no old constraint entries
            ' stay counted.
            Fit.DoConstraints = 0
            Fit.NumSConstraints = 0
            Fit.NumMConstraints = 0
            Fit.InvalidateFitResults()
            IsDirty = True
            CheckSequenceStatus()
            AddtoLog("All fitting constraints were removed.")
        End If
    End Sub


#Region "Graphics initialization and display events handlers"


    ''' <summary>
    ''' Chooses the scan graph. Until the meniscus is set, the 2D unshifted view on graSetMeniscus
    ''' is forced. After that, chkShifted chooses shifted or raw data, and opt2D chooses the 2D
    ''' graph or the 3D graph graScans3D.
    ''' </summary>
    Public Sub DisplayAllScans()
        If Fit.Data.Scans.MeniscusSet = False Then
            opt2D.Checked = True
            GraphAllRawData(False, True, graSetMeniscus)
        ElseIf chkShifted.Checked Then
            If opt2D.Checked Then
                GraphAllRawData(True, True, graSetMeniscus)
            Else
                GraphRawData3D(True, graScans3D)
            End If
        Else
            If opt2D.Checked Then
                GraphAllRawData(False, True, graSetMeniscus)
            Else
                GraphRawData3D(False, graScans3D)
            End If
        End If
    End Sub


    Private Sub dgParmsFitted_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgParmsFitted.Resize
        ' Skips the redraw while the form is still being built or is closing.
        If IsInitializing Or mblnFormIsClosing Then
            Exit Sub
        End If

        ' With a completed fit on the results page, the report is redrawn so it fits the resized grid.
        If CurrentStep = FitResultsPage And Fit.FitCompleted = True Then
            ReportFit(Me)
        End If
    End Sub


#End Region

#Region "Data entry events for Scans and Interference Tabpages"

    ''' <summary>
    ''' Tries several 20-point matching windows. MatchYWithDeviation returns the deviation through
    ''' its argument and leaves per-scan offsets in Fit.Data.Scans.Offset. The best window near the
    ''' start of the data and the best window past the meniscus are each kept, and the one with the
    ''' lower deviation is written back.
    ''' </summary>
    Public Sub AutoJitter()
        Dim ibest1 As Integer
        Dim TestValue As Single
        Dim CalcMatch As Single, BestMatch As Single, BestMatchLeft As Single, BestMatchRight As Single
        Dim BestMatchOffset() As Single
        Dim AirAirLeft As Single, AirAirRight As Single, AirAirMatch As Single
        Dim AirAirOffset() As Single
        Dim FirstScanLimit As Single
        Dim TestStart As Single
        Dim FoundLeft As Boolean
        Dim jump As Single
        Dim iback As Integer

        ' Each MatchYWithDeviation call overwrites Scans.Offset, so the offsets of the best
        ' candidate so far are copied into these arrays.
        ReDim BestMatchOffset(Fit.Data.Scans.MaxScans - 1)
        ReDim AirAirOffset(Fit.Data.Scans.MaxScans - 1)

        ' jump is the mean X step of scan 0, computed as (last X - first X) / point count. For
        ' example, with X from 6.0 to 7.0 over 201 points, jump is about 0.004975.
        If Not Fit.Data.Scans.DidDespike Then Fit.Data.Scans.Despike()
        jump = (Fit.Data.Scans.DespikedX(Fit.Data.Scans.DespikedPoints(0) - 1, 0) - Fit.Data.Scans.DespikedX(0, 0)) / Fit.Data.Scans.DespikedPoints(0)
        FirstScanLimit = Fit.Data.Scans.DespikedX(0, 0)
        ' When scan 0 starts above 5.83, its first 20 despiked points (indices 0 to 19) form the
        ' window; this needs at least 20 points.
        If FirstScanLimit > 5.83 Then
            Fit.Data.Scans.MatchLeft = Fit.Data.Scans.DespikedX(0, 0)
            Fit.Data.Scans.MatchRight = Fit.Data.Scans.DespikedX(19, 0)
            Fit.Data.Scans.DoMatch = True
            MatchYWithDeviation(BestMatch)
            BestMatchLeft = Fit.Data.Scans.MatchLeft
            BestMatchRight = Fit.Data.Scans.MatchRight
            Array.Copy(Fit.Data.Scans.Offset, BestMatchOffset, Fit.Data.Scans.MaxScans)
        Else ' we have the cell base in the region we want to use...and it's too low to use
            ibest1 = CInt((5.83 - FirstScanLimit) / jump)
            ' Otherwise the window starts at 5.83 and spans 19 steps; with jump 0.005 that is 5.83
            ' to 5.925.
            Fit.Data.Scans.MatchLeft = 5.83F
            Fit.Data.Scans.MatchRight = CSng(5.83 + 19.0F * jump)
            Fit.Data.Scans.DoMatch = True
            MatchYWithDeviation(BestMatch)
            BestMatchLeft = Fit.Data.Scans.MatchLeft
            BestMatchRight = Fit.Data.Scans.MatchRight
            Array.Copy(Fit.Data.Scans.Offset, BestMatchOffset, Fit.Data.Scans.MaxScans)
            ' Only when the deviation exceeds 0.01, up to three windows starting 0.01, 0.02 and
            ' 0.03 lower are tried. If scan 0 already starts at or above a test start, that try
            ' uses scan 0's points 0 to 10 and ends the loop. For example, with a first X of
            ' 5.815, the first try uses 5.82 and the second try takes the scan-start window, which
            ' stops the loop.
            If BestMatch > 0.01 Then
                For iback = 1 To 3
                    TestStart = CSng(5.83 - 0.01 * iback)
                    If FirstScanLimit >= TestStart Then
                        ' reach up into the second scan
                        Fit.Data.Scans.MatchLeft = Fit.Data.Scans.DespikedX(0, 0)
                        Fit.Data.Scans.MatchRight = Fit.Data.Scans.DespikedX(10, 0)
                        FoundLeft = True ' I guess we couldn't test further back...so, we'll have it be as good as it gets
                    Else
                        Fit.Data.Scans.MatchLeft = TestStart
                        Fit.Data.Scans.MatchRight = TestStart + 19.0F * jump
                    End If
                    MatchYWithDeviation(TestValue)
                    ' Because the test is <=, an equal deviation moves the best window to the
                    ' lower start.
                    If TestValue <= BestMatch Then
                        If iback <= 3 Then
                            BestMatch = TestValue
                            BestMatchLeft = Fit.Data.Scans.MatchLeft
                            BestMatchRight = Fit.Data.Scans.MatchRight
                            Array.Copy(Fit.Data.Scans.Offset, BestMatchOffset, Fit.Data.Scans.MaxScans)
                        Else ' we reached the condition of the loop, that we need to use the test value that is equal or lower
                        End If
                    Else ' test value higher
                    End If
                    If FoundLeft Then Exit For
                Next
            End If
        End If

        ' now shift to the right and nearly exclude the meniscus
        Fit.Data.Scans.MatchLeft = CSng(Fit.Data.Scans.Meniscus + Fit.Data.Scans.MeniscusWidth + 0.007)
        ' This window has the same 19-step width as the earlier ones, starting 0.007 beyond the
        ' meniscus plus its width.
        Fit.Data.Scans.MatchRight = Fit.Data.Scans.MatchLeft + 19.0F * jump
        MatchYWithDeviation(AirAirMatch)
        AirAirLeft = Fit.Data.Scans.MatchLeft
        AirAirRight = Fit.Data.Scans.MatchRight
        Array.Copy(Fit.Data.Scans.Offset, AirAirOffset, Fit.Data.Scans.MaxScans)
        ' Four more windows are tried, each moved 20 steps right, so the 19-step windows don't
        ' overlap. The strict < keeps the earlier window when two deviations are equal.
        For iback = 1 To 4
            Fit.Data.Scans.MatchLeft += 20.0F * jump
            Fit.Data.Scans.MatchRight += 20.0F * jump
            MatchYWithDeviation(CalcMatch)
            If CalcMatch < AirAirMatch Then
                AirAirMatch = CalcMatch
                AirAirLeft = Fit.Data.Scans.MatchLeft
                AirAirRight = Fit.Data.Scans.MatchRight
                Array.Copy(Fit.Data.Scans.Offset, AirAirOffset, Fit.Data.Scans.MaxScans)
            Else
            End If
        Next

        ' The window near the start of the data wins only if it is strictly better; a tie keeps
        ' the window past the meniscus. The winning offsets are copied back into Scans.Offset, and
        ' MatchMethod is set for the chosen branch.
        If AirAirMatch > BestMatch Then
            Fit.Data.Scans.MatchLeft = BestMatchLeft
            Fit.Data.Scans.MatchRight = BestMatchRight
            Array.Copy(BestMatchOffset, Fit.Data.Scans.Offset, Fit.Data.Scans.MaxScans)
            Fit.Data.Scans.MatchMethod = ScanClass.MatchMethods.matcAirAir
        Else
            Fit.Data.Scans.MatchLeft = AirAirLeft
            Fit.Data.Scans.MatchRight = AirAirRight
            Array.Copy(AirAirOffset, Fit.Data.Scans.Offset, Fit.Data.Scans.MaxScans)
            Fit.Data.Scans.MatchMethod = ScanClass.MatchMethods.matcMeniscus
        End If
        ' After the match is stored, the pending flag is cleared and the fringe shift is checked.
        Fit.Data.Scans.DoMatch = 2
        mblnAutoJitterPending = False
        CheckFringeShift()

    End Sub


    Private Sub graSetMeniscus_PeCustomMenu(ByVal sender As System.Object, ByVal e As Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs) Handles graSetMeniscus.PeCustomMenu
        ' Passes the graph's custom menu choice to the shared ProcessCustomMenu, together with the
        ' graph it came from.
        ProcessCustomMenu(e, graSetMeniscus)
    End Sub

#End Region

#Region "Data entry controls for tabpage Fitting"


    Private Sub graFitOverlay_PeCustomMenu(ByVal sender As System.Object, ByVal e As Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs) Handles graFitOverlay.PeCustomMenu


        ProcessCustomMenu(e, graFitOverlay)

    End Sub

#End Region

#Region "Data entry controls for fitting ranges addded/redocked for fitting range GUI"


#End Region

#Region "Data entry controls for tabpage Fitting - baseline group"


#End Region


    Private Sub graVarious_PeCustomMenu(ByVal sender As System.Object, ByVal e As Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs) Handles graVarious.PeCustomMenu
        ProcessCustomMenu(e, graVarious)
    End Sub


#Region "Data entry events for Solution parameters group of Fitting tabpage"

    ''' <summary>
    ''' Turns fitting of the parameter at index 3 * MaxSpecies + 2 on or off; the log text calls it
    ''' the simple baseline offset. The value is reset to 0 either way. Status 0 turns fitting on
    ''' and NotFittable turns it off.
    ''' </summary>
    Private Sub chkOffset_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkOffset.CheckedChanged

        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        If chkOffset.Checked = True Then
            Fit.Parms(3 * Fit.MaxSpecies + 2) = 0
            Fit.ParmsFitted(3 * Fit.MaxSpecies + 2) = 0
            AddtoLog("Turned on fitting of simple baseline offset.")
        Else
            Fit.Parms(3 * Fit.MaxSpecies + 2) = 0
            Fit.ParmsFitted(3 * Fit.MaxSpecies + 2) = NLLSQClass.ParmStatusEnum.NotFittable
            If Fit.Data.DeltaC = False Then
                ' These Checked assignments are not guarded, so chkTIN's handler runs and turns
                ' TIN on. chkRIN's handler runs too when its state changes.
                chkTIN.Enabled = True
                chkTIN.Checked = True
            End If
            ' RIN is offered again only when scan matching is off, and it is checked only for
            ' interference data.
            If Fit.Data.Scans.DoMatch = 0 Then
                chkRIN.Enabled = True
                If Fit.Data.Scans.Interference Then
                    chkRIN.Checked = True
                Else
                    chkRIN.Checked = False
                End If
            End If
            AddtoLog("Turned off fitting of simple baseline offset.")
        End If
        Fit.InvalidateFitResults()
        IsDirty = True

    End Sub


    ''' <summary>
    ''' Checking RIN turns off offset fitting and turns on the post-calculation step. Each warning
    ''' is shown only once, through its own flag.
    ''' </summary>
    Private Sub chkRIN_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRIN.CheckedChanged

        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        If chkRIN.Checked = True Then
            If (Fit.Data.Scans.DoMatch And Not mblnNoOffsetMessage) <> 0 Then
                MsgBox("Warning: you are already removing RI noise algebraically via jitter removal. However doing both is allowed.", MsgBoxStyle.Information, TheProgram)
                mblnNoOffsetMessage = True
            End If
            ' Warns when the scans are neither interference nor pseudo-absorbance.
            If Fit.Data.Scans.Interference = False And Fit.Data.Scans.PseudoAbsorbance = False And Not mblnNoRINMessage Then
                MsgBox("Warning: fitting of radially-invariant noise for absorbance or fluorescence scans is not recommended. Unless your instrument is malfunctioning, there should not be any vertical shifts from one scan to another.", MsgBoxStyle.Information, TheProgram)
                mblnNoRINMessage = True
            End If
            chkOffset.Enabled = False
            Fit.DoRIN = True
            Fit.DoPostCalc = True
            Fit.Parms(3 * Fit.MaxSpecies + 2) = 0
            Fit.ParmsFitted(3 * Fit.MaxSpecies + 2) = NLLSQClass.ParmStatusEnum.NotFittable

            AddtoLog("Turned on fitting of RIN.")
        Else
            Fit.DoRIN = False
            ' The offset box and DoPostCalc are restored only if TIN is not also checked, so
            ' DoPostCalc stays on while either noise option is active.
            If chkTIN.CheckState <> CheckState.Checked Then
                chkOffset.Enabled = True
                Fit.DoPostCalc = False
            End If
            AddtoLog("Turned off fitting of RIN.")
        End If

        Fit.InvalidateFitResults()
        IsDirty = True
    End Sub


#End Region

#Region "Data entry events for Fit section of Fitting tabpage"

    ''' <summary>
    ''' Acts only when the option becomes checked. It rebuilds the set map, reapplies any radial
    ''' limits derived from s, rebuilds the data set if data is loaded, and enables the offset box
    ''' only when neither TIN nor RIN is checked.
    ''' </summary>
    Private Sub optFitC_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optFitC.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        Dim dummy As Boolean

        ' There was no de-activation needed for fitting c versus r, but an activation is needed: sets FitRMax etc
        If optFitC.Checked Then
            Fit.Data.DeltaC = False
            Fit.Data.MakeSetMap(False)
            If Fit.Data.RMinFromS Then
                ' dummy only receives the call's output flag, which is not used here.
                SetLowerDataRangeByS(Fit.Data.FitSMin, dummy)
            End If
            If Fit.Data.RMaxFromS Then
                SetUpperDataRangeByS(Fit.Data.FitSMax, dummy)
            End If
            If Fit.DataLoaded Then
                CreateDataSet(True, True)
            End If
            If (chkTIN.Checked = True Or chkRIN.Checked = True) Then
                chkOffset.Enabled = False
            Else
                chkOffset.Enabled = True
            End If
            chkTIN.Enabled = True
            chkRIN.Enabled = True
            Fit.InvalidateFitData()
            CheckSequenceStatus()
            IsDirty = True
            AddtoLog("Changed to fitting concentration versus radius.")
        End If
    End Sub

    ''' <summary>
    ''' Switching to delta-c rebuilds the data set. If the build is aborted, the handler returns to
    ''' concentration-versus-radius mode and returns early, so no delta-c setup or log line is made.
    ''' </summary>
    Private Sub optFitDeltaC_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optFitDeltaC.CheckedChanged
        Dim ts As String = ""

        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        If optFitDeltaC.Checked Then
            If Fit.Data.RMinFromS Or Fit.Data.RMaxFromS Then
                MsgBox("Warning---use of the delta-c mode when the scan fitting ranges have been set based on sedimentation coefficient limits can produce unexpectedly small data ranges. This arises because the radial ranges of the two scans in each scan pair must also match, producing a further trimming of the radial range.", MsgBoxStyle.Information, TheProgram)
            End If
            Fit.Data.DeltaC = True
            ' WasAborted is cleared first, so only an abort during this CreateDataSet call is
            ' detected.
            Fit.WasAborted = False
            CreateDataSet(True, True)
            If Fit.WasAborted Then
                Fit.Data.DeltaC = False
                ' optFitC is checked under the guard so its handler doesn't rebuild the data as
                ' well; the rebuild is done explicitly below.
                mblnSettingButtons = True
                optFitC.Checked = True
                mblnSettingButtons = False
                Fit.WasAborted = False
                mblnSettingButtons = False
                Fit.InvalidateFitData()
                Fit.DataLoaded = False
                CreateDataSet(True, True)
                grpDataOptions.Refresh()
                Exit Sub
            End If
            ' Delta-c mode turns off TIN and RIN, drops the TIN arrays, and sets parameter 20 to 0
            ' with fitting off.
            chkTIN.Enabled = False
            chkRIN.Enabled = False
            Fit.DoTIN = False
            Fit.DoRIN = False

            If Not (Fit.TIN Is Nothing) Then Fit.TIN = Nothing
            If Not (Fit.ExtendedTIN Is Nothing) Then Fit.ExtendedTIN = Nothing

            ' ts collects only the changes that really happened. For example, an offset of 0.1
            ' that was being fitted logs both "Reset offset to zero." and "Turned off fitting of
            ' offset."
            If Fit.Parms(20) <> 0 Then
                ts = "Reset offset to zero. "
            End If
            Fit.Parms(20) = 0
            If Fit.ParmsFitted(20) <> NLLSQClass.ParmStatusEnum.NotFitted Then
                ts &= "Turned off fitting of offset."
            End If
            Fit.ParmsFitted(20) = NLLSQClass.ParmStatusEnum.NotFitted
            grpBaseline.Enabled = False
            AddtoLog("Changed to delta-c mode with " & Format(spnSections.Value) & " sections. " & ts)
        Else

            chkTIN.Enabled = True
            chkRIN.Enabled = True

            If chkTIN.Checked = True Or chkRIN.Checked = True Then
                chkOffset.Enabled = False

            Else
                chkOffset.Enabled = True
            End If
            Fit.Data.DeltaC = False
            ' Returns parameter 20 to status 0 only when the offset box is checked.
            If chkOffset.Checked Then Fit.ParmsFitted(20) = 0
            grpBaseline.Enabled = True
            If Fit.DataLoaded Then
                Fit.InvalidateFitData()
                CreateDataSet(True, True)
                AddtoLog("Changed from delta-c mode back to fitting concentration vs. radius.")
            End If

        End If
        Fit.InvalidateFitResults()
        CheckSequenceStatus()
        IsDirty = True

    End Sub

    ''' <summary>
    ''' TIN fitting and offset fitting are kept exclusive. Checking TIN clears the offset box, and
    ''' clearing TIN re-checks it when RIN is off. Each of those box changes runs chkOffset's
    ''' handler, which logs a line of its own.
    ''' </summary>
    Private Sub chkTIN_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkTIN.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub
        With Fit
            If chkTIN.Checked = True Then
                ' The warning about fewer than 40 sets appears only once, through
                ' mblnNoTinMessage.
                If Fit.NSets < 40 And Not mblnNoTinMessage Then
                    MsgBox("Use of the TIN option is not recommended when fitting less than 40 scans", MsgBoxStyle.Information, TheProgram)
                    mblnNoTinMessage = True
                End If
                ' The offset box is disabled before it is cleared. Its handler still runs because
                ' the change is made in code.
                chkOffset.Enabled = False
                .DoTIN = True
                .DoPostCalc = True
                .Parms(3 * .MaxSpecies + 2) = 0
                .ParmsFitted(3 * .MaxSpecies + 2) = NLLSQClass.ParmStatusEnum.NotFittable
                chkOffset.Checked = False
                If .DataLoaded Then CreateDataSet(True, True)
                .GraphOptions.ExtraLabel = "TIN"
                .GraphOptions.ShowExtraData = True
                AddtoLog("Turned on fitting of TIN.")
            Else
                .DoTIN = False
                If chkRIN.CheckState <> CheckState.Checked Then
                    chkOffset.Enabled = True
                    .DoPostCalc = False
                    chkOffset.Checked = True
                End If
                ' The TIN buffers and their point count are released, so a later fit builds them
                ' again.
                .TINIndex = Nothing
                .TIN = Nothing
                .TINSave = Nothing
                .TINSum = Nothing
                .TinPts = 0
                .GraphOptions.ShowExtraData = False
                AddtoLog("Turned off fitting of TIN, turned on fitting of baseline offset.")
            End If
            .InvalidateFitData()
        End With
        IsDirty = True
    End Sub


    ''' <summary>
    ''' The fit function options set FuncType to 3 (Behlke), 4 (Behlke with cell base), 1 (MFM) and
    ''' 2 (synthetic). Each sets the fit label and makes parameter 19 not fittable, except FuncType
    ''' 4, which gives it status 0.
    ''' </summary>
    Private Sub optBehlke_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optBehlke.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        If optBehlke.Checked = True Then
            Fit.FuncType = 3
            Fit.TheFitLabel = Format(Fit.NumSpecies) & " species fit, Behlke boundary function"
            Fit.ParmsFitted(19) = NLLSQClass.ParmStatusEnum.NotFittable ' if this box is called when initializing it breaks!
            Fit.InvalidateFitResults()
            CheckSequenceStatus()
            IsDirty = True
            AddtoLog("Changed to Behlke boundary fitting function.")
        End If
    End Sub

    Private Sub optBehlkeBase_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optBehlkeBase.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        If optBehlkeBase.Checked = True Then
            Fit.FuncType = 4
            Fit.TheFitLabel = Format(Fit.NumSpecies) & " species fit, Behlke function with cell base"
            ' Status 0 is the value chkOffset also uses to turn fitting of a parameter on.
            Fit.ParmsFitted(19) = 0
            Fit.InvalidateFitResults()
            CheckSequenceStatus()
            IsDirty = True
            Dim ms As String = "Changed to Behlke fitting function with buildup at cell base"
            ' When buildup is limited, the log adds the limit followed by lblSig's text.
            If Fit.Data.LimitBuildup Then
                ms &= " limited to a maximum of " & Format(Fit.Data.BuildupLimit) & " " & lblSig.Text
            End If
            ms &= "."
            AddtoLog(ms)
        End If
    End Sub


    Private Sub optMFM_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optMFM.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        If optMFM.Checked = True Then
            Fit.FuncType = 1
            Fit.TheFitLabel = Format(Fit.NumSpecies) & " species fit, MFM function"
            Fit.ParmsFitted(19) = NLLSQClass.ParmStatusEnum.NotFittable
            Fit.InvalidateFitResults()
            CheckSequenceStatus()
            IsDirty = True
            AddtoLog("Changed to MFM fitting function.")
        End If
    End Sub


    Private Sub optSynthetic_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSynthetic.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        If optSynthetic.Checked = True Then
            Fit.FuncType = 2
            Fit.TheFitLabel = Format(Fit.NumSpecies) & " species fit, synthetic boundary"
            Fit.ParmsFitted(19) = NLLSQClass.ParmStatusEnum.NotFittable
            Fit.InvalidateFitResults()
            CheckSequenceStatus()
            IsDirty = True
            AddtoLog("Changed to synthetic boundary fitting function.")
        End If
    End Sub

    ''' <summary>
    ''' Marks the meniscus as set. For interference or pseudo-absorbance data, it checks
    ''' chkJitterAuto and shows the shifted scans, which runs those boxes' handlers when their state
    ''' changes. The pending flag is cleared in all cases unless the guard returns first.
    ''' </summary>
    Friend Sub DoPendingAutoJitter()
        If mblnSettingButtons Then Exit Sub
        Fit.Data.Scans.MeniscusSet = True
        If Fit.Data.Scans.Interference Or Fit.Data.Scans.PseudoAbsorbance Then
            ' this would be the right place to optimize a common offset, if one is set
            chkJitterAuto.Checked = True
            If Not chkShifted.Checked Then
                chkShifted.Checked = True ' the default for display show the jittered scans with meniscus set
            Else
                graSetMeniscus.Refresh() ' not actually necessary, but initiates DoJitter
            End If
        End If
        mblnAutoJitterPending = False
    End Sub


#End Region

#Region "Data entry events for Graph tabpage"

    Private Sub chkShowLegend_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowLegend.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        ' The box shows the legend, so the stored flag is its inverse.
        Fit.GraphOptions.SuppressLegend = Not chkShowLegend.Checked
        GraphFromList(cmbGraphList.SelectedIndex)

    End Sub

    Private Sub chkVaryColors_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVaryColors.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        ' For graph index 3 the box sets BitmapInColor; for any other graph it sets ColorsVaried.
        If cmbGraphList.SelectedIndex = 3 Then
            Fit.GraphOptions.BitmapInColor = chkVaryColors.Checked
        Else
            Fit.GraphOptions.ColorsVaried = chkVaryColors.Checked
        End If
        GraphFromList(cmbGraphList.SelectedIndex)

    End Sub

    Private Sub chkVaryPoints_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVaryPoints.CheckStateChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        Fit.GraphOptions.PointStylesVaried = chkVaryPoints.Checked
        GraphFromList(cmbGraphList.SelectedIndex)
    End Sub

    Private Sub chkEveryNth_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkEveryNth.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        Fit.GraphOptions.DisplayEveryN = chkEveryNth.Checked
        GraphFromList(cmbGraphList.SelectedIndex)

    End Sub

    Private Sub spnGraphEveryN_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles spnGraphEveryN.ValueChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        ' N is always stored, but the graph is redrawn only while every-Nth display is on.
        Fit.GraphOptions.N = CInt(spnGraphEveryN.Value)
        If Fit.GraphOptions.DisplayEveryN Then
            GraphFromList(cmbGraphList.SelectedIndex)
        End If
    End Sub


    Private Sub spnScanNumber_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles spnScanNumber.ValueChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        ' The spinner counts from 1 and ScanChoice from 0, so a spinner value of 1 gives scan 0.
        Fit.GraphOptions.ScanChoice = CInt(spnScanNumber.Value - 1)
        If Fit.GraphOptions.ShowSingleScan Then
            GraphFromList(cmbGraphList.SelectedIndex)
        End If
    End Sub


    ''' <summary>
    ''' Showing a single scan forces the legend on and keeps the previous SuppressLegend value in
    ''' mblnLegendOn. Leaving single-scan mode restores that value. The legend box is changed under
    ''' the guard so its own handler doesn't redraw a second time.
    ''' </summary>
    Private Sub chkSingleScan_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSingleScan.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        Fit.GraphOptions.ShowSingleScan = chkSingleScan.Checked

        If chkSingleScan.Checked Then
            mblnLegendOn = Fit.GraphOptions.SuppressLegend
            If Fit.GraphOptions.SuppressLegend Then
                Fit.GraphOptions.SuppressLegend = False
                mblnSettingButtons = True
                chkShowLegend.Checked = True
                mblnSettingButtons = False
            End If
        Else
            Fit.GraphOptions.SuppressLegend = mblnLegendOn
            ' Equal values mean the box disagrees with the restored setting. For example, if
            ' SuppressLegend is True while the box is checked, the box is cleared.
            If Fit.GraphOptions.SuppressLegend = chkShowLegend.Checked Then
                mblnSettingButtons = True
                chkShowLegend.Checked = Not (mblnLegendOn)
                mblnSettingButtons = False
            End If
        End If
        If chkSingleScan.Checked Then
            ' Every-Nth display is turned off while a single scan is shown.
            chkEveryNth.Enabled = False
        Else
            chkEveryNth.Enabled = True
        End If
        Fit.GraphOptions.ScanChoice = CInt(spnScanNumber.Value - 1)
        GraphFromList(cmbGraphList.SelectedIndex)
    End Sub


#End Region

#Region "Data entry events for General Parameters tabpage"

    Private Sub chkUseBaseline_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUseBaseline.CheckedChanged

        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        With Fit
            ' Only the fit data is invalidated here; no redraw or dirty flag is set in this
            ' handler.
            .Data.UseBaseline = chkUseBaseline.Checked

            .InvalidateFitData()
            If chkUseBaseline.Checked Then
                AddtoLog("Subtraction of baseline scan " & txtBaseline.Text & " was turned on.")
            Else
                AddtoLog("Subtraction of the baseline scan was turned off.")
            End If
        End With

    End Sub


    Private Sub chkRemoveTIN_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRemoveTIN.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        ' On graph index 2 showing all scans, the box spreads the residuals. Otherwise it adjusts
        ' the data and hides the extra data series.
        If cmbGraphList.SelectedIndex = 2 And chkSingleScan.Checked = False Then
            Fit.GraphOptions.SpreadResiduals = chkRemoveTIN.Checked
        Else
            Fit.GraphOptions.AdjustData = chkRemoveTIN.Checked
            Fit.GraphOptions.ShowExtraData = Not chkRemoveTIN.Checked
        End If
        GraphFromList(cmbGraphList.SelectedIndex)
    End Sub


#End Region

#Region "Data entry events for Preferences menu"


#End Region

#Region "Controls for detailed menisci evaluation sheet"

    Private Sub chkMenShowEvery_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMenShowEvery.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        ' Both meniscus-sheet controls only redraw the scans through DisplayAllScans.
        DisplayAllScans()

    End Sub

    Private Sub spnMenN_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles spnMenN.ValueChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        DisplayAllScans()

    End Sub

#End Region

End Class
