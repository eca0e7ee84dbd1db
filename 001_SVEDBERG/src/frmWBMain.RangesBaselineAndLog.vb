' Event handlers and helpers on the main form that handle the meniscus graph zoom, the fitted
' radius range and cell base, the buildup limit at the base, baseline scan loading, the session
' log, and switching between concentration and fraction parameters or s20w units. Most edits
' follow one path: the value is checked on Leave and written into Fit or Fit.Data. Then
' Fit.InvalidateFitData, UpdateTreeStatus and CheckSequenceStatus run, an annotation line on
' graSetMeniscus moves, and AddtoLog records the change. IsInitializing and mblnSettingButtons
' make handlers ignore changes made by code. mCharFrom and mCharTo carry the character range from
' the print click to the PrintPage handlers.
Option Strict Off
Option Explicit On

Imports MyControls
Imports Microsoft.Win32
Imports Gigasoft.ProEssentials.Enums
Imports System.Drawing.Printing
Imports System.IO
Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When checked, this turns off the ID scans option and zooms X to ±0.06 around the meniscus.
    ''' For example, meniscus 5.90 gives 5.84 to 5.96. Y starts at the manual limits before
    ''' AutoscaleZoomedAxes adjusts it. Unchecking leaves zoom mode and restores the normal view.
    ''' </summary>
    Private Sub chkZoomMeniscus_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkZoomMeniscus.CheckedChanged
        ' Skip while the form is being built or while buttons are set by code, so a programmatic
        ' change does not zoom.
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub
        If chkZoomMeniscus.Checked = True Then
            If chkIDScans.Checked Then chkIDScans.Checked = False
            ' Any deferred auto-jitter is carried out before the zoomed view is built.
            If mblnAutoJitterPending Then DoPendingAutoJitter()
            graSetMeniscus.PeGrid.Zoom.MaxX = Fit.Data.Scans.Meniscus + 0.06
            graSetMeniscus.PeGrid.Zoom.MinX = Fit.Data.Scans.Meniscus - 0.06
            graSetMeniscus.PeGrid.Zoom.MaxY = graSetMeniscus.PeGrid.Configure.ManualMaxY
            graSetMeniscus.PeGrid.Zoom.MinY = graSetMeniscus.PeGrid.Configure.ManualMinY
            graSetMeniscus.PeUserInterface.Scrollbar.ScrollingHorzZoom = True
            AutoscaleZoomedAxes(graSetMeniscus)
            graSetMeniscus.PeGrid.Zoom.Mode = True
            ' Rebuilds the chart image so the new zoom limits and zoom mode take effect.
            graSetMeniscus.PeFunction.ReinitializeResetImage()
        Else
            graSetMeniscus.PeGrid.Zoom.Mode = False
            RestoreAfterZoom(graSetMeniscus)
            lblUserPrompt.Text = ""
        End If
    End Sub
    Private Sub tabMeniscusOptions_Deselecting(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TabControlCancelEventArgs) Handles tabMeniscusOptions.Deselecting
        ' Tab switching is blocked while a graph interaction is still pending.
        If mblnGraphInteractionIsPending Then eventArgs.Cancel = True
    End Sub
    Private Sub tabMeniscusOptions_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabMeniscusOptions.SelectedIndexChanged
        ' Leaving a tab ends any custom range selection before all scans are redrawn.
        mblnDoingCustomRange = False
        DisplayAllScans()
    End Sub
    Private Sub txtBaseCutoff_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBaseCutoff.Leave
        Dim sngValue As Single
        Unhighlight(txtBaseCutoff)
        ' A value equal to the current FitRMax (within 1e-6) changes nothing. A new value must lie
        ' strictly between meniscus plus meniscus width and the cell base. For example, meniscus
        ' 5.90, width 0.02 and base 7.20 accept 7.10 but reject 5.91 with a beep and refocus.
        sngValue = CvSng(txtBaseCutoff.Text)
        If Math.Abs(sngValue - Fit.FitRMax) < 0.000001 Then
        ElseIf sngValue > Fit.Data.Scans.Meniscus + Fit.Data.Scans.MeniscusWidth And sngValue < txtCellBase.Value Then
            ' Rounding to three decimals first keeps the stored FitRMax equal to the displayed
            ' text.
            txtBaseCutoff.Text = Format(sngValue, "0.000")
            Fit.FitRMax = CvSng(txtBaseCutoff.Text)
            Fit.InvalidateFitData()
            Fit.Data.RMaxFromS = False
            UpdateTreeStatus()
            CheckSequenceStatus()
            graSetMeniscus.PeAnnotation.Line.XAxis(0) = Fit.FitRMax
            graSetMeniscus.Refresh()
            AddtoLog("Maximum radius being fitted set to " & txtBaseCutoff.Text & " cm.")
        Else
            Beep()
            txtBaseCutoff.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Sets the unit label and the upper limit of the maximum buildup box from the signal type: 80
    ''' fringes, 2048 FI or 2 OD. Interference is tested first, so it wins if both flags are set.
    ''' </summary>
    Friend Sub SetupBuildupLimit()
        If Fit.Data.Scans.Interference Then 'interference units
            lblSig.Text = "fringes"
            txtMaxBuildup.UpperLimit = 80
        ElseIf Fit.Data.Scans.Fluorescence Then 'fluorescence units
            lblSig.Text = "FI"
            txtMaxBuildup.UpperLimit = 2048
        Else 'absorbance units
            lblSig.Text = "OD"
            txtMaxBuildup.UpperLimit = 2
        End If
    End Sub
    Private Sub txtMaxBuildup_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMaxBuildup.Leave
        Dim sngValue As Single
        Unhighlight(txtMaxBuildup)
        sngValue = CvSng(txtMaxBuildup.Text)
        ' There is no range check here; the value is only rounded to two decimals so the stored
        ' limit matches the text.
        If Math.Abs(sngValue - Fit.Data.BuildupLimit) < 0.000001 Then
        Else
            txtMaxBuildup.Text = Format(sngValue, "#0.00")
            Fit.Data.BuildupLimit = CvSng(txtMaxBuildup.Text)
            Fit.InvalidateFitData()
            UpdateTreeStatus()
            CheckSequenceStatus()
            graSetMeniscus.PeAnnotation.Line.YAxis(0) = Fit.Data.BuildupLimit
            graSetMeniscus.Refresh()
            AddtoLog("Maximum buildup at base set to " & txtMaxBuildup.Text & " " & lblSig.Text & ".")
        End If
        ' Set even when the value is unchanged, so a limit typed here is not replaced by a later
        ' estimate in chkLimitBuildup.
        Fit.Data.BuildupSet = True
    End Sub
    ''' <summary>
    ''' Turning the limit on forces FuncType 4, the Behlke function with buildup at the cell base as
    ''' LogFitModel words it. It estimates a limit if none is set yet and draws it as a dashed
    ''' yellow horizontal line. Turning it off disables the box and removes every Y-axis annotation
    ''' line.
    ''' </summary>
    Private Sub chkLimitBuildup_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLimitBuildup.CheckedChanged
        'toggles limit on fitting function
        Static blnSwitchNoticeShown As Boolean
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub
        ' LimitBuildup always mirrors the box, whichever branch follows.
        Fit.Data.LimitBuildup = chkLimitBuildup.Checked
        If chkLimitBuildup.Checked = True Then
            If mblnAutoJitterPending Then DoPendingAutoJitter()
            If Fit.FuncType <> 4 Then
                Fit.FuncType = 4
                ' The Static flag makes the switch notice appear only once for this form instance,
                ' though the log entry is written every time.
                If Not blnSwitchNoticeShown Then
                    If Fit.Data.BuildupSet Then
                        MsgBox("Switching to Behlke function with buildup at cell base.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, TheProgram)
                    Else
                        MsgBox("Switching to Behlke function with buildup at cell base. Also making new concentration estimate.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, TheProgram)
                    End If
                    blnSwitchNoticeShown = True
                End If
                AddtoLog("Fitting function changed to Behlke function with buildup at cell base.")
            End If
            ' With no limit set yet, one is estimated here. If no data is loaded, a data set is
            ' first built over a uniform range for the estimate. The fit data is invalidated either
            ' way, so the next data set is built within the limit.
            If Not Fit.Data.BuildupSet Then
                If Not Fit.DataLoaded Then
                    SetRangeUniformly()
                    CreateDataSet(True, True)
                    SetBuilduplimit()
                    Fit.InvalidateFitData()
                Else
                    SetBuilduplimit()
                End If
            End If
            Fit.InvalidateFitData()
            txtMaxBuildup.Enabled = True
            graSetMeniscus.PeAnnotation.Line.YAxis(0) = gfitCurrentFit.Data.BuildupLimit
            graSetMeniscus.PeAnnotation.Line.YAxisColor(0) = Color.Yellow
            graSetMeniscus.PeAnnotation.Line.YAxisType(0) = LineAnnotationType.Dash
            AddtoLog("Maximum buildup at cell base was set to " & txtMaxBuildup.Text & " " & lblSig.Text)
        Else
            txtMaxBuildup.Enabled = False
            ' BuildupExceeded is cleared and fit data invalidated only when the flag was set, so
            ' an unneeded rebuild is avoided.
            If Fit.Data.BuildupExceeded Then
                Fit.Data.BuildupExceeded = False
                Fit.InvalidateFitData()
            End If
            graSetMeniscus.PeAnnotation.Line.YAxis.Clear()
            graSetMeniscus.PeAnnotation.Line.YAxisColor.Clear()
            graSetMeniscus.PeAnnotation.Line.YAxisType.Clear()
        End If
        graSetMeniscus.Refresh()
    End Sub
    ''' <summary>
    ''' Builds a compact map from display row to parameter index that skips parameters marked
    ''' NotFittable. For example, with MaxParms 6 and parameters 2 and 5 not fittable, the map is
    ''' 0,1,3,4 and ShownParms is 4. The array keeps MaxParms slots, so entries past ShownParms stay
    ''' zero.
    ''' </summary>
    Private Sub SetupGuessDisplay()
        Dim i As Integer
        ReDim ShownParmsMap(Fit.MaxParms - 1)
        ShownParms = 0
        For i = 0 To Fit.MaxParms - 1
            If Fit.ParmsFitted(i) <> NLLSQClass.ParmStatusEnum.NotFittable Then
                ShownParmsMap(ShownParms) = i
                ShownParms += 1
            End If
        Next i
    End Sub
    Private Sub txtCellBase_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCellBase.Leave
        ' An unchanged base does nothing. A new base must exceed FitRMax and be below 7.3. For
        ' example, FitRMax 7.10 accepts 7.20 but rejects 7.05 or 7.30 with a beep and refocus.
        If Math.Abs(txtCellBase.Value - Fit.Data.Scans.CellBase) < 0.000001 Then
        ElseIf txtCellBase.Value > Fit.FitRMax And txtCellBase.Value < 7.3 Then
            Fit.Data.Scans.CellBase = txtCellBase.Value
            Fit.InvalidateFitData()
            UpdateTreeStatus()
            CheckSequenceStatus()
            graSetMeniscus.PeAnnotation.Line.XAxis(3) = txtCellBase.Value
            graSetMeniscus.Refresh()
            AddtoLog("Cell base position set to " & txtCellBase.Text & " cm.")
        Else
            Beep()
            txtCellBase.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The limit is BuildupFactor times EstimatedC(), capped at ODLimit only for absorbance data.
    ''' For example, factor 3 and estimate 0.5 give 1.5, which becomes 1.2 if ODLimit is 1.2.
    ''' Interference and fluorescence limits are not capped.
    ''' </summary>
    Friend Sub SetBuilduplimit()
        'sets upper boundary limit for the buildup parameter
        Fit.Data.BuildupLimit = Fit.Data.BuildupFactor * EstimatedC()
        If Not Fit.Data.Scans.Fluorescence And Not Fit.Data.Scans.Interference Then 'absorbance units
            If Fit.Data.BuildupLimit > Fit.Data.ODLimit Then Fit.Data.BuildupLimit = Fit.Data.ODLimit 'make sure buildup factor doesn't exceed previously set limit
        End If
        ' Writing the box and setting BuildupSet keeps the display and the flag in step with the
        ' estimate.
        txtMaxBuildup.Value = Fit.Data.BuildupLimit
        Fit.Data.BuildupSet = True
    End Sub
    Private Sub cmdBaselineSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBaselineSelect.Click
        Dim fname As String
        Dim blnByChannel, blnRead As Boolean
        Dim bytChannel As Short

        fname = ""
        InitFileOpen()
        dlgFileOpen.Multiselect = False
        Fit.WasAborted = False
        dlgFileOpen.Title = "Select Baseline Scan File"
        Try
            Dim dlgChoice As Windows.Forms.DialogResult = dlgFileOpen.ShowDialog()
            If dlgChoice = Windows.Forms.DialogResult.OK Then
                fname = dlgFileOpen.FileName
                'Get file type
                If UCase(Mid(fname, InStrRev(fname, ".") + 1, 2)) = "RI" Then
                    Dim IntensityForm As New frmIntensity
                    IntensityForm.ShowDialog()
                    IntensityForm.Dispose()
                    blnByChannel = True
                    If Not gscnCurrentScans.PseudoAbsorbance Then
                        bytChannel = 0
                    Else
                        bytChannel = gscnCurrentScans.IntensityChannel + 1
                    End If
                End If
                Try
                    ' blnRead is tested after the call as the success flag; on failure only the
                    ' file name box is cleared.
                    Fit.Data.ReadRawBaseline(fname, blnRead, blnByChannel, bytChannel)
                    If blnRead Then
                        Fit.Data.BaseName = Path.GetFileName(fname)
                        Fit.Data.BasePath = Path.GetDirectoryName(fname)
                        txtBaseline.Text = Fit.Data.BaseName
                        AddtoLog("A baseline scan was loaded from file " & fname & ".")
                        chkUseBaseline.Enabled = True
                        ' Loading a baseline enables and checks the use-baseline box and
                        ' invalidates the fit data so the next fit includes it.
                        chkUseBaseline.Checked = True
                        Fit.InvalidateFitData()
                    Else
                        txtBaseline.Text = ""
                    End If
                Catch excErr As Exception
                    MsgBox("Error - '" & Err.Description & "' during baseline scan loading. Aborting...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, TheProgram)
                End Try
            ElseIf dlgChoice = Windows.Forms.DialogResult.Cancel Then
                ' Cancelling the dialog removes any existing baseline. Its arrays shrink to one
                ' element, BasePoints becomes 0 and the fit data is invalidated. The name and path
                ' are cleared in every cancel case.
                If Fit.Data.UseBaseline Then
                    AddtoLog("The existing baseline scan " & Fit.Data.BasePath & Path.DirectorySeparatorChar & Fit.Data.BaseName & " was removed.")
                    Fit.Data.UseBaseline = False
                    ReDim Fit.Data.BaseX(0)
                    ReDim Fit.Data.BaseY(0)
                    Fit.Data.BasePoints = 0
                    Fit.InvalidateFitData()
                End If
                Fit.Data.BaseName = ""
                Fit.Data.BasePath = ""
                txtBaseline.Text = ""
                ' The flag is raised while the box is unchecked; it is the same flag the handlers
                ' here test to ignore changes made by code.
                mblnSettingButtons = True
                chkUseBaseline.Checked = False
                mblnSettingButtons = False
                chkUseBaseline.Enabled = False
            End If
        Catch excErr As Exception
            MsgBox("Error - '" & Err.Description & "' during baseline scan loading. Aborting...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, TheProgram)
        End Try
    End Sub
    Private Sub cmdExitLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExitLog.Click
        LogPanel.SendToBack()
    End Sub
    Private Sub cmdViewLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdViewLog.Click
        ' Scrolls to the caret before the log panel is brought in front of the other controls.
        rtbLog.ScrollToCaret()
        LogPanel.BringToFront()
        cmdExitLog.Focus()
    End Sub
    ''' <summary>
    ''' Each entry gets a blank separating line unless the log is empty, then a bracketed line with
    ''' the short date and 24-hour time, then the text. For example, a second entry adds a blank
    ''' line, the time stamp line and then the text.
    ''' </summary>
    Friend Sub AddtoLog(ByVal newtext As String)
        If rtbLog.TextLength <> 0 Then rtbLog.AppendTextLine("") 'blank line if log not empty
        'add a time stamp here for better record keeping
        rtbLog.AppendTextLine("[" & Format(Now, "d") & "; " & Format(Now, "HH:mm:ss") & "]")
        rtbLog.AppendTextLine(newtext)
    End Sub
    Private Sub cmdCopyLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCopyLog.Click
        Try
            Dim dataObj As New DataObject()
            'Here we select the data and configure it with our custom code
            If rtbLog.SelectionLength Then
                dataObj.SetData(DataFormats.Rtf, rtbLog.SelectedRtf)
            Else
                dataObj.SetData(DataFormats.Rtf, rtbLog.Rtf)
            End If
            Clipboard.SetDataObject(dataObj)
        Catch excErr As Exception
            MsgBox("Error - '" & Err.Description & "' during Log copy to Clipboard. Aborting...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, TheProgram)
        End Try
    End Sub
    ''' <summary>
    ''' Without HeaderFlag a completion line with the iteration count comes first. PrintReport then
    ''' writes into rtbLog. With HeaderFlag, graFitOverlay is drawn by GraphY first. The overlay
    ''' graph is appended and then cleared. Any error restores the cursor and shows a message.
    ''' </summary>
    Friend Sub AddReporttoLog(ByVal HeaderFlag As Boolean)
        'also writes graphs
        On Error GoTo AddReportErr

        Cursor.Current = Cursors.WaitCursor
        If Not HeaderFlag Then
            AddtoLog("Fit Completed (" & Format(Fit.Iterations) & " iterations)." & crlf)
        End If
        Fit.PrintReport(False, HeaderFlag, rtbLog)
        If HeaderFlag Then
            Fit.GraphY(FITGRAPH, False, False, 0, 0, 0, 0, 0, 0, 0, graFitOverlay)
        End If
        ' Width in hundredths of a millimetre, 2540 per inch, with a 3:2 aspect. For example, 960
        ' pixels at 96 dpi is 10 inches, giving 25400 by 16933.
        Dim loc As Integer = 2540 * (rtbLog.ClientRectangle.Width / rtbLog.DpiX)
        rtbLog.AppendGraph(loc, 2 * loc / 3, graFitOverlay)
        rtbLog.AppendTextLine("")
        ClearGraph(graFitOverlay)
        Cursor.Current = Cursors.Default
        Exit Sub
AddReportErr:
        Cursor.Current = Cursors.Default
        MsgBox("Error - '" & Err.Description & "' during AddReportToLog subroutine.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, TheProgram)
    End Sub
    Private Sub cmdPrintLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintLog.Click
        Dim DlgResult As Windows.Forms.DialogResult

        'show the default printer in the dialog.
        PrintDialog1.Document = docLogPrintDoc
        PrintDialog1.PrinterSettings = docLogPrintDoc.PrinterSettings

        'check for text selection
        If rtbLog.SelectionLength Then
            PrintDialog1.AllowSelection = True
            PrintDialog1.PrinterSettings.PrintRange = PrintRange.Selection
        Else
            PrintDialog1.AllowSelection = False
            PrintDialog1.PrinterSettings.PrintRange = PrintRange.AllPages
        End If 'Show the dialog and report the results.
        DlgResult = PrintDialog1.ShowDialog

        If DlgResult = Windows.Forms.DialogResult.OK Then
            gstrReportPrinter = PrintDialog1.PrinterSettings.PrinterName

            docLogPrintDoc.PrinterSettings = PrintDialog1.PrinterSettings

            ' The chosen range is kept for the PrintPage handler. For example, selection start 10
            ' and length 25 print characters 10 to 35.
            If docLogPrintDoc.PrinterSettings.PrintRange = PrintRange.Selection Then
                mCharFrom = rtbLog.SelectionStart
                mCharTo = mCharFrom + rtbLog.SelectionLength
            Else
                mCharFrom = 0
                mCharTo = rtbLog.TextLength
            End If

            docLogPrintDoc.Print()
        End If
    End Sub
    Private Sub docLogPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles docLogPrintDoc.PrintPage
        Try
            ' The result of RichTextBoxPrinter.Print decides whether another page is requested. A
            ' failure shows the message and cancels the print job.
            e.HasMorePages = RichTextBoxPrinter.Print(rtbLog, mCharFrom, mCharTo, e)
        Catch Ex As System.Exception
            MessageBox.Show(Ex.Message, "Printing failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End Try
    End Sub
    Friend Sub LogFringeShift()
        ' A positive stored position means the shift was removed manually at that radius. Zero or
        ' less is logged as automatic with the method named in cmbFringeMethod.
        If Fit.Data.Scans.FringeShiftPosition > 0 Then
            AddtoLog("Manual fringe shift removal performed at position " & Format(Fit.Data.Scans.FringeShiftPosition) & " cm.")
        Else
            AddtoLog("Automatic fringe shift removal performed using the '" & cmbFringeMethod.Text & "' option.")
        End If
    End Sub
    Private Sub docPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles docPrintDoc.PrintPage
        Try
            ' Shares mCharFrom and mCharTo with the log printing, so they must hold the report's
            ' range before this document prints.
            e.HasMorePages = RichTextBoxPrinter.Print(rtbReport, mCharFrom, mCharTo, e)
        Catch Ex As System.Exception
            MessageBox.Show(Ex.Message, "Printing failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End Try
    End Sub
    Private Sub ReSize1_PreResize(ByVal ControlName As String, ByVal ControlType As String, ByRef NewTop As Integer, ByRef NewLeft As Integer, ByRef NewWidth As Integer, ByRef NewHeight As Integer, ByRef NewFontSize As Single, ByRef IgnoreControl As Boolean, ByVal CurrentControl As System.Windows.Forms.Control) Handles ReSize1.PreResize
        Select Case ControlType
            ' Rich text boxes of this control type are left out of the automatic resizing.
            Case "MyControls.MyRichTextBox" : IgnoreControl = True
        End Select
    End Sub
    Friend Sub LogFitModel()
        ' The Static flag makes a call that re-enters during building return without logging, so
        ' only one model entry is written per call.
        Static Recursive As Boolean
        If Recursive Then Exit Sub
        Recursive = True
        Dim entry As String
        entry = "Current fitting model is 1 species, using the Behlke "
        If Fit.FuncType = 4 Then
            entry = entry & "function with buildup at the cell base"
            If Fit.Data.LimitBuildup Then
                entry = entry & " limited to a maximum of " & txtMaxBuildup.Text & " " & lblSig.Text
            End If
        Else
            entry = entry & "boundary function"
        End If
        entry = entry & ". The species molecular parameters are sedimentation coefficient and "
        If Fit.DoMW Then
            entry = entry & "molecular mass (in "
            If Fit.kDaUnits = WBFit.MWUnitsEnum.Buoyant Then
                entry = entry & "buoyant mass units). "
            ElseIf Fit.kDaUnits = WBFit.MWUnitsEnum.SoverD Then
                entry = entry & "s/D units). "
            Else
                entry = entry & "true mass units). "
            End If
        Else
            entry = entry & "diffusion coefficient. "
        End If
        ' In delta-C mode the TIN and RIN sentences are left out even if those options are set.
        If Fit.Data.DeltaC Then
            entry = entry & "Scan pairs are subtracted (delta-C mode). "
        Else
            If Fit.DoTIN Then entry = entry & "Baseline noise will be removed by fitting the TIN. "
            If Fit.DoRIN Then entry = entry & "Jitter will be removed by fitting the RIN. "
        End If
        AddtoLog(entry)
        Recursive = False
    End Sub
    Private Sub spnCell_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles spnCell.ValueChanged
        If IsInitializing Or mblnSettingButtons Then Exit Sub
        AddtoLog("Number of species changed to " & Format(spnCell.Value) & ".")
    End Sub
    Private Sub chkConvertS20w_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkConvertS20w.CheckedChanged
        If IsInitializing Or mblnSettingButtons Then Exit Sub
        ' Which way this goes depends on Fit.Data.IsS20w, not on the box state. Switching back
        ' resets SRatio to 1 and converts the values back to raw units.
        If Fit.Data.IsS20w Then
            Fit.Data.IsS20w = False
            Fit.Data.SRatio = 1
            ConvertFromS20w()
            AddtoLog("Switched to raw sedimentation coefficient units.")
        Else
            Fit.WasAborted = False
            ' Units, density, temperature and the first five vbar values are saved before the s20w
            ' dialog can change them. They are compared after it closes.
            Dim kDaTmp As WBFit.MWUnitsEnum = Fit.kDaUnits
            Dim solvdtmp As Single = Fit.Data.SolventDensity
            Dim Ttmp As Single = Fit.Data.Scans.SampleTemp
            Dim vbtmp0 As Single = Fit.Data.Vbar(0)
            Dim vbtmp1 As Single = Fit.Data.Vbar(1)
            Dim vbtmp2 As Single = Fit.Data.Vbar(2)
            Dim vbtmp3 As Single = Fit.Data.Vbar(3)
            Dim vbtmp4 As Single = Fit.Data.Vbar(4)
            Dim frm As New s20wForm
            frm.ShowDialog() 'show s20w form
            frm.Dispose()
            ' An aborted dialog leaves raw units with SRatio 1. Edits made before the abort still
            ' trigger the rebuild below.
            If Fit.WasAborted Then
                Fit.WasAborted = False
                Fit.Data.SRatio = 1
                Fit.Data.IsS20w = False
            Else
                Fit.Data.IsS20w = True
                ConvertToS20w()
                AddtoLog("Switched to standardized s(20,w) units. Vbar(T = " & Format(Fit.Data.Scans.SampleTemp) & " C) = " & Format(Fit.Data.Vbar(0)) & _
                    " mL/g, vbar(20 C) = " & Format(Fit.Data.Vbar20) & " mL/g, solvent density(T) = " & Format(Fit.Data.SolventDensity) & _
                    " mL/g, and solvent viscosity(T) = " & Format(Fit.Data.SolventViscosity) & " cp.")
            End If
            ' Labels, formats, the scale table and parameter bounds are rebuilt only if one of the
            ' saved values changed. Only Vbar(0) to Vbar(4) are compared.
            If kDaTmp <> Fit.kDaUnits Or solvdtmp <> Fit.Data.SolventDensity Or Ttmp <> Fit.Data.Scans.SampleTemp Or vbtmp0 <> Fit.Data.Vbar(0) _
                Or vbtmp1 <> Fit.Data.Vbar(1) Or vbtmp2 <> Fit.Data.Vbar(2) Or vbtmp3 <> Fit.Data.Vbar(3) Or vbtmp4 <> Fit.Data.Vbar(4) Then
                EstablishLabels()
                SetParmFormats()
                SetScaleTable()
                SetParmBounds()
            End If
        End If
        CheckSequenceStatus()
    End Sub
    Private Sub cmdAddGraphToLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddGraphToLog.Click
        AddtoLog("Pasted '" & cmbGraphList.SelectedItem.ToString & "' graph into log." & crlf)
        ' Same size rule as the report graph; the log counts as changed, so IsDirty is set.
        Dim loc As Integer = 2540 * (rtbLog.ClientRectangle.Width / rtbLog.DpiX)
        rtbLog.AppendGraph(loc, 2 * loc / 3, graVarious)
        rtbLog.AppendTextLine("")
        IsDirty = True
    End Sub
    Private Sub optFitConcentrations_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optFitConcentrations.CheckedChanged
        If IsInitializing Or mblnSettingButtons Then Exit Sub
        ' Both option buttons raise CheckedChanged on a switch. Acting only on the one that
        ' becomes checked makes the conversion run once.
        If optFitConcentrations.Checked Then
            chkFirstNegative.Enabled = True
            Fit.FitFractions = False
            ConvertFromFractions()
            Fit.InvalidateFitResults()
            IsDirty = True
            AddtoLog("Changed from fitting species fractions to fitting concentrations.")
        End If
    End Sub
    Private Sub optFitFractions_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optFitFractions.CheckedChanged
        If IsInitializing Or mblnSettingButtons Then Exit Sub
        If optFitFractions.Checked Then
            ' Fraction mode unchecks and disables chkFirstNegative; concentration mode enables it
            ' again without checking it.
            chkFirstNegative.Checked = False
            chkFirstNegative.Enabled = False
            Fit.FitFractions = True
            ConvertToFractions()
            Fit.InvalidateFitResults()
            IsDirty = True
            AddtoLog("Changed from fitting species concentrations to fitting total and species fractions.")
        End If
    End Sub
    ''' <summary>
    ''' Species i's log concentration sits at parameter 3*i. Parameter 0 becomes the log of the
    ''' total. Each later species becomes its log ratio to that total. For example, ln 2 and ln 6
    ''' give Parms(0) = ln 8 and Parms(3) = ln 6 - ln 8 = ln 0.75.
    ''' </summary>
    Friend Sub ConvertToFractions()
        Dim i As Integer
        Dim sngSum As Single
        For i = 0 To Fit.NumSpecies - 1
            sngSum += Math.Exp(Fit.Parms(3 * i))
        Next
        ' Parms(0) is replaced before the loop, so each later species subtracts the new log total.
        ' Parameter 0 keeps its units, format and bounds.
        Fit.Parms(0) = Math.Log(sngSum)
        Fit.ParmLabels(0) = "C(load)"
        For i = 1 To Fit.NumSpecies - 1
            Fit.Parms(3 * i) -= Fit.Parms(0)
            Fit.ParmLabels(3 * i) = "% species(" & Format(i + 1, "0") & ")"
            Fit.ParmUnits(3 * i) = ""
            Fit.ParmFormats(3 * i) = "#0.000"
            Fit.ParmBounds(3 * i, 0) = 0.00001
            Fit.ParmBounds(3 * i, 1) = 100
        Next i
    End Sub
    ''' <summary>
    ''' Reverses ConvertToFractions. Each later species gets the log total added back, and species 1
    ''' gets whatever remains of the total. For example, Parms(0) = ln 8 and Parms(3) = ln 0.75 give
    ''' ln 6 and a remainder of 8 - 6 = 2, so Parms(0) = ln 2.
    ''' </summary>
    Friend Sub ConvertFromFractions()
        Dim i As Integer
        Dim sngSum As Single
        sngSum = Math.Exp(Fit.Parms(0))
        For i = 1 To Fit.NumSpecies - 1
            ' Parms(0) must still hold the total during the loop; it is replaced only after it.
            ' Units, format and bounds are copied from parameter 0's current settings.
            Fit.Parms(3 * i) += Fit.Parms(0)
            sngSum -= Math.Exp(Fit.Parms(3 * i))
            Fit.ParmLabels(3 * i) = "Co(" & Format(i + 1, "0") & ")"
            Fit.ParmUnits(3 * i) = Fit.ParmUnits(0)
            Fit.ParmFormats(3 * i) = Fit.ParmFormats(0)
            Fit.ParmBounds(3 * i, 0) = Fit.ParmBounds(0, 0)
            Fit.ParmBounds(3 * i, 1) = Fit.ParmBounds(0, 1)
        Next i
        Fit.Parms(0) = Math.Log(sngSum)
        Fit.ParmLabels(0) = "Co(1)"
    End Sub
End Class
