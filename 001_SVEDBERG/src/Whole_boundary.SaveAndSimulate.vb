' Stores and reproduces the state of a whole-boundary fit held in gfitCurrentFit and
' gscnCurrentScans. SaveFitSpecial writes settings, scans, baseline, constraints, confidence
' results and the session log to an open file in one fixed order. Some of its blocks are written
' only when a flag written just before them is set, so a reader must follow the same order and
' tests. SetParmFormats and SetScaleTable fill per-parameter arrays laid out as three slots per
' species, followed by variance, RMS, time and XSquare. SaveLastSample and RestoreLastSample copy
' solvent and vbar values to and from LastSample, and Simulate1 evaluates the model into YFit
' before computing residuals.
#Region "Imports"

Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.Strings
Imports Gigasoft.ProEssentials.Enums
Imports VB = Microsoft.VisualBasic

#End Region

Partial Module Whole_boundary

    ''' <summary>
    ''' Mirror of SaveLastSample: copies the five solvent and vbar values held in LastSample back
    ''' into the current fit data. Calling it after SaveLastSample undoes any change made to those
    ''' values in between.
    ''' </summary>
    Friend Sub RestoreLastSample()
        With LastSample
            gfitCurrentFit.Data.SolventDensity = .SolventDensity
            gfitCurrentFit.Data.SolventViscosity = .SolventViscosity
            gfitCurrentFit.Data.CalcVbar = .CalcVBar20
            gfitCurrentFit.Data.Vbar20 = .VBar20
            gfitCurrentFit.Data.Vbar = .VBar
        End With
    End Sub

#Region "Save File Routiness"

    ''' <summary>
    ''' Writes the fit with FilePut to the file already open on hdl, one field after another in a
    ''' fixed order. Inserting, removing or reordering any write changes the layout a reader of this
    ''' stream meets. Each guarded block (start parameters, baseline, TIN, RIN, confidence results)
    ''' is preceded in the stream by the flag that guards it.
    ''' </summary>
    Public Sub SaveFitSpecial(ByRef hdl As Integer)
        With gfitCurrentFit
            Dim RCounter As Short
            Dim sX() As Single, sY() As Single

            FilePut(hdl, .NoStartParms)
            ' SSQStart and StartParms are written only when NoStartParms is False, and the flag
            ' itself goes first so a reader can tell whether to expect them.
            If Not .NoStartParms Then
                FilePut(hdl, .SSQStart)
                FilePut(hdl, .StartParms)
            End If
            FilePut(hdl, .Data.Scans.SetMap)
            FilePut(hdl, .ScaleTable)

            ' MaxModels is stored ahead of the ModelNames block, which holds entries 0 through
            ' MaxModels - 1.
            FilePut(hdl, MaxModels)
            FilePut(hdl, .ModelNumber)
            FilePut(hdl, .ModelEstablished)
            FilePut(hdl, .DataLoaded)
            FilePut(hdl, .NumSpecies)
            FilePut(hdl, .Data.Scans.Meniscus)
            FilePut(hdl, .FitRMin)
            FilePut(hdl, .FitRMax)
            FilePut(hdl, gfitCurrentFit.Data.SolventDensity)
            FilePut(hdl, .Data.Vbar(0))
            WriteStringArray(ModelNames, hdl, 0, MaxModels - 1)
            FilePut(hdl, .Data.Scans.RPM)
            FilePut(hdl, .Data.Scans.Temperature)
            FilePut(hdl, .Data.Scans.Wavelength)
            FilePut(hdl, .Data.Scans.ForceIntegral)
            FilePut(hdl, .Data.Scans.NumAverages)
            FilePut(hdl, .Data.Scans.ElapsedTime)
            WriteStringArray(.Data.Scans.Comment, hdl, 0, .Data.Scans.MaxScans - 1)
            FilePut(hdl, .Data.Scans.SetPoints)
            FilePut(hdl, .Data.BasePoints)
            FilePut(hdl, .Data.Scans.SetEndsLeft)
            FilePut(hdl, .Data.Scans.SetEndsRight)

            Dim s As String
            Dim UseScan() As Boolean
            ReDim UseScan(.Data.Scans.MaxScans - 1)
            ' Each ScanList entry is written, and UseScan records whether its trimmed text is
            ' non-blank. For example, entries "a", "  " and "b" give True, False and True.
            For RCounter = 0 To .Data.Scans.MaxScans - 1
                s = .Data.Scans.ScanList(RCounter)
                WriteString(s, hdl)
                If Trim(.Data.Scans.ScanList(RCounter)) <> "" Then
                    UseScan(RCounter) = True
                Else
                    UseScan(RCounter) = False
                End If
            Next

            FilePut(hdl, UseScan)

            ' Raw points are copied out of the two-dimensional RawX and RawY tables into one array
            ' pair per scan. A pair is written only for scans with UseScan True and SetPoints
            ' above zero. Nothing in the stream marks a skipped scan, so the lengths and the skip
            ' test come from the SetPoints and UseScan values written earlier.
            For RCounter = 0 To .Data.Scans.MaxScans - 1
                ReDim sX(.Data.Scans.SetPoints(RCounter) - 1)
                ReDim sY(.Data.Scans.SetPoints(RCounter) - 1)
                If UseScan(RCounter) And .Data.Scans.SetPoints(RCounter) > 0 Then
                    ReDim sX(.Data.Scans.SetPoints(RCounter) - 1)
                    ReDim sY(.Data.Scans.SetPoints(RCounter) - 1)
                    For q As Short = 0 To .Data.Scans.SetPoints(RCounter) - 1
                        sX(q) = .Data.Scans.RawX(q, RCounter)
                        sY(q) = .Data.Scans.RawY(q, RCounter)
                    Next
                    FilePut(hdl, sX)
                    FilePut(hdl, sY)
                End If
            Next

            ' save the baseline information
            FilePut(hdl, .Data.UseBaseline)
            ' BaseName, BaseX and BaseY follow only when UseBaseline is True.
            If .Data.UseBaseline Then
                WriteString(.Data.BaseName, hdl)
                FilePut(hdl, .Data.BaseX)
                FilePut(hdl, .Data.BaseY)
            End If

            Dim TmpShort As Short

            ' ScansIncluded values are narrowed to Short one at a time, giving MaxScans two-byte
            ' entries.
            For RCounter = 0 To .Data.Scans.MaxScans - 1
                TmpShort = CType(.Data.Scans.ScansIncluded(RCounter), Short)
                FilePut(hdl, TmpShort)
            Next

            FilePut(hdl, .OldSpecies)
            FilePut(hdl, .OldModel)
            FilePut(hdl, .Data.OneRange)
            FilePut(hdl, .DoMW)
            ' kDaUnits is stored as a Short, and FringeShiftMethod and ConfidenceSearchType are
            ' narrowed the same way below.
            TmpShort = CType(.kDaUnits, Short)
            FilePut(hdl, TmpShort)
            FilePut(hdl, .Data.Scans.SampleTemp)
            FilePut(hdl, .FuncType)
            FilePut(hdl, gfitCurrentFit.Data.Vbar)

            ' save the constraint information
            FilePut(hdl, gfitCurrentFit.NumSConstraints)
            FilePut(hdl, gfitCurrentFit.SConstraints)
            FilePut(hdl, gfitCurrentFit.NumMConstraints)
            FilePut(hdl, gfitCurrentFit.MConstraints)

            WriteStringArray(.Data.Scans.ScanDirectories, hdl, 0, .Data.Scans.MaxScans - 1)
            FilePut(hdl, .Data.Scans.Interference)
            FilePut(hdl, NameConvention)
            ' BasePath sits apart from the other baseline fields and is again written only when
            ' UseBaseline is True.
            If .Data.UseBaseline Then WriteString(.Data.BasePath, hdl)
            WriteString(.Data.Scans.DataFromRoot, hdl)

            FilePut(hdl, .Data.Scans.HighestIndex)
            FilePut(hdl, .CorrectZero)
            FilePut(hdl, .Data.DeltaC)
            FilePut(hdl, .Data.Scans.DoMatch)
            FilePut(hdl, .Data.Scans.MatchLeft)
            FilePut(hdl, .Data.Scans.MatchRight)
            TmpShort = CType(.Data.Scans.FringeShiftMethod, Short)
            FilePut(hdl, TmpShort)
            FilePut(hdl, .Data.Scans.FringeShift)

            FilePut(hdl, .Data.IsS20w)
            FilePut(hdl, .Data.CalcVbar)
            ' A zero Short occupies this position in the layout, between CalcVbar and SRatio.
            TmpShort = 0
            FilePut(hdl, TmpShort)
            FilePut(hdl, .Data.SRatio)
            FilePut(hdl, .Data.Vbar20)
            FilePut(hdl, .Data.SolventViscosity)

            FilePut(hdl, .DoTIN)
            FilePut(hdl, .DoRIN)
            FilePut(hdl, .TinPts)
            ' TinPts is written whatever the flags are. The TIN and TINIndex arrays follow only
            ' when DoTIN is set, and RIN only when DoRIN is set.
            If .DoTIN Then
                FilePut(hdl, .TIN)
                FilePut(hdl, .TINIndex)
            End If
            If .DoRIN Then
                FilePut(hdl, .RIN)
            End If
            FilePut(hdl, gclvCurrentClavParms)
            FilePut(hdl, .Data.Scans.CellBase)

            FilePut(hdl, .Data.LimitBuildup)
            FilePut(hdl, .Data.BuildupSet)
            FilePut(hdl, .Data.BuildupExceeded)
            FilePut(hdl, .Data.BuildupLimit)
            FilePut(hdl, .Data.RMaxFromS)
            FilePut(hdl, .Data.RMinFromS)

            FilePut(hdl, .Data.FitSMax)
            FilePut(hdl, .Data.FitSMin)
            TmpShort = CType(.ConfidenceSearchType, Short)
            FilePut(hdl, TmpShort)
            FilePut(hdl, .FitFractions)
            FilePut(hdl, .UseAltFStat)

            ' this is as good a place as any to save the fit session log...
            System.GC.Collect()
            ' The session log is stored as its RTF length followed by the RTF string, and the
            ' string is left out when the length is zero.
            Dim rtflen As Integer = gfrmCurrentfrmMain.rtbLog.Rtf.Length
            FilePut(hdl, rtflen)
            If rtflen <> 0 Then FilePut(hdl, gfrmCurrentfrmMain.rtbLog.Rtf)

            ' ConfidenceSearchType is written a second time here, so it occupies two slots in the
            ' layout.
            TmpShort = CType(.ConfidenceSearchType, Short)
            FilePut(hdl, TmpShort)
            FilePut(hdl, .BootstrapRounds)
            ' ParameterSets, SigmaMinus and SigmaPlus are written at most once. This block covers
            ' the two bootstrap search types and the later block the two Monte Carlo types, and
            ' both also need ConfidenceIntervalsComputed.
            If .ConfidenceIntervalsComputed And ( _
            .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch _
            Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma) _
            Then
                FilePut(hdl, .ParameterSets)
                FilePut(hdl, .SigmaMinus)
                FilePut(hdl, .SigmaPlus)
            End If

            FilePut(hdl, .ZScore)
            FilePut(hdl, .Data.DeltaCSections)
            FilePut(hdl, .MonteCarloRounds)

            If .ConfidenceIntervalsComputed And ( _
            .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSearch _
            Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma) _
            Then
                FilePut(hdl, .ParameterSets)
                FilePut(hdl, .SigmaMinus)
                FilePut(hdl, .SigmaPlus)
            End If
            FilePut(hdl, .MonteNoise)
            FilePut(hdl, .Species1Negative)
            FilePut(hdl, .Data.Scans.Fluorescence)
            FilePut(hdl, .NumOutliers)
            ' Outlier flags and the RMS flag are written for any of the four bootstrap or Monte
            ' Carlo types once intervals are computed. RMSArray additionally needs IsRMSArrayData,
            ' which is written just before it.
            If .ConfidenceIntervalsComputed And ( _
            .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch _
            Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma _
            Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSearch _
            Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma) _
            Then
                FilePut(hdl, .IsOutlier)
                FilePut(hdl, .IsRMSArrayData)
                If .IsRMSArrayData Then
                    FilePut(hdl, .RMSArray)
                End If
            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Snapshots the solvent density, the viscosity and the three vbar values from the current fit
    ''' into LastSample, for RestoreLastSample to bring back.
    ''' </summary>
    Friend Sub SaveLastSample()
        With LastSample
            .SolventDensity = gfitCurrentFit.Data.SolventDensity
            .SolventViscosity = gfitCurrentFit.Data.SolventViscosity
            .CalcVBar20 = gfitCurrentFit.Data.CalcVbar
            .VBar20 = gfitCurrentFit.Data.Vbar20
            .VBar = gfitCurrentFit.Data.Vbar
        End With
    End Sub

    Friend Sub SaveLastScanFolder()

        'This is different from the UltraScan app.  The UD code uses the older index file.
        My.Settings.LastDataDirectory = gfitCurrentFit.DataFromDirectory

    End Sub

    ''' <summary>
    ''' Builds the display format string for each fitted parameter. Slot 0 depends on whether the
    ''' scans are interference, fluorescence or neither, and slot 2 on DoMW and kDaUnits. Species 1
    ''' onward copy these slots, except that amount slots use two decimals when FitFractions is set.
    ''' </summary>
    Public Sub SetParmFormats()
        With gfitCurrentFit
            Dim RCounter As Short
            ' TrueMaxParms must reach 3 * MaxSpecies + 4, because the trailing variance, RMS, time
            ' and XSquare formats go at indexes 3 * MaxSpecies through 3 * MaxSpecies + 3.
            ReDim .ParmFormats(TrueMaxParms - 1)
            If gscnCurrentScans.Interference Then
                .ParmFormats(0) = "#0.000"
            ElseIf gscnCurrentScans.Fluorescence Then
                .ParmFormats(0) = "###0.000"
            Else
                .ParmFormats(0) = "0.0000"
            End If
            .ParmFormats(1) = "#0.000"
            If gfitCurrentFit.DoMW Then
                Select Case gfitCurrentFit.kDaUnits
                    Case WBFit.MWUnitsEnum.Buoyant
                        .ParmFormats(2) = "#0.000"
                    Case WBFit.MWUnitsEnum.TrueM
                        .ParmFormats(2) = "#0.00"
                    Case Else
                        .ParmFormats(2) = "#0.0000"
                End Select
            Else
                .ParmFormats(2) = "#0.00"
            End If
            ' set spaces for additional species
            For RCounter = 1 To gfitCurrentFit.MaxSpecies - 1
                If .FitFractions Then
                    .ParmFormats(3 * RCounter) = "#0.00"
                Else
                    .ParmFormats(3 * RCounter) = .ParmFormats(0)
                End If
                .ParmFormats(3 * RCounter + 1) = .ParmFormats(1)
                .ParmFormats(3 * RCounter + 2) = .ParmFormats(2)
            Next

            .ParmFormats(3 * gfitCurrentFit.MaxSpecies) = "0.0000"    ' variance 
            .ParmFormats(3 * gfitCurrentFit.MaxSpecies + 1) = "0.0000"    ' RMS
            ' Time uses the amount format with one more digit appended, so "0.0000" becomes
            ' "0.00000".
            .ParmFormats(3 * gfitCurrentFit.MaxSpecies + 2) = .ParmFormats(0) & "0"   ' time
            .ParmFormats(3 * gfitCurrentFit.MaxSpecies + 3) = "#0.000"    ' XSquare
        End With
    End Sub

    ''' <summary>
    ''' Stores the fit's RMS and sets both Y axes of the residual plot to a symmetric range derived
    ''' from RMS times YScaleFactor. On Error Resume Next makes any failing statement continue with
    ''' the next one.
    ''' </summary>
    Private Sub SetResidualYScale(ByRef Pesgo1 As MyControls.MyPesgo)

        On Error Resume Next

        With gfitCurrentFit
            Dim c As Integer
            Dim MSD As Single
            ' Weighted fits take the RMS from the unweighted sum of squares. Both branches divide
            ' by the degrees of freedom, NPts - NParms.
            If .IsWeighted Then
                .RMS = CType(Sqrt(.SSQUnWeighted / (.NPts - .NParms)), Single)
            Else
                .RMS = CType(Sqrt(.SSQ / (.NPts - .NParms)), Single)
            End If
            ' A zero RMS becomes 0.1 and a NaN becomes 1, so the logarithm below receives a
            ' nonzero value.
            If .RMS = 0 Then .RMS = 0.1

            If Double.IsNaN(.RMS) Then
                .RMS = 1
            End If
            MSD = CType(Abs(.RMS * .YScaleFactor), Single)

            'get order of magnitude 
            c = CType(Int(Log(MSD) / Log(10)), Integer)
            Dim Msd2 As Short = CType(Round(MSD / (10 ^ c)), Short)

            'display in one display unit higher up.
            Pesgo1.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
            Pesgo1.PeGrid.Configure.ManualScaleControlRY = ManualScaleControl.MinMax
            Pesgo1.PeGrid.Configure.ManualYAxisTicknLine = True
            Pesgo1.PeGrid.Configure.ManualRYAxisTicknLine = True
            ' The leading digit is moved up one power of ten, giving a range of roughly ten times
            ' MSD. The right axis then copies the left axis's limits, line and tick.
            Pesgo1.PeGrid.Configure.ManualMaxY = Msd2 * (10 ^ (c + 1))
            Pesgo1.PeGrid.Configure.ManualMinY = -Pesgo1.PeGrid.Configure.ManualMaxY
            Pesgo1.PeGrid.Configure.ManualYAxisLine = Pesgo1.PeGrid.Configure.ManualMaxY
            Pesgo1.PeGrid.Configure.ManualYAxisTick = CType(Pesgo1.PeGrid.Configure.ManualMaxY / 5, Double)
            Pesgo1.PeGrid.Configure.ManualMaxRY = Pesgo1.PeGrid.Configure.ManualMaxY
            Pesgo1.PeGrid.Configure.ManualMinRY = Pesgo1.PeGrid.Configure.ManualMinY
            Pesgo1.PeGrid.Configure.ManualRYAxisLine = Pesgo1.PeGrid.Configure.ManualYAxisLine
            Pesgo1.PeGrid.Configure.ManualRYAxisTick = Pesgo1.PeGrid.Configure.ManualYAxisTick

        End With

    End Sub

    ''' <summary>
    ''' Builds the multiplier for each parameter slot, starting every slot at 1. Molecular weight
    ''' slots receive a temperature-based factor when DoMW is set and kDaUnits is nonzero. With
    ''' IsS20w, the s slots take SRatio and the third slot of each species may take DRatio or SRatio
    ''' / DRatio.
    ''' </summary>
    Public Sub SetScaleTable()
        With gfitCurrentFit

            Dim counter As Short
            ReDim .ScaleTable(TrueMaxParms - 1)
            For counter = 0 To TrueMaxParms - 1
                .ScaleTable(counter) = 1
            Next
            'Set scale for the oligomer amounts
            For counter = 0 To gfitCurrentFit.MaxSpecies - 1
                .ScaleTable(3 * counter) = 1
            Next

            ' kDaUnits is used as a number in this test, so the loop runs only when DoMW is set
            ' and kDaUnits is nonzero.
            If .DoMW And .kDaUnits Then
                For counter = 0 To gfitCurrentFit.MaxSpecies - 1
                    If .kDaUnits = WBFit.MWUnitsEnum.TrueM Then
                        ' Example for TrueM: SampleTemp 20, Vbar 0.73 and density 1.0 give 293.15
                        ' * 0.0831451 = 24.37, divided by 1 - 0.73 = 0.27, about 90.3. Other
                        ' nonzero units skip the division.
                        .ScaleTable(3 * counter + 2) = CType(((gscnCurrentScans.SampleTemp + 273.15) * 0.0831451) / (1 - gfitCurrentFit.Data.Vbar(counter) * gfitCurrentFit.Data.SolventDensity), Single)
                    Else
                        .ScaleTable(3 * counter + 2) = CType((gscnCurrentScans.SampleTemp + 273.15) * 0.0831451, Single)
                    End If
                Next
            End If

            .ScaleTable(3 * gfitCurrentFit.MaxSpecies) = .ScaleTable(0)   ' variance scaled same as oligomer amounts

            ' It is assumed that the vbar and s20w option are mutually exclusive
            If gfitCurrentFit.Data.IsS20w Then
                For counter = 0 To gfitCurrentFit.MaxSpecies - 1
                    .ScaleTable(3 * counter + 1) = gfitCurrentFit.Data.SRatio
                    If Not .DoMW Then
                        .ScaleTable(3 * counter + 2) = gfitCurrentFit.Data.DRatio
                    Else
                        If gfitCurrentFit.kDaUnits = WBFit.MWUnitsEnum.SoverD Then
                            .ScaleTable(3 * counter + 2) = gfitCurrentFit.Data.SRatio / gfitCurrentFit.Data.DRatio
                        End If
                    End If
                Next
            End If
        End With
    End Sub

    Public Sub ShowConstraints()
    End Sub

    ''' <summary>
    ''' Shows a modal box describing scan index: its comment, speed, temperature, time in seconds
    ''' and minutes, omega^2*t, wavelength, averages and point count. The box is sized to the
    ''' measured text and centred on leftpos. It is pulled left when it would pass the right edge of
    ''' the working area.
    ''' </summary>
    Public Sub ShowInfo(ByVal index As Integer, ByVal topindex As Integer, ByVal leftpos As Integer, ByVal top As Integer, ByVal info As InfoBox)

        Dim tmpstring As String
        Dim tmpsize As New SizeF
        SetFormSize(info, info.ReSize1)
        Dim vertskip As Integer
        Dim g As Graphics = info.CreateGraphics
        Dim CR As String = vbCrLf
        Dim itmp As Short = CType(index, Short)

        tmpstring = "Comment= " & Trim(gscnCurrentScans.Comment(itmp)) & CR
        tmpsize = g.MeasureString(tmpstring, info.Label1.Font)
        vertskip = CType(tmpsize.Height, Integer)

        ' A comment line wider than the primary screen minus 8 pixels is split in two. For a
        ' 100-character comment, Left takes 100 \ 2 - 4 = 46 characters and Right the remaining
        ' 54, so no text is lost.
        If tmpsize.Width > (Screen.PrimaryScreen.Bounds.Width - 8) Then
            tmpstring = "Comment= " & Left(gscnCurrentScans.Comment(itmp), Len(gscnCurrentScans.Comment(itmp)) \ 2 - 4) _
            & CR & Right(gscnCurrentScans.Comment(itmp), Len(gscnCurrentScans.Comment(itmp)) - Len(gscnCurrentScans.Comment(itmp)) \ 2 + 4) & CR
        End If
        tmpstring &= "RPM=" & Str(gscnCurrentScans.RPM(itmp)) & "            Temp= " & Format(gscnCurrentScans.Temperature(itmp), "")
        tmpstring &= CR & "Time=" & Str(gscnCurrentScans.ElapsedTime(itmp)) & " s (" & Format(gscnCurrentScans.ElapsedTime(itmp) / 60, "#0.0") & _
        " min)     omega^2*t= " & Format(gscnCurrentScans.ForceIntegral(itmp), "0.000#E-00")
        tmpstring &= CR & "Wavelength=" & Str(gscnCurrentScans.Wavelength(itmp))
        tmpstring &= "      Scans Averaged=" & Str(gscnCurrentScans.NumAverages(itmp))
        tmpstring &= CR & "Total data points =" & Str(gscnCurrentScans.SetPoints(itmp))
        tmpsize = g.MeasureString(tmpstring, info.Label1.Font)

        With info
            ' IsNewText is raised and ReSize1 disabled while the label and form are laid out, and
            ' both are reset before the dialog opens.
            .IsNewText = True       ' To reset pesgo rescale flag
            .ReSize1.Enabled = False
            .Label1.Text = tmpstring
            .Label1.AutoSize = False
            .Label1.Height = CType(tmpsize.Height + 4, Integer)
            .Label1.Width = CType(tmpsize.Width + 4, Integer)
            ' vertskip is the height of the single comment line measured first. Each row that
            ' index lies below topindex therefore moves the box one line lower, on top of a
            ' 50-pixel offset.
            .Top = top + (index - topindex) * vertskip + 50
            .Height = .Label1.Height + .Command1.Height + 40
            .Width = .Label1.Width + 2 * .Label1.Left + 18
            .Left = leftpos - .Width \ 2
            If .Left + .Width > Screen.PrimaryScreen.WorkingArea.Width Then .Left = Screen.PrimaryScreen.WorkingArea.Width - .Width
            .Command1.Left = (.Width - .Command1.Width) \ 2
            .Command1.Top = .Label1.Height + 16
            .IsNewText = False      ' New text processed
            .ReSize1.Enabled = True
        End With
        ' The Graphics object from CreateGraphics is released before ShowDialog blocks.
        g.Dispose()

        info.ShowDialog()

    End Sub

    ''' <summary>
    ''' Evaluates fcn at every point of every set into YFit and then computes residuals.
    ''' SetModel(True), the optional constraint step and the optional pre-calculation step run
    ''' first, in that order.
    ''' </summary>
    Public Sub Simulate1()
        Dim setc, pos As Integer
        SetModel(True)
        With gfitCurrentFit

            .WasAborted = False
            If .DoConstraints Then DoConstraint()
            ReDim .YFit(.MaxCount - 1, .NSets - 1)
            If .DoPreCalc Then ProcessPreCalc()
            For setc = 0 To .NSets - 1
                For pos = 0 To .MaxCount - 1    ' Changed from .count-1 to .maxcount-1 9/13/04
                    ' Positions past SetCounts(setc) are filled with -3.4E+38F, so every cell of
                    ' the MaxCount by NSets array gets a value even for shorter sets.
                    If pos < .SetCounts(setc) Then
                        .YFit(pos, setc) = CType(.fcn(pos, setc), Single)
                    Else
                        .YFit(pos, setc) = -3.4E+38F
                    End If
                    ' WasAborted is checked after each point. When it is set, the routine reports
                    ' Err.Number and returns without ProcessPostCalc or CalcResiduals, leaving
                    ' YFit only partly filled.
                    If .WasAborted Then
                        ' The flag is cleared and the simulation stops after the message.
                        .WasAborted = False
                        MsgBox("Error" & ErrorToString(Err.Number) & " during Simulate routine, aborting.", MsgBoxStyle.Exclamation, TheProgram)
                        Exit Sub
                    End If
                Next
            Next
            If .DoPostCalc Then ProcessPostCalc()
            .CalcResiduals(True)
        End With

    End Sub

    Public Sub Simulate2()
    End Sub

End Module
