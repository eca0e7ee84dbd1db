' Writes the plain-text parts of a fit report into a MyRichTextBox, reading everything from the
' shared gfitCurrentFit and gscnCurrentScans state. PrintHeading runs before the fitted results
' and describes the model, radius range, scans, corrections and meniscus. PrintPostFitAdditions
' runs after them and adds derived numbers: the species 1 fraction or total loading, the s(20,w)
' basis, and either diffusion coefficients or apparent masses. Both call PrintMWAssumptions to
' state the basis of the masses. Each routine changes the box's indent settings and puts the
' hanging indent back to zero before it finishes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports MyControls
Imports System.Windows.Forms
Imports System.IO

Partial Module Whole_boundary
	
    ''' <summary>
    ''' Builds the report heading in a fixed order. The text uses a hanging indent, the scan list
    ''' uses a full left indent, and both indents are cleared before the closing lines. It ends by
    ''' calling PrintMWAssumptions when molecular masses were fitted.
    ''' </summary>
    Public Sub PrintHeading(ByRef rtb As MyRichTextBox)
        Dim Header As String = ""
        Dim HeaderEnd As String = ""
        ' Gives at least three and at most four decimals, so 5.9 prints as "5.900" and 6.12345 as
        ' "6.1235".
        Dim S As String = "0.000#"
        Dim Index As Short
        Dim ReportEnd As Short

        rtb.SelectionHangingIndent = GNLLSQ_Pre_Post.gintReportIndent
        ' print out which fit function was used
        rtb.AppendText("Fitting data to a " & VB.Format(gfitCurrentFit.NumSpecies) & " species model using the ")
        ' FuncType values 0 to 4 each map to a model name. Any other value leaves HeaderEnd empty,
        ' so the line reads only " function.".
        Select Case gfitCurrentFit.FuncType
            Case Is = 0
                HeaderEnd = "Fujita"
            Case Is = 1
                HeaderEnd = "MFM"
            Case Is = 2
                HeaderEnd = "synthetic boundary"
            Case Is = 3
                HeaderEnd = "Behlke boundary"
            Case Is = 4
                HeaderEnd = "Behlke with cell base"

        End Select
        rtb.AppendTextLine(HeaderEnd & " function.")

        rtb.AppendTextLine("")

        rtb.AppendText("Fitting ")

        rtb.AppendText("from radius = " & VB.Format(gfitCurrentFit.FitRMin, S))
        rtb.AppendTextLine(" to " & VB.Format(gfitCurrentFit.FitRMax, S) & " cm.")

        rtb.AppendTextLine("")

        HeaderEnd = "Comment: " & gscnCurrentScans.Comment(0)
        rtb.AppendTextLine(HeaderEnd)

        rtb.AppendTextLine("")

        ' print out which scans were fitted
        HeaderEnd = "The fitted data were from"
        ' For DeltaC data the reported scan count is twice NSets. Str puts a leading space before
        ' a positive number, which supplies the space after "from".
        If gfitCurrentFit.Data.DeltaC Then
            HeaderEnd &= Str(2 * gfitCurrentFit.NSets)
        Else
            HeaderEnd &= Str(gfitCurrentFit.NSets)
        End If
        ' RPM and wavelength come from the first mapped set, while the temperature comes from the
        ' last one, SetMap(NSets - 1).
        HeaderEnd &= " scans at " & VB.Format(gscnCurrentScans.RPM(gscnCurrentScans.SetMap(0)), "") & " rpm, "
        HeaderEnd &= VB.Format(gscnCurrentScans.Temperature(gscnCurrentScans.SetMap(gfitCurrentFit.NSets - 1)), "") & " °C, and a "
        ' The word "laser" is added only for interference or fluorescence data.
        If gscnCurrentScans.Interference = True Or gscnCurrentScans.Fluorescence = True Then
            HeaderEnd &= "laser "
        End If
        HeaderEnd &= "wavelength of " & VB.Format(gscnCurrentScans.Wavelength(gscnCurrentScans.SetMap(0)), "") & " nm."
        rtb.AppendTextLine(HeaderEnd)

        rtb.AppendTextLine("")

        If gscnCurrentScans.DoMatch Then
            HeaderEnd = "The scans were adjusted to match Y values averaged over the region " & VB.Format(gscnCurrentScans.MatchLeft, S) & " to " & VB.Format(gscnCurrentScans.MatchRight, S) & " cm."
            rtb.AppendTextLine(HeaderEnd)
            rtb.AppendTextLine("")
        End If

        ' Radius limits derived from S values take precedence. The single-range sentence is
        ' printed only when neither limit came from S.
        If gfitCurrentFit.Data.RMinFromS Or gfitCurrentFit.Data.RMaxFromS Then

            If gfitCurrentFit.Data.RMinFromS Then
                rtb.AppendTextLine("The minimum fitted radius for the scans was set based on a minimum sedimentation coefficient of " _
                 & VB.Format(gfitCurrentFit.Data.FitSMin) & " S.")
            End If
            If gfitCurrentFit.Data.RMaxFromS Then
                rtb.AppendTextLine("The maximum fitted radius for the scans was set based on a maximum sedimentation coefficient of " _
                 & VB.Format(gfitCurrentFit.Data.FitSMax) & " S.")
            End If
            rtb.AppendTextLine("")

        ElseIf gfitCurrentFit.Data.OneRange Then
            rtb.AppendTextLine("Scans were fitted from radius " & VB.Format(gfitCurrentFit.FitRMin, S) & " to " & VB.Format(gfitCurrentFit.FitRMax, S) & ".")
            rtb.AppendTextLine("")
        End If

        If Len(gscnCurrentScans.DataFromRoot) <> 0 Then
            Header = "The root directory for the scans was " & Trim(gscnCurrentScans.DataFromRoot)
            ' A backslash is added for display unless the root already ends in "\" or ":". The
            ' stripping of the root from paths further down uses the length of DataFromRoot
            ' itself, not of this text.
            If VB.Right(Header, 1) <> "\" And VB.Right(Header, 1) <> ":" Then Header = Header & "\"
            rtb.AppendTextLine(Header)
        End If

        rtb.AppendTextLine("The scans used were from the following files: ")

        ' The file list switches from a hanging indent to a full left indent, so every line of the
        ' list is indented.
        rtb.SelectionHangingIndent = 0
        rtb.SelectionIndent = GNLLSQ_Pre_Post.gintReportIndent

        ' A table is needed whenever any per-scan column exists: separate ranges, jitter or RIN,
        ' or fringe shifts. Otherwise the included scans are written as one comma-separated line.
        If ((Not gfitCurrentFit.Data.OneRange) Or gfitCurrentFit.DoRIN Or gscnCurrentScans.DoMatch Or (gscnCurrentScans.Interference And gscnCurrentScans.FringeShiftOn)) Then
            Dim colmRangeMin, colmRangeMax As Integer
            Dim colmMatch, colmFringeShift As Integer
            Dim Dummy As String

            ' ReportEnd counts columns, with column 0 always the file name. For example, with
            ' separate ranges and matching but no fringe shift, ReportEnd goes 1, 3, 4, giving min
            ' 1, max 2, match 3 and a four-column table.
            ReportEnd = 1
            If Not gfitCurrentFit.Data.OneRange Then
                ReportEnd = ReportEnd + 2
                colmRangeMin = 1
                colmRangeMax = 2
            End If
            ' Matching and RIN share one column. When both are on, the "RIN" heading overwrites
            ' "Jitter" and the cell holds Offset plus RIN.
            If gscnCurrentScans.DoMatch Or gfitCurrentFit.DoRIN Then

                colmMatch = ReportEnd
                ReportEnd = ReportEnd + 1
            End If
            If gscnCurrentScans.Interference And gscnCurrentScans.FringeShiftOn Then

                colmFringeShift = ReportEnd
                ReportEnd = ReportEnd + 1
            End If

            ' Index is the last row. Row 0 holds the headings and scan i fills row i + 1.
            If gfitCurrentFit.Data.DeltaC Then
                Index = 2 * gfitCurrentFit.Data.NPairs
            Else
                Index = gfitCurrentFit.NSets
            End If
            Dim PrintTable(Index, ReportEnd - 1) As String
            PrintTable(0, 0) = "File Name"

            If Not gfitCurrentFit.Data.OneRange Then
                PrintTable(0, colmRangeMin) = "Min radius"
                PrintTable(0, colmRangeMax) = "Max radius"
            End If
            If gscnCurrentScans.DoMatch Then PrintTable(0, colmMatch) = "Jitter"
            If gfitCurrentFit.DoRIN Then PrintTable(0, colmMatch) = "RIN"
            If (gscnCurrentScans.Interference And gscnCurrentScans.FringeShiftOn) Then PrintTable(0, colmFringeShift) = "Fringe shift"

            Dim y As Short
            ' The loop index is the position in the fitted data, and SetMap turns it into the scan
            ' slot y used for names, offsets and range ends.
            For Index = 0 To UBound(gscnCurrentScans.DespikedPoints)
                y = gscnCurrentScans.SetMap(Index)
                If Len(gscnCurrentScans.DataFromRoot) <> 0 Then
                    Dummy = gscnCurrentScans.ScanDirectories(y) & IO.Path.DirectorySeparatorChar & gscnCurrentScans.ScanList(y)
                    ' Removes the root prefix so only the relative part shows. For example, root
                    ' "C:\data" (7 characters) and full path "C:\data\run1\a.ra1" give
                    ' "\run1\a.ra1".
                    Dummy = VB.Right(Dummy, Len(Dummy) - Len(gscnCurrentScans.DataFromRoot))
                Else
                    Dummy = gscnCurrentScans.ScanList(y)
                End If
                PrintTable(Index + 1, 0) = Dummy

                ' print the stuff
                If Not gfitCurrentFit.Data.OneRange Then
                    ' SetEndsLeft and SetEndsRight give point indices into DespikedX for this
                    ' scan, so each row shows that scan's own fitted radius range.
                    PrintTable(Index + 1, colmRangeMin) = VB.Format(gscnCurrentScans.DespikedX(gscnCurrentScans.SetEndsLeft(y), Index), S)
                    PrintTable(Index + 1, colmRangeMax) = VB.Format(gscnCurrentScans.DespikedX(gscnCurrentScans.SetEndsRight(y), Index), S)
                End If
                If gscnCurrentScans.DoMatch Then
                    If gfitCurrentFit.DoRIN Then
                        PrintTable(Index + 1, colmMatch) = VB.Format(gscnCurrentScans.Offset(y) + gfitCurrentFit.RIN(Index), S)
                    Else
                        PrintTable(Index + 1, colmMatch) = VB.Format(gscnCurrentScans.Offset(y), S)
                    End If
                ElseIf gfitCurrentFit.DoRIN Then
                    PrintTable(Index + 1, colmMatch) = VB.Format(gfitCurrentFit.RIN(y), S)
                End If
                If (gscnCurrentScans.Interference And gscnCurrentScans.FringeShiftOn) Then
                    ' Fringe shifts print as whole numbers.
                    PrintTable(Index + 1, colmFringeShift) = VB.Format(gscnCurrentScans.FringeShift(y), "##0")
                End If
            Next

            rtb.AppendTextLine("")
            rtb.AppendTable(PrintTable, True, True)

        Else

            ReportEnd = 1
            ' Walks every scan slot up to MaxScans and prints only those marked as included.
            ' ReportEnd is reused as a counter, so a comma goes before every name except the
            ' first.
            For Index = 0 To gscnCurrentScans.MaxScans - 1
                If gscnCurrentScans.ScansIncluded(Index) Then

                    If Len(gscnCurrentScans.DataFromRoot) <> 0 Then
                        Header = gscnCurrentScans.ScanDirectories(Index) & IO.Path.DirectorySeparatorChar & gscnCurrentScans.ScanList(Index)
                        Header = VB.Right(Header, Len(Header) - Len(gscnCurrentScans.DataFromRoot))
                    Else
                        ' Without a root, the directory is added only when one is stored;
                        ' otherwise just the file name is shown.
                        If Len(gscnCurrentScans.ScanDirectories(Index)) <> 0 Then
                            Header = gscnCurrentScans.ScanDirectories(Index) & IO.Path.DirectorySeparatorChar & gscnCurrentScans.ScanList(Index)
                        Else
                            Header = gscnCurrentScans.ScanList(Index)
                        End If
                    End If

                    If ReportEnd > 1 Then
                        rtb.AppendText(", " & Header)
                    Else
                        rtb.AppendText(Header)
                    End If
                    ReportEnd = ReportEnd + 1

                End If

            Next Index

            rtb.AppendTextLine("")

        End If
        rtb.AppendTextLine("")
        rtb.SelectionIndent = 0

        If gscnCurrentScans.PseudoAbsorbance Then
            Header = "This is pseudoabsorbance data from the "
            ' IntensityChannel 1 means the reference channel; every other value is reported as the
            ' sample channel.
            If gscnCurrentScans.IntensityChannel = 1 Then Header = Header & "reference channel." Else Header = Header & "sample channel."
            rtb.AppendTextLine(Header)
            rtb.AppendTextLine("")
        End If


        If gfitCurrentFit.Data.UseBaseline Then
            rtb.AppendTextLine("")
            rtb.AppendTextLine("A baseline scan from file " & gfitCurrentFit.Data.BasePath & IO.Path.DirectorySeparatorChar & gfitCurrentFit.Data.BaseName & " was subtracted from all scans.")
            rtb.AppendTextLine("")
        End If

        If gfitCurrentFit.DoTIN Or gfitCurrentFit.DoRIN Then
            rtb.AppendTextLine("")
            If gfitCurrentFit.DoTIN Then
                rtb.AppendTextLine("Time-independent noise (TIN) was fitted using a baseline with " & VB.Format(gfitCurrentFit.TinPts) & " points.")
            End If
            If gfitCurrentFit.DoRIN Then
                rtb.AppendTextLine("Radially-independent noise (RIN) was fitted for each scan.")
            End If
            rtb.AppendTextLine("")
        End If

        rtb.AppendTextLine("The meniscus position is " & VB.Format(gscnCurrentScans.Meniscus, "0.000#") & " cm.")
        rtb.AppendTextLine("")

        If gfitCurrentFit.DoMW Then
            PrintMWAssumptions(rtb)
            rtb.AppendTextLine("")
        End If

    End Sub

    ''' <summary>
    ''' States the temperature, density and vbar basis of reported masses. For SoverD units it
    ''' returns before touching the box. For any unit value not tested here, it writes an empty line
    ''' followed by a blank line.
    ''' </summary>
    Public Sub PrintMWAssumptions(ByRef rtb As MyRichTextBox)
        Dim x As String = ""
        Dim exportHeading As String = ""

        If gfitCurrentFit.kDaUnits = WBFit.MWUnitsEnum.SoverD Then
            Exit Sub
        ElseIf gfitCurrentFit.kDaUnits = WBFit.MWUnitsEnum.TrueM Then
            ' For s(20,w) data the text uses the fixed 20 °C, the water density shown and the
            ' single Vbar20 value, whatever the species count.
            If gfitCurrentFit.Data.IsS20w Then
                exportHeading = "Molecular masses are based on a sample temperature of 20 °C,"
                exportHeading = exportHeading & " a solvent (water) density of 0.998234 g/ml, and a solute vbar"
                exportHeading = exportHeading & " for all species at 20 °C of " & VB.Format(gfitCurrentFit.Data.Vbar20) & " ml/g."
            Else
                exportHeading = "Molecular masses are based on a sample temperature of " & VB.Format(gscnCurrentScans.SampleTemp) & " °C, "
                exportHeading = exportHeading & "a solvent density of " & VB.Format(gfitCurrentFit.Data.SolventDensity, "0.000000") & " g/ml"
                exportHeading = exportHeading & ", and solute vbar = " & VB.Format(gfitCurrentFit.Data.Vbar(0)) & " ml/g"
                ' Joins up to five species vbars with "and" before the last one. With three
                ' species this reads "v0 ml/g for species 1, v1 for species 2, and v2 for species
                ' 3.". Species beyond the fifth are not listed.
                If gfitCurrentFit.NumSpecies > 1 Then
                    exportHeading = exportHeading & " for species 1, "
                    If gfitCurrentFit.NumSpecies = 2 Then exportHeading = exportHeading & "and "
                    exportHeading = exportHeading & VB.Format(gfitCurrentFit.Data.Vbar(1)) & " for species 2"
                End If
                If gfitCurrentFit.NumSpecies > 2 Then
                    exportHeading = exportHeading & ", "
                    If gfitCurrentFit.NumSpecies = 3 Then exportHeading = exportHeading & "and "
                    exportHeading = exportHeading & VB.Format(gfitCurrentFit.Data.Vbar(2)) & " for species 3"
                End If
                If gfitCurrentFit.NumSpecies > 3 Then
                    exportHeading = exportHeading & ", "
                    If gfitCurrentFit.NumSpecies = 4 Then exportHeading = exportHeading & "and "
                    exportHeading = exportHeading & VB.Format(gfitCurrentFit.Data.Vbar(3)) & " for species 4"
                End If
                If gfitCurrentFit.NumSpecies > 4 Then
                    exportHeading = exportHeading & ", "
                    exportHeading = exportHeading & "and " & VB.Format(gfitCurrentFit.Data.Vbar(4)) & " for species 5"
                End If
                exportHeading = exportHeading & "."

            End If
        ElseIf gfitCurrentFit.kDaUnits = WBFit.MWUnitsEnum.Buoyant Then
            If gfitCurrentFit.Data.IsS20w Then
                exportHeading = exportHeading & "Buoyant masses are based on a sample temperature of 20 °C."
            Else
                exportHeading = exportHeading & "Buoyant masses are based on a sample temperature of " & VB.Format(gscnCurrentScans.SampleTemp) & " °C."
            End If
        End If

        ' The hanging indent is set only for this paragraph and cleared right after it, so callers
        ' get a zero hanging indent back.
        rtb.SelectionHangingIndent = GNLLSQ_Pre_Post.gintReportIndent
        rtb.AppendTextLine(exportHeading)
        rtb.SelectionHangingIndent = 0
        rtb.AppendTextLine("")
    End Sub

    ''' <summary>
    ''' Writes the derived results that follow the parameter table, using a hanging indent for the
    ''' whole section. Parms is read in groups of three per species: index 3k is passed through Exp,
    ''' and indices 3k+1 and 3k+2 feed the diffusion and mass ratios.
    ''' </summary>
    Public Sub PrintPostFitAdditions(ByRef rtb As MyRichTextBox)
        Dim Temp As Single
        Dim Counter As Short
        Dim Frac1, Large, Small As Single
        Dim a, LS1, LS2 As String
        Dim Dummy As String = ""
        Dim MassText As String = ""

        rtb.SelectionHangingIndent = GNLLSQ_Pre_Post.gintReportIndent
        With gfitCurrentFit
            ' print the fraction or total loading and its error limits
            a = .ParmFormats(3)
            ' With fitted fractions, Exp(Parms(3k)) for k of 1 and up are the fractions of the
            ' other species, and species 1 takes the rest. Two species with Parms(3) = ln 0.25
            ' give Frac1 = 0.75, printed as 75.
            If .FitFractions And .NumSpecies > 1 Then
                ' calculate the fraction of species 1
                Frac1 = 1
                ' After this loop Counter equals NumSpecies. The digit-adding loops below continue
                ' only while Counter < 5, so they can add at most 5 - NumSpecies extra digits.
                For Counter = 1 To gfitCurrentFit.NumSpecies - 1
                    Frac1 = Frac1 - System.Math.Exp(gfitCurrentFit.Parms(3 * Counter))
                Next
                Frac1 = 100 * Frac1
                ' print it
                If .ConfidenceIntervalsComputed Then
                    ' Bootstrap and Monte Carlo searches give separate lower and upper limits.
                    ' Every other search type gets a symmetric ± error from Species1FractionError.
                    If .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma Then
                        CalcSpecies1FractionConfidenceInterval(Small, Large, Frac1)
                        LS2 = VB.Format(Small, a)
                        LS1 = VB.Format(Large, a)
                        Dummy = VB.Format(Frac1, a)
                        ' Adds decimals until the lower limit, upper limit and estimate all differ
                        ' once parsed back. For example, "0.0" turns 74.96, 75.04 and 75.0 into
                        ' "75.0", "75.0" and "75.0", so the loop moves to "0.00" and gets "74.96"
                        ' and "75.04". The estimate text is not reformatted inside the loop.
                        Do While ((CSng(LS2) = CSng(LS1) Or CSng(LS2) = CSng(Dummy) Or CSng(LS1) = CSng(Dummy)) And Counter < 5)
                            a = a & "0"
                            LS2 = VB.Format(Small, a)
                            LS1 = VB.Format(Large, a)
                            Counter = Counter + 1
                        Loop
                        Dummy = "The calculated fraction for species 1 is " & Dummy & "%"
                        Dummy = Dummy & " with a " & VB.Format(100 * gfitCurrentFit.ConfidenceLevel) & "% confidence interval of " & LS2 & " to " & LS1 & "%"
                    Else
                        LS1 = VB.Format(Species1FractionError(), a)
                        ' An error that rounds to zero gets more decimals until it shows a nonzero
                        ' digit or the counter limit is reached.
                        Do While CSng(LS1) = 0 And Counter < 5
                            a = a & "0"
                            LS1 = VB.Format(Species1FractionError(), a)
                            Counter = Counter + 1
                        Loop
                        ' When the error ends in a lone leading 1, such as "0.01", one more
                        ' decimal is added, turning 0.0134 into "0.013". The fraction is then
                        ' printed with the same format so both carry equal decimals.
                        If VB.Right(LS1, 1) = "1" And (VB.Mid(LS1, Len(LS1) - 1, 1) = "0" Or VB.Mid(LS1, Len(LS1) - 1, 1) = ".") Then
                            a = a & "0"
                            LS1 = VB.Format(Species1FractionError(), a)
                        End If

                        Dummy = "The calculated fraction for species 1 is " & VB.Format(Frac1, a) & "%"
                        Dummy = Dummy & " with an estimated " & VB.Format(100 * gfitCurrentFit.ConfidenceLevel) & "% confidence interval of ± " & LS1 & "%"
                    End If
                Else
                    LS1 = VB.Format(Species1FractionError(), a)
                    Do While CSng(LS1) = 0 And Counter < 5
                        a = a & "0"
                        LS1 = VB.Format(Species1FractionError(), a)
                        Counter = Counter + 1
                    Loop
                    If VB.Right(LS1, 1) = "1" And (VB.Mid(LS1, Len(LS1) - 1, 1) = "0" Or VB.Mid(LS1, Len(LS1) - 1, 1) = ".") Then
                        a = a & "0"
                        LS1 = VB.Format(Species1FractionError(), a)
                    End If
                    Dummy = "The calculated fraction for species 1 is " & VB.Format(Frac1, a) & "%"
                    Dummy = Dummy & " ± " & LS1 & "%"
                End If
                rtb.AppendTextLine(Dummy & ".")
                rtb.AppendTextLine("")
            ' Without fitted fractions, the total loading is the sum of Exp(Parms(3k)) over all
            ' species, reported in the units of parameter 0.
            ElseIf .NumSpecies > 1 Then
                Dim Loading As Single
                For Counter = 0 To (gfitCurrentFit.NumSpecies - 1)
                    Loading = Loading + System.Math.Exp(gfitCurrentFit.Parms(3 * Counter))
                Next Counter
                ' Only the resampling search types produce an interval for the loading. For other
                ' types the loading is printed alone, without error limits.
                If .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma Then
                    CalcLoadingConcConfidenceInterval(Small, Large, Loading)
                    LS2 = VB.Format(Small, a)
                    LS1 = VB.Format(Large, a)
                    Dummy = VB.Format(Loading, a)
                    ' This is the same decimal-widening rule as for the fraction: the limits must
                    ' differ from each other and from the estimate text.
                    Do While ((CSng(LS2) = CSng(LS1) Or CSng(LS2) = CSng(Dummy) Or CSng(LS1) = CSng(Dummy)) And Counter < 5)
                        a = a & "0"
                        LS2 = VB.Format(Small, a)
                        LS1 = VB.Format(Large, a)
                        Counter = Counter + 1
                    Loop
                    Dummy = "The calculated total loading concentration is " & Dummy & " " & .ParmUnits(0)
                    Dummy = Dummy & " with a " & VB.Format(100 * gfitCurrentFit.ConfidenceLevel) & "% confidence interval of " & LS2 & " to " & LS1
                Else
                    Dummy = "The calculated total loading concentration is " & VB.Format(Loading, a) & " " & .ParmUnits(0)
                End If
                Dummy = Dummy & "."
                rtb.AppendTextLine(Dummy)
                rtb.AppendTextLine("")

            End If

            If gfitCurrentFit.Data.IsS20w Then

                rtb.AppendTextLine("Sedimentation coefficients are s(20,w) values, based on a vbar of")
                rtb.AppendText(VB.Space(3) & VB.Format(gfitCurrentFit.Data.Vbar(0)) & " ml/g at " & VB.Format(gscnCurrentScans.SampleTemp) & " °C")
                ' At a sample temperature of exactly 20 °C the separate Vbar20 value is left out.
                ' Only the sample-temperature vbar, density and viscosity are printed.
                If gscnCurrentScans.SampleTemp <> 20 Then
                    rtb.AppendTextLine(" and " & VB.Format(gfitCurrentFit.Data.Vbar20, "0.00##") & " at 20 °C, a solvent density of")
                    rtb.AppendText(VB.Space(3) & VB.Format(gfitCurrentFit.Data.SolventDensity) & " g/ml, and a solvent")
                    rtb.AppendTextLine(" viscosity of " & VB.Format(gfitCurrentFit.Data.SolventViscosity) & " cp.")
                Else
                    rtb.AppendTextLine(", a solvent density of " & VB.Format(gfitCurrentFit.Data.SolventDensity) & " g/ml,")
                    rtb.AppendTextLine(VB.Space(3) & "and a solvent viscosity of " & VB.Format(gfitCurrentFit.Data.SolventViscosity) & " cp.")
                End If
            Else
                rtb.AppendTextLine("Sedimentation coefficients are uncorrected (raw) values.")
            End If
            rtb.AppendTextLine("")

            ' When masses were fitted, the diffusion coefficient of species k is
            ' Parms(3k+1)/Parms(3k+2). For s(20,w) data it is scaled by DRatio, otherwise by 1.
            ' Three species print as "d1, d2 and d3 F.".
            If gfitCurrentFit.DoMW Then
                MassText = "The diffusion coefficient"
                If gfitCurrentFit.NumSpecies > 1 Then MassText = MassText & "s"
                MassText = MassText & " corresponding to the best fit molecular "
                MassText = MassText & "mass"
                If gfitCurrentFit.NumSpecies > 1 Then MassText = MassText & "es are " Else MassText = MassText & " is "
                If gfitCurrentFit.Data.IsS20w Then Temp = gfitCurrentFit.Data.DRatio Else Temp = 1
                MassText = MassText & VB.Format((Temp * .Parms(1) / .Parms(2)), "#0.00")
                If gfitCurrentFit.NumSpecies > 1 Then
                    For Counter = 2 To gfitCurrentFit.NumSpecies
                        If Counter = gfitCurrentFit.NumSpecies Then
                            MassText = MassText & " and "
                        Else
                            MassText = MassText & ", "
                        End If
                        MassText = MassText & VB.Format(Temp * .Parms(1 + 3 * (Counter - 1)) / .Parms(2 + 3 * (Counter - 1)), "#0.00")
                    Next
                End If
                MassText = MassText & " F."
                rtb.AppendTextLine(MassText)
                rtb.AppendTextLine("")

            Else

                ' print the apparent mass
                If .kDaUnits > 0 Then
                    MassText = MassText & "The apparent "
                    If .kDaUnits = WBFit.MWUnitsEnum.TrueM Then
                        MassText = MassText & "molecular mass"
                        a = "#####.00"
                    Else
                        MassText = MassText & "buoyant mass"
                        a = "#####.000"
                    End If
                    If gfitCurrentFit.NumSpecies > 1 Then MassText = MassText & "es"
                    MassText = MassText & " corresponding to the best fit diffusion coefficient"
                    If gfitCurrentFit.NumSpecies > 1 Then MassText = MassText & "s are " Else MassText = MassText & " is "
                    ' Each species mass is Parms(1+3k) times (SampleTemp + 273.15) times the
                    ' constant, over (1 - Vbar(k) * SolventDensity), then over Parms(2+3k).
                    ' Temperature is converted from °C to kelvin. The buoyant branch uses this
                    ' same expression, and a vbar·density product of exactly 1 would divide by
                    ' zero.
                    MassText = MassText & VB.Format(.Parms(1) * ((gscnCurrentScans.SampleTemp + 273.15) * 0.08314510 / (1 - gfitCurrentFit.Data.Vbar(0) * gfitCurrentFit.Data.SolventDensity)) / .Parms(2), a)
                    If gfitCurrentFit.NumSpecies > 1 Then
                        For Counter = 2 To gfitCurrentFit.NumSpecies
                            If Counter = gfitCurrentFit.NumSpecies Then
                                ' The species list here puts a comma before the final "and",
                                ' unlike the diffusion coefficient list.
                                MassText = MassText & ", and "
                            Else
                                MassText = MassText & ", "
                            End If
                            MassText = MassText & VB.Format(.Parms(1 + 3 * (Counter - 1)) * ((gscnCurrentScans.SampleTemp + 273.15) * 0.08314510 / (1 - gfitCurrentFit.Data.Vbar(Counter - 1) * gfitCurrentFit.Data.SolventDensity)) / .Parms(2 + 3 * (Counter - 1)), a)
                        Next
                    End If
                    MassText = MassText & " kDa."
                    rtb.AppendTextLine(MassText)
                    ' PrintMWAssumptions follows the mass line so the reader sees its temperature
                    ' and density basis. That routine clears the hanging indent on its way out.
                    PrintMWAssumptions(rtb)
                    rtb.AppendTextLine("")
                End If
            End If
        End With
        rtb.SelectionHangingIndent = 0
    End Sub
End Module
