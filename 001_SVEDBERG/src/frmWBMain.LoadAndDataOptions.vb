' Handles this analysis window's closing, loading and the data-option controls, keeping the shared
' Fit object and the on-screen controls in step. Load points the global "current" references at
' this window's Fit, scans and parameters, sizes the parameter arrays and restores the last sample
' settings. Option handlers change the scan type, mass units, fitted quantity and fringe-shift
' mode, and mark the fit as dirty or invalid as needed. Many handlers share the mblnSettingButtons
' flag so that a control changed in code does not rerun its handler. They also run any pending
' automatic jitter before they act.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports MyControls
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports System.Drawing.Printing

Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes one of three close paths. If an earlier window already set CloseWithoutQuery, this
    ''' window is saved or cleared without asking. If no save check has run yet and the whole
    ''' application or several windows are closing, dirty windows are counted and one shared dialog
    ''' may be shown. Otherwise this window alone is asked about its own unsaved changes.
    ''' </summary>
    Private Sub frmWBMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim strMessage As String
        Dim intLoop As Short
        Dim intResult As Short
        Dim intDirtyCount As Integer

        ' CloseWithoutQuery and CloseWithSave live on the main form, so an answer given in one
        ' window's dialog governs every window that closes after it.
        If gfrmMainForm.CloseWithoutQuery Then
            If gfrmMainForm.CloseWithSave Then
                SwitchContext()
                ' A fit saved before goes through Save to its existing file; an unsaved one goes
                ' through Save As.
                If Fit.WasSaved Then
                    gfrmMainForm.mnuDoFitSave.PerformClick()
                Else
                    gfrmMainForm.mnuDoFitSaveAs.PerformClick()
                End If
            Else
                ' Closing without saving only clears this fit's data arrays.
                Fit.Data.ClearArrays()
            End If
        Else
            ' DidSaveCheck stops the shared count and dialog from running again for each window
            ' once an answer has been given.
            If Not gfrmMainForm.DidSaveCheck And (e.CloseReason = CloseReason.MdiFormClosing Or e.CloseReason = CloseReason.ApplicationExitCall Or e.CloseReason = CloseReason.TaskManagerClosing Or e.CloseReason = CloseReason.WindowsShutDown Or gfrmMainForm.IsMultipleWindowClose) Then
                With gfrmMainForm
                    ' Counts the dirty windows across all open main windows, this one included.
                    For intLoop = 0 To UBound(.frmFormMainArray)
                        If .frmFormMainArray(intLoop).IsDirty Then
                            intDirtyCount = intDirtyCount + 1
                        End If
                    Next
                    ' The flags are reset before the dialog, so the answer decides them afresh.
                    .CloseWithoutQuery = False
                    .DidSaveCheck = False
                    .CloseWithSave = False
                    ' With more than two dirty windows one dialog covers them all; with two or
                    ' fewer each window prompts on its own below. For example, 3 dirty windows
                    ' give one dialog, while 2 give two separate prompts.
                    If intDirtyCount > 2 Then
                        Dim wndClosing As New ClosingDialog
                        wndClosing.DirtyCount = intDirtyCount
                        ' Set before the dialog, so windows closing later skip this counting
                        ' branch.
                        .DidSaveCheck = True
                        Select Case wndClosing.ShowDialog()
                            ' Yes: this and every later window close without a prompt and save
                            ' their fits.
                            Case Windows.Forms.DialogResult.Yes
                                .CloseWithoutQuery = True
                                .CloseWithSave = True
                            ' No: later windows close without a prompt and without saving.
                            Case Windows.Forms.DialogResult.No
                                .CloseWithoutQuery = True
                            ' Ignore leaves CloseWithoutQuery False and DidSaveCheck True, so this
                            ' window and each later dirty window ask about their own changes.
                            Case Windows.Forms.DialogResult.Ignore
                                If IsDirty Then
                                    If Fit.WasSaved Then
                                        strMessage = "Save changes to " & Fit.SavedFileName & " before closing?"
                                        ' The combined style flags are passed to MsgBox. Only Yes
                                        ' (save) and Cancel (stop closing) are acted on; any other
                                        ' answer lets the window close without saving.
                                        intResult = MsgBox(strMessage, MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Exclamation Or MsgBoxStyle.Question, TheProgram)
                                        If intResult = MsgBoxResult.Yes Then
                                            SwitchContext()
                                            gfrmMainForm.mnuDoFitSave.PerformClick()
                                        ElseIf intResult = MsgBoxResult.Cancel Then
                                            ' Setting the main form's Cancel as well as e.Cancel
                                            ' lets code on the main form learn that the close was
                                            ' stopped.
                                            e.Cancel = True
                                            .Cancel = True
                                        End If
                                    Else
                                        strMessage = "Save changes to " & AnalysisName & " before closing?"
                                        intResult = MsgBox(strMessage, MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Exclamation Or MsgBoxStyle.Question, TheProgram)
                                        If intResult = MsgBoxResult.Yes Then
                                            SwitchContext()
                                            gfrmMainForm.mnuDoFitSaveAs.PerformClick()
                                        ElseIf intResult = MsgBoxResult.Cancel Then
                                            e.Cancel = True
                                            .Cancel = True
                                        End If
                                    End If
                                End If
                            ' Cancel stops the close and clears DidSaveCheck, so the next close
                            ' attempt counts and asks again.
                            Case Windows.Forms.DialogResult.Cancel
                                e.Cancel = True
                                .DidSaveCheck = False
                                Exit Sub
                        End Select
                    Else
                        ' Two or fewer dirty windows: this window asks about its own changes if it
                        ' is dirty. Yes always goes through Save As here, whether or not the fit
                        ' was saved before.
                        If IsDirty Then
                            strMessage = "Save changes to "
                            If Fit.WasSaved Then
                                strMessage = strMessage & Fit.SavedFileName
                            Else
                                strMessage = strMessage & AnalysisName
                            End If
                            strMessage = strMessage & " before closing?"
                            intResult = MsgBox(strMessage, MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Exclamation Or MsgBoxStyle.Question, TheProgram)
                            If intResult = MsgBoxResult.Yes Then
                                SwitchContext()
                                gfrmMainForm.mnuDoFitSaveAs.PerformClick()
                            ElseIf intResult = MsgBoxResult.Cancel Then
                                e.Cancel = True
                                gfrmMainForm.Cancel = True
                            End If
                        End If
                    End If
                End With
            Else
                ' This path covers a close of this window alone, or windows closing after Ignore
                ' was chosen.
                If IsDirty Then
                    If IsDirty Then
                        strMessage = "Save changes to "
                        If Fit.WasSaved Then
                            strMessage = strMessage & Fit.SavedFileName
                        Else
                            strMessage = strMessage & AnalysisName
                        End If
                        strMessage = strMessage & " before closing?"
                        intResult = MsgBox(strMessage, MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Exclamation Or MsgBoxStyle.Question, TheProgram)
                        If intResult = MsgBoxResult.Yes Then
                            SwitchContext()
                            gfrmMainForm.mnuDoFitSaveAs.PerformClick()
                        ElseIf intResult = MsgBoxResult.Cancel Then
                            e.Cancel = True
                            gfrmMainForm.Cancel = True
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes this window current and sets the fit limits and arrays. It loads or records the last
    ''' sample settings, builds the control arrays, applies the last data type and sizes the window.
    ''' The steps run in order: the arrays must exist before GetFitDefaults, InitVariables and
    ''' SetModel use them.
    ''' </summary>
    Private Sub frmWBMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim intLoop As Integer

        ' The global references let shared code act on this window's fit, scans and parameters
        ' without holding the form.
        gfrmCurrentfrmMain = Me
        gfitCurrentFit = Fit
        gscnCurrentScans = Fit.Data.Scans
        gclvCurrentClavParms = ClaverieParms

        InitialDir = CurDir()
        InitialDrive = VB.Left(CurDir(), 1)
        MaxPtsPerSet = 2049
        With Fit
            ' MaxParms and TrueMaxParms are both 22, so every parameter array below has 22 slots
            ' (indices 0 to 21), and ParmBounds holds a lower and upper bound per parameter.
            .MaxParms = 22
            TrueMaxParms = 22
            MaxModels = 30
            .MaxSpecies = 6
            .MaxIterations = 40
            .ShowIterations = 1
            .DoBound = True
            .XLogFlag = False
            ReDim .Parms(TrueMaxParms - 1)
            ReDim .OldParms(TrueMaxParms - 1)
            ReDim .ScaleTable(TrueMaxParms - 1)
            ReDim .ParmLabels(TrueMaxParms - 1)
            ReDim .ParmUnits(TrueMaxParms - 1)
            ReDim .ParmFormats(TrueMaxParms - 1)
            ReDim .ParmBounds(TrueMaxParms - 1, 1)
            ReDim .EP(.MaxParms - 1)
            ' The per-parameter arrays are sized before GetFitDefaults runs. ParmsMap and
            ' ParmsFitted are sized after it, from .MaxParms.
            .GetFitDefaults()
            ReDim .ParmsMap(.MaxParms - 1)
            ReDim .ParmsFitted(.MaxParms - 1)
            .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.VectorOnly
        End With
        HighLightColor = &HFF0000
        Fit.TheXLabel = "radius (cm)"
        Fit.TheYLabel = "OD"
        Fit.TheFitLabel = ""
        ShowDirFlag = -1
        GetModelDefaults()
        ' The first main window (array bound 0) saves the current settings as the last sample.
        ' Later windows restore them, so a new window starts from the same settings.
        If UBound(gfrmMainForm.frmFormMainArray) = 0 Then
            SaveLastSample()
        Else
            RestoreLastSample()
        End If
        PrintDialog1.PrinterSettings.PrinterName = gstrReportPrinter
        rtbReport.Font = New Font(rtbReport.Font.FontFamily, gsngReportFontSize, FontStyle.Regular)

        InitVariables()
        SetModel(False)
        ' Every parameter starts as not fittable; only index 18 is set to NotFitted, so it alone
        ' begins as a parameter that can be fitted.
        For intLoop = 0 To Fit.MaxParms - 1
            Fit.ParmsFitted(intLoop) = NLLSQClass.ParmStatusEnum.NotFittable
        Next
        Fit.ParmsFitted(18) = NLLSQClass.ParmStatusEnum.NotFitted
        CheckMenuStatus()
        SetDefaultDir()
        InitPanelArray()
        ' The designer-created controls are gathered into arrays so code can reach them by index;
        ' the vbar boxes and labels take 6 entries each, the meniscus markers 2.
        ReDim txtVBarInput(5)
        txtVBarInput(0) = _txtVBarInput_0
        txtVBarInput(1) = _txtVBarInput_1
        txtVBarInput(2) = _txtVBarInput_2
        txtVBarInput(3) = _txtVBarInput_3
        txtVBarInput(4) = _txtVBarInput_4
        txtVBarInput(5) = _txtVBarInput_5
        ReDim lblVBar(5)
        lblVBar(0) = _lblVbar_0
        lblVBar(1) = _lblVbar_1
        lblVBar(2) = _lblVbar_2
        lblVBar(3) = _lblVbar_3
        lblVBar(4) = _lblVbar_4
        lblVBar(5) = _lblVbar_5
        ReDim pbMeniscusMarker(1)
        pbMeniscusMarker(0) = _pbMeniscusMarker_0
        pbMeniscusMarker(1) = _pbMeniscusMarker_1
        lstFileList.Items.Clear()
        ' LastDataType 1 selects interference and 2 selects fluorescence; any other value leaves
        ' both flags False, which the absorbance handler treats as absorbance.
        If gfrmMainForm.LastDataType = 1 Then Fit.Data.Scans.Interference = True
        If gfrmMainForm.LastDataType = 2 Then Fit.Data.Scans.Fluorescence = True
        SetButtons(0)
        If StartPreselect Then
            chkPreselect.Checked = True
        Else
            chkPreselect.Checked = False
        End If
        Text = AnalysisName
        HelpProvider1.HelpNamespace = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "svedberg.chm"

        ' A maximized window is set to Normal, ReSize1 is enabled, and the window is maximized
        ' again, so the change to maximized happens with ReSize1 enabled. Other windows are sized
        ' by SetFormSize.
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
            ReSize1.Enabled = True
            Me.WindowState = FormWindowState.Maximized
        Else
            SetFormSize(Me, ReSize1)
        End If

        ' Both print documents, the report and the log, get the same setup.
        InitPrintDoc(docPrintDoc)
        InitPrintDoc(docLogPrintDoc)
    End Sub

    ''' <summary>
    ''' Radio buttons raise CheckedChanged for the button losing the check as well, so only the
    ''' newly checked button acts.
    ''' </summary>
    Private Sub optAbsorbance_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optAbsorbance.CheckedChanged
        If IsInitializing Then Exit Sub
        If eventSender.Checked Then
            If mblnSettingButtons Then Exit Sub
            ' When scans are loaded, switching type discards them after confirmation. On Cancel
            ' the button for the current type is checked again under mblnSettingButtons, so that
            ' handler returns at once instead of asking again.
            If lstFileList.Items.Count Then
                If MsgBox("Changing scan type will delete scans already loaded.", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, TheProgram) = MsgBoxResult.Cancel Then
                    mblnSettingButtons = True
                    If Fit.Data.Scans.Interference Then
                        optInterference.Checked = True
                    Else
                        optFluorescence.Checked = True
                    End If
                    mblnSettingButtons = False
                    Exit Sub
                Else
                    lstFileList.Items.Clear()
                    Fit.Data.Scans.ScansLoaded = False
                    UpdateTreeStatus()
                    CheckSequenceStatus()
                End If
            End If
            ' Absorbance is the state with both Interference and Fluorescence False. It allows
            ' despiking, while jitter and fringe correction are turned off because they serve
            ' interference data only.
            Fit.Data.Scans.Interference = False
            Fit.Data.Scans.Fluorescence = False
            chkDespike.Enabled = True
            txtSpikeThreshold.Enabled = True
            fraJitter.Enabled = False
            chkJitterAuto.Enabled = False
            chkJitterManual.Enabled = False
            fraFringe.Enabled = False
            chkFringeAuto.Enabled = False
            chkFringeManual.Enabled = False
            cmbFringeMethod.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Buoyant mass needs a temperature but no partial specific volume, so the vbar frame is
    ''' disabled and the temperature box enabled.
    ''' </summary>
    Private Sub optBuoyantMass_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optBuoyantMass.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub
        If optBuoyantMass.Checked Then
            Fit.kDaUnits = WBFit.MWUnitsEnum.Buoyant
            DisableVbarFrame()
            txtTempInput.Enabled = True
            ResetUnits()
            If txtTempInput.Visible Then txtTempInput.Focus()
            AddtoLog("Changed to units of buoyant mass.")
        End If
    End Sub

    ''' <summary>
    ''' Switches the fit from molecular mass to the diffusion coefficient. Parameter 3*i+2 of each
    ''' species is replaced by parameter 3*i+1 divided by itself, skipping zero values to avoid
    ''' division by zero. With MaxSpecies 6 this touches indices 2, 5, 8, 11, 14 and 17.
    ''' </summary>
    Private Sub optFitD_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optFitD.CheckedChanged
        Dim intLoop As Integer

        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub
        If optFitD.Checked Then
            ' Converts only when the fit was in mass mode, so re-checking D does not convert
            ' twice. For example, Parms(1)=4 and Parms(2)=2 give Parms(2)=2.
            If Fit.DoMW Then
                For intLoop = 0 To Fit.MaxSpecies - 1
                    If Fit.Parms(3 * intLoop + 2) Then
                        Fit.Parms(3 * intLoop + 2) = Fit.Parms(3 * intLoop + 1) / Fit.Parms(3 * intLoop + 2)
                    End If
                Next
                ' Existing fit results no longer match the converted parameters, so the model is
                ' marked unestablished and the results invalidated.
                Fit.ModelEstablished = False
                Fit.InvalidateFitResults()
                IsDirty = True
                CheckSequenceStatus()
                AddtoLog("Changed to fitting diffusion coefficient.")
            End If
            Fit.DoMW = False
            ' Bit 2 of DoConstraints marks mass constraints, which cannot be used while fitting D.
            ' Yes clears only that bit (3 becomes 1) and empties the constraint list. No re-checks
            ' optFitM, which sets DoMW back to True.
            If Fit.DoConstraints And 2 Then
                If MsgBox("You presently are constraining molecular masses, which requires fitting s/D or M, not fitting D.  Do you want to remove the constraint(s) (YES) or return to fitting s/D or M (NO)?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, TheProgram) = MsgBoxResult.Yes Then
                    Fit.DoConstraints = Fit.DoConstraints And Not 2
                    Fit.NumMConstraints = 0
                    ReDim Fit.MConstraints(Fit.MaxSpecies - 2)
                Else
                    optFitM.Checked = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The reverse of optFitD: converts parameter 3*i+2 of each species with the same ratio when
    ''' leaving D mode, then sets DoMW.
    ''' </summary>
    Private Sub optFitM_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optFitM.CheckedChanged
        Dim intLoop As Integer

        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub
        If optFitM.Checked Then
            ' Converts only on a real switch from D to mass, so a repeated check leaves the
            ' parameters unchanged.
            If Not Fit.DoMW Then
                For intLoop = 0 To Fit.MaxSpecies - 1
                    If Fit.Parms(3 * intLoop + 2) Then
                        Fit.Parms(3 * intLoop + 2) = Fit.Parms(3 * intLoop + 1) / Fit.Parms(3 * intLoop + 2)
                    End If
                Next
                Fit.InvalidateFitResults()
                Fit.ModelEstablished = False
                Fit.InvalidateFitResults()
                IsDirty = True
                CheckSequenceStatus()
            End If
            Fit.DoMW = True
            AddtoLog("Changed from fitting diffusion coefficient to fitting molecular mass.")
        End If
    End Sub

    ''' <summary>
    ''' Automatic fringe-shift correction. A pending automatic jitter correction is applied first,
    ''' so the fringe work starts from corrected scans.
    ''' </summary>
    Private Sub chkFringeAuto_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFringeAuto.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnAutoJitterPending Then DoPendingAutoJitter()
        If chkFringeAuto.Checked Then
            If mblnSettingButtons Then Exit Sub
            ' Clears any manual alignment position and unchecks the manual box under
            ' mblnSettingButtons. That handler tests the flag only in its checked branch, so its
            ' off branch still runs and clears FringeShift before CheckFringeShift computes the
            ' automatic shifts.
            Fit.Data.Scans.FringeShiftPosition = 0
            mblnSettingButtons = True
            chkFringeManual.Checked = False
            mblnSettingButtons = False
            CheckFringeShift()
            chkShifted.Enabled = True
            LogFringeShift()
        Else
            ' ReDim without Preserve resets every scan's fringe shift to zero.
            ReDim Fit.Data.Scans.FringeShift(Fit.Data.Scans.MaxScans - 1)
            Fit.Data.Scans.FringeShiftOn = False
            ' With DoMatch 0 no other correction shifts the scans, so the shifted view is turned
            ' off and all scans are redrawn unshifted.
            If Fit.Data.Scans.DoMatch = 0 Then
                chkShifted.Enabled = False
                If chkShifted.Checked Then
                    mblnSettingButtons = True
                    chkShifted.Checked = False
                    mblnSettingButtons = False
                End If
                DisplayAllScans()
            End If
            AddtoLog("Automatic fringe shift removal turned off.")
        End If
        ' Any change to the fringe shifts alters the data being fitted, so the prepared fit data
        ' is invalidated.
        Fit.InvalidateFitData()
    End Sub

    ''' <summary>
    ''' Manual fringe-shift correction. Checking it computes nothing; it sets up a floating X cursor
    ''' on the meniscus graph, starting at the middle data point. The two flags mark that a
    ''' double-click on the graph is awaited.
    ''' </summary>
    Private Sub chkFringeManual_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFringeManual.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnAutoJitterPending Then DoPendingAutoJitter()
        If chkFringeManual.Checked Then
            If mblnSettingButtons Then Exit Sub
            lblUserPrompt.Text = "Move cursor on graph and double-click at position for alignment"
            graSetMeniscus.PeUserInterface.HotSpot.XAxisLineAnnotation = False
            graSetMeniscus.PeUserInterface.Cursor.Mode = CursorMode.FloatingXOnly
            graSetMeniscus.PeUserInterface.Cursor.MouseCursorControl = True
            graSetMeniscus.PeUserInterface.HotSpot.Graph = True
            graSetMeniscus.PeUserInterface.Cursor.Point = graSetMeniscus.PeData.Points / 2
            mblnDoubleClickFlag = True
            mblnGraphInteractionIsPending = True
            graSetMeniscus.Focus()
        Else
            ' Turning manual mode off clears the shifts in the same way as the automatic handler.
            ReDim Fit.Data.Scans.FringeShift(Fit.Data.Scans.MaxScans - 1)
            Fit.Data.Scans.FringeShiftOn = False
            If Fit.Data.Scans.DoMatch = 0 Then
                chkShifted.Enabled = False
                If chkShifted.Checked Then
                    mblnSettingButtons = True
                    chkShifted.Checked = False
                    mblnSettingButtons = False
                End If
                DisplayAllScans()
            End If
            AddtoLog("Manual fringe shift removal turned off.")
        End If
        Fit.InvalidateFitData()
    End Sub

    ''' <summary>
    ''' Switches to interference scans, confirming first if scans are loaded. Cancel restores the
    ''' previous type's button under mblnSettingButtons.
    ''' </summary>
    Private Sub optInterference_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optInterference.CheckedChanged
        If IsInitializing Then Exit Sub
        If eventSender.Checked Then
            If mblnSettingButtons Then Exit Sub
            If lstFileList.Items.Count Then
                If MsgBox("Changing scan type will delete scans already loaded.", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, TheProgram) = MsgBoxResult.Cancel Then
                    mblnSettingButtons = True
                    If Fit.Data.Scans.Fluorescence Then
                        optFluorescence.Checked = True
                    Else
                        optAbsorbance.Checked = True
                    End If
                    mblnSettingButtons = False
                    Exit Sub
                Else
                    lstFileList.Items.Clear()
                    Fit.Data.Scans.ScansLoaded = False
                    UpdateTreeStatus()
                    CheckSequenceStatus()
                End If
            End If
            Fit.Data.Scans.Interference = True
            Fit.Data.Scans.Fluorescence = False
            ' Despiking does not apply to interference data. Jitter and fringe controls are
            ' enabled only once the meniscus is set; otherwise they stay as they were.
            chkDespike.Enabled = False
            txtSpikeThreshold.Enabled = False
            If Fit.Data.Scans.MeniscusSet Then
                fraJitter.Enabled = True
                chkJitterAuto.Enabled = True
                chkJitterManual.Enabled = True
                fraFringe.Enabled = True
                chkFringeAuto.Enabled = True
                chkFringeManual.Enabled = True
                cmbFringeMethod.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The 3D view has no meniscus editing, so every control that edits the meniscus, jitter or
    ''' fringe is disabled while it is shown.
    ''' </summary>
    Private Sub optMen3d_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optMen3d.CheckedChanged
        'draws scans in 3d and puts the 3d graph control in the position of the set meniscus control
        If IsInitializing Or mblnSettingButtons Then Exit Sub
        If mblnAutoJitterPending Then DoPendingAutoJitter()
        If optMen3d.Checked Then
            ' Scan identification is turned off before its box is disabled, so it is not left on
            ' in the 3D view.
            If chkIDScans.Checked Then chkIDScans.Checked = False
            chkZoomMeniscus.Enabled = False
            chkIDScans.Enabled = False
            fraJitter.Enabled = False
            fraFringe.Enabled = False
            txtMeniscus.Enabled = False
            txtMeniscusClearance.Enabled = False
            txtBaseCutoff.Enabled = False
            graSetMeniscus.Visible = False
            graScans3D.Visible = True
            graScans3D.Enabled = True
            graScans3D.BringToFront()
            GraphRawData3D(chkShifted.Checked, graScans3D)
        End If
    End Sub

    ''' <summary>
    ''' Returns to the 2D meniscus graph and re-enables its editing controls; jitter and fringe
    ''' frames come back only for interference data.
    ''' </summary>
    Private Sub opt2D_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles opt2D.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnAutoJitterPending Then DoPendingAutoJitter()
        If opt2D.Checked Then
            If mblnSettingButtons Then Exit Sub
            graScans3D.Visible = False
            graSetMeniscus.Visible = True
            graSetMeniscus.Enabled = True
            chkIDScans.Enabled = True
            chkZoomMeniscus.Enabled = True
            txtMeniscus.Enabled = True
            txtMeniscusClearance.Enabled = True
            txtBaseCutoff.Enabled = True
            If Fit.Data.Scans.Interference Then
                fraJitter.Enabled = True
                fraFringe.Enabled = True
            End If
            GraphAllRawData(chkShifted.Checked, True, graSetMeniscus)
            optMen3d.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Redraws whichever view is showing, 2D or 3D, with or without fringe shifts applied, to match
    ''' the box.
    ''' </summary>
    Private Sub chkShifted_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShifted.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub
        If mblnAutoJitterPending Then DoPendingAutoJitter()
        If opt2D.Checked Then
            'draw 2D graph
            GraphAllRawData(chkShifted.Checked, True, graSetMeniscus)
        Else
            GraphRawData3D(chkShifted.Checked, graScans3D)
        End If
    End Sub

    ''' <summary>
    ''' The s/D units need neither temperature nor partial specific volume, so both inputs are
    ''' disabled.
    ''' </summary>
    Private Sub optSOverD_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSOverD.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub
        If eventSender.Checked Then
            Fit.kDaUnits = WBFit.MWUnitsEnum.SoverD
            DisableVbarFrame()
            txtTempInput.Enabled = False
            ResetUnits()
            AddtoLog("Changed to s/D mass units.")
        End If
    End Sub

    ''' <summary>
    ''' True mass needs both temperature and the vbar values, so both inputs are enabled.
    ''' </summary>
    Private Sub optTrueMass_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optTrueMass.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub
        If optTrueMass.Checked Then
            Fit.kDaUnits = WBFit.MWUnitsEnum.TrueM
            txtTempInput.Enabled = True
            EnableVBarFrame()
            ResetUnits()
            AddtoLog("Changed to units of true mass.")
            If txtTempInput.Visible Then txtTempInput.Focus()
        End If
    End Sub

    Private Sub txtAccuracyInput_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAccuracyInput.Enter
        HighLightBox(eventSender)
    End Sub

    ''' <summary>
    ''' Floatin filters the keystroke for numeric entry first. Escape marks the edit as aborted so
    ''' the Leave handler restores the old value. Return and Tab move focus away, which fires Leave
    ''' to validate the entry.
    ''' </summary>
    Private Sub txtAccuracyInput_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAccuracyInput.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        Floatin(KeyAscii, txtAccuracyInput)
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Escape
                Fit.WasAborted = True
                KeyAscii = 0
            Case System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.Tab
                KeyAscii = 0
                cmdCancelGuesses.Focus()
        End Select
        ' A key set to zero is marked handled, so the text box ignores it.
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Takes the accuracy as a percentage from 0.001 to 10 and stores it as a fraction; "0.5" is
    ''' stored as 0.005 and shown again as "0.5". A value out of range beeps and keeps focus in the
    ''' box.
    ''' </summary>
    Private Sub txtAccuracyInput_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAccuracyInput.Leave
        Dim sngOldAccuracy As Single

        sngOldAccuracy = Fit.ParmsAccuracy
        Unhighlight(txtAccuracyInput)
        ' After Escape the box shows the previous precision again before it is checked.
        If Fit.WasAborted Then
            txtAccuracyInput.Text = Format(100 * msngOldPrecision, "#0.###")
            Fit.WasAborted = False
        End If
        If CvSng(txtAccuracyInput.Text) < 0.001 Or CvSng(txtAccuracyInput.Text) > 10 Then
            Beep()
            txtAccuracyInput.Focus()
        Else
            Fit.ParmsAccuracy = 0.01 * CvSng(txtAccuracyInput.Text)
            txtAccuracyInput.Text = Format(100 * Fit.ParmsAccuracy, "#0.###")
            ' A relative change above 0.000002 counts as a real change; smaller differences from
            ' rounding the text do not dirty the analysis.
            If Math.Abs(sngOldAccuracy - Fit.ParmsAccuracy) / sngOldAccuracy > 0.000002 Then
                IsDirty = True
                AddtoLog("The parameter accuracy criterion for fit conversion was changed to " & txtAccuracyInput.Text & "%.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes the convergence limit as a percentage from 0.1 to 100 and stores it divided by 100;
    ''' "5" becomes 0.05. The old value is read before any abort restore, so Escape shows the
    ''' current limit again.
    ''' </summary>
    Private Sub txtConvergenceInput_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtConvergenceInput.Leave
        Unhighlight(txtConvergenceInput)
        msngOldConvergence = Fit.ConvergenceLimit
        If Fit.WasAborted Then
            txtConvergenceInput.Text = Format(msngOldConvergence * 100, "##0.#")
            Fit.WasAborted = False
        End If
        If CvSng(txtConvergenceInput.Text) < 0.1 Or CvSng(txtConvergenceInput.Text) > 100 Then
            Beep()
            txtConvergenceInput.Focus()
        Else
            Fit.ConvergenceLimit = CvSng(txtConvergenceInput.Text) / 100
            txtConvergenceInput.Text = Format(Fit.ConvergenceLimit * 100, "##0.#")
            ' A relative change above 0.000002 marks the analysis dirty and is logged.
            If Math.Abs(msngOldConvergence - Fit.ConvergenceLimit) / Fit.ConvergenceLimit > 0.000002 Then
                AddtoLog("The convergence limit criterion for fit conversion was changed to " & txtConvergenceInput.Text & ".")
                IsDirty = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Return, Tab and Escape all end meniscus entry in the same way: Next is enabled and focused,
    ''' so the user can move on.
    ''' </summary>
    Private Sub txtMeniscus_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMeniscus.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        Floatin(KeyAscii, txtMeniscus)
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.Tab, System.Windows.Forms.Keys.Escape
                KeyAscii = 0
                cmdNext.Enabled = True
                cmdNext.Focus()
        End Select
        If KeyAscii = 0 Then e.Handled = True
    End Sub
End Class
