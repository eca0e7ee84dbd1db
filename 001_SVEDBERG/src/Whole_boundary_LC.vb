' Builds a synthetic noisy data set, trims scan-set ranges, estimates errors and confidence
' intervals for the first species' fraction and for the loading concentration, and sets up graphs
' for the current fit. Every routine reads and writes the module-level gfitCurrentFit and
' gscnCurrentScans rather than taking them as arguments, so each one acts on whatever fit and
' scans are current when it is called. The error routines draw on one of three sources: the fit's
' covariance, its computed confidence intervals, or its resampled ParameterSets. GraphTemperature
' plots temperature against elapsed time and reports a time-weighted mean.
Imports System.Math

Partial Module Whole_boundary

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Returns the process's working directory as reported by My.Computer.FileSystem.
    ''' </summary>
    Function GetCurrentDir() As String
        Dim i As Integer
        GetCurrentDir = My.Computer.FileSystem.CurrentDirectory
    End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Overwrites each used scan's despiked Y values inside its set range with the model summed
    ''' over all species plus Gaussian noise, then calls CreateDataSet.
    ''' </summary>
    Public Sub CreateMonteCarloDataSet()
        Dim i, j, test As Integer, Scani, k, g As Integer
        Dim SpeciesCTmp As Double, x As Double, NoiseTmp As Double, f As Double
        ' Holds at most six species, indices 0 to 5.
        Dim SpeciesFrac(5) As Double
        With gfitCurrentFit
            If .FitFractions Then
                ' In fraction mode, exp(Parms(0)) is the total and every other species gets the
                ' total times exp(Parms(3*i)), while species 0 keeps the remainder; e.g.
                ' Parms(0)=0 and Parms(3)=ln 0.3 give 0.3 and 0.7.
                SpeciesFrac(0) = Exp(.Parms(0))
                For i = 1 To .NumSpecies - 1
                    SpeciesFrac(i) = Exp(.Parms(3 * i) + .Parms(0))
                    SpeciesFrac(0) -= SpeciesFrac(i)
                Next
            Else
                For i = 0 To .NumSpecies - 1
                    ' Otherwise each species' amplitude is the exponential of its own parameter,
                    ' and the sign flag lets species 0 be negative, which an exponential alone
                    ' cannot give.
                    SpeciesFrac(i) = Exp(.Parms(3 * i))
                Next
                If .Species1Negative Then SpeciesFrac(0) = -SpeciesFrac(0)
            End If
        End With

        With gscnCurrentScans
            ' ReDim without Preserve yields zeroed fringe-shift and offset arrays, and
            ' interference, pseudo-absorbance and matching are switched off, so the synthetic data
            ' carry none of these corrections.
            ReDim .FringeShift(.MaxScans - 1), .Offset(.MaxScans - 1)
            .Interference = False
            .PseudoAbsorbance = False
            .DoMatch = 0
            For Scani = 0 To .UsedScans - 1
                ' Only points from the left to the right end of the scan's set are replaced;
                ' points outside keep their measured values.
                j = .SetEndsLeft(.SetMap(Scani)) : k = .SetEndsRight(.SetMap(Scani))
                For test = j To k
                    x = .DespikedX(test, Scani) : SpeciesCTmp = 0.0
                    For g = 0 To gfitCurrentFit.NumSpecies - 1
                        ' StoreVars runs for each species and scan just before CalcSpecies
                        ' evaluates that species at x.
                        gfitCurrentFit.StoreVars(gfitCurrentFit.CurrentVal(g), g, Scani)
                        SpeciesCTmp += SpeciesFrac(g) * gfitCurrentFit.CalcSpecies(gfitCurrentFit.CurrentVal(g), x, gfitCurrentFit.Parms(18), gfitCurrentFit.Parms(19), gfitCurrentFit.FuncType)
                    Next
                    ' Noise scaled by MonteNoise is added once per point, to the summed model
                    ' value.
                    .DespikedY(test, Scani) = SpeciesCTmp + gfitCurrentFit.MonteNoise * GaussNoise(1)
                Next
            Next

            ' Called only after every used scan has been overwritten.
            CreateDataSet(False, False)


        End With


    End Sub

    ''' <summary>
    ''' Value type, so assigning it copies every field.
    ''' </summary>
    Structure ClaverieSet
        Dim S As Single
        Dim D As Single
        Dim Inner As Single
        Dim Outer As Single
        Dim Meniscus As Single
        Dim LoadC As Single
        Dim Start As Integer
        Dim Interval As Integer
        Dim NumSets As Int16
        Dim numpts As Int16
        Dim RPM As Integer
        Dim CalcInterval As Single
        Dim cdep As Single
        Dim Noise As Single
    End Structure

    Structure SampleConditions
        Dim SolventDensity As Single
        Dim SolventViscosity As Single
        ''' <summary>
        ''' A dynamic array with no bounds until ReDim, so it is Nothing in a fresh instance.
        ''' </summary>
        Dim VBar() As Single
        Dim VBar20 As Single
        Dim CalcVBar20 As Boolean
    End Structure

    ''' <summary>
    ''' For each scan, moves its set's left end to the first point with x at or above FitRMin. Scans
    ''' sharing a set write the same entry, so the last of them decides. If no point reaches
    ''' FitRMin, the left end is unchanged.
    ''' </summary>
    Public Sub SetLowerRangeUniformly()
        Dim Scani As Integer, rp As Integer, Set1 As Integer
        With gfitCurrentFit
            For Scani = 0 To UBound(.Data.Scans.DespikedPoints)
                Set1 = .Data.Scans.SetMap(Scani)
                For rp = 0 To .Data.Scans.DespikedPoints(Scani) - 1
                    If (.Data.Scans.DespikedX(rp, Scani) >= .FitRMin) Then
                        .Data.Scans.SetEndsLeft(Set1) = rp
                        Exit For
                    End If
                Next
            Next
            .Data.RMinFromS = False
        End With
    End Sub

    ''' <summary>
    ''' Needs SetEndsLeft already in place because the backward search stops there, so when both
    ''' limits change, run SetLowerRangeUniformly first.
    ''' </summary>
    Public Sub SetUpperRangeUniformly()
        Dim Scani As Integer, rp As Integer, Set1 As Integer
        With gfitCurrentFit
            For Scani = 0 To UBound(.Data.Scans.DespikedPoints)
                Set1 = .Data.Scans.SetMap(Scani)
                For rp = .Data.Scans.DespikedPoints(Scani) - 1 To .Data.Scans.SetEndsLeft(Set1) Step -1
                    If (.Data.Scans.DespikedX(rp, Scani) <= .FitRMax) Then
                        .Data.Scans.SetEndsRight(Set1) = rp
                        Exit For
                    End If
                Next
                ' If the right end is at or before the left end (e.g. both 10), it becomes 11.
                ' With only 11 points the next line cuts it back to 10, so the last clamp wins.
                If .Data.Scans.SetEndsRight(Set1) <= .Data.Scans.SetEndsLeft(Set1) Then .Data.Scans.SetEndsRight(Set1) = .Data.Scans.SetEndsLeft(Set1) + 1
                If .Data.Scans.SetEndsRight(Set1) > .Data.Scans.DespikedPoints(Scani) - 1 Then .Data.Scans.SetEndsRight(Set1) = .Data.Scans.DespikedPoints(Scani) - 1
            Next
            .Data.RMaxFromS = False
        End With
    End Sub

    ''' <summary>
    ''' Estimates the uncertainty of species 0's fraction from the fitted fraction parameters of the
    ''' other species.
    ''' </summary>
    Friend Function Species1FractionError() As Single
        On Error GoTo pa_ol_bad
        Dim i, j, idx, num As Integer, steps As Double, steps2 As Double
        Dim high, low As Double
        With gfitCurrentFit
            For i = 1 To .NumSpecies - 1
                If .ParmsFitted(3 * i) > 0 Then j += 1
            Next
            ' Returns 0 when no other species has a fitted fraction parameter; otherwise j is
            ' reset for reuse.
            If j > 0 Then j = 0 Else Return 0
            If .ConfidenceIntervalsComputed = False Then
                For i = 1 To .NumSpecies - 1
                    idx = 3 * i : j = .ParmsFitted(idx)
                    If j < 0 Then Continue For
                    If .IsWeighted = WeightingEnum.none Then
                        ' Without confidence intervals, the step is the standard error from the
                        ' covariance diagonal. It is scaled by RMS for unweighted fits or by
                        ' sqrt(SSQ/NDF) for weighted ones.
                        steps = Sqrt(Abs(.PPt(j, j))) * .RMS
                    Else
                        steps = Sqrt(Abs(.PPt(j, j))) * Sqrt(.SSQ / .GetNDF)
                    End If
                    ' The larger of the +step and -step deviations in external units is kept,
                    ' since IntToExt need not map symmetrically.
                    high = Abs(.IntToExt(.Parms(idx) + steps, idx) - .IntToExt(.Parms(idx), idx))
                    low = Abs(.IntToExt(.Parms(idx) - steps, idx) - .IntToExt(.Parms(idx), idx))
                    If low > high Then high = low
                    steps2 += high * high
                    num += 1
                Next i
                ' Deviations add in quadrature; e.g. 3 and 4 give 5.
                Species1FractionError = Sqrt(steps2)
            Else
                If .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.VectorAndAxes Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.VectorOnly Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.FullFit Then
                    For i = 1 To .NumSpecies - 1
                        If .ParmsFitted(3 * i) > 0 Then
                            ' For each fitted fraction, takes the larger distance from the fitted
                            ' value to either confidence bound, in external units.
                            high = Abs(.IntToExt(.ConfidenceIntervals(.ParmsFitted(3 * i), 0), 3 * i) - .IntToExt(.Parms(3 * i), 3 * i))
                            If Abs(.IntToExt(.ConfidenceIntervals(.ParmsFitted(3 * i), 1), 3 * i) - .IntToExt(.Parms(3 * i), 3 * i)) > high Then high = Abs(.IntToExt(.ConfidenceIntervals(.ParmsFitted(3 * i), 1), 3 * i) - .IntToExt(.Parms(3 * i), 3 * i))
                            steps2 += high * high
                            num += 1
                        End If
                    Next
                    ' This branch returns the root mean square of those distances, so 3 and 4 give
                    ' about 3.54. Other search types fall through and return 0.
                    If num > 0 Then Return Sqrt(steps2 / num) Else Return 0
                End If


            End If
        End With
        Exit Function
' Any runtime error in the calculation yields 0.
pa_ol_bad:
        Return 0
    End Function

    ''' <summary>
    ''' Builds an interval for species 0's fraction from the resampled parameter sets.
    ''' </summary>
    Friend Sub CalcSpecies1FractionConfidenceInterval(ByRef lower As Single, ByRef upper As Single, ByVal Fraction1 As Single)
        Dim i, j, k, num As Integer, rounds As Integer
        Dim sum, sum1 As Double
        Dim steps(), tmpsgn(), Fracmean, steps2, slower, supper, sum2 As Single
        Dim n1, n2 As Integer

        With gfitCurrentFit
            ' ParameterSets must hold one column per round; bootstrap types use BootstrapRounds,
            ' all others MonteCarloRounds.
            If .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma Then rounds = .BootstrapRounds Else rounds = .MonteCarloRounds

            ReDim steps(rounds - 1)
            For i = 0 To rounds - 1  'extract the fraction of the 1st species from the ParameterSet
                steps(i) = 100.0
                For j = 1 To .NumSpecies - 1
                    ' Each round's fraction is 100 minus the other species' values. Every term is
                    ' converted with IntToExt index 3, whatever the species.
                    steps(i) -= .IntToExt(.ParameterSets(.ParmsFitted(3 * j), i), 3)
                Next
            Next
            For i = 0 To rounds - 1 : sum += steps(i) : Next
            Fracmean = sum / rounds
            sum = 0.0 : sum1 = 0.0 : n1 = 0 : n2 = 0
            For i = 0 To rounds - 1 'calculate 1 sided sigma for smaller and larger numbers
                ' Values below the mean feed the lower sigma; the rest, including values equal to
                ' the mean, feed the upper sigma.
                If steps(i) < Fracmean Then
                    sum1 += (steps(i) - Fracmean) ^ 2
                    n2 += 1
                Else
                    sum += (steps(i) - Fracmean) ^ 2
                    n1 += 1
                End If
            Next i
            supper = Sqrt(sum / n1) : slower = Sqrt(sum1 / n2)
            steps2 = Fracmean - Fraction1

            ' The interval is centred on the fitted value only if the mean departs from it by more
            ' than 5% of the summed sigmas. E.g. mean 51, fitted 50 and sigmas 8 and 12 give
            ' exactly 0.05, so the mean is used.
            If Abs(steps2 / (slower + supper)) > 0.05 Then
                lower = Fraction1 - slower * SigmaFromP(.ConfidenceLevel) : upper = Fraction1 + supper * SigmaFromP(.ConfidenceLevel)
            Else
                lower = Fracmean - slower * SigmaFromP(.ConfidenceLevel) : upper = Fracmean + supper * SigmaFromP(.ConfidenceLevel)
            End If
            ' Search types replace the sigma interval by percentiles of the sorted values. With
            ' 1000 rounds at level 0.95, j is 25-1=24, so lower is steps(24) and upper is
            ' steps(975).
            If .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSearch Then
                ReDim tmpsgn(rounds - 1) : Array.Sort(steps) : steps2 = (1.0F - .ConfidenceLevel) / 2.0F
                j = CInt(Int(rounds * steps2) - 1.0) : If j < 0 Then j = 0
                lower = steps(j) : j = rounds - j - 1 : upper = steps(j)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Adds one when there is more than one species, whether or not fractions are fitted, and one
    ''' more when DoTIN is set. The result is 0 to 2; e.g. three species with DoTIN give 2.
    ''' </summary>
    Friend Function GetImplicitRows() As Integer
        With gfitCurrentFit
            GetImplicitRows = 0
            If .FitFractions And .NumSpecies > 1 Then GetImplicitRows += 1 Else If .NumSpecies > 1 Then GetImplicitRows += 1
            If .DoTIN Then GetImplicitRows += 1
        End With
    End Function

    ''' <summary>
    ''' Uses the same interval logic as the species 0 routine, but each round's value is the sum
    ''' over all species, species 0 included, and it is compared with LoadC.
    ''' </summary>
    Friend Sub CalcLoadingConcConfidenceInterval(ByRef lower As Single, ByRef upper As Single, ByVal LoadC As Single)
        Dim i, j, k, num As Integer, rounds As Integer
        Dim sum, sum1 As Double
        Dim steps(), tmpsgn(), Fracmean, steps2, slower, supper, sum2 As Single
        Dim n1, n2 As Integer

        With gfitCurrentFit
            If .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma Then rounds = .BootstrapRounds Else rounds = .MonteCarloRounds

            ReDim steps(rounds - 1)
            For i = 0 To rounds - 1
                For j = 0 To .NumSpecies - 1
                    ' ReDim leaves steps at zero, so each round's sum starts from zero.
                    steps(i) += .IntToExt(.ParameterSets(.ParmsFitted(3 * j), i), 3)
                Next
            Next
            For i = 0 To rounds - 1 : sum += steps(i) : Next
            Fracmean = sum / rounds
            sum = 0.0 : sum1 = 0.0 : n1 = 0 : n2 = 0
            For i = 0 To rounds - 1 'calculate 1 sided sigma for smaller and larger numbers
                If steps(i) < Fracmean Then
                    sum1 += (steps(i) - Fracmean) ^ 2
                    n2 += 1
                Else
                    sum += (steps(i) - Fracmean) ^ 2
                    n1 += 1
                End If
            Next i
            supper = Sqrt(sum / n1) : slower = Sqrt(sum1 / n2)
            steps2 = Fracmean - LoadC

            If Abs(steps2 / (slower + supper)) > 0.05 Then
                lower = LoadC - slower * SigmaFromP(.ConfidenceLevel) : upper = LoadC + supper * SigmaFromP(.ConfidenceLevel)
            Else
                lower = Fracmean - slower * SigmaFromP(.ConfidenceLevel) : upper = Fracmean + supper * SigmaFromP(.ConfidenceLevel)
            End If
            If .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSearch Then
                ReDim tmpsgn(rounds - 1) : Array.Sort(steps) : steps2 = (1.0F - .ConfidenceLevel) / 2.0F
                j = CInt(Int(rounds * steps2) - 1.0) : If j < 0 Then j = 0
                lower = steps(j) : j = rounds - j - 1 : upper = steps(j)
            End If
        End With
    End Sub

    Friend Sub SetDefaultGraphOptionsForThisFit()
        With gfitCurrentFit
            'plot fit controls
            If .NSets > 50 Then .GraphOptions.SpreadResiduals = False

            ' The legend shows only when the number of sets is at most LegendMax.
            If .NSets > .GraphOptions.LegendMax Then .GraphOptions.SuppressLegend = True Else .GraphOptions.SuppressLegend = False
            If .Data.Scans.Fluorescence Then
                Dim rms As Single = Abs(.RMS * .YScaleFactor)
                ' For fluorescence data, CInt rounds eight times the absolute scaled RMS; RMS 0.02
                ' with YScaleFactor 100 gives 16.
                .BitMapResidualScale = CInt(8 * rms)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Plots scan temperature against elapsed minutes and puts the time-weighted mean temperature
    ''' in the subtitle.
    ''' </summary>
    Public Sub GraphTemperature(ByRef Pesgo1 As MyControls.MyPesgo)
        Graphing.SetGraphDefaults(Pesgo1)
        Pesgo1.PeString.YAxisLabel = "Temperature [°C]"
        Pesgo1.PeString.XAxisLabel = "Elapsed time [min]"
        Dim i, k As Integer, Temperature, elapsedtime, integral, T1 As Single
        Dim x(), y() As Single
        For i = 0 To gscnCurrentScans.MaxScans - 1
            ' k counts non-blank scan names, and then the first k time and temperature entries are
            ' plotted, so the used scans are expected to come first.
            If Len(Trim(gscnCurrentScans.ScanList(i))) > 0 Then k += 1
        Next
        Pesgo1.PeData.Points = k : Pesgo1.PeData.Subsets = 1
        ReDim x(k - 1), y(k - 1)
        For i = 0 To k - 1
            ' Elapsed time is divided by 60 to give minutes.
            x(i) = gscnCurrentScans.ElapsedTime(i) / 60.0
            y(i) = gscnCurrentScans.Temperature(i)
        Next
        For i = 1 To k - 1
            elapsedtime += x(i) - x(i - 1)
            ' Uses the trapezoid rule: 20 and 22 °C over 0 to 10 min give an integral of 420, and
            ' 420/(2*10) = 21.
            integral += (x(i) - x(i - 1)) * (y(i) + y(i - 1))
        Next
        ' With one scan or zero span, the first temperature is shown; with no scans, T1 stays 0.
        If elapsedtime > 0 Then T1 = CSng(integral / (2.0F * elapsedtime)) Else If k > 0 Then T1 = y(0)
        Pesgo1.PeString.SubTitle = "mean temperature over this time interval = " & Format(T1, "#00.00") & " °C"
        Pesgo1.PeFont.SizeTitleCntl = 1.3

        Pesgo1.PePlot.SubsetColors(0) = ColorTranslator.FromOle(QBColor(9))
        Pesgo1.PePlot.Methods(0) = Gigasoft.ProEssentials.Enums.SGraphPlottingMethods.Line
        Pesgo1.PePlot.SubsetLineTypes(0) = Gigasoft.ProEssentials.Enums.LineType.MediumSolid
        Pesgo1.PePlot.SubsetPointTypes(0) = Gigasoft.ProEssentials.Enums.PointType.Square
        Pesgo1.PePlot.PointSize = Gigasoft.ProEssentials.Enums.PointSize.Small
        Pesgo1.PePlot.Allow.Line = True
        Pesgo1.PePlot.Allow.Point = True
        Pesgo1.PePlot.Allow.PointsPlusLine = True

        If k > 0 Then
            ' Each array is passed by its first element with count k, and only when k>0, because
            ' an empty array has no x(0).
            Gigasoft.ProEssentials.Api.PEvset(Pesgo1.PeSpecial.HObject, 2135, x(0), k)
            Gigasoft.ProEssentials.Api.PEvset(Pesgo1.PeSpecial.HObject, 2140, y(0), k)
        End If
        ' The chart is reinitialized after the data are loaded, then the axes are scaled and the
        ' image is reset and redrawn.
        Pesgo1.PeFunction.Reinitialize()
        AutoscaleAxes(Pesgo1)
        Pesgo1.PeFunction.ReinitializeResetImage()
        Pesgo1.Refresh()

    End Sub

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
End Module
