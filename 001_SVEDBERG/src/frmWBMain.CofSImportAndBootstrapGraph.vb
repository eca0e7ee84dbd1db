' Handles two buttons on the main form: importing a saved c(s) distribution to seed a
' multi-species fit, and graphing bootstrap or Monte Carlo results. The import reads two numeric
' columns from a text file and finds, integrates and normalises peaks. It drops negligible peaks,
' edge half-peaks the user rejects, and any peaks beyond six. It then asks which peak is the
' reference species and writes species count, mass constraints and starting parameters into Fit
' before calling SetModel. The graph handler shows a dialog and, if that dialog asks for it,
' recomputes confidence limits for the current search type and re-reports the fit.
Partial Friend Class frmWBMain
	Inherits System.Windows.Forms.Form
	'holds all GUI objects for whole boundary fitting program
	
    Private Sub cmdImportFromCofS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImportFromCofS.Click
        Dim ss As Single()
        Dim s As Single()
        Dim PeakAreas As Single()
        Dim PeakFractions As Single()
        Dim PeakS As Single()
        Dim BufL As String

        Dim sTok As String()
        Dim i As Integer
        Dim intN As Integer
        Dim intNumPeaks As Integer
        Dim intMajorPeak As Integer
        Dim MajorC As Single
        Dim sngRInput As Single
        Dim intRInput As Integer
        Dim intMaxPeaks As Integer
        Dim Cum As Single
        Dim intPeaks() As Integer
        Dim intFID As Integer
        Dim blnIgnoreLowSDrop As Boolean
        Dim blnIgnoreHighSDrop As Boolean
        Dim blnFromSedfit As Boolean
        Dim sngSedfitTemperature As Single
        Dim Constraint As Single
        dlgFileOpen.Title = "Open saved c(s) distribution"
        dlgFileOpen.Filter = "saved c(s) distributions (*.dat)|*.dat|all files|*.*"
        dlgFileOpen.FilterIndex = 0
        dlgFileOpen.FileName = "*.dat"
        ' The trailing backslash is removed from the stored Fit.DataFromDirectory itself, not just
        ' from the copy given to the dialog.
        If Microsoft.VisualBasic.Right(Fit.DataFromDirectory, 1) = "\" Then Fit.DataFromDirectory = Microsoft.VisualBasic.Left(Fit.DataFromDirectory, Len(Fit.DataFromDirectory) - 1)
        dlgFileOpen.InitialDirectory = Fit.DataFromDirectory
        dlgFileOpen.Multiselect = False
        If dlgFileOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            gfrmCurrentfrmMain.UseWaitCursor = True
            intFID = FreeFile()
            Try
                FileOpen(intFID, dlgFileOpen.FileName, OpenMode.Input)
                ' Buffers hold 2001 points; a longer file raises an index error, which the Catch
                ' below turns into an aborted import.
                ReDim ss(2000)
                ReDim s(2000)
                Do
                    BufL = LineInput(intFID)
                    BufL = LTrim(BufL)
                    ' Each line may be separated by spaces, commas or tabs; token 0 is read as s
                    ' and token 1 as c(s), and Val turns non-numeric text into 0.
                    sTok = BufL.Split(" ", ",", Chr(9))
                    ss(intN) = CSng(Val(sTok(0)))
                    s(intN) = CSng(Val(sTok(1)))
                    intN = intN + 1
                Loop Until EOF(intFID)
                FileClose(intFID)
                ' intN starts at its default of 0 and now equals the number of lines read, so the
                ' arrays shrink to exactly the data.
                ReDim Preserve ss(intN - 1), s(intN - 1)
                ReDim intPeaks(0)
                ReDim PeakAreas(0), PeakS(0), PeakFractions(0)
                ' From the later uses, intPeaks holds intNumPeaks+1 boundary indices into s, with
                ' peak k lying between intPeaks(k) and intPeaks(k+1); areas and fractions are
                ' indexed by peak.
                FindPeakBoundaries(s, intPeaks, intNumPeaks)
                IntegratePeaks(ss, s, intPeaks, intNumPeaks, PeakAreas, PeakS)
                ComputePeakFractions(PeakAreas, PeakFractions)
                AddtoLog("Importing c(s) data from file " & dlgFileOpen.FileName)
                rtbLog.SelectionIndent = gintReportIndent
                If intNumPeaks > 1 Then
                    intN = intNumPeaks
                    ' Walking backwards means removing peak i never shifts a peak still to be
                    ' checked. Boundary i is dropped, so the previous peak absorbs the range:
                    ' boundaries 0,10,20,30 with peak 1 removed become 0,20,30.
                    For i = intNumPeaks - 1 To 0 Step -1
                        If PeakFractions(i) < 0.0001 Then
                            rtbLog.AppendTextLine("Eliminated peak at " & Format(LogBase10.Rounded(PeakS(i), 3), "") & " S with fractional area of only " & Format(100 * PeakFractions(i), "0.0000") & "%.")
                            For intRInput = i + 1 To intNumPeaks
                                If intRInput < intNumPeaks Then
                                    PeakAreas(intRInput - 1) = PeakAreas(intRInput)
                                    PeakS(intRInput - 1) = PeakS(intRInput)
                                End If
                                intPeaks(intRInput - 1) = intPeaks(intRInput)
                            Next
                            intNumPeaks = intNumPeaks - 1
                        End If
                    Next
                    ' intN kept the original count, so trimming and renormalising happen only when
                    ' something was removed.
                    If intNumPeaks <> intN Then
                        ReDim Preserve PeakAreas(intNumPeaks - 1), PeakS(intNumPeaks - 1), intPeaks(intNumPeaks)
                        ComputePeakFractions(PeakAreas, PeakFractions)
                    End If
                    ' Low-end half-peak: the first point lies above the value at the first
                    ' interior boundary, exceeds 1E-07, and peak 0 starts at index 0. The default
                    ' button is No, which excludes the peak.
                    If s(0) > s(intPeaks(1)) And s(0) > 1.0E-07 And intPeaks(0) = 0 Then
                        gfrmCurrentfrmMain.UseWaitCursor = False
                        If MsgBox("There is a half-peak at the minimum sedimentation coefficient in the distribution which represents " & Format(PeakFractions(0) * 100, "#0.00") & "% of the total. Do you want to include this peak?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Import c(s) distribution") = MsgBoxResult.No Then
                            rtbLog.AppendTextLine("A half-peak at the minimum sedimentation coefficient was excluded.")
                            blnIgnoreLowSDrop = True
                            ' intN is reused as the loop index; areas and S shift down by one
                            ' while boundary 0 stays in place and boundary 1 is dropped.
                            For intN = 1 To intNumPeaks - 1
                                PeakAreas(intN - 1) = PeakAreas(intN)
                                PeakS(intN - 1) = PeakS(intN)
                                intPeaks(intN) = intPeaks(intN + 1)
                            Next
                            intNumPeaks = intNumPeaks - 1
                            ReDim Preserve PeakAreas(intNumPeaks - 1), PeakS(intNumPeaks - 1), intPeaks(intNumPeaks)
                            ComputePeakFractions(PeakAreas, PeakFractions)
                        End If
                    End If
                    ' High-end half-peak: the last boundary is the final point and the curve is
                    ' still rising there above 1E-08; excluding it just trims the last entries.
                    If intPeaks(intNumPeaks) = UBound(s) Then
                        If s(UBound(s)) > s(UBound(s) - 1) And s(UBound(s)) > 1.0E-08 Then
                            gfrmCurrentfrmMain.UseWaitCursor = False
                            If MsgBox("There is a half-peak at the maximum sedimentation coefficient in the distribution which represents " & Format(PeakFractions(intNumPeaks - 1) * 100, "#0.00") & "% of the total. Do you want to include this peak?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Import c(s) distribution") = MsgBoxResult.No Then
                                rtbLog.AppendTextLine("A half-peak at the maximum sedimentation coefficient was excluded.")
                                blnIgnoreHighSDrop = True
                                intNumPeaks = intNumPeaks - 1
                                ReDim Preserve PeakAreas(intNumPeaks - 1), PeakS(intNumPeaks - 1), intPeaks(intNumPeaks)
                                ComputePeakFractions(PeakAreas, PeakFractions)
                            End If
                        End If
                    End If
                End If

                ' Yes removes the smallest-area peak repeatedly until six remain; No only lowers
                ' the count to 6, and later loops read just the first six entries.
                If intNumPeaks > 6 Then
                    If MsgBox("There are " & Format(intNumPeaks) & " total peaks, but only a maximum of 6 can be fitted. Should I ignore the " & Format(intNumPeaks - 6) & " with the smallest areas (Yes), or drop the " & Format(intNumPeaks - 6) & " with the highest sedimentation coefficients (No)?", MsgBoxStyle.YesNo, "Import c(s) distribution") = MsgBoxResult.Yes Then
                        gfrmCurrentfrmMain.UseWaitCursor = False
                        rtbLog.AppendTextLine(Format(intNumPeaks) & " peaks were found, dropping the " & Format(intNumPeaks - 6) & " with the lowest area.")
                        Do
                            ' Constraint serves as a running minimum seeded near the Single
                            ' maximum; the strict < keeps the lowest index on ties.
                            Constraint = 1.0E+38
                            For i = 0 To intNumPeaks - 1
                                If PeakAreas(i) < Constraint Then
                                    intN = i
                                    Constraint = PeakAreas(i)
                                End If
                            Next
                            rtbLog.AppendTextLine("Eliminated peak at " & Format(LogBase10.Rounded(PeakS(intN), 3), "") & " S with an area of " & Format(LogBase10.Rounded(PeakAreas(intN), 3), ""))
                            If intN < intNumPeaks - 1 Then
                                For intRInput = intN + 1 To intNumPeaks - 1
                                    PeakAreas(intRInput - 1) = PeakAreas(intRInput)
                                    PeakS(intRInput - 1) = PeakS(intRInput)
                                Next
                            End If
                            intNumPeaks = intNumPeaks - 1
                            ReDim Preserve PeakAreas(intNumPeaks - 1), PeakS(intNumPeaks - 1)
                            ComputePeakFractions(PeakAreas, PeakFractions)
                        Loop While intNumPeaks > 6
                    Else
                        rtbLog.AppendTextLine(Format(intNumPeaks) & " peaks were found, dropping last " & Format(intNumPeaks - 6) & ".")
                        intNumPeaks = 6
                    End If
                End If
                gfrmCurrentfrmMain.UseWaitCursor = False
                ' intMajorPeak defaults to 0 and becomes the peak with the largest fraction; the
                ' user's 1-based reply is converted to 0-based.
                If intNumPeaks > 1 Then
                    MajorC = PeakFractions(0)
                    For intN = 1 To intNumPeaks - 1
                        If PeakFractions(intN) > MajorC Then
                            MajorC = PeakFractions(intN)
                            intMajorPeak = intN
                        End If
                    Next
                    Do
                        intMajorPeak = CInt(InputBox("There are " & Format(intNumPeaks) & " total peaks. The major peak appears to be peak # " & Format(intMajorPeak + 1) & " at " & Format(LogBase10.Rounded(PeakS(intMajorPeak), 3), "") & " S which is " & Format(100 * PeakFractions(intMajorPeak), "##0.00") & "% of the total. Which species (peak) is the one to which the masses of other species should be linked? (The designated species will become species 1 in the fit.) ", "Import c(s) distribution", Format(intMajorPeak + 1))) - 1
                    Loop Until intMajorPeak >= 0 And intMajorPeak < intNumPeaks
                    rtbLog.AppendTextLine("Peak " & Format(intMajorPeak + 1) & " was designated as the major species and will be fitted as species 1. The masses of all other species will be linked to that of species 1 assuming a constant f/f0 ratio.")
                    ' Species 2 to n each get a mass constraint linked to species 1 with ratio -1.
                    ' The user's chosen peak becomes species 1 through the parameter layout below.
                    Fit.NumMConstraints = intNumPeaks - 1
                    Fit.NumSConstraints = 0
                    gfitCurrentFit.DoConstraints = NLLSQClass.ConstraintEnum.MConstraint
                    For i = 0 To intNumPeaks - 2
                        Fit.MConstraints(i).Linked = i + 2
                        Fit.MConstraints(i).LinkedTo = 1
                        Fit.MConstraints(i).Ratio = -1
                        intN = intN + 1
                    Next
                    mblnSettingButtons = True
                    chkConstraintsInUse.Checked = True
                End If
                Fit.InvalidateFitData()
                Fit.IsNewData = False
                optBehlkeBase.Checked = True
                optFitC.Checked = True
                mblnSettingButtons = True
                spnSpecies.Value = intNumPeaks
                Fit.NumSpecies = intNumPeaks
                ' With a single peak there is nothing to link, so constraint controls are disabled
                ' and amounts are fitted as concentrations.
                If intNumPeaks > 1 Then
                    chkConstraintsInUse.Enabled = True
                    cmdSetConstraints.Enabled = True
                    optFitFractions.Enabled = True
                    optFitFractions.Checked = True
                    Fit.FitFractions = True
                    SetParmFormats()
                Else
                    chkConstraintsInUse.Enabled = False
                    cmdSetConstraints.Enabled = False
                    optFitConcentrations.Enabled = True
                    optFitFractions.Enabled = True
                    Fit.FitFractions = False
                End If
                rtbLog.AppendTextLine("The number of species was set to " & Format(intNumPeaks) & ".")

                mblnSettingButtons = False
                ' blnFromSedfit and sngSedfitTemperature are filled by this call. NumSpecies is
                ' set again afterwards so the imported count is the value left in Fit.
                LoadSedfitParameters(dlgFileOpen.InitialDirectory, False, LoadedSedfitParameters, blnFromSedfit, sngSedfitTemperature)
                mblnSettingButtons = True
                Fit.NumSpecies = intNumPeaks
                Fit.DoMW = True
                mblnSettingButtons = False
                ' Parameters come in triplets per species: log amount, s, then a mass value. With
                ' fractions, species 1 holds the log of the total area and the others hold logs of
                ' their fractions.
                If Fit.FitFractions Then
                    For i = 0 To intNumPeaks - 1
                        Cum = Cum + PeakAreas(i)
                    Next
                    Fit.Parms(0) = Math.Log(Cum)
                Else
                    Fit.Parms(0) = Math.Log(PeakAreas(intMajorPeak))
                End If
                Fit.Parms(1) = PeakS(intMajorPeak)
                If blnFromSedfit Then
                    ' Without Sedfit parameters the constant 1.4 takes the place of the Sedfit
                    ' value in the same formula.
                    Fit.Parms(2) = Math.Pow(sngSedfitTemperature, 1.5) * PeakS(intMajorPeak) / DfromS(PeakS(intMajorPeak))
                Else
                    Fit.Parms(2) = Math.Pow(1.4, 1.5) * PeakS(intMajorPeak) / DfromS(PeakS(intMajorPeak))
                End If
                rtbLog.AppendTextLine("Estimating mass for major species as " & Format(Fit.IntToExt(Fit.Parms(2), 2), Fit.ParmFormats(2)) & " " & Fit.ParmUnits(2) & ".")
                ' Non-major peaks fill slots 3,4,5 then 6,7,8 and so on in peak order, skipping
                ' the major peak.
                intN = 1
                For i = 0 To intNumPeaks - 1
                    If i <> intMajorPeak Then
                        If Fit.FitFractions Then
                            Fit.Parms(3 * intN) = Math.Log(PeakFractions(i))
                        Else
                            Fit.Parms(3 * intN) = Math.Log(PeakAreas(i))
                        End If
                        Fit.Parms(3 * intN + 1) = PeakS(i)
                        ' The mass scales with (s_i/s_1)^1.5, so a peak with four times the major
                        ' s starts at eight times its mass.
                        Fit.Parms(3 * intN + 2) = Fit.Parms(2) * (Fit.Parms(3 * intN + 1) / Fit.Parms(1)) ^ 1.5
                        intN = intN + 1
                    End If
                Next
                SetParmBounds()
                rtbLog.SelectionIndent = 0

                rtbLog.AppendTextLine("Finished c(s) import.")
            Catch eLocal As Exception
                mblnSettingButtons = False
                MsgBox("Error - " & Err.Description & "during c(s) import. Aborting...", MsgBoxStyle.Exclamation, TheProgram)
                FileClose()
                rtbLog.SelectionIndent = 0
            End Try
        End If
        rtbLog.SelectionIndent = 0
        mblnSettingButtons = False
        ' FileClose with no argument closes every open file. This line and SetModel also run when
        ' the open dialog is cancelled.
        FileClose()
        SetModel(True)
    End Sub
	
    ''' <summary>
    ''' The dialog decides whether confidence limits must be recomputed. Bootstrap types use
    ''' BootstrapRounds and Monte Carlo types use MonteCarloRounds, and the Sigma variants pass
    ''' True. ReportFit runs whenever a recalculation was requested, even if the search type matches
    ''' none of the four branches.
    ''' </summary>
    Private Sub cmdGraphBootstrap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGraphBootstrap.Click
        Dim dlgGraphBootstrapResults As New BootStrapGraphDialog
        Dim NeedConfidenceRecalc As Boolean
        dlgGraphBootstrapResults.ShowDialog()
        NeedConfidenceRecalc = dlgGraphBootstrapResults.NeedConfidenceRecalc
        If NeedConfidenceRecalc Then
            If Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Then
                CalcConfidenceLimits(Fit.BootstrapRounds, False, Fit.ParameterSets)
                LogConfidenceCalc(Fit.BootstrapRounds, False, True, Fit.NumOutliers)
            ElseIf Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma Then
                CalcConfidenceLimits(Fit.BootstrapRounds, True, Fit.ParameterSets)
                LogConfidenceCalc(Fit.BootstrapRounds, True, True, Fit.NumOutliers)
            ElseIf Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSearch Then
                CalcConfidenceLimits(Fit.MonteCarloRounds, False, Fit.ParameterSets)
                LogConfidenceCalc(Fit.MonteCarloRounds, False, False, Fit.NumOutliers)
            ElseIf Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma Then
                CalcConfidenceLimits(Fit.MonteCarloRounds, True, Fit.ParameterSets)
                LogConfidenceCalc(Fit.MonteCarloRounds, True, False, Fit.NumOutliers)
            End If
            ReportFit(Me)
        End If
        ' Forms shown with ShowDialog are not disposed on close, so the dialog is released
        ' explicitly after its flag has been read.
        dlgGraphBootstrapResults.Dispose()

    End Sub

End Class
