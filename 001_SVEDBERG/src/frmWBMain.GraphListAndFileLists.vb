Option Strict Off
Option Explicit On

Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form

    Sub GraphFromList(ByVal index As Integer)
        'Handles click or double click on item in list of graphs that start with "Data" section.
        'Allows selection of graphing options; redundant for single species fits.

        On Error GoTo ErrorHandler
        Dim Species As Integer

        ' The list has one entry more than the graph cases, so its positions are remapped
        ' before anything else: positions 0 to 3 keep their number, position 4 becomes 9
        ' (histogram bitmap), and positions 5 and up move down by one. For example, list
        ' position 6 is handled as case 5, the extended-range plot of all scans.
        If index > 3 Then
            If index = 4 Then
                index = 9
            Else
                index = index - 1
            End If
        End If

        mblnSettingButtons = True

        'Set up buttons

        If index = 3 Then
            ' For the bitmap the checkbox means color versus grayscale, so it is loaded from
            ' BitmapInColor rather than from ColorsVaried.
            chkVaryColors.Checked = Fit.GraphOptions.BitmapInColor
        Else
            chkVaryColors.Checked = Fit.GraphOptions.ColorsVaried
        End If


        mblnSettingButtons = False
        chkVaryColors.Refresh()

        'Remember if graph index is important, as the "every Nth point" should be
        'turned off for the "every scan, all points" graph

        If index <> 4 And index <> 5 Then
            If mblnForcedEveryN = True Then
                'The "every Nth point" is forced into place... reset it
                mblnSettingButtons = True 'to avoid spurious calls
                chkEveryNth.Enabled = True
                Fit.GraphOptions.DisplayEveryN = mblnSaveEveryN
                chkEveryNth.Checked = mblnSaveEveryN
                ' Value is assigned before Minimum is put back to 2, so mintSaveN must lie
                ' within whatever Minimum is in force at that moment. Otherwise NumericUpDown
                ' raises ArgumentOutOfRangeException and control passes to ErrorHandler.
                spnGraphEveryN.Value = mintSaveN
                spnGraphEveryN.Minimum = 2
                Fit.GraphOptions.N = mintSaveN
                spnGraphEveryN.Enabled = True
                mblnSettingButtons = False
                mblnForcedEveryN = False
            End If
        End If


        'Various choices for a single scan plot
        If Fit.GraphOptions.ShowSingleScan Then
            chkVaryColors.Text = "&Use color"
            ToolTip1.SetToolTip(chkVaryColors, "Use colors to distinguish different traces; turn off for a black/white graph")
            chkVaryColors.Refresh()

            ' In single-scan mode this variable holds the chosen scan, ScanChoice, and is
            ' passed as the first argument to the single-scan graph routines.
            Species = Fit.GraphOptions.ScanChoice 'we want to change the minimum of the scan number spinbox, but otherwise leave it alone

            Select Case index
                Case 0 'observed/calculated plot
                    If Fit.DoTIN Then 'option to remove TIN from both observed and calculated plots
                        If chkRemoveTIN.Checked Then
                            ' TIN is either subtracted from the data or drawn as an extra
                            ' trace, never both. Cases that set only ShowExtraData leave
                            ' AdjustData as the previous graph left it.
                            Fit.GraphOptions.AdjustData = True
                            Fit.GraphOptions.ShowExtraData = False
                        Else
                            Fit.GraphOptions.AdjustData = False
                            Fit.GraphOptions.ShowExtraData = True
                        End If
                        Fit.GraphOptions.ExtraData = Fit.TIN
                        Fit.GraphOptions.ExtraLabel = "TIN"
                    Else
                        Fit.GraphOptions.ShowExtraData = False
                    End If
                    Fit.GraphYSet(Species, 1, 0, 0, 0, 0, 0, 0, -1, -1, 0, graVarious)

                Case 1 'observed/calculated with extended range
                    If Fit.DoTIN Then 'option to remove TIN from both observed and calculated plots
                        If chkRemoveTIN.Checked Then
                            Fit.GraphOptions.ShowExtraData = False
                        Else
                            Fit.GraphOptions.ShowExtraData = True
                        End If
                        ' The extended TIN is computed only once and then reused while
                        ' ExtendedTINExists is true.
                        If Not Fit.ExtendedTINExists Then Fit.CalcExtendedTIN()
                        Fit.GraphOptions.ExtraData = Fit.ExtendedTIN
                    Else
                        Fit.GraphOptions.ShowExtraData = False
                    End If
                    GraphExtendedOverlaySet(Species, 0, graVarious)

                Case 2 'Mosaic
                    chkVaryColors.Enabled = False 'there is no need to draw colors -- they have to be in color
                    Fit.ResidualPlot1Set(Species, 0, 0, Fit.TheXLabel, 0, graVarious)

                Case 3 'Bitmap
                    ToolTip1.SetToolTip(chkVaryColors, "Use a color gradient to mark the residual magnitudes; turn off for grayscale")
                    chkEveryNth.Enabled = False
                    spnGraphEveryN.Enabled = False
                    ' DoEvents lets the wait cursor appear before the bitmap is built on the
                    ' UI thread. It also lets other queued events run at that point.
                    Me.UseWaitCursor = True
                    Application.DoEvents()
                    Fit.ResidualPlotBitmap2(Fit.TheXLabel, "", graVarious)
                    Me.UseWaitCursor = False

                Case 4 'All scans, every point
                    chkSingleScan.Enabled = False 'force multiplot functionality
                    chkSingleScan.Checked = False 'turn off single-scan designation
                    ' Above 80 scans, plotting every point of every scan is slow, so
                    ' every-Nth-point display is forced.
                    If Fit.NSets > 80 Then
                        'graph is slow ... option forced to reduce number of data points plotted.
                        SetForcedEveryNDisplay()
                    End If

                    If Fit.DoTIN Then 'option to remove TIN from both observed and calculated plots
                        If chkRemoveTIN.Checked Then
                            Fit.GraphOptions.ShowExtraData = False
                        Else
                            Fit.GraphOptions.ShowExtraData = True
                        End If
                        Fit.GraphOptions.ExtraData = Fit.TIN
                        Fit.GraphOptions.ExtraLabel = "TIN"
                    Else
                        Fit.GraphOptions.ShowExtraData = False
                    End If

                    Fit.GraphY(3, False, False, 0, 0, 0, 0, -1, -1, 0, graVarious)

                Case 5 'All scans with all points, extended range
                    chkSingleScan.Enabled = False 'force multiplot functionality
                    chkSingleScan.Checked = False 'turn off single-scan designation
                    If Fit.NSets > 80 Then
                        'graph is slow ... option forced to reduce number of data points plotted.
                        SetForcedEveryNDisplay()
                    End If

                    If Fit.DoTIN Then 'option to remove TIN from both observed and calculated plots
                        If chkRemoveTIN.Checked Then
                            Fit.GraphOptions.ShowExtraData = False
                        Else
                            Fit.GraphOptions.ShowExtraData = True
                        End If
                        If Not Fit.ExtendedTINExists Then Fit.CalcExtendedTIN()
                        Fit.GraphOptions.ExtraData = Fit.ExtendedTIN
                        Fit.GraphOptions.ExtraLabel = "TIN"
                    Else
                        Fit.GraphOptions.ShowExtraData = False
                    End If

                    GraphExtendedOverlay(True, False, graVarious)

                Case 6 'Residuals
                    If Fit.DoTIN Then 'option to remove TIN from both observed and calculated plots
                        'Both observed and calculated data are adjusted
                        If chkRemoveTIN.Checked Then
                            Fit.GraphOptions.AdjustData = True
                            Fit.GraphOptions.ShowExtraData = False
                        Else
                            Fit.GraphOptions.AdjustData = False
                            Fit.GraphOptions.ShowExtraData = True
                        End If
                        Fit.GraphOptions.ExtraData = Fit.TIN
                        Fit.GraphOptions.ExtraLabel = "TIN"
                    Else
                        Fit.GraphOptions.ShowExtraData = False
                    End If

                    Fit.GraphYSet(Species, 0, 0, 0, 0, 0, 0, 0, -1, -1, 0, graVarious)

                Case 7 'Weighted residuals
                    If Fit.DoTIN Then 'option to remove TIN from both observed and calculated plots
                        If chkRemoveTIN.Checked Then
                            Fit.GraphOptions.AdjustData = True
                            Fit.GraphOptions.ShowExtraData = False
                        Else
                            Fit.GraphOptions.AdjustData = False
                            Fit.GraphOptions.ShowExtraData = True
                        End If
                        Fit.GraphOptions.ExtraData = Fit.TIN
                        Fit.GraphOptions.ExtraLabel = "TIN"
                    Else
                        Fit.GraphOptions.ShowExtraData = False
                    End If

                    Fit.GraphYSet(Species, 2, 0, 0, 0, 0, 0, 0, -1, -1, 0, graVarious)

                Case 8 'Species
                    If Fit.NumSpecies = 1 Then
                        MsgBox("Species plots are only possible for multi-species fits.", 64, TheProgram)
                    Else
                        ' The scan spin box counts from 1, while GraphSpecies takes a
                        ' zero-based scan, so spin value 1 becomes 0.
                        GraphSpecies(CInt(spnScanNumber.Value - 1), graVarious)
                    End If
            End Select

            ' These enable settings run after the Select, so they replace any enable state set
            ' inside the cases, such as the mosaic disabling color.
            chkVaryPoints.Enabled = False
            If index = 8 Or index = 9 Then
                chkVaryColors.Enabled = False
            Else
                chkVaryColors.Enabled = True
            End If

            'No "every Nth point" for single scans
            chkEveryNth.Enabled = False
            spnGraphEveryN.Enabled = False

        Else 'plots to plot if "single scan" is not checked

            chkVaryColors.Text = "&Vary scan colors"
            ToolTip1.SetToolTip(chkVaryColors, "Vary colors for different scans; turn off for all scans black")
            chkVaryColors.Refresh()

            If index <> 2 Then 'restore residual spread option text if it has been changed
                chkRemoveTIN.Text = "Remove &TIN/RIN"
                ToolTip1.SetToolTip(chkRemoveTIN, "Subtract TIN and/or RIN from data that are graphed to give clean signals")
                chkRemoveTIN.Refresh()
            End If

            Select Case index
                Case 0 'observed-calculated data
                    If Fit.DoTIN Then 'Remove TIN from both observations and calculations
                        'Both observed and calculated data are adjusted

                        If chkRemoveTIN.Checked Then
                            Fit.GraphOptions.AdjustData = True
                            Fit.GraphOptions.ShowExtraData = False
                        Else
                            Fit.GraphOptions.AdjustData = False
                            Fit.GraphOptions.ShowExtraData = True
                        End If
                        Fit.GraphOptions.ExtraData = Fit.TIN
                        Fit.GraphOptions.ExtraLabel = "TIN"
                    Else
                        Fit.GraphOptions.ShowExtraData = False
                    End If
                    Fit.GraphY(1, False, False, 0, 0, 0, 0, -1, -1, 0, graVarious)

                Case 1
                    If Fit.DoTIN Then 'Remove TIN from both observations and calculations
                        'Both observed and calculated data are adjusted
                        If chkRemoveTIN.Checked Then
                            Fit.GraphOptions.ShowExtraData = False
                        Else
                            Fit.GraphOptions.ShowExtraData = True
                        End If
                        If Not Fit.ExtendedTINExists Then Fit.CalcExtendedTIN()
                        Fit.GraphOptions.ExtraData = Fit.ExtendedTIN
                        Fit.GraphOptions.ExtraLabel = "TIN"
                    Else
                        Fit.GraphOptions.ShowExtraData = False
                    End If
                    GraphExtendedOverlay(False, False, graVarious)

                Case 2 'residual plot: adjust option text
                    chkRemoveTIN.Text = "Spread &residuals"
                    ToolTip1.SetToolTip(chkRemoveTIN, "Vertically separate plots for different scans to reduce overlap")
                    chkRemoveTIN.Visible = True
                    chkRemoveTIN.Enabled = True
                    mblnSettingButtons = True
                    ' The guard keeps the checkbox handler from treating this load of
                    ' SpreadResiduals as a user change.
                    chkRemoveTIN.Checked = Fit.GraphOptions.SpreadResiduals
                    mblnSettingButtons = False

                    chkRemoveTIN.Refresh()
                    chkShowLegend.Visible = True
                    chkShowLegend.Enabled = True

                    ' For example, an RMS of 0.001234 is shown as "1.23E-3". The exponent sign
                    ' appears only when it is negative.
                    Fit.ResidualPlot(0, 0, 0, Fit.TheXLabel, "overall r.m.s. deviation = " & Format(Fit.RMS, "0.00E-0"), 0, graVarious)

                Case 3 'Bitmap
                    chkVaryColors.Text = "&Use color"
                    ToolTip1.SetToolTip(chkVaryColors, "Use a color gradient to mark the residual magnitudes; turn off for grayscale")
                    chkVaryColors.Refresh()
                    chkEveryNth.Enabled = False
                    spnGraphEveryN.Enabled = False
                    Me.UseWaitCursor = True
                    Application.DoEvents()
                    Fit.ResidualPlotBitmap2(Fit.TheXLabel, "", graVarious)
                    Me.UseWaitCursor = False

                Case 4 'All scans with all points, regular scale
                    If Fit.NSets > 80 Then 'check that multiplot is available if forced "every Nth point" is not used
                        SetForcedEveryNDisplay() 'number of data points must come from regular display
                    End If
                    If Fit.DoTIN Then 'Offer option to remove TIN from observations
                        If chkRemoveTIN.Checked Then
                            Fit.GraphOptions.ShowExtraData = False
                        Else
                            Fit.GraphOptions.ShowExtraData = True
                        End If
                        Fit.GraphOptions.ExtraData = Fit.TIN
                        Fit.GraphOptions.ExtraLabel = "TIN"
                    Else
                        Fit.GraphOptions.ShowExtraData = False
                    End If
                    If Fit.MaxCount < 1000 Then
                        chkVaryPoints.Enabled = True
                    Else
                        chkVaryPoints.Enabled = False
                    End If
                    Fit.GraphY(3, False, False, 0, 0, 0, 0, -1, -1, 0, graVarious)

                Case 5 'All scans, all points, extended range
                    If Fit.NSets > 80 Then 'check that multiplot is available if forced "every Nth point" is not used
                        SetForcedEveryNDisplay() 'number of data points must come from regular display
                    End If
                    If Fit.DoTIN Then 'Offer option to remove TIN from observations
                        If chkRemoveTIN.Checked Then
                            Fit.GraphOptions.ShowExtraData = False
                        Else
                            Fit.GraphOptions.ShowExtraData = True
                        End If
                        If Not Fit.ExtendedTINExists Then
                            Fit.CalcExtendedTIN()
                        End If
                        Fit.GraphOptions.ExtraData = Fit.ExtendedTIN
                        Fit.GraphOptions.ExtraLabel = "TIN"
                    Else
                        Fit.GraphOptions.ShowExtraData = False
                    End If
                    If Fit.MaxCount < 1000 Then
                        chkVaryPoints.Enabled = True
                    Else
                        chkVaryPoints.Enabled = False
                    End If

                    GraphExtendedOverlay(True, False, graVarious)

                Case 6 'all scans, no points

                    If Fit.DoTIN Then 'Offer option to remove TIN from observations
                        If chkRemoveTIN.Checked Then
                            Fit.GraphOptions.AdjustData = True
                            Fit.GraphOptions.ShowExtraData = False
                        Else
                            Fit.GraphOptions.AdjustData = False
                            Fit.GraphOptions.ShowExtraData = True
                        End If
                        Fit.GraphOptions.ExtraData = Fit.TIN
                        Fit.GraphOptions.ExtraLabel = "TIN"
                    Else
                        Fit.GraphOptions.ShowExtraData = False
                    End If
                    chkShowLegend.Enabled = False
                    chkVaryPoints.Enabled = False 'turn off varied point styles for whole-dataset plots
                    Fit.GraphY(0, False, False, 0, 0, 0, 0, -1, -1, 0, graVarious)
                Case 7 'all scans, no points, all scans weighted

                    chkShowLegend.Enabled = False
                    If Fit.DoTIN Then 'Offer option to remove TIN from observations
                        If chkRemoveTIN.Checked Then
                            Fit.GraphOptions.AdjustData = True
                            Fit.GraphOptions.ShowExtraData = False
                        Else
                            Fit.GraphOptions.AdjustData = False
                            Fit.GraphOptions.ShowExtraData = True
                        End If
                        Fit.GraphOptions.ExtraData = Fit.TIN
                        Fit.GraphOptions.ExtraLabel = "TIN"
                    Else
                        Fit.GraphOptions.ShowExtraData = False
                    End If
                    If Fit.MaxCount < 1000 Then
                        chkVaryPoints.Enabled = True
                    Else
                        chkVaryPoints.Enabled = False
                    End If
                    Fit.GraphY(2, False, False, 0, 0, 0, 0, -1, -1, 0, graVarious)

                Case 8 'residual plot: single scan
                    ' No graph is drawn for this entry. It only ticks the single-scan box.
                    chkSingleScan.Checked = True 'force selection of scan number
                    chkEveryNth.Enabled = False
                    spnGraphEveryN.Enabled = False
                Case 9 'residual plot: bitmap with histogram
                    Fit.ResidualPlotHistogram(0, graVarious)
            End Select

            'Allow Vary colors in next three lines
            chkVaryColors.Enabled = True
            ' This replaces the per-case enable choices for chkVaryPoints made above. The
            ' effective state comes from the index test and the point-count test further down.
            chkVaryPoints.Visible = True
            chkVaryPoints.Enabled = True
            chkShowLegend.Visible = True
            ' This also reads the graph that was just drawn. Legends are offered only up to 64
            ' subsets.
            If graVarious.PeData.Subsets > 64 Then
                chkShowLegend.Enabled = False
            Else
                chkShowLegend.Enabled = True
            End If
            If index <> 3 Then 'Some plots allow "every Nth point"
                'Bitmap and single-scan plots are exceptions... all others allow it
                'The exceptions to turning on/off are handled above.
                If index = 4 Or (index = 5 And mblnForcedEveryN) Or index = 8 Or index = 9 Then
                    'these plots keep their current "every Nth point" setting
                Else
                    chkEveryNth.Enabled = True
                    spnGraphEveryN.Enabled = True
                End If
            End If
        End If

        If Fit.DoRIN = True Or Fit.DoTIN = True Then
            ' The Else branch is reached only for index 2 or 3. Index 3 hides the box. Index 2
            ' leaves it as case 2 set it, acting as the spread-residuals option.
            If index <> 2 And index <> 3 Then 'These two plots don't allow TIN/RIN removal
                chkRemoveTIN.Visible = True
                chkRemoveTIN.Enabled = True
            Else
                If index = 3 Or index = 9 Then chkRemoveTIN.Visible = False
            End If
        Else
            chkRemoveTIN.Visible = False
        End If


        ' These graphs always cover every scan, so the scan selectors are disabled.
        If index = 3 Or index = 4 Or index = 5 Or index = 9 Then
            chkSingleScan.Enabled = False
            spnScanNumber.Enabled = False
        Else
            chkSingleScan.Enabled = True
            spnScanNumber.Enabled = True
        End If

        If index = 2 Or index = 3 Or index = 6 Or index = 8 Or index = 9 Then
            chkVaryPoints.Visible = False
        Else
            chkVaryPoints.Visible = True
            chkVaryPoints.Enabled = True
        End If

        If index = 3 Or index = 9 Then
            chkShowLegend.Visible = False
        End If

        ' The histogram bitmap offers none of the trace options, so they are all disabled
        ' after the general settings above.
        If index = 9 Then
            chkSingleScan.Enabled = False
            chkSingleScan.Checked = False
            chkEveryNth.Enabled = False
            spnGraphEveryN.Enabled = False
            chkRemoveTIN.Enabled = False
            chkVaryColors.Enabled = False

        End If


        ' This must come after the graph is drawn, because it reads the point count of the
        ' graph just built. Above 1000 points, varied point styles are turned off in the
        ' stored options too, and the change is guarded so the checkbox handler ignores it.
        If graVarious.PeData.Points > 1000 Then
            mblnSettingButtons = True
            chkVaryPoints.Checked = False
            Fit.GraphOptions.PointStylesVaried = False
            chkVaryPoints.Enabled = False
            mblnSettingButtons = False
        End If


        Exit Sub

ErrorHandler:
        ' The wait cursor is cleared here because an error raised while the bitmap is drawn
        ' would otherwise leave it on.
        Me.UseWaitCursor = False
        MsgBox("Error during GraphFromList routine: " & Err.Description, 48, TheProgram)

    End Sub

    Sub LoadFileLists()
        'Loads the files in the Fit's workspace into list boxes

        If IsInitializing Then Exit Sub

        mblnSettingButtons = True

        Dim I As Integer

        lstFileList.Items.Clear()

        ' An empty first slot means no scans are loaded, and the list stays empty after the
        ' Clear above.
        If Fit.Data.Scans.ScanList(0) Is Nothing Then
            mblnSettingButtons = False
            Exit Sub
        End If

        lstFileList.BeginUpdate()

        'Loads list contents
        For I = 0 To Fit.Data.Scans.HighestIndex - 1

            lstFileList.Items.Add(Fit.Data.Scans.ScanList(I))

            If Fit.Data.Scans.ScansIncluded(I) Then
                ' Items.Count - 1 is the item just added, and its check mark mirrors whether
                ' that scan is included in the fit.
                lstFileList.SetItemChecked(lstFileList.Items.Count - 1, True)
            Else
                lstFileList.SetItemChecked(lstFileList.Items.Count - 1, False)
            End If


        Next I

        lstFileList.EndUpdate()

        mblnSettingButtons = False

    End Sub

    Sub RestoreHighestState()
        'this routine restores the highest state at which a data is available
        'to its proper state

        Dim Highest As Short
        Dim Current As Short

        ' The tests run from the most advanced state down, and the first match wins. A
        ' completed fit reports highest step 6 but current step 5. A computed function on data
        ' that are not new reports 6 and 6.
        If Fit.FitCompleted Then 'all data are available
            Highest = 6
            Current = 5
            HighestStep = Highest
            CurrentStep = Current
            CheckSequenceStatus()
            SetButtons(5)
        ElseIf Fit.FunctionComputed And Not Fit.IsNewData Then
            Highest = 6
            Current = 6
            HighestStep = Highest
            CurrentStep = Current
            CheckSequenceStatus()


        ElseIf Fit.DataLoaded And Fit.ModelEstablished Then 'data were not fit

            Highest = 3
            Current = 3
            HighestStep = Highest
            CurrentStep = Current
            CheckSequenceStatus()


        ElseIf Fit.Data.Scans.ScansLoaded Then

            Highest = 1
            Current = 1
            HighestStep = Highest
            CurrentStep = Current
            CheckSequenceStatus()

        Else

            Highest = 0
            Current = 0
            HighestStep = Highest
            CurrentStep = Current

            CheckSequenceStatus()

        End If


        ' Whatever branch ran, the step values are written again here, the buttons are set
        ' from Current, and the sequence status is checked last.
        SetButtons(Current)


        HighestStep = Highest
        CurrentStep = Current


        SetButtons(Current)

        CheckSequenceStatus()


    End Sub

    Private Sub spnSpecies_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnSpecies.ValueChanged
        'Changes button settings when the spinbox is changed

        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub

        Dim PreviousNumSpecies As Short 'so we can check for diminished species

        ' The old count is captured before the assignment below, so a decrease can be
        ' detected.
        PreviousNumSpecies = Fit.NumSpecies

        'Set buttons

        Fit.NumSpecies = spnSpecies.Value

        ' Constraints are rechecked only when species are removed.
        If Fit.NumSpecies < PreviousNumSpecies Then
            CheckConstraints()
            'if all of the constraints were deleted for fitfractions, fitconcentrations remains true
            If Fit.FitFractions And Fit.NumSpecies = 1 Then
                optFitConcentrations.Checked = True
            End If
        End If

        If Fit.NumSpecies > 1 Then
            chkConstraintsInUse.Enabled = True
            cmdSetConstraints.Enabled = True
            optFitFractions.Enabled = True
            optFitConcentrations.Enabled = True
        Else 'For single-species, force constraints off
            chkConstraintsInUse.Enabled = False
            cmdSetConstraints.Enabled = False
            optFitFractions.Enabled = False
            optFitConcentrations.Enabled = False

            ' With a single species, constraints are turned off in the fit as well as on the
            ' form.
            Fit.DoConstraints = 0
            chkConstraintsInUse.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        'Change the model and note that it's dirty

        Fit.ModelEstablished = False
        SetModel(True) 'for numeric
        AddtoLog("Changed number of species to " & Format(spnSpecies.Value) & ".")


        Fit.InvalidateFitResults()

        IsDirty = True
        CheckSequenceStatus()


    End Sub


    Private Sub graSetMeniscus_PeGraphHotSpot(ByVal sender As Object, ByVal e As Gigasoft.ProEssentials.EventArg.GraphHotSpotEventArgs) Handles graSetMeniscus.PeGraphHotSpot
        'Allows the position of the fringe shift to be chosen interactively when
        'user double-clicks on the Specifications tab of the Whole Boundary
        'or Difference dialog boxes.

        Dim XGraph As Double, YGraph As Double
        Dim CurrentCursorLocation As Point
        Dim intXPixel As Integer, intYPixel As Integer

        'Allows double-click selection of meniscus location
        If e.DoubleClick Then
            'If the double-click flag is on, then the graph needs to be interrogated for placement
            If mblnDoubleClickFlag Then
                'Get corresponding graph coordinate -- finds the last mouse position and converts the X-pixel
                'to X graph

                CurrentCursorLocation = graSetMeniscus.PeUserInterface.Cursor.LastMouseMove

                intXPixel = CurrentCursorLocation.X
                intYPixel = CurrentCursorLocation.Y

                '"Pixel" coords have origin upper left and positive "y" is down

                graSetMeniscus.PeFunction.ConvPixelToGraph(0, intXPixel, intYPixel, XGraph, YGraph, False, False, False)

                'set fringe shift appropriately, update local display

                Fit.Data.Scans.FringeShiftPosition = CType(XGraph, Single)
                CheckFringeShift()


                'turn off hot spots to get out of trouble
                graSetMeniscus.PeUserInterface.HotSpot.XAxisLineAnnotation = True
                graSetMeniscus.PeUserInterface.HotSpot.Graph = False
                graSetMeniscus.PeUserInterface.Cursor.MouseCursorControl = False
                graSetMeniscus.PeUserInterface.Cursor.Mode = Gigasoft.ProEssentials.Enums.CursorMode.NoCursor
                'clear the user prompt
                lblUserPrompt.Text = ""

                'Uncheck and recheck the "shifted data" checkbox to force refresh
                chkShifted.Enabled = True
                ' Setting False and then True makes the checkbox's CheckedChanged run with
                ' Checked = True even if the box was already ticked. If it was unticked, only
                ' the second assignment raises the event.
                chkShifted.Checked = False
                chkShifted.Checked = True

                'clear the flag
                mblnDoubleClickFlag = False
                mblnGraphInteractionIsPending = False

            End If
        End If

    End Sub

    Private Sub graSetMeniscus_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles graSetMeniscus.KeyPress
        'Pressing Enter arms the graph for selection of the fringe shift position

        If e.KeyChar = ChrW(13) Then
            mblnDoubleClickFlag = True
        End If


    End Sub

End Class
