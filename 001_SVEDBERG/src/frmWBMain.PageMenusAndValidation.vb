' Keeps one analysis window's interactive controls consistent: it identifies and deletes points on
' the meniscus graph, switches between manual and automatic jitter alignment, and enables
' navigation pages up to the current step. It also validates spin boxes, parameter guesses, v-bar,
' solvent density and temperature, and clears the prompt label on a timer. The handlers share
' mblnSettingButtons: code sets it around every check box change it makes itself, so the matching
' handler exits at once instead of running its own logic again. Point deletion spans two hotspot
' clicks through mintLastDeletedSetIndex/mintLastDeletedPointIndex. Edits to physical constants
' end in ResetUnits, which rebuilds labels, formats, scales and bounds.
Option Strict Off
Option Explicit On

Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials.EventArg
Imports MyControls

Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checking the box sets up a one-cell annotation table, draws markers on the line and turns on
    ''' data hotspots, so a click on a point raises graSetMeniscus_PeDataHotSpot. Unchecking undoes
    ''' all three. Any pending automatic jitter is applied first so the points shown are the aligned
    ''' ones.
    ''' </summary>
    Private Sub chkIDScans_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIDScans.CheckedChanged
        If mblnSettingButtons Then Exit Sub
        If mblnAutoJitterPending Then DoPendingAutoJitter()
        If chkIDScans.Checked Then
            With graSetMeniscus
                ' Working selects table 0, so the settings below apply to that table.
                .PeAnnotation.Table.Working = 0
                .PeAnnotation.Table.Columns = 1
                .PeAnnotation.Table.Rows = 1
                .PeAnnotation.Table.Justification(0, 0) = Gigasoft.ProEssentials.Enums.TAJustification.Center
                .PeAnnotation.Table.Location = SGraphTALocation.InsideAxis
                .PeAnnotation.Table.ColumnWidth(0) = 30
                .PeAnnotation.Table.Border = TABorder.DropShadow
                .PeAnnotation.Table.Show = True
                .PePlot.Method = Gigasoft.ProEssentials.Enums.SGraphPlottingMethod.PointsPlusLine
                ' The wait cursor covers only the Refresh, which redraws every point with markers.
                Cursor = Cursors.WaitCursor
                .PeUserInterface.HotSpot.Data = True
                .Refresh()
                lblUserPrompt.Text = "Click on any data point to identify it"
                Cursor = Cursors.Default
            End With
        Else
            graSetMeniscus.PeAnnotation.Table.Show = False
            graSetMeniscus.PeUserInterface.HotSpot.Data = False
            graSetMeniscus.PePlot.Method = SGraphPlottingMethod.Line
            graSetMeniscus.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Deletion takes two clicks on the same point. Each click shows the point's subset label and
    ''' coordinates in the table, then stores its subset and point index. Only when a click matches
    ''' the stored pair does the delete dialog chain start. For example, clicking subset 2, point 15
    ''' stores (2,15); clicking it again asks for deletion. Because the pair is stored after every
    ''' click, including after a deletion, the next click at that same index position goes straight
    ''' to the question.
    ''' </summary>
    Private Sub graSetMeniscus_PeDataHotSpot(ByVal eventSender As System.Object, ByVal e As Gigasoft.ProEssentials.EventArg.DataHotSpotEventArgs) Handles graSetMeniscus.PeDataHotSpot
        Dim i, j As Integer
        Dim strTemp As String
        strTemp = ""
        With graSetMeniscus
            .PeAnnotation.Table.Text(0, 0) = .PeString.SubsetLabels(e.SubsetIndex) & " [" & Format(.PeData.X(e.SubsetIndex, e.PointIndex)) & " , " & Format(.PeData.Y(e.SubsetIndex, e.PointIndex)) & "]"
        End With
        If e.SubsetIndex = mintLastDeletedSetIndex And e.PointIndex = mintLastDeletedPointIndex Then
            ' The log text is built before the points shift, so it records the deleted point's own
            ' coordinates. SetMap translates the graph subset into an index into ScanList.
            strTemp = "The data point at X = " & Format(graSetMeniscus.PeData.X(e.SubsetIndex, e.PointIndex)) & ", Y = " & Format(graSetMeniscus.PeData.Y(e.SubsetIndex, e.PointIndex)) & "from scan " & Fit.Data.Scans.ScanList(Fit.Data.Scans.SetMap(e.SubsetIndex)) & " was deleted from memory"
            If MsgBox("Do you want to delete the selected data point (it will not be used within this analysis window)?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, TheProgram) = MsgBoxResult.Yes Then
                If MsgBox("Do you also want to remove the selected data point from its scan file (you will be given the choice of doing this reversibly or permanently)?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, TheProgram) = MsgBoxResult.Yes Then
                    ' Both answers here also change the raw scan (third argument True). The fourth
                    ' argument chooses between removing the point (False) and only marking it as
                    ' bad (True), as the prompt describes.
                    If MsgBox("Do you want this point totally removed from its scan file (the only option that works with SEDFIT/SEDPHAT) [answer Yes], or just temporarily marked as bad (works with DCDT+, SVEDBERG, HETEROANALYSIS, SEDANAL) [answer No]? If you answer Yes then the original file will be renamed with an added '.bak' extension to backup the unaltered raw data.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, TheProgram) = MsgBoxResult.Yes Then
                        DeletePointFromRawArrays(e.SubsetIndex, e.PointIndex, True, False)
                        AddtoLog(strTemp & "and also from the raw scan.")
                    Else
                        DeletePointFromRawArrays(e.SubsetIndex, e.PointIndex, True, True)
                        AddtoLog(strTemp & "and also marked as bad in the raw scan using the 'UConn convention'.")
                    End If
                Else
                    ' Memory-only deletion: the scan file is left untouched.
                    DeletePointFromRawArrays(e.SubsetIndex, e.PointIndex, False, False)
                    AddtoLog(strTemp & ".")
                End If
                ' Moves every later point of this subset one slot left, over the deleted one. With
                ' Points = 100 and point 40 deleted, slots 41..99 are copied into 40..98. Points
                ' itself is not reduced, so slot 99 keeps its old value. Other subsets are not
                ' touched.
                For i = e.PointIndex To graSetMeniscus.PeData.Points - 2
                    j = i + 1
                    graSetMeniscus.PeData.X(e.SubsetIndex, i) = graSetMeniscus.PeData.X(e.SubsetIndex, j)
                    graSetMeniscus.PeData.Y(e.SubsetIndex, i) = graSetMeniscus.PeData.Y(e.SubsetIndex, j)
                Next i
                Fit.DataLoaded = False
                ' Re-asserts the check state under the guard flag, so chkIDScans_CheckedChanged
                ' does not rebuild the table and wipe the "deleted" text set next.
                mblnSettingButtons = True
                chkIDScans.Checked = True
                mblnSettingButtons = False
                graSetMeniscus.PeAnnotation.Table.Text(0, 0) = "deleted " & graSetMeniscus.PeAnnotation.Table.Text(0, 0)
                graSetMeniscus.Refresh()
            Else
                ' User declined: the table goes back to the plain label and coordinates.
                With graSetMeniscus
                    .PeAnnotation.Table.Text(0, 0) = .PeString.SubsetLabels(e.SubsetIndex) & " [" & Format(.PeData.X(e.SubsetIndex, e.PointIndex)) & " , " & Format(.PeData.Y(e.SubsetIndex, e.PointIndex)) & "]"
                End With
            End If
        Else
            ' First click on a point; only the prompt changes here.
            lblUserPrompt.Text = "Click the same point again if you want to delete it."
        End If
        mintLastDeletedSetIndex = e.SubsetIndex
        mintLastDeletedPointIndex = e.PointIndex
    End Sub

#Region "Methods Startup"
    ''' <summary>
    ''' Cascades the window from the main form's slot index. The step is the height of the
    ''' non-client area minus 6 pixels, and Top and Left get the same offset. For example, Height
    ''' 600 and ClientSize.Height 570 give a step of 24, so slot 2 gives Top = Left = 48.
    ''' </summary>
    Friend Sub PositionForm()

        ' this routine positions a new window to the proper location

        Dim intOffset As Integer
        Dim tallness As Integer

        CascadeIndex = -1
        CascadeIndex = gfrmMainForm.FindCascadePosition
        tallness = (Height - ClientSize.Height) - 6
        intOffset = CascadeIndex * tallness
        Top = intOffset : Left = Top

    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Runs on every show, not only the first, so a window hidden and shown again is placed at its
    ''' cascade slot once more.
    ''' </summary>
    Private Sub frmWBMain_VisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then PositionForm()
    End Sub
#End Region

#Region "Page 3 Event Handlers"
    ''' <summary>
    ''' Manual and automatic jitter are mutually exclusive. Checking this box clears the automatic
    ''' box under the guard, sets DoMatch to -1, and draws the raw data with the gray alignment bars
    ''' for the user to drag. Unchecking sets DoMatch back to 0 and redisplays the scans. Either way
    ''' the fit data is invalidated, because the alignment of the scans has changed.
    ''' </summary>
    Private Sub chkJitterManual_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkJitterManual.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub
        If mblnAutoJitterPending Then DoPendingAutoJitter()
        If Not chkJitterManual.Checked Then
            Fit.Data.Scans.DoMatch = 0
            ' CheckFringeShift can change FringeShiftOn, so the flag is read again on the next
            ' line, not in an Else.
            If Fit.Data.Scans.FringeShiftOn Then CheckFringeShift()
            If Not Fit.Data.Scans.FringeShiftOn Then
                ' Without fringe shift, the shifted view has nothing to show, so it is disabled
                ' and, if needed, unchecked under the guard.
                chkShifted.Enabled = False
                If chkShifted.Checked Then
                    mblnSettingButtons = True
                    chkShifted.Checked = False
                    mblnSettingButtons = False
                End If
            End If
            DisplayAllScans()
        Else
            mblnSettingButtons = True
            chkJitterAuto.Checked = False
            mblnSettingButtons = False
            Fit.Data.Scans.DoMatch = -1
            GraphAllRawData(True, True, graSetMeniscus)
            lblUserPrompt.Text = "Drag gray bars to alignment position; with SHIFT key to move separately"
            ' Records that a drag on the graph is expected, and moves focus to the graph so SHIFT
            ' and mouse input go there.
            mblnGraphInteractionIsPending = True
            graSetMeniscus.Focus()
        End If
        Fit.InvalidateFitData()
    End Sub

    ''' <summary>
    ''' Unlike the manual handler, this one does not run pending automatic jitter first: checking it
    ''' runs AutoJitter directly. Both branches end by invalidating the fit data and redrawing the
    ''' scans.
    ''' </summary>
    Private Sub chkJitterAuto_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkJitterAuto.CheckedChanged
        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub
        If Not chkJitterAuto.Checked Then
            Fit.Data.Scans.DoMatch = 0
            ' ReDim without Preserve makes a new Offset array of MaxScans elements, all zero,
            ' which discards every scan offset the automatic correction found.
            ReDim gscnCurrentScans.Offset(gscnCurrentScans.MaxScans - 1)
            AddtoLog("Automatic jitter correction turned off.")
            If Not Fit.Data.Scans.FringeShiftOn Then
                chkShifted.Enabled = False
                If chkShifted.Checked Then
                    mblnSettingButtons = True
                    chkShifted.Checked = False
                    mblnSettingButtons = False
                End If
            End If
        Else
            mblnSettingButtons = True
            chkJitterManual.Checked = False
            mblnSettingButtons = False
            AutoJitter()
            ' The log records the MatchLeft..MatchRight window that AutoJitter used, in cm,
            ' followed by any fringe shift result.
            AddtoLog("Automatic jitter correction performed in the region from " & Format(Fit.Data.Scans.MatchLeft) & " to " & Format(Fit.Data.Scans.MatchRight) & " cm.")
            LogFringeShift()
            chkShifted.Enabled = True
            Fit.DataLoaded = False
        End If
        Fit.InvalidateFitData()
        DisplayAllScans()
    End Sub
#End Region

#Region "Startup Event Handlers"
    ''' <summary>
    ''' The data-type and cell frames can be edited only while preselection is checked.
    ''' </summary>
    Private Sub chkPreselect_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPreselect.CheckedChanged
        If IsInitializing Then Exit Sub
        If chkPreselect.Checked Then
            fraDataType.Enabled = True
            fraCell.Enabled = True
        Else
            fraDataType.Enabled = False
            fraCell.Enabled = False
        End If
    End Sub
#End Region

#Region "Navigation Event Handlers"
    ''' <summary>
    ''' Each page menu item passes its own page number to SetButtons; mnuPage6 maps to 6 even though
    ''' its handler sits between pages 1 and 2.
    ''' </summary>
    Private Sub mnuPage0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPage0.Click
        SetButtons(0)
    End Sub

    Private Sub mnuPage1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPage1.Click
        SetButtons(1)
    End Sub

    Private Sub mnuPage6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPage6.Click
        SetButtons(6)
    End Sub

    Private Sub mnuPage2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPage2.Click
        SetButtons(2)
    End Sub

    Private Sub mnuPage3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPage3.Click
        SetButtons(3)
    End Sub

    Private Sub mnuPage4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPage4.Click
        SetButtons(4)
    End Sub

    Private Sub mnuPage5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPage5.Click
        SetButtons(5)
    End Sub


    ''' <summary>
    ''' Rebuilds the navigation menu each time it opens. Save is enabled only when IsDirty is set.
    ''' Close-all-but-this needs UBound &gt; 0, that is, at least two open analysis forms in the
    ''' zero-based array. Pages 0 through CurrentStep are enabled and later pages disabled, and only
    ''' the current page is checked. For example, CurrentStep = 3 enables pages 0–3 and disables
    ''' 4–6. A CurrentStep outside 0..6 leaves the enabled states unchanged and checks nothing.
    ''' </summary>
    Private Sub mnuNavigationContext_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mnuNavigationContext.Opening
        If IsInitializing Then Exit Sub
        If IsDirty Then mnuFileSave.Enabled = True Else mnuFileSave.Enabled = False
        If UBound(gfrmMainForm.frmFormMainArray) > 0 Then mnuCloseAllButThis.Enabled = True Else mnuCloseAllButThis.Enabled = False

        mnuPage0.Checked = False
        mnuPage1.Checked = False
        mnuPage2.Checked = False
        mnuPage3.Checked = False
        mnuPage4.Checked = False
        mnuPage5.Checked = False
        mnuPage6.Checked = False
        Select Case CurrentStep
            Case 0
                mnuPage0.Checked = True
                mnuPage0.Enabled = True
                mnuPage1.Enabled = False
                mnuPage2.Enabled = False
                mnuPage3.Enabled = False
                mnuPage4.Enabled = False
                mnuPage5.Enabled = False
                mnuPage6.Enabled = False
            Case 1
                mnuPage1.Checked = True
                mnuPage0.Enabled = True
                mnuPage1.Enabled = True
                mnuPage2.Enabled = False
                mnuPage3.Enabled = False
                mnuPage4.Enabled = False
                mnuPage5.Enabled = False
                mnuPage6.Enabled = False
            Case 2
                mnuPage2.Checked = True
                mnuPage0.Enabled = True
                mnuPage1.Enabled = True
                mnuPage2.Enabled = True
                mnuPage3.Enabled = False
                mnuPage4.Enabled = False
                mnuPage5.Enabled = False
                mnuPage6.Enabled = False
            Case 3
                mnuPage3.Checked = True
                mnuPage0.Enabled = True
                mnuPage1.Enabled = True
                mnuPage2.Enabled = True
                mnuPage3.Enabled = True
                mnuPage4.Enabled = False
                mnuPage5.Enabled = False
                mnuPage6.Enabled = False
            Case 4
                mnuPage4.Checked = True
                mnuPage0.Enabled = True
                mnuPage1.Enabled = True
                mnuPage2.Enabled = True
                mnuPage3.Enabled = True
                mnuPage4.Enabled = True
                mnuPage5.Enabled = False
                mnuPage6.Enabled = False
            Case 5
                mnuPage5.Checked = True
                mnuPage0.Enabled = True
                mnuPage1.Enabled = True
                mnuPage2.Enabled = True
                mnuPage3.Enabled = True
                mnuPage4.Enabled = True
                mnuPage5.Enabled = True
                mnuPage6.Enabled = False
            Case 6
                mnuPage6.Checked = True
                mnuPage0.Enabled = True
                mnuPage1.Enabled = True
                mnuPage2.Enabled = True
                mnuPage3.Enabled = True
                mnuPage4.Enabled = True
                mnuPage5.Enabled = True
                mnuPage6.Enabled = True
        End Select
        ' And binds tighter than Or, so page 6 is enabled when a simulation function has been
        ' computed or any fit has completed. This overrides the Select above: it can disable page
        ' 6 at step 6 and enable it at earlier steps.
        If Fit.FunctionComputed And Fit.IsSimulation Or Fit.FitCompleted Then
            mnuPage6.Enabled = True
        Else : mnuPage6.Enabled = False
        End If
        If Fit.IsSimulation Then mnuPage6.Text = "Graph Simulation Results" Else mnuPage6.Text = "Graph Fit Results"
    End Sub
#End Region

    ''' <summary>
    ''' Val reads the leading number in the text, and non-numeric text reads as 0. Out-of-range text
    ''' is clamped to the nearest limit, and Cancel keeps focus in the box. For example, Minimum 1
    ''' and text "0" gives a beep, Value 1, and focus stays.
    ''' </summary>
    Private Sub spnCell_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles spnCell.Validating
        If Val(spnCell.Text) < spnCell.Minimum Then
            Beep()
            spnCell.Value = spnCell.Minimum
            eventArgs.Cancel = True
        ElseIf Val(spnCell.Text) > spnCell.Maximum Then
            Beep()
            spnCell.Value = spnCell.Maximum
            eventArgs.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Same clamp-and-cancel rule as spnCell, applied to the load-every-N spinner.
    ''' </summary>
    Private Sub spnLoadEveryN_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles spnLoadEveryN.Validating
        If Val(spnLoadEveryN.Text) < spnLoadEveryN.Minimum Then
            Beep()
            spnLoadEveryN.Value = spnLoadEveryN.Minimum
            eventArgs.Cancel = True
        ElseIf Val(spnLoadEveryN.Text) > spnLoadEveryN.Maximum Then
            Beep()
            spnLoadEveryN.Value = spnLoadEveryN.Maximum
            eventArgs.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Same clamp-and-cancel rule, applied to the species count spinner.
    ''' </summary>
    Private Sub spnSpecies_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles spnSpecies.Validating
        If Val(spnSpecies.Text) < spnSpecies.Minimum Then
            Beep()
            spnSpecies.Value = spnSpecies.Minimum
            eventArgs.Cancel = True
        ElseIf Val(spnSpecies.Text) > spnSpecies.Maximum Then
            Beep()
            spnSpecies.Value = spnSpecies.Maximum
            eventArgs.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Commits a typed initial guess to Fit.Parms only after format, range and bound checks. Every
    ''' rejection returns focus to the box through Error_Value. If the fit was just aborted, the box
    ''' is refreshed from the stored value and WasAborted is cleared, and the typed text is ignored.
    ''' </summary>
    Private Sub txtParmGuess_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer = Array.IndexOf(txtParmGuess, eventSender)
        Dim intParmIndex As Integer
        Dim sngTempValue As Double
        Dim strFormat As String

        If mblnSettingButtons Then Exit Sub
        ' From here on, any runtime error skips to the next statement instead of leaving the
        ' handler.
        On Error Resume Next

        ' The sender's place in txtParmGuess selects the text box, and its Tag holds the parameter index.
        intParmIndex = CShort(Val(txtParmGuess(Index).Tag))
        Unhighlight(txtParmGuess(Index))
        strFormat = StripForm(Fit.ParmFormats(intParmIndex))
        If Fit.WasAborted = False Then
            ' Non-numeric text is replaced by the current stored value, converted to external
            ' units and formatted.
            If Not IsNumeric(txtParmGuess(Index).Text) Then
                txtParmGuess(Index).Text = Format(Fit.IntToExt(Fit.Parms(intParmIndex), intParmIndex), strFormat)
                GoTo Error_Value
            End If
            sngTempValue = txtParmGuess(Index).Text
            ' A magnitude beyond 1E+38 is rejected with a message. The text is left as typed so
            ' the user can correct it.
            If sngTempValue > 1.0E+38 Or sngTempValue < -1.0E+38 Then
                MsgBox("The value you input for " & Fit.ParmLabels(intParmIndex) & " is outside the range for single precision values.  Try again.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, TheProgram & " - Parameter Out of Bounds")
                GoTo Error_Value
            Else
                If sngTempValue < (Fit.ParmBounds(intParmIndex, 0)) Then
                    ' DefaultButton2 makes No the default answer. On No, the box shows the bound,
                    ' but Fit.Parms is not changed because the code jumps to Error_Value.
                    If MsgBox("The value of " & Fit.ParmLabels(intParmIndex) & " is below the current lower bound of " & Format(Fit.ParmBounds(intParmIndex, 0), Fit.ParmFormats(intParmIndex)) & ".  Do you want to use the new value anyway?", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, TheProgram & " - Parameter Out of Bounds") = MsgBoxResult.No Then
                        txtParmGuess(Index).Text = Format(Fit.ParmBounds(intParmIndex, 0), strFormat)
                        GoTo Error_Value
                    End If
                End If
                If sngTempValue > (Fit.ParmBounds(intParmIndex, 1)) Then
                    If MsgBox("The value of " & Fit.ParmLabels(intParmIndex) & " is above the current upper bound of " & Format(Fit.ParmBounds(intParmIndex, 1), Fit.ParmFormats(intParmIndex)) & ".  Do you want to use the new value anyway?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, TheProgram & " - Parameter Out of Bounds") = MsgBoxResult.No Then
                        txtParmGuess(Index).Text = Format(Fit.ParmBounds(intParmIndex, 1), strFormat)
                        GoTo Error_Value
                    End If
                End If
                ' Commits only when the text differs from the formatted current value. So retyping
                ' what is already shown, even with more digits than the format keeps, changes
                ' nothing. For example, with format "0.00" and a stored value of 1.234 shown as
                ' "1.23", typing 1.23 is not treated as a change. A real change converts to
                ' internal units, clears fit results, marks the document dirty, logs, and rechecks
                ' the sequence.
                If txtParmGuess(Index).Text <> Format(Fit.IntToExt(Fit.Parms(intParmIndex), intParmIndex), strFormat) Then
                    Fit.Parms(intParmIndex) = Fit.ExtToInt(sngTempValue, intParmIndex)
                    Fit.InvalidateFitResults()
                    IsDirty = True
                    AddtoLog("The value of parameter " & Fit.ParmLabels(intParmIndex) & " was changed to " & txtParmGuess(Index).Text & ".")
                    CheckSequenceStatus()
                End If
            End If
        Else
            txtParmGuess(Index).Text = Format(Fit.IntToExt(Fit.Parms(intParmIndex), intParmIndex), strFormat)
            Fit.WasAborted = False
        End If
        Exit Sub

Error_Value:
        txtParmGuess(Index).Focus()
        Exit Sub

    End Sub


    ''' <summary>
    ''' The species index is the number after "_txtVBarInput_" in the sender's name;
    ''' "_txtVBarInput_3" gives 3. The text is reformatted to four decimals before parsing, so the
    ''' value used is rounded. Zero or negative values are refused and focus returns, with the text
    ''' left as it is.
    ''' </summary>
    Private Sub txtVBarInput_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtVBarInput_4.Leave, _txtVBarInput_3.Leave, _txtVBarInput_2.Leave, _txtVBarInput_0.Leave, _txtVBarInput_1.Leave, _txtVBarInput_5.Leave
        Dim Index As String = CType(eventSender, Control).Name
        Dim intSpecies As Integer = Integer.Parse(Index.Substring("_txtVBarInput_".Length))
        Dim intSpeciesCounter As Integer
        Dim sngTempVbar As Single
        Dim sngOrigVbar As Single = Fit.Data.Vbar(intSpecies)
        Unhighlight(txtVBarInput(intSpecies))
        txtVBarInput(intSpecies).Text = Format(CvSng(txtVBarInput(intSpecies).Text), "0.0000")
        sngTempVbar = CvSng(txtVBarInput(intSpecies).Text)
        If sngTempVbar <= 0 Then
            Beep()
            MsgBox("You must enter a positive, non-zero value for v-bar", MsgBoxStyle.Exclamation, TheProgram)
            txtVBarInput(intSpecies).Focus()
        Else
            ' The value is stored only when its relative change exceeds 1E-5. For example, 0.7300
            ' against 0.73 is ignored, while 0.7301 gives about 1.4E-4 and is stored.
            If Math.Abs(sngOrigVbar - sngTempVbar) / sngOrigVbar > 0.00001 Then
                Fit.Data.Vbar(intSpecies) = sngTempVbar
                ' With the shared-v-bar box checked, the new value is copied to every other
                ' species, both in Fit.Data and in its text box.
                If chkUseSameVbar.CheckState = Windows.Forms.CheckState.Checked Then
                    For intSpeciesCounter = 0 To Fit.MaxSpecies - 1
                        If intSpeciesCounter <> intSpecies Then Fit.Data.Vbar(intSpeciesCounter) = Fit.Data.Vbar(intSpecies)
                        If intSpeciesCounter <> intSpecies Then txtVBarInput(intSpeciesCounter).Text = Format(Fit.Data.Vbar(intSpecies), "0.0000")
                    Next intSpeciesCounter
                    AddtoLog("The vbar for all species was changed to " & txtVBarInput(intSpecies).Text & "mL/g.")
                Else
                    AddtoLog("The vbar for species " & Format(intSpecies + 1) & " was changed to " & txtVBarInput(intSpecies).Text & "mL/g.")
                End If
                ResetUnits()
                SaveLastSample()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Refuses zero or negative density and restores the stored value. A valid entry is displayed
    ''' with six decimals. The stored value is the unrounded parsed number, saved only when it
    ''' changes by more than 1E-5 relative.
    ''' </summary>
    Private Sub txtDensityInput_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDensityInput.Leave
        Dim sngTempDensity As Single
        Dim sngOrigDensity As Single = Fit.Data.SolventDensity
        Unhighlight(txtDensityInput)
        sngTempDensity = CvSng(txtDensityInput.Text)
        If sngTempDensity <= 0 Then
            Beep()
            MsgBox("You must enter a positive, non-zero value for solvent density", MsgBoxStyle.Exclamation, TheProgram)
            txtDensityInput.Text = Format(Fit.Data.SolventDensity, "0.000000")
            txtDensityInput.Focus()
        Else
            txtDensityInput.Text = Format(sngTempDensity, "0.000000")
            If Math.Abs(sngTempDensity - sngOrigDensity) / sngOrigDensity > 0.00001 Then
                Fit.Data.SolventDensity = sngTempDensity
                ResetUnits()
                SaveLastSample()
                AddtoLog("Solvent density changed to " & txtDensityInput.Text & " g/mL.")
                If Fit.Data.IsS20w Then
                    MsgBox("Since you have altered the solvent density, please re-confirm the data used for converting to s(20,w) units in the following dialog box.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, TheProgram)
                    ' Turning the s(20,w) box off and then on without the guard runs its handler,
                    ' which brings up the conversion dialog the message refers to.
                    chkConvertS20w.Checked = False
                    chkConvertS20w.Checked = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only -20 to 40 (inclusive) is accepted. Outside that range the old value comes back with a
    ''' beep and no message.
    ''' </summary>
    Private Sub txtTempInput_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTempInput.Leave
        Dim sngTempTemp As Single
        Dim sngOrigTemp As Single
        sngOrigTemp = Fit.Data.Scans.SampleTemp
        'Test Range
        Unhighlight(txtTempInput)
        sngTempTemp = CvSng(txtTempInput.Text)
        If sngTempTemp < -20 Or sngTempTemp > 40 Then
            Beep()
            txtTempInput.Text = Format(Fit.Data.Scans.SampleTemp, "#0.0")
            txtTempInput.Focus()
        Else
            txtTempInput.Text = Format(sngTempTemp, "#0.0")
            ' SampleTemp is set from the one-decimal text even when the change is too small to
            ' count, so the stored temperature is always the rounded display value.
            Fit.Data.Scans.SampleTemp = txtTempInput.Text
            ' The relative change is taken against the absolute old temperature; only a change
            ' larger than 1E-5 relative resets units and logs.
            If Math.Abs(sngTempTemp - sngOrigTemp) / Math.Abs(sngOrigTemp) > 0.00001 Then
                ResetUnits()
                AddtoLog("The sample temperature was changed to " & txtTempInput.Text & " C.")
                If Fit.Data.IsS20w Then
                    MsgBox("Since you have altered the recorded sample temperature, please re-confirm the data used for converting to s(20,w) units in the following dialog box.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, TheProgram)
                    chkConvertS20w.Checked = False
                    chkConvertS20w.Checked = True
                End If
            End If
        End If


        Exit Sub

    End Sub

    ''' <summary>
    ''' A right-click on the form, either tab page or any of the seven panels opens the navigation
    ''' menu at the event's X,Y position.
    ''' </summary>
    Private Sub frmWBMain_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, _tabFitMon_TabPage0.MouseUp, _tabFitMon_TabPage1.MouseUp, Panel0.MouseUp, Panel1.MouseUp, Panel2.MouseUp, Panel3.MouseUp, Panel4.MouseUp, Panel5.MouseUp, Panel6.MouseUp
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            mnuNavigationContext.Show(Me, New Point(eventArgs.X, eventArgs.Y))
        End If
    End Sub

    ''' <summary>
    ''' Called after v-bar, density or temperature changes. It rebuilds the labels, parameter
    ''' formats, scale table and bounds, in that order, then marks the analysis as changed.
    ''' </summary>
    Private Sub ResetUnits()
        EstablishLabels()
        SetParmFormats()
        SetScaleTable()
        SetParmBounds()
        IsDirty = True
    End Sub

    ''' <summary>
    ''' Fires once per message. It stops itself and blanks the prompt.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        lblUserPrompt.Text = ""
    End Sub


    ''' <summary>
    ''' Each prompt change (outside initialization and guarded updates) restarts Timer1. Stopping
    ''' before starting resets the interval, so a new message gets the full time.
    ''' </summary>
    Private Sub lblUserPrompt_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblUserPrompt.TextChanged
        If Me.IsInitializing Or mblnSettingButtons Then Exit Sub
        If Timer1.Enabled Then Timer1.Stop()
        Timer1.Start()
    End Sub
    ''' <summary>
    ''' Stores the data type as a code: 1 for interference, 2 for fluorescence, 0 otherwise.
    ''' Interference wins if both flags are set. The code is written both to the main form and to
    ''' My.Settings.
    ''' </summary>
    Private Sub SaveLastDataType()
        Dim shtDataType As Short
        If Fit.Data.Scans.Interference Then
            shtDataType = 1
        ElseIf Fit.Data.Scans.Fluorescence Then
            shtDataType = 2
        Else
            shtDataType = 0
        End If
        gfrmMainForm.LastDataType = shtDataType
        My.Settings.LastDataType = shtDataType
    End Sub


End Class
