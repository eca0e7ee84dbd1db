' Runs the iterative nonlinear least-squares fit held in the shared object gfitCurrentFit and
' derives parameter confidence intervals from it, with helpers for constraint report rows, display
' formats and length-prefixed string file I/O. PerformFit repeats Iterate until Converged and ends
' with FinishFit; each Iterate calls AccumSums to sum the normal matrix PPt and vector PY,
' CalcIncrement to turn them into EP, and AdjustIncrement, which tries step fractions Alpha
' through AddIncrement and CheckBounds. Search-based intervals step along parameter or
' error-ellipse axes and root-search the SSQ ratio, with Search_for_F or, refitting at every
' trial, Fit_for_F. Resampling intervals refit bootstrap or simulated data many times and pass the
' parameter sets to CalcConfidenceLimits. Nearly every routine reads and changes gfitCurrentFit
' directly, so it must point at the fit being worked on before any call, and the resampling
' routines point it back at frm.Fit after each restore.
Option Explicit On

Module GNLLSQ_Pre_Post

    Public Horiz_Pixels As Short
    Public Font_DPI As Integer
    Public TheProgram As String
    Public TheProgramExeName As String
    Public TheProgramVersion As String
    Public TheProgramDate As String
    Public gstrFullFileName As String
    Public gstrTheFileName As String
    Public gstrTheFilePath As String
    Public gdocMyPrintDocument As System.Drawing.Printing.PrintDocument
    Public LowestOkVersion As Single
    Public ShowDirFlag As Short
    Public InitialDir As String
    Public InitialDrive As String
    Public SaveToDir As String
    ''' <summary>
    ''' Sizes the StartParms copy made on the first iteration and the ParmsMap copies in
    ''' ComputeConfidenceIntervalsByFitting, so ParmsMap must hold at least this many entries.
    ''' </summary>
    Public TrueMaxParms As Short
    Public MaxPtsPerSet As Short
    ''' <summary>
    ''' AccumSums calls DoEvents once every PauseInterval data points; it is the divisor of a Mod
    ''' there, so a value of zero raises an error that AccumSums reports before marking the fit
    ''' aborted.
    ''' </summary>
    Public PauseInterval As Short

    Public gintReportIndent As Integer = 30 ' # of Columns (approxmately) to indent for reports in results window
    Public HighCorrelation As Single = 0.97
    Public VeryHighCorrelation As Single = 0.99
    ''' <summary>
    ''' Values of NLLSQClass.IsWeighted: 0 for an unweighted fit.
    ''' </summary>
    Public Enum WeightingEnum As Short
        none = 0
    End Enum

    ''' <summary>
    ''' Clamps each fitted parameter into the range ParmBounds(jv,0) to ParmBounds(jv,1). The
    ''' comparison is made in external units through IntToExt, while the clamped value is written
    ''' back in internal units through ExtToInt. BoundFlags(i) becomes -1 for a lower clamp, 1 for
    ''' an upper clamp and 0 otherwise, and ParameterUnbounded is True when any clamp happened;
    ''' AdjustIncrement halves Alpha on that flag. When iterations are shown, the parameter's text
    ''' box is recoloured and its tool tip names the limit it sits at.
    ''' </summary>
    Public Sub CheckBounds(ByVal frm As frmWBMain)
        ' WHOLE BOUNDARY
        ' Modified 10/28/17 to support transformations for bounds

        Dim z As Single
        Dim i, jv As Integer
        Dim fit As WBFit = gfitCurrentFit

        fit.ParameterUnbounded = False
        ' Both the flag and BoundFlags are reset on every call, so they describe only the current
        ' parameter values; ReDim leaves every entry at 0.
        ReDim fit.BoundFlags(fit.NParms - 1)
        For i = 0 To CInt(fit.NParms) - 1
            ' i counts fitted parameters and ParmsMap gives each one's slot in Parms, so
            ' BoundFlags and the form rows use i while Parms, ParmBounds and the unit transforms
            ' use jv.
            jv = fit.ParmsMap(i)
            z = fit.IntToExt(fit.Parms(jv), jv)
            ' Example: with bounds 0 and 5, an external value of -0.3 is replaced by the internal
            ' form of 0 and flagged -1, while 7 is replaced by the internal form of 5 and flagged
            ' 1.
            If z < fit.ParmBounds(jv, 0) Then
                fit.Parms(jv) = fit.ExtToInt(fit.ParmBounds(jv, 0), jv)
                fit.ParameterUnbounded = True
                fit.BoundFlags(i) = -1
            ElseIf z > fit.ParmBounds(jv, 1) Then
                fit.Parms(jv) = fit.ExtToInt(fit.ParmBounds(jv, 1), jv)
                fit.BoundFlags(i) = 1
                fit.ParameterUnbounded = True
            End If

            If fit.ShowIterations <> 0 Then
                ' BoundFlags is numeric, so either -1 or 1 counts as True here and 0 takes the
                ' reset branch.
                If fit.BoundFlags(i) Then
                    frm.tabFitMon.SelectedIndex = 1
                    frm.tabFitMon.Refresh()
                    ' Only rows whose parameter label is visible are recoloured and given a limit
                    ' tool tip.
                    If frm.lblParmName(i).Visible Then
                        frm.txtCurValue(i).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF)
                        frm.txtCurValue(i).Refresh()
                        If fit.BoundFlags(i) = -1 Then
                            frm.ToolTip1.SetToolTip(frm.txtCurValue(i), "This parameter is currently at its lower limit")
                        Else
                            frm.ToolTip1.SetToolTip(frm.txtCurValue(i), "This parameter is currently at its upper limit")
                        End If
                    End If
                Else
                    ' Resetting a row's colour and tool tip is done with errors ignored, and
                    ' normal error handling is switched off again right after.
                    On Error Resume Next
                    frm.txtCurValue(i).BackColor = System.Drawing.SystemColors.HighlightText
                    frm.ToolTip1.SetToolTip(frm.txtCurValue(i), "Present value of this parameter")
                    On Error GoTo 0
                End If
            End If
        Next
        fit = Nothing
    End Sub

    ''' <summary>
    ''' Computes EP from the normal equations built by AccumSums: after MatInvD has run on PPt, PPt
    ''' is used as the inverted matrix and EP(j) is the sum over i of PPt(j,i)*PY(i). A True result
    ''' from MatInvD is recorded as MatrixIsSingular and EP is left untouched. FinishFit calls this
    ''' once more after the last sum, so at the end of a fit PPt holds the inverted form whose
    ''' diagonal the confidence routines read.
    ''' </summary>
    Public Sub CalcIncrement(ByVal frm As frmWBMain)
        Dim i, j As Integer
        Dim fit As WBFit = gfitCurrentFit
        ' Status messages appear only while the label's Tag is empty; FinishFit sets the Tag so
        ' the final sums run without them.
        If fit.ShowIterations And frm.lblFitStatus.Tag = "" Then
            frm.lblFitStatus.Text = "Inverting Matrix"
            Application.DoEvents()
        End If
        ' A singular result is only recorded here; Iterate decides whether to abort, and the
        ' resampling routines count such rounds and repeat them.
        If MatInv.MatInvD(fit.PPt) Then
            fit.MatrixIsSingular = True
        Else
            fit.MatrixIsSingular = False
            ' Example: with two parameters, an inverted PPt of [[2,0],[0,0.5]] and PY = (1,4) give
            ' EP = (2,2).
            For j = 0 To fit.NParms - 1
                fit.EP(j) = 0
                For i = 0 To fit.NParms - 1
                    fit.EP(j) += fit.PPt(j, i) * fit.PY(i)
                Next
            Next
            fit = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Line search on the step fraction Alpha that AddIncrement applies to EP from the saved
    ''' OldParms. Alpha first grows from its previous value, is halved while any stepped parameter
    ''' hits a bound, and is then halved while SSQ fails to drop below SSQPrevious; a step that
    ''' lowers SSQ at once is taken directly. Otherwise a parabola through SSQPrevious and the last
    ''' rejected and first accepted Alpha may supply a better Alpha. The Adjust4 path handles tiny
    ''' or failed steps by trying the opposite direction, and gives up after more than five
    ''' consecutive non-improving passes.
    ''' </summary>
    Public Sub AdjustIncrement(ByVal frm As frmWBMain)
        ' WHOLE BOUNDARY

        Dim i As Integer
        Dim dum, w, SsqLow, derivative, SSQSec, alphalow, alphaSec, Ssq0 As Double
        Dim flag As Single
        ' Static, so the count of consecutive non-improving passes carries over from one call and
        ' one fit to the next; it is cleared when the parabola stage is reached and when an
        ' Adjust4 step lowers SSQ.
        Static alphaCounter As Short
        Dim fit As WBFit = gfitCurrentFit

        If fit.WasAborted Then Exit Sub
        If fit.ShowIterations And frm.lblFitStatus.Tag = "" Then
            frm.lblFitStatus.Text = "Adjusting Increment"
            If fit.Iterations = 1 Then
                frm.txtCurValue(fit.NParms).Text = Format(fit.SSQ, "#.######E-0")
            End If
            frm.txtPrevValue(fit.NParms).Text = frm.txtCurValue(fit.NParms).Text
            frm.txtCurValue(fit.NParms).Text = ""
            Application.DoEvents()
        End If

        ' SSQ and Parms from the latest AccumSums are saved first; AddIncrement always rebuilds
        ' Parms from OldParms, so every trial Alpha is measured from the same starting point.
        fit.SSQPrevious = fit.SSQ
        ReDim fit.OldParms(0 To fit.MaxParms - 1)
        For i = 0 To fit.MaxParms - 1
            fit.OldParms(i) = fit.Parms(i)
        Next
        ' Alpha grows from its last accepted value: 0.1 becomes 0.4, anything at 0.25 or more
        ' becomes 1, and anything at or below 0.005 restarts at 0.02.
        If fit.Alpha >= 0.25 Then
            fit.Alpha = 1
        ElseIf fit.Alpha > 0.005 Then
            fit.Alpha = 4 * fit.Alpha
        Else
            fit.Alpha = 0.02
        End If
        ' If the current parameters are already out of bounds, CheckBounds clamps them and the
        ' search is skipped: control goes straight to Adjust4, which applies the step and computes
        ' a fresh SSQ.
        CheckBounds(frm)

        If fit.ParameterUnbounded Then GoTo Adjust4
        ' Halves Alpha until the stepped parameters stay inside their bounds or Alpha reaches
        ' 0.001, e.g. 1, 0.5, 0.25. AddIncrement only calls CheckBounds when DoBound is set, so
        ' without bounds this loop runs once.
        Do
            AddIncrement(frm)
            If fit.ParameterUnbounded Then fit.Alpha = fit.Alpha / 2
        Loop Until Not fit.ParameterUnbounded Or fit.Alpha <= 0.001

        ' flag 1 means Alpha shrank to the floor while still hitting a bound; it skips the SSQ
        ' search and lets Adjust4 apply that tiny step and recompute SSQ.
        If fit.Alpha <= 0.001 Then
            flag = 1
        Else
            flag = 0
        End If

        ' Progressively cut the increment down to find whether we are near the lower end
        ' or even closer to the global minimum
        If flag = 0 Then
            fit.CalcSSQ()
            If fit.WasAborted Then Exit Sub

            ' A first step that already lowers SSQ is applied unchanged through Adjust1.
            If fit.SSQ >= fit.SSQPrevious Then
                ' Halves Alpha until SSQ drops, keeping the last rejected step in alphaSec and
                ' SSQSec. Example: with SSQPrevious 10, Alpha 1 gives 12 and Alpha 0.5 gives 9,
                ' leaving alphaSec 1, SSQSec 12, alphalow 0.5 and SsqLow 9.
                Do
                    alphaSec = fit.Alpha
                    SSQSec = fit.SSQ
                    fit.Alpha = fit.Alpha / 2
                    AddIncrement(frm)
                    fit.CalcSSQ()
                    If fit.WasAborted Then Exit Sub
                Loop Until fit.SSQ < fit.SSQPrevious Or fit.Alpha <= 0.001
                alphalow = fit.Alpha
                SsqLow = fit.SSQ
            Else
                GoTo Adjust1
            End If
            ' great - now try parabolic extrapolation

            If fit.Alpha <= 0.001 Then
                ' When halving reached the 0.001 floor, the parabola is not fitted and Adjust4
                ' finishes the step.
                GoTo Adjust4
            End If

            alphaCounter = 0
            ' Any runtime error from here on jumps to Adjust2, which only continues at Adjust4.
            On Error GoTo Adjust2

            ' CHOOSE SIZE OF INCREMENT
            ' FITS A PARABOLA TO SSQ VS. ALPHA
            ' DERIVATIVE -2*A
            ' SSQ0=A*X02+B*X0+C
            ' SSQSec=A*X02+2AXOX1+C
            ' SSQ1   -> X1->0
            ' A=SSQSec/(2X0X1)-SSQ0/(2X02)
            ' C=SSQ0-A*X02
            ' B=SSQSec/X0-X0*SSQ0/X02
            derivative = ((SsqLow - fit.SSQPrevious) * alphaSec - (SSQSec - fit.SSQPrevious) * alphalow) / CDbl(alphalow * alphaSec * (alphalow - alphaSec))
            ' derivative is the curvature a of SSQ(alpha) = SSQPrevious + w*alpha + a*alpha^2
            ' passing through (alphalow, SsqLow) and (alphaSec, SSQSec); w is the slope at alpha
            ' 0, dum = -w/(2a) is the vertex and Ssq0 its predicted SSQ. With the numbers above, a
            ' = 8, w = -6, dum = 0.375 and Ssq0 = 8.875.
            w = (SsqLow - fit.SSQPrevious) / alphalow - derivative * alphalow
            dum = w / (-2 * derivative)
            Ssq0 = fit.SSQPrevious - 0.25 * w * w / derivative
            ' The vertex replaces Alpha only if it predicts an SSQ below SsqLow and its size is
            ' above 0.0001 and at most alphalow; in the example 8.875 < 9 and 0.375 <= 0.5, so
            ' Alpha becomes 0.375 and is applied at Adjust1 without a new SSQ.
            If Ssq0 < SsqLow And Math.Abs(dum) <= alphalow And Math.Abs(dum) > 0.0001 Then
                alphalow = fit.Alpha
                fit.Alpha = dum
                ' Here parabolic extrapolation predicts a smaller SSQ at lower
                ' lower end of increment - so try it - INCREMENT MAY BE REJECTED LATER
                ' IF SSQ2 GT SSQ0
                ' Good for escaping from trenches

                If dum > alphalow Then
                    AddIncrement(frm)
                    If fit.ParameterUnbounded Then fit.Alpha = alphalow
                End If
            Else
                ' extrapolation has not been successful - so return to best fit
                fit.Alpha = alphalow
                ' flag -1 sends control to Adjust4 with Alpha back at alphalow; Adjust4 then skips
                ' CalcSSQ because fit.SSQ still holds the value last computed at alphalow.
                flag = -1
            End If

            ' A nonzero flag or a vertex at or below 0.001 finishes through Adjust4; otherwise the
            ' chosen Alpha is applied at Adjust1 and its SSQ is left to the next AccumSums.
            If flag Or fit.Alpha <= 0.001 Then GoTo Adjust4
            fit = Nothing
Adjust1:
            ' AddIncrement rebuilds Parms from OldParms with the final Alpha; nothing is
            ' recomputed here.
            AddIncrement(frm)
            Exit Sub
        End If

' Adjust4 applies the current Alpha and recomputes SSQ unless flag is -1. If SSQ is still not
' below SSQPrevious, the opposite step is tried: it is kept when it lowers SSQ below SSQPrevious,
' a random 50 to 100 percent of it is taken when it only beats the forward step, and otherwise the
' forward step is restored, so a step is taken even when neither direction improves.
Adjust4:
        Dim fit2 As WBFit = gfitCurrentFit
        AddIncrement(frm)
        If flag = 1 Or flag = 0 Then fit2.CalcSSQ()
        If fit2.SSQ >= fit2.SSQPrevious Then
            alphaCounter += 1
            ' After more than five consecutive non-improving passes the current step is kept and
            ' SSQPrevious is set to its SSQ.
            If alphaCounter > 5 Then
                fit2.SSQPrevious = fit2.SSQ
                Exit Sub
            Else
                ' SsqLow is reused here to hold the forward step's SSQ for comparison with the
                ' reversed step.
                SsqLow = fit2.SSQ
                fit2.Alpha = -fit2.Alpha
                AddIncrement(frm)
                fit2.CalcSSQ()
                If fit2.WasAborted Then Exit Sub
                If fit2.SSQ >= fit2.SSQPrevious Then
                    If fit2.SSQ < SsqLow Then
                        ' Step forward along gradient is best
                        fit2.Alpha = 0.5 * (1 + Rnd()) * fit2.Alpha
                        AddIncrement(frm)
                        fit2.CalcSSQ()
                    Else
                        ' Step backwards is best
                        fit2.Alpha = -fit2.Alpha
                        AddIncrement(frm)
                        fit2.CalcSSQ()
                    End If
                End If
            End If
        Else
            ' A step that lowers SSQ resets the failure counter.
            alphaCounter = 0
        End If
        fit2 = Nothing
        Exit Sub

Adjust2:
        GoTo Adjust4

    End Sub

    ''' <summary>
    ''' Sets each fitted parameter to OldParms + Alpha*EP(i), finding its Parms slot through
    ''' ParmsMap, then clamps to bounds when DoBound is set and calls DoConstraint when
    ''' DoConstraints is nonzero. OldParms must be filled before the first call, as AdjustIncrement
    ''' and the ellipse-based confidence routines do, because each call starts from it and not from
    ''' the current Parms; repeated calls with different Alpha therefore do not accumulate.
    ''' </summary>
    Public Sub AddIncrement(ByVal frm As frmWBMain)
        ' WHOLE BOUNDARY
        ' Note that old parms are not changed by this routine.
        On Error GoTo AddInc2
        Dim i As Integer
        Dim fit As WBFit = gfitCurrentFit

        For i = 0 To fit.NParms - 1
            ' Example: OldParms 2.0, Alpha 0.5 and EP 0.4 give 2.2. The sum is converted to
            ' Single, and an error for one parameter is handled at AddInc2.
            fit.Parms(fit.ParmsMap(i)) = fit.OldParms(fit.ParmsMap(i)) + CSng(fit.Alpha * fit.EP(i))
        Next

        ' From here on errors are skipped, so a failure in the bound check, the constraints or the
        ' Alpha label does not stop the step.
        On Error Resume Next
        If fit.DoBound Then CheckBounds(frm)

        ' DoConstraints is used as a bit mask; AddConstraintText reads bit 1 for s constraints and
        ' bit 2 for M constraints.
        If fit.DoConstraints Then DoConstraint()

        If fit.ShowIterations And frm.lblFitStatus.Tag = "" Then
            frm.lblAlpha.Text = Format(fit.Alpha, "0.0000")
            frm.lblAlpha.Refresh()
        End If
        fit = Nothing
        Exit Sub

AddInc2:
        Dim fit2 As WBFit = gfitCurrentFit  ' This code occurred when fit parameters excluded a solution
        ' When computing parameter i fails, that parameter is set to 1e38 with the sign of
        ' Alpha*EP(i), and Resume Next continues with the statement after the failing one, which
        ' is the loop's Next.
        fit2.Parms(fit2.ParmsMap(i)) = CSng(1.0E+38 * Math.Sign(fit2.Alpha * fit2.EP(i)))
        Resume Next
        fit2 = Nothing
    End Sub

    ''' <summary>
    ''' Criterion function for Search_for_F: applies step length distance along the current EP from
    ''' OldParms, recomputes SSQ and returns DesiredF - SSQ/ssqmin, which is positive while the SSQ
    ''' ratio is still below the critical value and zero where it equals it. Example: DesiredF 1.2,
    ''' SSQ 11 and ssqmin 10 give 0.1. distance is only read, and on abort the function returns 0.
    ''' </summary>
    Public Function FDifference(ByRef distance As Single, ByRef DesiredF As Single, ByRef ssqmin As Double, ByVal frm As frmWBMain) As Single
        Dim fit As WBFit = gfitCurrentFit
        fit.Alpha = distance
        AddIncrement(frm)
        fit.CalcSSQ()
        If fit.WasAborted Then Exit Function
        ' Ratios beyond 9e37 in magnitude are clipped to that value with their sign so the Single
        ' result does not overflow.
        If Math.Abs(fit.SSQ / ssqmin) > 9.0E+37 Then
            FDifference = CSng(9.0E+37 * Math.Sign(fit.SSQ / ssqmin))
        Else
            FDifference = CSng(DesiredF - fit.SSQ / ssqmin)
        End If
        fit = Nothing
    End Function

    ''' <summary>
    ''' Criterion function for Fit_for_F: places the parameter at slot ParmIndex at BestParm +
    ''' Multiplier*RangeGuess, runs a full PerformFit on the parameters still being fitted, and
    ''' returns DesiredF - SSQ/ssqmin with the same 9e37 clip as FDifference. Example: BestParm 5,
    ''' Multiplier 1.1 and RangeGuess 2 put the parameter at 7.2. Every call is a complete fit, so
    ''' each root-search evaluation in Fit_for_F costs one fit.
    ''' </summary>
    Public Function FDifference2(ByVal Multiplier As Single, ByVal RangeGuess As Single, ByVal ParmIndex As Integer, ByVal DesiredF As Single, ByVal ssqmin As Double, ByVal BestParm As Single, ByVal frm As frmWBMain) As Single
        Dim fit As WBFit = gfitCurrentFit
        fit.Parms(ParmIndex) = BestParm + Multiplier * RangeGuess
        fit.InitFitArrays() ' each refit needs the work arrays that the last one released
        PerformFit(frm)
        If fit.WasAborted Then Exit Function
        If Math.Abs(fit.SSQ / ssqmin) > 9.0E+37 Then
            FDifference2 = CSng(9.0E+37 * Math.Sign(fit.SSQ / ssqmin))
        Else
            FDifference2 = CSng(DesiredF - fit.SSQ / ssqmin)
        End If
        fit = Nothing
    End Function

    ''' <summary>
    ''' One pass of the fit: on the first pass StartParms receives a copy of Parms, then the
    ''' optional PreCalc hook, AccumSums, the optional PostCalc hook, CalcIncrement and
    ''' AdjustIncrement run in that order, and the display is refreshed when iterations are shown.
    ''' SSQStart keeps the SSQ of the first pass. Any step that sets WasAborted ends the pass at
    ''' once and leaves the clean-up to PerformFit.
    ''' </summary>
    Public Sub Iterate(ByVal frm As frmWBMain)
        ' WHOLE BOUNDARY
        Dim fit As WBFit = gfitCurrentFit
        If fit.WasAborted Then Exit Sub

        fit.MatrixIsSingular = False
        If fit.Iterations = 0 Then
            ReDim fit.StartParms(TrueMaxParms - 1)
            Array.Copy(fit.Parms, fit.StartParms, TrueMaxParms - 1)
            fit.NoStartParms = False
        End If

        fit.Iterations += 1
        If fit.ShowIterations Then frm.lblIterNum.Text = Str(fit.Iterations)
        If fit.DoPreCalc Then ProcessPreCalc()

        AccumSums(frm)

        If fit.DoPostCalc Then ProcessPostCalc()

        If fit.Iterations = 1 Then fit.SSQStart = fit.SSQ
        If fit.WasAborted Then Exit Sub


        CalcIncrement(frm)     ' Invert the matrix and solve for the parameter adjustments

        ' A singular matrix stops the fit only when iterations are shown; otherwise
        ' MatrixIsSingular stays set, AdjustIncrement still runs with the EP left from before, and
        ' BootStrap and MonteCarlo check the flag after PerformFit.
        If fit.MatrixIsSingular And fit.ShowIterations Then
            MsgBox("Singular Matrix - Fit Aborted", MsgBoxStyle.Critical, TheProgram)
            fit.WasAborted = True
            Exit Sub
        End If

        AdjustIncrement(frm)
        If fit.WasAborted Then Exit Sub

        If fit.ShowIterations Then
            ShowNewParms(frm.graFitOverlay, frm)
            ' For weighted fits the displayed SSQ is multiplied by YScaleFactor squared;
            ' unweighted SSQ is shown as computed.
            If fit.IsWeighted Then
                frm.txtCurValue(fit.NParms).Text = Format(fit.SSQ * fit.YScaleFactor * fit.YScaleFactor, "#.######E-0")
            Else
                frm.txtCurValue(fit.NParms).Text = Format(fit.SSQ, "#.######E-0")
            End If
            Application.DoEvents()
        End If
        fit.IsSimulation = False
        fit = Nothing
    End Sub

    ''' <summary>
    ''' Moves each current parameter text to the previous column and shows the new value in external
    ''' units with that parameter's format, ignoring display errors, then redraws the fit overlay.
    ''' </summary>
    Public Sub ShowNewParms(ByVal gra As MyControls.MyPesgo, ByVal frm As frmWBMain)
        ' WHOLE BOUNDARY
        Dim i, jv As Integer
        Dim fit As WBFit = gfitCurrentFit

        On Error Resume Next
        For i = 0 To fit.NParms - 1
            jv = fit.ParmsMap(i)
            frm.txtPrevValue(i).Text = frm.txtCurValue(i).Text
            frm.txtCurValue(i).Text = Format(fit.IntToExt(fit.Parms(jv), jv), fit.ParmFormats(jv))
        Next
        fit = Nothing
        UpdateFitGraph(gra)
    End Sub

    ''' <summary>
    ''' Sums the normal equations at the current parameters: PPt(j,k) is the sum of w*DER_j*DER_k
    ''' and PY(j) the sum of w*res*DER_j over every point of every dataset, with w = 1 for
    ''' unweighted fits, and SSQ is the sum of w*res^2. A first pass evaluates fcn and Deriv for all
    ''' points and keeps the residuals in res; AdjustDeriv then runs once on all derivatives, and
    ''' only afterwards are the products summed, so the sums use the adjusted derivatives.
    ''' </summary>
    Public Sub AccumSums(ByVal frm As frmWBMain)
        ' WHOLE BOUNDARY

        Dim i, j, k, nx, count As Integer
        Dim fi, w, y0 As Double
        Dim fit As WBFit = gfitCurrentFit

        On Error GoTo AccumErr

        ' res is sized MaxCount by NSets, so no SetCounts entry may exceed MaxCount.
        Dim res(0 To fit.MaxCount - 1, 0 To fit.NSets - 1) As Double

        ' Recreating PPt, PY and YFit zeroes the sums left by the previous iteration.
        ReDim fit.PPt(0 To fit.NParms - 1, 0 To fit.NParms - 1)
        ReDim fit.PY(0 To fit.NParms - 1)
        ReDim fit.YFit(0 To fit.MaxCount - 1, 0 To fit.NSets - 1)

        fit.SSQ = 0
        fit.SSQUnWeighted = 0

        If fit.ShowIterations And frm.lblFitStatus.Tag = "" Then frm.lblFitStatus.Text = "Accumulating Sums"
        fit.FunctionComputed = False

        ' LOOP OVER ALL DATASETS
        For nx = 0 To fit.NSets - 1
            For i = 0 To fit.SetCounts(nx) - 1
                If fit.WasAborted Then Exit Sub

                ' count runs over all datasets; every PauseInterval points DoEvents lets queued UI
                ' events run, for example one that sets WasAborted, which the loop checks at each
                ' point.
                count = count + 1
                If count Mod PauseInterval = 0 Then
                    System.Windows.Forms.Application.DoEvents()
                End If

                ' Compute the expected y-value, given x, for the present parameter values
                ' and compute the residual
                y0 = fit.fcn(i, nx)
                ' The model value is kept as Single in YFit while the residual Y - y0 is kept in
                ' Double.
                fit.YFit(i, nx) = CSng(y0)
                fi = fit.Y(i, nx) - y0
                res(i, nx) = fi

                ' Evaluate derivatives
                fit.Deriv(i, nx, y0)

            Next
        Next

        ' Adjust derivatives and perform special operations connected
        ' with cross-derivatives, or other 'constraints' to parms
        AdjustDeriv()

        ' Available derivatives and residual -
        ' Compute quantities needed for this iteration
        For nx = 0 To fit.NSets - 1
            For i = 0 To fit.SetCounts(nx) - 1
                fi = res(i, nx)
                ' Example: a weighted point with w = 4 and residual 0.5 adds 1 to SSQ and 0.25 to
                ' SSQUnWeighted; SSQUnWeighted is only summed for weighted fits.
                If fit.IsWeighted Then
                    w = fit.Weights(i, nx)
                    For j = 0 To fit.NParms - 1
                        fit.PY(j) += w * fi * fit.DER(i, nx, j)
                        ' Only k <= j is accumulated, halving the work; the mirror loop below
                        ' fills the rest.
                        For k = 0 To j
                            fit.PPt(j, k) += w * fit.DER(i, nx, j) * fit.DER(i, nx, k)
                        Next
                    Next
                    fit.SSQ += fi * fi * w
                    fit.SSQUnWeighted += fi * fi
                Else
                    For j = 0 To fit.NParms - 1
                        fit.PY(j) += fi * fit.DER(i, nx, j)
                        For k = 0 To j
                            fit.PPt(j, k) += fit.DER(i, nx, j) * fit.DER(i, nx, k)
                        Next
                    Next
                    fit.SSQ += fi * fi
                End If
            Next

        Next

        'Set values in the lower triangle of the array equal to those in the upper triangle.
        For j = 1 To fit.NParms - 1
            For k = 0 To j - 1
                fit.PPt(k, j) = fit.PPt(j, k)
            Next
        Next
        ' FunctionComputed becomes True only when both passes finish; an abort or error leaves it
        ' False.
        fit.FunctionComputed = True
        fit = Nothing
        Exit Sub

AccumErr:
        ' Any runtime error in the sums is reported and marks the fit aborted, which Iterate and
        ' PerformFit check to stop.
        MsgBox("Error " & _
                Err.Description & _
                " during sums over data points, aborting fit", _
                MsgBoxStyle.Critical, _
                TheProgram)
        gfitCurrentFit.WasAborted = True
    End Sub

    ''' <summary>
    ''' Finishes a converged fit: one more AccumSums and CalcIncrement at the final parameters so
    ''' that SSQ, YFit and the inverted PPt match them, then CalcRMS, CalcZ, the scale table and
    ''' default graph options. DER is then shrunk to a single element, with a forced collection for
    ''' large problems. The Finish2 block runs after both success and abort: it re-enables the main
    ''' form when iterations are shown, clears DoingFit, refreshes the scale table and resets
    ''' WasAborted.
    ''' </summary>
    Public Sub FinishFit(ByVal frm As frmWBMain)
        ' WHOLE BOUNDARY

        Dim dumarray As Integer
        Dim fit As WBFit = gfitCurrentFit

        ' Tag "1" silences the status messages of AccumSums and CalcIncrement during this last
        ' sum; dumarray -1 records that it was set here so it is cleared afterwards.
        If fit.ShowIterations Then
            frm.lblFitStatus.Text = "Converged, last sum"
            frm.lblFitStatus.Tag = "1"
            dumarray = -1
        Else
            dumarray = 0
        End If
        AccumSums(frm)
        CalcIncrement(frm) 'compute confidence matrix even if not iterating
        ' (-1 And ShowIterations) is nonzero for any nonzero ShowIterations, so the Tag is cleared
        ' whenever it was set above.
        If (dumarray And fit.ShowIterations) <> 0 Then frm.lblFitStatus.Tag = ""
        If fit.WasAborted Then GoTo Finish2

        fit.CalcRMS()
        fit.CalcZ()
        If fit.ShowIterations Then gfrmMainForm.Enabled = True
        SetScaleTable()
        gfrmMainForm.Show()
        If fit.ShowIterations Then frm.lblFitStatus.Text = "fit completed"
        fit.DoingFit = False
        SetDefaultGraphOptionsForThisFit()

        ReDim fit.DER(0, 0, 0) 'release the storage for now
        ' A collection is forced only when NPts*NSets*NParms exceeds 2,000,000, e.g. 100,000
        ' points in 2 sets with 11 parameters gives 2,200,000.
        If fit.NPts * fit.NSets * fit.NParms > 2000000 Then GC.Collect()
        fit.FitCompleted = True
        fit = Nothing
Finish2:
        Dim fit2 As WBFit = gfitCurrentFit
        If fit2.ShowIterations Then
            gfrmMainForm.Enabled = True
            gfrmMainForm.Show()
        End If
        fit2.DoingFit = False
        SetScaleTable()
        If fit2.WasAborted Then fit2.WasAborted = False
        fit2 = Nothing
    End Sub

    ''' <summary>
    ''' Runs a complete fit: InitFitVariables and ProcessPreIterate once, then Iterate until
    ''' Converged, and FinishFit on convergence. An abort or reaching MaxIterations leaves through
    ''' Perform2 without FinishFit, so FitCompleted stays False; the resampling routines test
    ''' Iterations against MaxIterations afterwards to spot a non-converged round. The iteration
    ''' limit is checked before Converged, so a fit that converges exactly on the last allowed
    ''' iteration is still treated as not converged.
    ''' </summary>
    Public Sub PerformFit(ByVal frm As frmWBMain)
        ' WHOLE BOUNDARY
        Dim fit As WBFit = gfitCurrentFit
        fit.InitFitVariables()
        ProcessPreIterate()
        Do
            If fit.WasAborted Then GoTo Perform2
            ' Both flags are cleared on every pass so results from earlier parameters are not
            ' reported as current.
            fit.FitCompleted = False
            fit.ConfidenceIntervalsComputed = False
            Iterate(frm)
            If fit.WasAborted Then GoTo Perform2
            If fit.Iterations >= fit.MaxIterations Then
                If fit.ShowIterations Then MsgBox("Convergence failed after " & Str(fit.MaxIterations) & " iterations", MsgBoxStyle.Exclamation, TheProgram)
                GoTo Perform2
            End If
        Loop Until fit.Converged()
        FinishFit(frm)
        fit = Nothing
        Exit Sub
Perform2:
        Dim fit2 As WBFit = gfitCurrentFit
        If fit2.ShowIterations Then
            gfrmMainForm.Enabled = True
            gfrmMainForm.Show()
            ' WasAborted is reset only when iterations are shown; with ShowIterations 0 it stays
            ' set for the caller to see.
            If fit2.WasAborted Then fit2.WasAborted = False
        End If
        fit2.DoingFit = False
        SetScaleTable()
        fit2 = Nothing

    End Sub

    ''' <summary>
    ''' Asymmetric intervals in two passes: first each parameter is stepped alone along its own
    ''' axis, then all parameters together along each eigenvector of CC scaled into parameter units.
    ''' Each direction is searched up and down with Search_for_F for the step at which SSQ/SSQ0
    ''' reaches DesiredF, and the whole resulting parameter set is stored. Each parameter's interval
    ''' is the smallest and largest value it took across all stored sets. Bounds are off during the
    ''' searches, and Parms, SSQ and DoBound are restored at the end whether or not the run was
    ''' aborted.
    ''' </summary>
    Public Sub ComputeConfidence2(ByVal frm As frmWBMain, ByVal frmwait As WaitForm)

        ' WHOLE BOUNDARY
        '     Gets asymmetrical confidence intervals by looking along axes of error ellipse


        Dim i, j, jv, parmIndex As Integer
        Dim ConfidenceWas, DesiredFWas, barometer, RangeGuess, FTolerance As Single
        Dim SSQ0 As Double
        Dim GoodSign As Boolean
        Dim StartTime As Date
        Dim Elapsed, Remaining As TimeSpan
        Dim TimeEst As Single
        Dim brop As String = ""
        Dim fit As WBFit = gfitCurrentFit
        fit.WasAborted = False
        fit.ConfidenceIntervalsComputed = False
        fit.CalcDesiredF()
        SSQ0 = fit.SSQ
        ConfidenceWas = fit.ConfidenceLevel
        DesiredFWas = fit.DesiredF

        ' The root-search tolerance is the drop in DesiredF when the confidence level is lowered
        ' by 0.01, or by 0.005 at 0.96 and above, e.g. 0.95 is compared with 0.94; the level and
        ' DesiredF are then put back.
        If fit.ConfidenceLevel < 0.96 Then
            fit.ConfidenceLevel -= 0.01
        Else
            fit.ConfidenceLevel -= 0.005
        End If
        fit.CalcDesiredF()
        FTolerance = DesiredFWas - fit.DesiredF
        fit.ConfidenceLevel = ConfidenceWas
        fit.DesiredF = DesiredFWas

        Dim tempraw(0 To fit.NParms - 1, 0 To fit.NParms - 1) As Single
        For i = 0 To fit.NParms - 1
            For j = 0 To fit.NParms - 1
                tempraw(i, j) = CSng(fit.CC(i, j))
            Next
        Next

        Dim EigenValues(0 To fit.NParms - 1) As Single
        Dim EigenVector(0 To fit.NParms - 1, 0 To fit.NParms - 1) As Single
        i = 50
        EIGEN.CyclicJacobi(tempraw, fit.NParms - 1, EigenValues, EigenVector, i, GoodSign)

        For i = 0 To fit.NParms - 1
            For j = 0 To fit.NParms - 1
                If fit.IsWeighted Then
                    ' Row i of every eigenvector is scaled by sqrt|PPt(i,i)| times the residual
                    ' scale, sqrt(SSQ/(NPts-NParms)) for weighted fits and RMS otherwise, so the
                    ' search directions are in parameter units.
                    EigenVector(i, j) = CSng(EigenVector(i, j) * Math.Sqrt(Math.Abs(fit.PPt(i, i))) * Math.Sqrt(fit.SSQ / (fit.NPts - fit.NParms)))
                Else
                    EigenVector(i, j) = CSng(EigenVector(i, j) * Math.Sqrt(Math.Abs(fit.PPt(i, i))) * fit.RMS)
                End If
            Next
        Next

        ' OldParms are the base that AddIncrement steps from inside FDifference, and they are
        ' copied back into Parms at the exit.
        ReDim fit.OldParms(0 To fit.MaxParms - 1)
        For i = 0 To fit.MaxParms - 1
            fit.OldParms(i) = fit.Parms(i)
        Next
        ' These set up arrays for storing fit parameters
        Dim ParmValues(0 To fit.MaxParms - 1, 0 To 4 * fit.NParms - 1) As Single
        ' ParmValues has room for 4*NParms sets, two directions for each parameter axis and each
        ' eigen axis. DoBound is saved here and turned off so trial points are not clamped, then
        ' restored at the exit.
        Dim dothebound As Boolean = fit.DoBound
        fit.DoBound = False
        StartTime = Now
        ' From here the program steps through each parameter down and up
        For j = 0 To fit.NParms - 1
            For i = 0 To 1
                If fit.WasAborted Then Exit For
                For jv = 0 To fit.NParms - 1
                    If jv = j Then
                        ' Only EP(j) is nonzero: +sqrt|PPt(j,j)|*RMS for the upper search (i = 0)
                        ' and its negative for the lower, and Search_for_F scales it by the step
                        ' length.
                        fit.EP(jv) = ((-1.0) ^ i) * Math.Sqrt(Math.Abs(fit.PPt(j, j))) * fit.RMS
                    Else
                        fit.EP(jv) = 0.0#
                    End If
                Next
                If i = 0 Then
                    ' RangeGuess starts each parameter at SigmaFromP(ConfidenceLevel); the lower
                    ' search reuses the step length the upper search returned, since Search_for_F
                    ' passes it back through its ByRef argument.
                    RangeGuess = FDISTRIB.SigmaFromP(fit.ConfidenceLevel)
                End If

                If frmwait.Visible Then
                    brop = "Varying parameters independently, working on parameter " & _
                           fit.ParmLabels(fit.ParmsMap(j))
                    If i = 0 Then
                        brop &= " upper limit"
                    Else
                        brop &= " lower limit"
                    End If

                    If j > 0 Or i > 0 Then
                        ' This first pass fills 0 to 50 percent of the bar. Example: with 3
                        ' parameters, j = 1 and i = 1 give 100*3/12 = 25 percent, and the
                        ' remaining time is estimated as elapsed*(75/25), three times the time
                        ' spent so far.
                        barometer = 100 * (2 * j + i) / (4.0F * fit.NParms)
                        frmwait.ProgressBar1.Value = CInt(barometer)
                        brop &= "; total time remaining ~"
                        Elapsed = Now - StartTime
                        TimeEst = CSng(Elapsed.TotalSeconds)
                        TimeEst *= (100 - barometer) / barometer
                        Remaining = TimeSpan.FromSeconds(TimeEst)
                        If Remaining.Hours > 0 Then
                            brop = brop & Format(Remaining.Hours, "") & " hr " & Format(Remaining.Minutes, "") & " min"
                        ElseIf Remaining.Minutes > 0 Then
                            brop = brop & Format(Remaining.Minutes, "") & " min " & Format(Remaining.Seconds, "") & " sec"
                        Else
                            brop = brop & Format(Remaining.Seconds, "") & " sec"
                        End If
                    End If
                    frmwait.Label2.Text = brop
                    frmwait.Refresh()
                End If

                ' This is where the code looks along the parameter axis
                Search_for_F(fit.DesiredF, FTolerance, SSQ0, RangeGuess, frm)
                If fit.WasAborted Then Exit For
                ' The whole Parms array is stored as column parmIndex, which is then advanced.
                CopyParmValues(ParmValues, parmIndex)
                parmIndex = parmIndex + 1
            Next
        Next
        If fit.WasAborted Then GoTo confidenceexit2

        For j = 0 To fit.NParms - 1
            For i = 0 To 1
                If fit.WasAborted Then Exit For
                ' Eigen axes whose eigenvalue has magnitude 0.001 or less are skipped, so fewer
                ' than 4*NParms columns may be filled.
                If Math.Abs(EigenValues(j)) > 0.001 Then
                    For jv = 0 To fit.NParms - 1
                        fit.EP(jv) = ((-1.0) ^ i) * EigenVector(jv, j)
                    Next

                    If i = 0 Then
                        If j = 0 Then
                            ' The first eigen axis starts at 2*sqrt|lambda0|; each later one
                            ' scales the step last returned by sqrt|lambda_j/lambda_(j-1)|.
                            ' Example: lambda0 = 4 gives 4, and if the search then returns 3,
                            ' lambda1 = 1 starts at 3*0.5 = 1.5.
                            RangeGuess = CSng(2 * Math.Sqrt(Math.Abs(EigenValues(j))))
                        Else
                            RangeGuess = CSng(Math.Sqrt(Math.Abs(EigenValues(j) / EigenValues(j - 1))) * RangeGuess)
                        End If
                    End If

                    If frmwait.Visible Then
                        brop = "Searching along error ellipse axes, working on parameter " & fit.ParmLabels(fit.ParmsMap(j))
                        If i = 0 Then
                            brop &= " upper limit"
                        Else
                            brop &= " lower limit"
                        End If

                        ' Progress for the eigen pass is offset by 50 so it fills the second half
                        ' of the bar.
                        barometer = 50 + 100 * (2 * j + i) / (4.0F * fit.NParms)
                        frmwait.ProgressBar1.Value = CInt(barometer)
                        brop &= "; total time remaining ~ "
                        Elapsed = Now - StartTime
                        TimeEst = CSng(Elapsed.TotalSeconds)
                        TimeEst *= (100 - barometer) / barometer
                        Remaining = TimeSpan.FromSeconds(TimeEst)
                        If Remaining.Hours > 0 Then
                            brop &= Format(Remaining.Hours, "") & " hr " & Format(Remaining.Minutes, "") & " min"
                        ElseIf Remaining.Minutes > 0 Then
                            brop &= Format(Remaining.Minutes, "") & " min " & Format(Remaining.Seconds, "") & " sec"
                        Else
                            brop = brop & Format(Remaining.Seconds, "") & " sec"
                        End If
                        brop = brop & "."
                        frmwait.Label2.Text = brop
                        frmwait.Refresh()
                    End If

                    Search_for_F(fit.DesiredF, FTolerance, SSQ0, RangeGuess, frm)
                    If fit.WasAborted Then Exit For
                    CopyParmValues(ParmValues, parmIndex)
                    parmIndex = parmIndex + 1
                End If
            Next
        Next
        If fit.WasAborted Then GoTo confidenceexit2

        ' The array is trimmed to the columns actually filled before the minimum and maximum are
        ' taken.
        ReDim Preserve ParmValues(0 To fit.MaxParms - 1, 0 To parmIndex - 1)
        ' when Par_index was stepped up, the index was moved past the last card
        ReDim fit.ConfidenceIntervals(fit.NParms - 1, 1)
        For j = 0 To fit.NParms - 1
            ' RangeGuess and barometer are reused as the running minimum and maximum of this
            ' parameter over all stored sets. Example: values 1.2, 0.8 and 1.5 give the interval
            ' 0.8 to 1.5, kept in internal units.
            RangeGuess = 1.0E+38
            barometer = -1.0E+38
            For i = 0 To parmIndex - 1
                If ParmValues(fit.ParmsMap(j), i) < RangeGuess Then
                    RangeGuess = ParmValues(fit.ParmsMap(j), i)
                End If
                If ParmValues(fit.ParmsMap(j), i) > barometer Then
                    barometer = ParmValues(fit.ParmsMap(j), i)
                End If
            Next
            fit.ConfidenceIntervals(j, 0) = RangeGuess
            fit.ConfidenceIntervals(j, 1) = barometer
        Next
        fit = Nothing

' Reached after success and after an abort; Parms are restored from OldParms and SSQ from SSQ0 in
' both cases.
confidenceexit2:
        Dim fit2 As WBFit = gfitCurrentFit
        For j = 0 To fit2.MaxParms - 1
            fit2.Parms(j) = fit2.OldParms(j)
        Next

        fit2.SSQ = SSQ0
        ' An aborted run only clears WasAborted, leaving ConfidenceIntervalsComputed False; a
        ' finished run beeps and sets it.
        If fit2.WasAborted Then
            fit2.WasAborted = False
        Else
            Beep()
            fit2.ConfidenceIntervalsComputed = True
        End If
        fit2.DoBound = dothebound
        fit2 = Nothing
    End Sub
    ''' <summary>
    ''' Variant of ComputeConfidence2 that searches only along the eigen axes, with the same
    ''' tolerance, eigen decomposition and scaling, so ParmValues needs 2*NParms columns. DoBound is
    ''' left as it was set, so AddIncrement clamps trial points when bounds are active. Each
    ''' interval is again the minimum and maximum of a parameter over the stored sets, and Parms and
    ''' SSQ are restored at the end.
    ''' </summary>
    Public Sub ComputeConfidenceIntervals(ByVal frm As frmWBMain, ByVal frmwait As WaitForm)

        ' WHOLE BOUNDARY
        ' Gets symmetrical confidence intervals along the axes of the error ellipse


        Dim i, j, jv, parmIndex As Integer
        Dim ConfidenceWas, DesiredFWas, barometer, RangeGuess, FTolerance As Single
        Dim SSQ0 As Double
        Dim GoodSign As Boolean
        Dim StartTime As Date
        Dim Elapsed, Remaining As TimeSpan
        Dim TimeEst As Single
        Dim brop As String = ""
        Dim fit As WBFit = gfitCurrentFit
        fit.WasAborted = False
        fit.ConfidenceIntervalsComputed = False
        fit.CalcDesiredF()
        SSQ0 = fit.SSQ
        ConfidenceWas = fit.ConfidenceLevel
        DesiredFWas = fit.DesiredF

        If fit.ConfidenceLevel < 0.96 Then
            fit.ConfidenceLevel -= 0.01
        Else
            fit.ConfidenceLevel -= 0.005
        End If
        fit.CalcDesiredF()
        FTolerance = DesiredFWas - fit.DesiredF
        fit.ConfidenceLevel = ConfidenceWas
        fit.DesiredF = DesiredFWas

        Dim tempraw(0 To fit.NParms - 1, 0 To fit.NParms - 1) As Single
        For i = 0 To fit.NParms - 1
            For j = 0 To fit.NParms - 1
                tempraw(i, j) = CSng(fit.CC(i, j))
            Next
        Next

        Dim EigenValues(0 To fit.NParms - 1) As Single
        Dim EigenVector(0 To fit.NParms - 1, 0 To fit.NParms - 1) As Single

        i = 50
        EIGEN.CyclicJacobi(tempraw, fit.NParms - 1, EigenValues, EigenVector, i, GoodSign)

        For i = 0 To fit.NParms - 1
            For j = 0 To fit.NParms - 1
                If fit.IsWeighted Then
                    EigenVector(i, j) = CSng(EigenVector(i, j) * Math.Sqrt(Math.Abs(fit.PPt(i, i))) * Math.Sqrt(fit.SSQ / (fit.NPts - fit.NParms)))
                Else
                    EigenVector(i, j) = CSng(EigenVector(i, j) * Math.Sqrt(Math.Abs(fit.PPt(i, i))) * fit.RMS)
                End If
            Next
        Next

        ReDim fit.OldParms(0 To fit.MaxParms - 1)
        For i = 0 To fit.MaxParms - 1
            fit.OldParms(i) = fit.Parms(i)
        Next
        ' These set up arrays for storing fit parameters
        Dim ParmValues(0 To fit.MaxParms - 1, 0 To 2 * fit.NParms - 1) As Single
        StartTime = Now

        ' From here the program steps along each axis of the error ellipse, down and up
        For j = 0 To fit.NParms - 1
            For i = 0 To 1
                If fit.WasAborted Then Exit For

                ' Eigen axes with an eigenvalue magnitude of 0.001 or less are skipped and add no
                ' column.
                If Math.Abs(EigenValues(j)) > 0.001 Then
                    For jv = 0 To fit.NParms - 1
                        fit.EP(jv) = ((-1.0) ^ i) * EigenVector(jv, j)
                    Next

                    If i = 0 Then
                        If j = 0 Then
                            RangeGuess = CSng(2 * Math.Sqrt(Math.Abs(EigenValues(j))))
                        Else
                            RangeGuess = CSng(Math.Sqrt(Math.Abs(EigenValues(j) / EigenValues(j - 1))) * RangeGuess)
                        End If
                    End If

                    If frmwait.Visible Then
                        brop = "Searching along error ellipse. Working on parameter " & fit.ParmLabels(fit.ParmsMap(j))
                        If i = 0 Then
                            brop &= " upper limit"
                        Else
                            brop &= " lower limit"
                        End If

                        If j > 0 Or i > 0 Then
                            ' Progress here spans the whole bar over 2*NParms searches, e.g. 3
                            ' parameters with j = 1 and i = 1 give 100*3/6 = 50 percent.
                            barometer = 100 * (2 * j + i) / (2.0F * fit.NParms)
                            frmwait.ProgressBar1.Value = CInt(barometer)
                            brop &= "; total time remaining ~"
                            Elapsed = Now - StartTime
                            TimeEst = CSng(Elapsed.TotalSeconds)
                            TimeEst *= (100 - barometer) / barometer
                            Remaining = TimeSpan.FromSeconds(TimeEst)
                            If Remaining.Hours > 0 Then
                                brop = brop & Format(Remaining.Hours, "") & " hr " & Format(Remaining.Minutes, "") & " min"
                            ElseIf Remaining.Minutes > 0 Then
                                brop = brop & Format(Remaining.Minutes, "") & " min " & Format(Remaining.Seconds, "") & " sec"
                            Else
                                brop = brop & Format(Remaining.Seconds, "") & " sec"
                            End If
                        End If
                        frmwait.Label2.Text = brop
                        frmwait.Refresh()
                    End If
                    frmwait.Label2.Text = brop
                    frmwait.Refresh()
                    ' This is where the code looks along the error ellipse.
                    Search_for_F(fit.DesiredF, FTolerance, SSQ0, RangeGuess, frm)
                    If fit.WasAborted Then Exit For
                    CopyParmValues(ParmValues, parmIndex)
                    parmIndex = parmIndex + 1

                End If
            Next
        Next

        If fit.WasAborted Then GoTo confidenceexit

        ' ReDim Preserve cannot decrease the array dimension below what is needed
        ReDim Preserve ParmValues(0 To fit.MaxParms - 1, 0 To parmIndex)
        ' when Par_index was stepped up, the index was moved past the last card
        ReDim fit.ConfidenceIntervals(fit.NParms - 1, 1)
        For j = 0 To fit.NParms - 1
            RangeGuess = 1.0E+38
            barometer = -1.0E+38
            ' Only columns 0 to parmIndex - 1 are read, which are exactly the filled ones.
            For i = 0 To parmIndex - 1
                If ParmValues(fit.ParmsMap(j), i) < RangeGuess Then
                    RangeGuess = ParmValues(fit.ParmsMap(j), i)
                End If
                If ParmValues(fit.ParmsMap(j), i) > barometer Then
                    barometer = ParmValues(fit.ParmsMap(j), i)
                End If
            Next

            fit.ConfidenceIntervals(j, 0) = RangeGuess
            fit.ConfidenceIntervals(j, 1) = barometer
        Next
        fit = Nothing

' Reached after success and after an abort; Parms and SSQ are restored either way, and only a
' finished run beeps and marks the intervals computed.
confidenceexit:
        Dim fit2 As WBFit = gfitCurrentFit
        For j = 0 To fit2.MaxParms - 1
            fit2.Parms(j) = fit2.OldParms(j)
        Next

        fit2.SSQ = SSQ0
        If fit2.WasAborted Then
            fit2.WasAborted = False
        Else
            Beep()
            fit2.ConfidenceIntervalsComputed = True
        End If
        fit2 = Nothing
    End Sub

    ''' <summary>
    ''' Copies every Parms slot, fitted or not, into column index of arr; the caller advances index.
    ''' </summary>
    Public Sub CopyParmValues(ByRef arr(,) As Single, ByRef index As Integer)
        Dim k As Integer
        For k = 0 To gfitCurrentFit.MaxParms - 1
            arr(k, index) = gfitCurrentFit.Parms(k)
        Next
    End Sub

    ''' <summary>
    ''' Finds the step length along the current EP at which FDifference is zero, i.e. SSQ/ssqmin
    ''' equals DesiredF, starting from distance and returning the root in it. Bracketing starts at
    ''' 0.9 and 1.1 times distance and then shifts: while FB is positive the pair moves outward with
    ''' B multiplied by 1.25^i, otherwise inward with A multiplied by 0.8^i, until RootBracketed or
    ''' i reaches 30, which aborts. Brent iterations then mix inverse quadratic interpolation and
    ''' bisection, and after 30 evaluations the last B is returned even if not converged.
    ''' </summary>
    Public Sub Search_for_F(ByVal DesiredF As Single, ByVal tolerance As Single, ByVal ssqmin As Double, ByRef distance As Single, ByVal frm As frmWBMain)
        ' WHOLE BOUNDARY
        ' Root search made independent here, not by calling DCLRTS
        ' Return in distance an alpha for which F is close to DesiredF,
        ' within TOLERANCE
        Const itmax As Short = 30
        Dim ITER As Short = 0

        Dim hlf, tol1, TRPt, A, B, C, RAR, P, Q, RR, S As Single
        Dim FA, FC, FB As Single
        Dim e, b1, D, xm As Single
        Dim BRent As Short = 0
        Dim i As Integer

        hlf = 0
        A = distance
        B = distance
        i = 1

        ' Find the limits by stepping out until the criterion function brackets the root
        Do
            If i = 1 Then
                ' The limit has not yet been bracketed (i.e., this is the first time)
                A = A * 0.9
                B = B * 1.1
                FA = FDifference(A, DesiredF, ssqmin, frm)
                If gfitCurrentFit.WasAborted Then Exit Sub
                FB = FDifference(B, DesiredF, ssqmin, frm)
                If gfitCurrentFit.WasAborted Then Exit Sub
            Else
                ' If F(B) > 0, B becomes A and B is expanded,
                ' otherwise contraction is done on A
                If FB > 0 Then
                    ' Example: from distance 1, A = 0.9 and B = 1.1; if FB stays positive, i = 2
                    ' gives A = 1.1 and B = 1.1*1.5625 = 1.72, and i = 3 multiplies by about 1.953
                    ' to about 3.36, so the steps grow faster each pass.
                    A = B
                    FA = FB
                    B = B * 1.25 ^ i
                    FB = FDifference(B, DesiredF, ssqmin, frm)
                    If gfitCurrentFit.WasAborted Then Exit Sub
                Else
                    ' Otherwise contraction is going on. Set B to old A
                    B = A
                    FB = FA
                    ' Example: with A = 0.9 at i = 2, the old A becomes B and A shrinks to
                    ' 0.9*0.64 = 0.576.
                    A = A * 0.8 ^ i
                    FA = FDifference(A, DesiredF, ssqmin, frm)
                    If gfitCurrentFit.WasAborted Then Exit Sub
                End If
            End If
            i += 1
        Loop Until FDISTRIB.RootBracketed(FA, FB) Or (i = itmax)
        ' i equals itmax after 29 bracketing passes without a sign change; the fit is then marked
        ' aborted and distance is left as passed in.
        If i = itmax Then
            MsgBox("Not able to cross critical F value during search, aborting...", _
                MsgBoxStyle.Critical, _
                TheProgram)
            gfitCurrentFit.WasAborted = True
            Exit Sub
        End If

        ' Use Brent's method to find result
        ' A is lower limit, B is upper limit, C is contraction point, FA, FB, FC are function differences
        FC = FB

        'Outer loop in Brent (Repeated until solution found)
        Do
            ' Check whether the current values bracket the root
            If Not FDISTRIB.RootBracketed(FC, FB) Then
                ' When FC and FB no longer straddle the root, C takes A's point so that B and C
                ' bracket it again, and both step memories D and RAR restart at B - A.
                C = A
                FC = FA
                D = B - A
                RAR = D
            End If

            ' Keep B as the best guess (the one closer to the root)
            If Math.Abs(FC) < Math.Abs(FB) Then
                ' Swaps B and C so that B is always the point with the smaller |F|; A serves as
                ' scratch and then holds the old B.
                A = B
                B = C
                C = A
                FA = FB
                FB = FC
                FC = FA
            End If

            ' The tolerance is 6e-8*|B|, near single precision, plus half the caller's tolerance;
            ' e.g. B = 2 with tolerance 0.02 gives about 0.01000012.
            tol1 = 6.0E-08 * Math.Abs(B) + 0.5 * tolerance ' floating point accuracy multiplier
            xm = 0.5 * (C - B)

            ' CONVERGENCE CHECK
            If Math.Abs(xm) <= tol1 Or Math.Abs(FA) < 1.0E-18 Then
                ' Converged when half the bracket width is within tol1 or |FA| is below 1e-18; b1
                ' takes the current best B.
                b1 = B
                BRent = 1
            Else
                ' If the bounds are shrinking, try inverse quadratic interpolation,
                ' otherwise use bisection
                If Math.Abs(RAR) >= tol1 And Math.Abs(FA) > Math.Abs(FB) Then

                    ' Attempt inverse quadratic interpolation
                    S = FB / FA

                    ' With A equal to C only two distinct points exist, so the secant step with P
                    ' = 2*xm*S and Q = 1 - S is used instead of the three-point formula.
                    If Math.Abs(A - C) < 1.0E-18 Then
                        P = 2 * xm * S
                        Q = 1 - S
                    Else
                        Q = FA / FC
                        RR = FB / FC
                        P = S * (2 * xm * Q * (Q - RR) - (B - A) * (RR - 1))
                        Q = (Q - 1) * (RR - 1) * (S - 1)
                    End If

                    ' acceptability of Inv. Quad. interp.
                    If P > 1.0E-18 Then Q = -Q
                    P = Math.Abs(P)

                    'Now assess whether the new step size is much smaller than the size from 2 steps ago.
                    TRPt = 3 * xm * Q - Math.Abs(tol1 * Q)
                    e = Math.Abs(RAR * Q)

                    ' The interpolated step P/Q is accepted only if 2P is below both 3*xm*Q -
                    ' |tol1*Q|, which keeps it inside the bracket, and |RAR*Q|, which keeps it
                    ' under half the step taken two iterations ago; otherwise the step is a
                    ' bisection.
                    If e < TRPt Then TRPt = e
                    If 2 * P < TRPt Then
                        ' IQ step is accepted
                        RAR = D
                        D = P / Q
                    Else
                        ' Interpolation failed, use bisection.
                        D = xm
                        RAR = D
                    End If
                Else
                    ' Bounds decreasing too slowly, use bisection
                    D = xm
                    RAR = D
                End If

                A = B
                FA = FB

                ' Each move is at least tol1 toward C, so B changes every iteration even when D is
                ' tiny.
                If Math.Abs(D) > tol1 Then
                    B += D
                ElseIf xm > 0 Then
                    B += Math.Abs(tol1)
                Else
                    B -= Math.Abs(tol1)
                End If

                ' Evaluate the new function difference with B
                FB = FDifference(B, DesiredF, ssqmin, frm)
                If gfitCurrentFit.WasAborted Then Exit Sub
                ITER += 1
            End If
        Loop Until BRent Or (ITER = itmax)

        ' If 30 evaluations pass without convergence, the last B is returned and no abort is
        ' raised.
        If ITER = itmax Then b1 = B
        Debug.WriteLine(distance & B & ITER)
        distance = b1

    End Sub

    ''' <summary>
    ''' Appends one row per M constraint and one per s constraint to table, column 0 holding the
    ''' label and column 1 the relation, starting at StartRow; StartRow returns the next free row.
    ''' Bit 2 of DoConstraints enables the M rows and bit 1 the s rows, and table must already have
    ''' rows for all of them.
    ''' </summary>
    Public Sub AddConstraintText(ByRef table(,) As String, ByRef StartRow As Integer)
        ' WHOLE BOUNDARY
        ' CONSTRAINTS

        Dim k, row As Integer

        row = StartRow
        If gfitCurrentFit.DoConstraints And 2 Then
            For k = 1 To gfitCurrentFit.NumMConstraints
                table(row, 0) = "M constraint " & Format(k, "")
                If gfitCurrentFit.MConstraints(k - 1).Ratio > 0 Then
                    table(row, 1) = "M(" & Format(gfitCurrentFit.MConstraints(k - 1).Linked, "0") & _
                           ") = " & Format(gfitCurrentFit.MConstraints(k - 1).Ratio, "") & _
                           " x M(" & Format(gfitCurrentFit.MConstraints(k - 1).LinkedTo, "0") & ")"
                Else
                    ' A ratio of zero or less prints the ratio derived from two parameters:
                    ' Parms(3*Linked - 2) over Parms(3*LinkedTo - 2), raised to the power 1.5.
                    ' Example: Linked 2 and LinkedTo 1 read Parms(4) and Parms(1); values 4 and 1
                    ' print 8.000.
                    table(row, 1) = "M(" & Format(gfitCurrentFit.MConstraints(k - 1).Linked, "0") & _
                           ") = M(" & Format(gfitCurrentFit.MConstraints(k - 1).LinkedTo, "0") & _
                           ") x [s(" & Format(gfitCurrentFit.MConstraints(k - 1).Linked, "0") & _
                           ")/s(" & Format(gfitCurrentFit.MConstraints(k - 1).LinkedTo, "0") & _
                           ")]^^3/2 = " & Format(((gfitCurrentFit.Parms(3 * gfitCurrentFit.MConstraints(k - 1).Linked - 2)) / (gfitCurrentFit.Parms(3 * gfitCurrentFit.MConstraints(k - 1).LinkedTo - 2))) ^ 1.5, "##0.000") & _
                           " x M(" & Format(gfitCurrentFit.MConstraints(k - 1).LinkedTo, "0") & ")"
                End If
                row = row + 1
            Next
        End If
        If gfitCurrentFit.DoConstraints And 1 Then
            For k = 1 To gfitCurrentFit.NumSConstraints
                table(row, 0) = "s constraint " & Format(k, "")
                table(row, 1) = "s(" & Format(gfitCurrentFit.SConstraints(k - 1).Linked, "0") & _
                       ") = " & Format(gfitCurrentFit.SConstraints(k - 1).Ratio, "") & _
                       " x s(" & Format(gfitCurrentFit.SConstraints(k - 1).LinkedTo, "0") & ")"
                row = row + 1
            Next
        End If
        StartRow = row
    End Sub

    ''' <summary>
    ''' Writes arr(first) to arr(last), each as a Short character count followed by the string
    ''' itself, the layout that ReadString and ReadStringArray read back. CShort raises an overflow
    ''' for strings longer than 32,767 characters.
    ''' </summary>
    Public Sub WriteStringArray(ByRef arr() As String, ByRef hdl As Integer, ByRef first As Short, ByRef last As Short)
        Dim k As Short
        Dim temp As String
        Dim n As Short
        For k = first To last
            temp = arr(k)
            n = CShort(Len(temp))
            FilePut(hdl, n)
            FilePut(hdl, temp, , False)
        Next
    End Sub

    ''' <summary>
    ''' Same record layout as one element of WriteStringArray: a Short length, then the text.
    ''' </summary>
    Public Sub WriteString(ByRef T As String, ByRef hdl As Integer)
        Dim n As Short
        n = CShort(Len(T))
        FilePut(hdl, n)
        FilePut(hdl, T, , False)
    End Sub
    ''' <summary>
    ''' Reads one record written by WriteString: the Short length first, then a string of that
    ''' length.
    ''' </summary>
    Public Sub ReadString(ByRef T As String, ByRef hdl As Integer)
        Dim n As Short
        FileGet(hdl, n)
        ' The buffer is pre-filled with n spaces because its length sets how many characters
        ' FileGet reads.
        T = New String(" "c, n)
        FileGet(hdl, T, , False)
    End Sub
    Public Sub ReadStringArray(ByRef arr() As String, ByRef hdl As Integer, ByRef first As Short, ByRef last As Short)
        ' ReDim without Preserve discards earlier contents; arr ends with last + 1 slots and
        ' entries below first are left as Nothing.
        ReDim arr(last)
        Dim T As String
        Dim k As Short
        Dim n As Short
        For k = first To last
            FileGet(hdl, n)
            T = New String(" "c, n)
            FileGet(hdl, T, , False)
            arr(k) = T
        Next
    End Sub

    ''' <summary>
    ''' Profile counterpart of Search_for_F: the parameter at ParmIndex is moved to BestParm +
    ''' m*RangeGuess and the rest refitted by FDifference2, and the root search runs over the
    ''' multiplier m, starting from the pair 0.9 and 1.1. While bracketing, a trial that would cross
    ''' a ParmBounds limit is pulled back onto it and whichbound ends the bracketing, after which
    ''' RangeGuess becomes the internal offset to that limit. On return RangeGuess holds
    ''' RangeGuess*b1, the offset at the root; DoBound is off during the search and restored at
    ''' search1x.
    ''' </summary>
    Public Sub Fit_for_F(ByVal DesiredF As Single, ByVal tolerance As Single, ByVal ssqmin As Double, ByVal ParmIndex As Integer, ByRef RangeGuess As Single, ByVal BestParm As Single, ByVal frm As frmWBMain)
        ' WHOLE BOUNDARY
        ' Root search made independent here, not by calling DCLRTS
        ' Return in RangeGuess the offset of the parameter for which F is close to DesiredF,
        ' within TOLERANCE
        Const itmax As Short = 30
        Dim ITER As Short

        Dim fpar, hlf, tol1, TRPt, A, B, C, RAR, P, Q, RR, S As Single
        Dim FA, FC, FB As Single
        Dim e, b1, D, xm As Single
        Dim BRent As Short
        Dim i As Integer
        Dim whichbound As Integer

        Dim fit As WBFit = gfitCurrentFit

        ITER = 0
        BRent = 0
        hlf = 0
        fpar = fit.Parms(ParmIndex)
        Dim DoBoundWas As Boolean = fit.DoBound
        fit.DoBound = False
        ' A and B are multipliers of RangeGuess rather than parameter values, so the first trials
        ' sit at 0.9 and 1.1 times the guessed offset.
        A = 1
        B = 1
        i = 1

        ' Find the limits by stepping out until the criterion function brackets the root
        Do
            If i = 1 Then
                ' The limit has not yet been bracketed (i.e., this is the first time)
                A *= 0.9
                B *= 1.1
                FA = FDifference2(A, RangeGuess, ParmIndex, DesiredF, ssqmin, BestParm, frm)
                If gfitCurrentFit.WasAborted Then GoTo search1x
                FB = FDifference2(B, RangeGuess, ParmIndex, DesiredF, ssqmin, BestParm, frm)
                If gfitCurrentFit.WasAborted Then GoTo search1x
            Else
                ' If F(B) > 0, B becomes A and B is expanded,
                ' otherwise contraction is done on A; both are kept within the parameter bounds
                If FB > 0 Then
                    A = B
                    FA = FB
                    B = B * 1.25 ^ i
                    ' The bound test uses the parameter's value left by the last refit plus the
                    ' trial offset; crossing a limit sets B to the multiplier that lands exactly
                    ' on it. Example, if internal and external units coincide: Parms 7, upper
                    ' limit 8 and RangeGuess 2 give B = (8 - 7)/2 = 0.5.
                    If fit.IntToExt(fit.Parms(ParmIndex) + B * RangeGuess, ParmIndex) > fit.ParmBounds(ParmIndex, 1) Then
                        whichbound = 1
                        B = (fit.ExtToInt(fit.ParmBounds(ParmIndex, 1), ParmIndex) - fit.Parms(ParmIndex)) / RangeGuess
                    ElseIf fit.IntToExt(fit.Parms(ParmIndex) + B * RangeGuess, ParmIndex) < fit.ParmBounds(ParmIndex, 0) Then
                        whichbound = -1
                        B = (fit.ExtToInt(fit.ParmBounds(ParmIndex, 0), ParmIndex) - fit.Parms(ParmIndex)) / RangeGuess
                    End If
                    FB = FDifference2(B, RangeGuess, ParmIndex, DesiredF, ssqmin, BestParm, frm)
                    If gfitCurrentFit.WasAborted Then GoTo search1x
                Else
                    ' Otherwise contraction is going on. Set B to old A
                    B = A
                    FB = FA
                    A *= 0.8 ^ i
                    If fit.IntToExt(fit.Parms(ParmIndex) + A * RangeGuess, ParmIndex) > fit.ParmBounds(ParmIndex, 1) Then
                        whichbound = 1
                        A = (fit.ExtToInt(fit.ParmBounds(ParmIndex, 1), ParmIndex) - fit.Parms(ParmIndex)) / RangeGuess
                    ElseIf fit.IntToExt(fit.Parms(ParmIndex) + A * RangeGuess, ParmIndex) < fit.ParmBounds(ParmIndex, 0) Then
                        whichbound = -1
                        A = (fit.ExtToInt(fit.ParmBounds(ParmIndex, 0), ParmIndex) - fit.Parms(ParmIndex)) / RangeGuess
                    End If
                    FA = FDifference2(A, RangeGuess, ParmIndex, DesiredF, ssqmin, BestParm, frm)
                    If gfitCurrentFit.WasAborted Then GoTo search1x
                End If
            End If
            i += 1
        Loop Until FDISTRIB.RootBracketed(FA, FB) Or whichbound
        ' whichbound is 1 for the upper and -1 for the lower limit; the Brent stage then runs with
        ' RangeGuess set to the full internal distance from the current value to that limit.
        If whichbound Then
            If whichbound > 0 Then
                RangeGuess = fit.ExtToInt(fit.ParmBounds(ParmIndex, 1), ParmIndex) - fit.Parms(ParmIndex)
            Else
                RangeGuess = (fit.ExtToInt(fit.ParmBounds(ParmIndex, 0), ParmIndex) - fit.Parms(ParmIndex))
            End If
        End If

        ' Use Brent's method to find result.
        ' A is lower limit, B is upper limit, C is contraction point, FA, FB, FC are function differences
        FC = FB

        ' Outer loop in Brent (Repeated until solution found)
        Do
            ' Check whether the current values bracket the root
            If Not FDISTRIB.RootBracketed(FC, FB) Then
                C = A
                FC = FA
                D = B - A
                RAR = D
            End If

            ' Keep B as the best guess (the one closer to the root)
            If Math.Abs(FC) < Math.Abs(FB) Then
                A = B
                B = C
                C = A
                FA = FB
                FB = FC
                FC = FA
            End If

            'tolerance is the passed argument which is used for the root search
            tol1 = 6.0E-08 * Math.Abs(B) + 0.5 * tolerance ' floating point accuracy multiplier
            'Line below is (c-b) / 2
            xm = 0.5 * (C - B)

            'CONVERGENCE CHECK: TOL1 ensures we are not below the floating point accuracy.
            If Math.Abs(xm) <= tol1 Or Math.Abs(FA) < 1.0E-18 Then
                b1 = B
                BRent = 1
            Else
                If Math.Abs(RAR) >= tol1 And Math.Abs(FA) > Math.Abs(FB) Then

                    ' Inverse quadratic interpolation
                    S = FB / FA
                    'Test for A=C; small limit so as not to penalize tiny but non-zero parameters
                    If Math.Abs(A - C) < 1.0E-18 Then
                        ' linear interpolation
                        P = 2 * xm * S
                        Q = 1 - S
                    Else
                        Q = FA / FC
                        RR = FB / FC
                        P = S * (2 * xm * Q * (Q - RR) - (B - A) * (RR - 1))
                        Q = (Q - 1) * (RR - 1) * (S - 1)

                    End If

                    ' acceptability of Inv. Quad. interp.
                    If P > 1.0E-18 Then Q = -Q
                    P = Math.Abs(P)

                    'Now assess whether the new step size is much smaller than the size from 2 steps ago.
                    TRPt = 3 * xm * Q - Math.Abs(tol1 * Q)
                    e = Math.Abs(RAR * Q)
                    If e < TRPt Then TRPt = e
                    If 2 * P < TRPt Then
                        ' IQ step is accepted
                        RAR = D
                        D = P / Q
                    Else
                        ' Interpolation failed, use bisection.
                        D = xm
                        RAR = D
                    End If
                Else
                    ' Bounds decreasing too slowly, use bisection
                    D = xm
                    RAR = D
                End If

                A = B
                FA = FB

                If Math.Abs(D) > tol1 Then
                    B += D
                ElseIf xm > 0 Then
                    B += Math.Abs(tol1)
                Else
                    B -= Math.Abs(tol1)
                End If

                ' Evaluate the new function difference with B
                FB = FDifference2(B, RangeGuess, ParmIndex, DesiredF, ssqmin, BestParm, frm)
                If gfitCurrentFit.WasAborted Then GoTo search1x

                ITER += 1
            End If
        Loop Until BRent Or (ITER = itmax)

        If ITER = itmax Then b1 = B
        Debug.WriteLine(B & ", " & fit.Parms(ParmIndex) & ", " & fpar & ", " & ITER)
        ' Converts the multiplier root back to an offset, e.g. RangeGuess 0.5 and b1 1.3 return
        ' 0.65.
        RangeGuess = RangeGuess * b1
' Aborts jump here as well, so DoBound is restored on every exit.
search1x:
        fit.DoBound = DoBoundWas
        fit = Nothing

    End Sub

    ''' <summary>
    ''' Profile intervals: for each fitted parameter in turn, that parameter is held fixed
    ''' (NotFitted) and Fit_for_F searches upward and then downward for the held value at which the
    ''' refit SSQ, divided by the best SSQ, reaches DesiredF. Each interval end is the held
    ''' parameter's value after the last refit. Parms, ParmsMap, ParmsFitted, BoundFlags, PPt,
    ''' NParms, SSQ and ShowIterations are copied at the start and restored at conferr, which runs
    ''' after success and after an abort.
    ''' </summary>
    Public Sub ComputeConfidenceIntervalsByFitting(ByVal frm As frmWBMain, ByVal frmwait As WaitForm)
        ' WHOLE BOUNDARY
        ' Estimate confidence intervals by fitting the model to the data, with one parameter fixed

        ' Declarations
        Dim StepTime As Single
        Dim i, j As Integer
        Dim chisq As Double
        Dim StartStatus As Short
        Dim Nparmsstart As Short
        Dim TempBoundFlags() As Short
        Dim dfini, tolerance, par1 As Single
        Dim TempParms() As Single
        Dim distance As Single
        Dim MapCopy() As Short
        Dim ParmsFittedCopy() As Short
        Dim CovMatrixCopy(,) As Double
        Dim ConfStartTime As Date
        Dim Elapsed, Remaining As TimeSpan
        Dim TimeEst As Single
        Dim brop As String

        Dim fit As WBFit = gfitCurrentFit
        fit.WasAborted = False
        fit.ConfidenceIntervalsComputed = False

        ' chisq is the best-fit SSQ, the ssqmin of every ratio in the search and the base of the
        ' unweighted range guess.
        chisq = fit.SSQ
        ReDim fit.ConfidenceIntervals(0 To fit.NParms - 1, 0 To 1)
        ReDim TempParms(0 To fit.MaxParms - 1)
        Array.Copy(fit.Parms, TempParms, fit.MaxParms)
        Nparmsstart = fit.NParms

        ReDim MapCopy(0 To TrueMaxParms - 1)
        Array.Copy(fit.ParmsMap, MapCopy, TrueMaxParms)
        ReDim ParmsFittedCopy(0 To fit.MaxParms - 1)
        Array.Copy(fit.ParmsFitted, ParmsFittedCopy, fit.MaxParms)

        ' PPt is copied at its original size because the refits rebuild it for the reduced
        ' parameter set.
        ReDim CovMatrixCopy(0 To fit.NParms - 1, 0 To fit.NParms - 1)
        For i = 0 To fit.NParms - 1
            For j = 0 To fit.NParms - 1
                CovMatrixCopy(i, j) = fit.PPt(i, j)
            Next
        Next

        ReDim TempBoundFlags(0 To fit.NParms - 1)
        Array.Copy(fit.BoundFlags, TempBoundFlags, fit.NParms)

        ' Find out what critical F you are using
        fit.CalcDesiredF()
        Dim temp As Single = fit.ConfidenceLevel
        Dim dfa As Single = fit.DesiredF
        If fit.ConfidenceLevel < 0.96 Then
            fit.ConfidenceLevel -= 0.01
        Else
            fit.ConfidenceLevel -= 0.005
        End If

        fit.CalcDesiredF()
        ' distance here is the drop in DesiredF at a slightly lower confidence level, and it is
        ' passed to Fit_for_F as the root-search tolerance.
        distance = dfa - fit.DesiredF
        fit.ConfidenceLevel = temp
        fit.DesiredF = dfa

        ' Evaluate the confidence intervals for each parameter in turn
        StartStatus = fit.ShowIterations
        fit.ShowIterations = 0  'Turn off the showing of iterations for this part to speed it up.
        ConfStartTime = Now
        For j = 0 To fit.NParms - 1


            For i = 0 To 1  ' i=0 Denotes the Upper Limit
                If fit.WasAborted Then Exit For


                If frmwait.Visible Then
                    brop = "Working on parameter " & fit.ParmLabels(MapCopy(j))
                    If i = 0 Then
                        brop &= " upper limit"
                    Else
                        brop &= " lower limit"
                    End If

                    If j > 0 Or i > 0 Then
                        StepTime = 100 * (2 * j + i) / (2.0F * Nparmsstart)
                        frmwait.ProgressBar1.Value = CInt(StepTime)
                        brop &= "; total time remaining ~"
                        Elapsed = Now - ConfStartTime
                        TimeEst = CSng(Elapsed.TotalSeconds)
                        TimeEst *= (100 - StepTime) / StepTime
                        Remaining = TimeSpan.FromSeconds(TimeEst)
                        If Remaining.Hours > 0 Then
                            brop &= Format(Remaining.Hours, "") & " hr " & Format(Remaining.Minutes, "") & " min"
                        ElseIf Remaining.Minutes > 0 Then
                            brop &= Format(Remaining.Minutes, "") & " min " & Format(Remaining.Seconds, "") & " sec"
                        Else
                            brop &= Format(Remaining.Seconds, "") & " sec"
                        End If
                    End If
                    frmwait.Label2.Text = brop
                    frmwait.Refresh()
                End If

                ' Each search starts from the saved best parameters and the full fitting map
                ' before the one parameter is held.
                Array.Copy(TempParms, fit.Parms, fit.MaxParms)

                Array.Copy(MapCopy, fit.ParmsMap, TrueMaxParms)
                Array.Copy(ParmsFittedCopy, fit.ParmsFitted, fit.MaxParms)

                ' From here parameter j is found only through MapCopy, not ParmsMap, because
                ' SetParmsMap is rerun after the fitted status changes.
                fit.ParmsFitted(MapCopy(j)) = NLLSQClass.ParmStatusEnum.NotFitted
                fit.SetParmsFitted()
                fit.SetParmsMap()

                ' Initial range guess for the search
                If i = 0 Then
                    If fit.IsWeighted Then
                        ' The upper search starts at twice the parameter's standard error:
                        ' 2*sqrt|Cov(j,j)| for weighted fits, times sqrt(chisq/(NPts - NParms))
                        ' otherwise, then times SigmaFromP. Example: Cov 0.04, chisq 90, 103
                        ' points and 3 parameters give 2*0.2*0.949, about 0.38, before the
                        ' SigmaFromP factor.
                        dfini = CSng(2.0 * Math.Sqrt(Math.Abs(CovMatrixCopy(j, j))))
                    Else
                        dfini = CSng(2.0 * Math.Sqrt(Math.Abs(CovMatrixCopy(j, j))) * Math.Sqrt(chisq / (fit.NPts - Nparmsstart)))
                    End If
                    dfini *= FDISTRIB.SigmaFromP(fit.ConfidenceLevel)

                    ' From the second parameter on, the guess is also scaled by par1, the ratio of
                    ' found to guessed offset from the previous parameter's upper search.
                    If j > 0 Then dfini *= par1
                Else
                    ' The lower search starts from the upper search's found offset with its sign
                    ' reversed, since Fit_for_F returns the offset in dfini.
                    dfini = -dfini
                End If


                ' tolerance only keeps the starting guess so that par1 can be formed; the
                ' root-search tolerance passed to Fit_for_F is distance.
                tolerance = dfini
                Fit_for_F(fit.DesiredF, distance, chisq, MapCopy(j), dfini, TempParms(MapCopy(j)), frm)
                If fit.WasAborted Then Exit For
                ' Example: a guess of 0.4 that ends as 0.6 gives par1 = 1.5.
                If i = 0 Then par1 = dfini / tolerance
                fit.ConfidenceIntervals(j, i) = fit.Parms(MapCopy(j))

            Next

        Next

        fit.NParms = Nparmsstart ' the held parameter's refits left it one short
        If fit.WasAborted Then GoTo conferr
        ' Now, make sure that the upper bound is higher than the lower bound.
        For j = 0 To fit.NParms - 1
            ' The two ends are swapped when needed so column 0 holds the lower value, compared in
            ' internal units.
            If fit.ConfidenceIntervals(j, 0) > fit.ConfidenceIntervals(j, 1) Then
                dfini = fit.ConfidenceIntervals(j, 0)
                fit.ConfidenceIntervals(j, 0) = fit.ConfidenceIntervals(j, 1)
                fit.ConfidenceIntervals(j, 1) = dfini
            End If
        Next
        fit = Nothing


' Reached after success and after an abort, so the saved fit state is always restored.
conferr:
        Dim fit2 As WBFit = gfitCurrentFit

        Array.Copy(TempParms, fit2.Parms, fit2.MaxParms)
        Array.Copy(MapCopy, fit2.ParmsMap, TrueMaxParms)
        Array.Copy(ParmsFittedCopy, fit2.ParmsFitted, fit2.MaxParms)
        ReDim fit2.BoundFlags(0 To Nparmsstart - 1)
        Array.Copy(TempBoundFlags, fit2.BoundFlags, Nparmsstart)

        ReDim fit2.PPt(0 To Nparmsstart - 1, 0 To Nparmsstart - 1)
        For i = 0 To fit2.NParms - 1
            For j = 0 To fit2.NParms - 1
                fit2.PPt(i, j) = CovMatrixCopy(i, j)
            Next
        Next

        fit2.NParms = Nparmsstart
        fit2.ShowIterations = StartStatus
        fit2.SSQ = chisq
        fit2.ShowIterations = StartStatus
        ' FunctionComputed is cleared because the current sums and YFit come from the last refit,
        ' not from the restored parameters.
        fit2.FunctionComputed = False
        fit2.CalcRMS()
        If fit2.WasAborted Then
            fit2.WasAborted = False
        Else
            Beep()
            fit2.ConfidenceIntervalsComputed = True
        End If
        fit2 = Nothing
    End Sub

    ''' <summary>
    ''' Residual bootstrap: each round copies the starting fit back from BestGuess, rebuilds Y as
    ''' YFit plus resampled residuals, perturbs the starting parameters, refits with PerformFit and
    ''' stores the fitted values. Standard draws with replacement from the pooled residuals of all
    ''' datasets; interference data reuse a randomly chosen dataset's residual block with one random
    ''' sign and pad with Gaussian noise; other data give each point a random-signed residual
    ''' magnitude from its own dataset. Intervals come from mean and one-sided deviations times
    ''' SigmaFromP, or from sorted quantiles when ComputeSigma is False.
    ''' </summary>
    Public Sub BootStrapResiduals(ByVal Rounds As Integer, ByVal Standard As Boolean, ByVal ComputeSigma As Boolean, ByVal frm As frmWBMain, ByVal frmwait As WaitForm)
        'WHOLE BOUNDARY
        ' Evaluates confidence intervals from a bootstrap method using fit residuals.
        ' Two alternatives:
        '    Standard: points are randomly taken from the residuals
        '    Otherwise, the points are taken from the fit, with the sign randomly reversed
        On Error GoTo BootstrapResErr
        Dim brop As String
        Dim i, j, ii, jj, k, m, count As Integer
        Dim NPlus, NMinus As Integer
        Dim barometer, AvgParm, distance, T As Single
        Dim ParmMean, ParmSsq As Double
        Dim StartStatus As Short
        Static AutoFitWarning As Boolean
        'Vec holds the residuals of all datasets.
        Dim Vec() As Single
        Dim ResidArray(,) As Single
        Dim ParmArray(,) As Single
        Dim RMSValues() As Single
        'BestGuess is a copy of the starting fit, so you can copy it back when done.
        Dim BestGuess As WBFit
        Dim SetIndexMap() As Integer
        Dim StartTime As Date
        Dim Elapsed, Remaining As TimeSpan
        Dim TimeEst As Double
        Dim SimulationYs() As Single
        Dim index As Integer = -1
        barometer = RANDOM.Ran0(index)
        BestGuess = New WBFit
        frmwait.Label2.Text = ""
        With frm.Fit
            ' Residuals are computed before the copy, so BestGuess carries them and every round
            ' draws from the original fit's residuals.
            .CalcResiduals(False)
            .ConfidenceIntervalsComputed = False
            ReDim .ConfidenceIntervals(0 To 0, 0 To 0)
            .Copy(BestGuess)
            StartStatus = .ShowIterations
            ReDim Vec(0)
            ReDim ResidArray(0, 0)
            ReDim SimulationYs(0)

            'Store all possible values for Ys in VEC
            If Standard Then
                ReDim Vec(.NPts - 1)
                'Merge the residuals for all datasets into one giant Vec
                j = 0
                ' Residuals of all datasets are packed into Vec in set order, so Vec needs NPts
                ' entries.
                For m = 0 To .NSets - 1
                    For i = 0 To .SetCounts(m) - 1
                        Vec(j) = .Resid(i, m)
                        j += 1
                    Next
                Next
                ReDim SimulationYs(.NPts - 1)
            Else
                ReDim ResidArray((UBound(.Resid, 1)), (UBound(.Resid, 2)))
            End If

            ReDim ParmArray(0 To .NParms - 1, 0 To Rounds - 1)
            ReDim RMSValues(0 To Rounds - 1)
            StartTime = Now

            For ii = 0 To Rounds - 1
                If .WasAborted Then
                    BestGuess.Copy(frm.Fit)
                    Exit Sub
                End If
                ' Write to wait screen
                If frmwait.Visible Then
                    brop = "Working on simulation round # " & Format(ii + 1, "")
                    If ii > 0 Then
                        barometer = 100 * (ii / Rounds)
                        frmwait.ProgressBar1.Value = CInt(barometer)
                        brop &= "; total time remaining ~"
                        Elapsed = Now - StartTime
                        TimeEst = Elapsed.TotalSeconds
                        TimeEst *= (100 - barometer) / barometer
                        Remaining = TimeSpan.FromSeconds(TimeEst)
                        If Remaining.Hours > 0 Then
                            brop &= Format(Remaining.Hours, "") & " hr " & Format(Remaining.Minutes, "") & " min"
                        ElseIf Remaining.Minutes > 0 Then
                            brop &= Format(Remaining.Minutes, "") & " min " & Format(Remaining.Seconds, "") & " sec"
                        Else
                            brop &= Format(Remaining.Seconds, "") & " sec"
                        End If
                    End If
                    frmwait.Label2.Text = brop
                    frmwait.Refresh()
                End If

                'Copy the starting fit back to the working fit
                BestGuess.Copy(frm.Fit)
                If Standard Then
                    ' Use overall fit residuals, drawn at random from VEC
                    For i = 0 To .NPts - 1
                        Do
                            ' CInt rounds, so NPts*Rnd can round up to NPts, which is not a valid
                            ' index; such draws are repeated. Example: with 10 points, Rnd 0.97
                            ' gives 9.7, rounded to 10, and is drawn again.
                            j = CInt(.NPts * Rnd())
                        Loop Until j < .NPts
                        SimulationYs(i) = Vec(j)
                    Next
                    count = 0
                    For j = 0 To .NSets - 1
                        For i = 0 To .SetCounts(j) - 1
                            .Y(i, j) = .YFit(i, j) + SimulationYs(count)
                            count += 1
                        Next
                    Next

                ElseIf .Data.Scans.Interference Then  ' Deals with interference runs
                    ' Index of the residual set which will be used for each dataset
                    ReDim SetIndexMap(0 To .NSets - 1)
                    For i = 0 To .NSets - 1
                        ' Each dataset gets a source dataset index by rounding Rnd*(NSets - 1).
                        SetIndexMap(i) = CInt(Rnd() * (.NSets - 1))
                    Next
                    For j = 0 To .NSets - 1
                        ' Random sign for the whole residual block
                        jj = RANDOM.RndSign()
                        ' The residual block of the source set is applied with a single sign for
                        ' the whole block.
                        For i = 0 To .SetCounts(SetIndexMap(j)) - 1
                            .Y(i, j) = .YFit(i, j) + .Resid(i, SetIndexMap(j)) * jj
                            count += 1
                        Next

                        ' Fill the rest of the dataset with gaussian noise
                        If .SetCounts(j) > .SetCounts(SetIndexMap(j)) Then
                            ' When set j has more points than its source set, the extra points get
                            ' Gaussian noise scaled by RMS.
                            For i = .SetCounts(SetIndexMap(j)) To .SetCounts(j) - 1
                                .Y(i, j) = .YFit(i, j) + RANDOM.GaussNoise(0) * .RMS
                                count += 1
                            Next
                        End If
                    Next

                Else
                    'Not an interference run
                    'Ys are replaced with the fit plus a randomly signed residual from the same dataset
                    For j = 0 To .NSets - 1
                        For i = 0 To .SetCounts(j) - 1
                            ' count is reused as a random point index from 0 to SetCounts - 1, and
                            ' only the residual's magnitude is kept before the random sign is
                            ' applied.
                            count = CInt((.SetCounts(j) - 1) * Rnd())
                            .Y(i, j) = .YFit(i, j) + RANDOM.RndSign() * Math.Abs(.Resid(count, j))
                        Next
                    Next
                End If

                'Perturb the starting parameters before fitting the simulated data
                For i = 0 To .NParms - 1
                    If .IsWeighted Then
                        ' Each starting parameter is shifted by 0.2 times a Gaussian draw times
                        ' sqrt|PPt(i,i)| times the residual scale, sqrt(SSQ/GetNDF) when weighted
                        ' and RMS otherwise, so rounds do not start exactly at the best fit.
                        .Parms(.ParmsMap(i)) += RANDOM.GaussNoise(1) * 0.2 * Math.Sqrt(Math.Abs(.PPt(i, i))) * Math.Sqrt(.SSQ / .GetNDF)
                    Else
                        .Parms(.ParmsMap(i)) += RANDOM.GaussNoise(1) * 0.2 * Math.Sqrt(Math.Abs(.PPt(i, i))) * .RMS
                    End If
                Next
                .FitCompleted = False
                .ShowIterations = 0
                PerformFit(frm)

                ' A round that reaches MaxIterations is repeated by decrementing ii; a second such
                ' round in a row aborts. AutoFitWarning is Static, so its state carries across
                ' calls.
                If .Iterations >= .MaxIterations Then
                    If AutoFitWarning Then
                        MsgBox("Exceeded maximum iteration setting of " & _
                            Format(.MaxIterations, "") & _
                            " in two successive bootstrap rounds, aborting...", _
                            MsgBoxStyle.Exclamation, _
                            TheProgram)
                        BestGuess.Copy(frm.Fit)
                        Exit Sub
                    Else
                        AutoFitWarning = True
                        ii -= 1  'Subtract ii to make sure Bootstrap iterates the right number of times
                    End If
                Else

                    'store the best fit parm values for this round
                    For k = 0 To .NParms - 1
                        ' Parameter values are stored in internal units; conversion to external
                        ' units happens when the statistics are formed.
                        ParmArray(k, ii) = .Parms(.ParmsMap(k))
                    Next
                    RMSValues(ii) = .RMS

                    frmwait.ProgressBar1.Value = CInt((100 * (ii + 1)) / Rounds)

                    AutoFitWarning = False
                End If
            Next ii
            BestGuess.Copy(frm.Fit)

            .ConfidenceIntervals = New Single(.NParms - 1, 1) {}
            .SigmaPlus = New Single(.NParms - 1) {}
            .SigmaMinus = New Single(.NParms - 1) {}
            Dim Avg_Parm_Array(0 To .NParms - 1) As Single

            ' Means are taken in external units over all rounds.
            For j = 0 To .NParms - 1
                ParmMean = 0
                For k = 0 To Rounds - 1
                    ParmMean += .IntToExt(ParmArray(j, k), .ParmsMap(j))
                Next
                Avg_Parm_Array(j) = CSng(ParmMean / Rounds)
            Next

            For j = 0 To .NParms - 1
                ParmMean = 0.0
                ParmSsq = 0.0
                NPlus = 0
                NMinus = 0
                jj = .ParmsMap(j)
                AvgParm = Avg_Parm_Array(j)
                'Cycle through all the rounds
                For m = 0 To Rounds - 1
                    distance = .IntToExt(ParmArray(j, m), .ParmsMap(j))
                    ' Deviations below the mean feed SigmaMinus and the rest SigmaPlus. Example:
                    ' values 1, 2, 3 and 6 with mean 3 give SigmaMinus = sqrt((4+1)/2), about
                    ' 1.58, and SigmaPlus = sqrt((0+9)/2), about 2.12.
                    If distance < AvgParm Then
                        ParmSsq += (distance - AvgParm) ^ 2
                        NMinus += 1
                    Else
                        ParmMean += (distance - AvgParm) ^ 2
                        NPlus += 1
                    End If
                Next

                .SigmaPlus(j) = CSng(Math.Sqrt(ParmMean / NPlus))
                .SigmaMinus(j) = CSng(Math.Sqrt(ParmSsq / NMinus))


                distance = Avg_Parm_Array(j) - .IntToExt(.Parms(jj), jj)

                ' If the mean is off the best fit by more than 10 percent of SigmaMinus +
                ' SigmaPlus, the limits are centred on the best fit and every stored value is
                ' shifted by the same offset; otherwise they are centred on the mean.
                If Math.Abs(distance / (.SigmaMinus(j) + .SigmaPlus(j))) > 0.1 Then
                    ' The mean parm is far from the best fit value: center the limits on the best fit
                    .ConfidenceIntervals(j, 0) = _
                        .ExtToInt(.IntToExt(.Parms(jj), jj) - .SigmaMinus(j) * FDISTRIB.SigmaFromP(.ConfidenceLevel), jj)
                    .ConfidenceIntervals(j, 1) = _
                        .ExtToInt(.IntToExt(.Parms(jj), jj) + .SigmaPlus(j) * FDISTRIB.SigmaFromP(.ConfidenceLevel), jj)

                    ' Shift the parameter distribution onto the best fit value
                    For m = 0 To Rounds - 1
                        ParmArray(j, m) = .ExtToInt(.IntToExt(ParmArray(j, m), .ParmsMap(j)) - distance, .ParmsMap(j))
                    Next
                Else
                    .ConfidenceIntervals(j, 0) = .ExtToInt( _
                        AvgParm - .SigmaMinus(j) * FDISTRIB.SigmaFromP(.ConfidenceLevel), jj)
                    .ConfidenceIntervals(j, 1) = .ExtToInt( _
                        AvgParm + .SigmaPlus(j) * FDISTRIB.SigmaFromP(.ConfidenceLevel), jj)
                End If

            Next j

            If ComputeSigma Then
                .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma
            Else    ' Computing bootstrap by counting in the wings

                ' Reorder ParmArray into ascending order and choose limits appropriately
                Dim temp_column(0 To Rounds - 1) As Single
                Dim parmindex As Integer
                For j = 0 To .NParms - 1
                    parmindex = .ParmsMap(j)
                    For jj = 0 To Rounds - 1
                        temp_column(jj) = .IntToExt(ParmArray(j, jj), parmindex)
                    Next

                    Array.Sort(temp_column)

                    ' Wing counting: with ConfidenceLevel 0.95 and 1000 rounds, T = 0.025, the
                    ' lower index is Int(25) - 1 = 24 and the upper 1000 - 24 - 1 = 975 in the
                    ' sorted external values.
                    T = (1 - .ConfidenceLevel) / 2
                    count = CInt(Int(Rounds * T) - 1) ' index for bottom CL
                    If count < 0 Then count = 0
                    .ConfidenceIntervals(j, 0) = .ExtToInt(temp_column(count), parmindex)

                    count = Rounds - count - 1     'index for upper CL
                    .ConfidenceIntervals(j, 1) = .ExtToInt(temp_column(count), parmindex)
                Next
                .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch
            End If

            ' The stored and possibly shifted parameter sets are cloned into ParameterSets.
            MatInv.ArrayClone(ParmArray, .ParameterSets)

            .ShowIterations = StartStatus
            .ConfidenceIntervalsComputed = True
        End With
        Exit Sub

BootstrapResErr:
        BestGuess.Copy(frm.Fit)
        MsgBox("Error '" & Err.Description & "' occurred during " & _
            "bootstrap confidence limit evaluation, aborting.", _
            MsgBoxStyle.Exclamation, TheProgram)
    End Sub

    ''' <summary>
    ''' Pairs bootstrap: each round restores the original data from BestGuess, draws as many (X, Y)
    ''' points with replacement as each dataset holds, sorts them by X, perturbs the starting
    ''' parameters and refits with PerformFit. Rounds that hit MaxIterations or a singular matrix
    ''' are discarded and repeated, and the third consecutive failure aborts. The fitted parameters
    ''' and round RMS values are kept, a notice appears if any round's RMS exceeds the mean RMS by
    ''' more than 2 percent, and CalcConfidenceLimits turns the sets into intervals.
    ''' </summary>
    Public Sub BootStrap(ByVal Rounds As Integer, ByVal ComputeSigma As Boolean, ByVal frm As frmWBMain, ByVal frmwait As WaitForm)
        ' WHOLE BOUNDARY

        ' Evaluates confidence intervals from a bootstrap method:
        ' random xy pairs from the data are selected for each round and refit.

        Dim SingularCount, NoConvergeCount As Integer
        Dim StartStatus As Short
        Static AutoFitCount As Integer = 0

        On Error GoTo BootstrapScanErr
        Dim i, j, ii, jj, m As Integer
        Dim barometer As Single

        'BestGuess is a copy of the starting fit, so you can copy it back when done.
        Dim BestGuess As WBFit
        Dim StartTime As Date
        Dim Elapsed, Remaining As TimeSpan
        Dim TimeEst As Double
        Dim brop As String
        Dim AvgX(), AvgY() As Single
        Dim index As Integer = -1
        barometer = RANDOM.Ran0(index)
        GC.Collect()

        'Clone of the fit object which is used to restore the initially fit data at the end of this sub
        BestGuess = New WBFit
        frmwait.Label2.Text = ""

        With frm.Fit

            .ConfidenceIntervalsComputed = False
            ReDim .ConfidenceIntervals(0 To 0, 0 To 0)

            .CalcResiduals(False)
            .Copy(BestGuess)
            StartStatus = .ShowIterations

            Dim ParmArray(0 To .NParms - 1, 0 To Rounds - 1) As Single
            ReDim .RMSArray(0 To Rounds - 1)
            Dim AvgArr As Single = 0
            ' Outlier flags and count are reset, so CalcConfidenceLimits uses every round.
            ReDim .IsOutlier(0 To Rounds - 1)
            .NumOutliers = 0
            StartTime = Now
            For ii = 0 To Rounds - 1
                If .WasAborted Then
                    BestGuess.Copy(frm.Fit)
                    ' After each restore gfitCurrentFit and gscnCurrentScans are pointed back at
                    ' frm.Fit and its scans, because PerformFit and the routines it calls work
                    ' through the globals.
                    gfitCurrentFit = frm.Fit
                    gscnCurrentScans = frm.Fit.Data.Scans
                    Exit Sub
                End If
                ' Write to wait screen
                If frmwait.Visible Then
                    brop = "Working on simulation round # " & Format(ii + 1, "")
                    If ii > 0 Then
                        barometer = 100 * (ii / Rounds)
                        frmwait.ProgressBar1.Value = CInt(barometer)

                        brop &= "; total time remaining ~"
                        Elapsed = Now - StartTime
                        TimeEst = Elapsed.TotalSeconds
                        TimeEst *= (100 - barometer) / barometer
                        Remaining = TimeSpan.FromSeconds(TimeEst)
                        If Remaining.Hours > 0 Then
                            brop = brop & Format(Remaining.Hours, "") & " hr " & Format(Remaining.Minutes, "") & " min"
                        ElseIf Remaining.Minutes > 0 Then
                            brop = brop & Format(Remaining.Minutes, "") & " min " & Format(Remaining.Seconds, "") & " sec"
                        Else
                            brop = brop & Format(Remaining.Seconds, "") & " sec"
                        End If
                    End If
                    frmwait.Label2.Text = brop
                    frmwait.Refresh()
                End If

                frm.Fit.ClearArrays() 'Releases any currently allocated array space. Called so GC can work effectively
                GC.Collect()
                'BestGuess is the copy of the original fit data. Copied back into fit object each iteration of the loop
                BestGuess.Copy(frm.Fit)
                gfitCurrentFit = frm.Fit
                gscnCurrentScans = frm.Fit.Data.Scans

                ' SetCounts is recreated at zero and each entry serves as the next write position
                ' while points are drawn.
                ReDim .SetCounts(0 To .NSets - 1)

                ' With several datasets each one is resampled from itself; with one dataset NPts
                ' points are drawn from dataset 0.
                If .NSets > 1 Then
                    ' Draw random points from each dataset
                    For i = 0 To .NSets - 1
                        For m = 0 To BestGuess.SetCounts(i) - 1
                            Do
                                ' CInt can round up to SetCounts, which is not a valid index, so
                                ' such draws are repeated.
                                jj = CInt(Rnd() * BestGuess.SetCounts(i))
                            Loop Until jj < BestGuess.SetCounts(i)
                            .X(.SetCounts(i), i) = BestGuess.X(jj, i)
                            .Y(.SetCounts(i), i) = BestGuess.Y(jj, i)
                            .SetCounts(i) += 1S
                        Next
                    Next

                Else
                    j = 0
                    For i = 0 To .NPts - 1  'Random selection of data points
                        Do
                            jj = CInt(Rnd() * BestGuess.SetCounts(j))
                        Loop Until jj < BestGuess.SetCounts(j)
                        .X(.SetCounts(j), j) = BestGuess.X(jj, j)
                        .Y(.SetCounts(j), j) = BestGuess.Y(jj, j)

                        .SetCounts(j) += 1S
                    Next
                End If

                'Sort X,Y in ascending order
                For i = 0 To .NSets - 1
                    ReDim AvgX(0 To .SetCounts(i) - 1)
                    ReDim AvgY(0 To .SetCounts(i) - 1)
                    For j = 0 To .SetCounts(i) - 1
                        AvgX(j) = .X(j, i)
                        AvgY(j) = .Y(j, i)
                    Next
                    ' Array.Sort with a keys array sorts X ascending and moves each Y along with
                    ' its X.
                    Array.Sort(AvgX, AvgY)
                    For j = 0 To .SetCounts(i) - 1
                        .X(j, i) = AvgX(j)
                        .Y(j, i) = AvgY(j)
                    Next
                Next

                'Perturb the starting parameters before fitting the resampled data
                For i = 0 To .NParms - 1
                    If .IsWeighted Then
                        .Parms(.ParmsMap(i)) += RANDOM.GaussNoise(1) * 0.2 * Math.Sqrt(Math.Abs(.PPt(i, i))) * Math.Sqrt(.SSQ / .GetNDF)
                    Else
                        .Parms(.ParmsMap(i)) += RANDOM.GaussNoise(1) * 0.2 * Math.Sqrt(Math.Abs(.PPt(i, i))) * .RMS
                    End If
                Next
                .FitCompleted = False
                .ShowIterations = 0
                ' Work arrays are reallocated after ClearArrays released them, before the refit.
                .InitFitArrays()
                PerformFit(frm)

                ' A singular round is counted separately, and MatrixIsSingular is cleared so it
                ' does not carry into the next round.
                If .Iterations >= .MaxIterations Or .MatrixIsSingular Then
                    If .MatrixIsSingular Then
                        SingularCount += 1
                    End If
                    .MatrixIsSingular = False
                    ' AutoFitCount is Static and reset by each successful round, so failures at
                    ' counts 0 and 1 are retried and the third failure in a row aborts.
                    If AutoFitCount > 1 Then
                        MsgBox("Exceeded maximum iteration setting of " & _
                            Format(.MaxIterations, "") & _
                            " in three successive bootstrap rounds, aborting...", _
                            MsgBoxStyle.Exclamation, _
                            TheProgram)
                        BestGuess.Copy(frm.Fit)
                        Exit Sub
                    Else
                        AutoFitCount += 1
                        NoConvergeCount += 1
                        ii -= 1  'Subtract ii to make sure Bootstrap iterates the right number of times
                    End If
                Else

                    'store the best fit parm values for this round
                    For j = 0 To .NParms - 1
                        ParmArray(j, ii) = .Parms(.ParmsMap(j))
                    Next

                    .RMSArray(ii) = .RMS
                    AvgArr += .RMS

                    .ClearArrays()

                    frmwait.ProgressBar1.Value = CInt((100 * (ii + 1)) / Rounds)

                    AutoFitCount = 0
                End If

            Next ii

            .IsRMSArrayData = True
            BestGuess.Copy(frm.Fit)

            gfitCurrentFit = frm.Fit
            gscnCurrentScans = frm.Fit.Data.Scans
            ' Example: with a mean RMS of 1.00, a round at 1.03 gives a ratio above 1.02 and the
            ' notice is shown once.
            AvgArr /= Rounds

            For jj = 0 To Rounds - 1
                If .RMSArray(jj) / AvgArr > 1.02 Then
                    MsgBox("Warning, there is at least one bootstrap round whose r.m.s. deviation is more than 2% higher than the mean value for all bootstrap rounds. That may indicate fit convergence issues.", MsgBoxStyle.Information, TheProgram)
                    Exit For
                End If
            Next

            ' CalcConfidenceLimits reads gfitCurrentFit, which was just pointed back at frm.Fit.
            CalcConfidenceLimits(Rounds, ComputeSigma, ParmArray)

            If ComputeSigma Then
                gfitCurrentFit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma
            Else    ' Computing bootstrap by counting in the wings
                gfitCurrentFit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch
            End If

            .ShowIterations = StartStatus
            .ConfidenceIntervalsComputed = True

            If SingularCount > 0 Or NoConvergeCount > 0 Then
                ' There were non-converging bootstrap rounds which had to be rejected.
                MsgBox("There were " & _
                    Format(NoConvergeCount, "") & " cases where the fit failed to converge after " & _
                    Format(.MaxIterations, "") & " iterations, and " & _
                    Format(SingularCount, "") & " cases where the fit failed due to a singular matrix. All those rounds were discarded and repeated.", _
                    MsgBoxStyle.Information, _
                    TheProgram)
            End If
        End With
        Exit Sub

BootstrapScanErr:
        BestGuess.Copy(frm.Fit)
        gfitCurrentFit = frm.Fit
        gscnCurrentScans = frm.Fit.Data.Scans
        MsgBox("Error '" & Err.Description & "' occurred during " & _
            "bootstrap confidence limit evaluation, aborting.", _
            MsgBoxStyle.Exclamation, TheProgram)

    End Sub

    ''' <summary>
    ''' Builds one sentence for the log; e.g. 500 rounds, bootstrap, no outliers and DoSigma True
    ''' give: Confidence intervals were calculated from 500 rounds of bootstrap, and calculating the
    ''' standard deviations of the parameter distribution.
    ''' </summary>
    Public Sub LogConfidenceCalc(ByVal Rounds As Integer, ByVal DoSigma As Boolean, ByVal IsBootstrap As Boolean, ByVal NumOutliers As Short)
        Dim A As String = "Confidence intervals were calculated from "
        A &= Format(Rounds, "") & " rounds of "
        If IsBootstrap Then
            A &= "bootstrap"
        Else
            A &= "Monte Carlo"
        End If

        If NumOutliers > 0 Then
            A &= " after removing " & Format(NumOutliers, "") & " outlier rounds, "
        Else
            A &= ", "
        End If

        If DoSigma Then
            A &= "and calculating the standard deviations of the parameter distribution."
        Else
            A &= "and counting points in the wings of the parameter distribution."
        End If

        gfrmCurrentfrmMain.AddtoLog(A)

    End Sub

    ''' <summary>
    ''' Turns stored parameter sets (rows are fitted parameters, columns are rounds, values in
    ''' internal units) into intervals, ignoring rounds flagged in IsOutlier. The mean and the
    ''' one-sided deviations below and above it give mean minus SigmaMinus and plus SigmaPlus times
    ''' SigmaFromP, moved onto the best fit when the mean strays; when ComputeSigma is False these
    ''' limits are replaced by sorted quantiles. NewParameterSets is passed ByVal, but as an array
    ''' its contents are shared, so the shift also changes the caller's array; the sets are finally
    ''' cloned into ParameterSets.
    ''' </summary>
    Public Sub CalcConfidenceLimits(ByVal Rounds As Integer, ByVal ComputeSigma As Boolean, ByVal NewParameterSets(,) As Single)
        'Uses the Monte Carlo or Bootstrap parameter arrays to assign error limits (confidence intervals)

        Dim i, j, jj, k As Integer
        Dim RunningSum, RunningSumSquares As Double
        Dim T, crit As Single
        Dim NPlus, NMinus As Integer

        Dim fit As WBFit = gfitCurrentFit
        fit.ConfidenceIntervals = New Single(0 To fit.NParms - 1, 0 To 1) {}
        fit.SigmaPlus = New Single(0 To fit.NParms - 1) {}
        fit.SigmaMinus = New Single(0 To fit.NParms - 1) {}

        'Initializes Arrays
        Dim AvgDatPt(0 To fit.NParms - 1) As Single
        'This code finds the average value of each parameter, ignoring outlier rounds
        For i = 0 To fit.NParms - 1
            RunningSum = 0
            For j = 0 To Rounds - 1
                ' A round counts only when its IsOutlier entry is 0.
                If fit.IsOutlier(j) = 0 Then
                    RunningSum += fit.IntToExt(NewParameterSets(i, j), fit.ParmsMap(i))
                End If
            Next
            ' Dividing by Rounds - NumOutliers requires NumOutliers to match the number of flagged
            ' rounds.
            AvgDatPt(i) = CSng(RunningSum / (Rounds - fit.NumOutliers))
        Next

        ' THIS LOOP COMPUTES THE STANDARD DEVIATION IN POS AND NEG DIRECTIONS IN THE PARAMETER DISTRIBUTION
        For i = 0 To fit.NParms - 1
            RunningSum = 0
            RunningSumSquares = 0
            NPlus = 0
            NMinus = 0
            j = fit.ParmsMap(i)
            crit = AvgDatPt(i)
            For jj = 0 To Rounds - 1
                If fit.IsOutlier(jj) = 0 Then
                    T = fit.IntToExt(NewParameterSets(i, jj), fit.ParmsMap(i))
                    ' Values below the mean add to the SigmaMinus sum, all others to the SigmaPlus
                    ' sum.
                    If T < crit Then
                        RunningSumSquares += (T - crit) ^ 2
                        NMinus += 1
                    Else
                        RunningSum += (T - crit) ^ 2
                        NPlus += 1
                    End If
                End If
            Next

            fit.SigmaPlus(i) = CSng(Math.Sqrt(RunningSum / NPlus))
            fit.SigmaMinus(i) = CSng(Math.Sqrt(RunningSumSquares / NMinus))

            ' If the mean of the distribution is far from the best fit value (more than 10% of
            ' SigmaMinus + SigmaPlus), the limits are centered on the best fit value and the
            ' parameter distribution is shifted accordingly; otherwise they are centered on the mean.

            T = AvgDatPt(i) - fit.IntToExt(fit.Parms(j), j)

            ' Example: mean 10.3, best value 10, SigmaMinus and SigmaPlus 1 each: |0.3/2| = 0.15 >
            ' 0.1, so the limits are centred on 10 and every round's value is shifted by -0.3.
            If Math.Abs(T / (fit.SigmaMinus(i) + fit.SigmaPlus(i))) > 0.1 Then
                fit.ConfidenceIntervals(i, 0) = fit.ExtToInt(fit.IntToExt(fit.Parms(j), j) - fit.SigmaMinus(i) * FDISTRIB.SigmaFromP(fit.ConfidenceLevel), j)
                fit.ConfidenceIntervals(i, 1) = fit.ExtToInt(fit.IntToExt(fit.Parms(j), j) + fit.SigmaPlus(i) * FDISTRIB.SigmaFromP(fit.ConfidenceLevel), j)

                For jj = 0 To Rounds - 1
                    NewParameterSets(i, jj) = _
                        fit.ExtToInt(fit.IntToExt(NewParameterSets(i, jj), fit.ParmsMap(i)) - T, _
                        fit.ParmsMap(i))
                Next

            Else
                fit.ConfidenceIntervals(i, 0) = _
                    fit.ExtToInt(crit - fit.SigmaMinus(i) * _
                    FDISTRIB.SigmaFromP(fit.ConfidenceLevel), j)
                fit.ConfidenceIntervals(i, 1) = _
                    fit.ExtToInt(crit + fit.SigmaPlus(i) * _
                    FDISTRIB.SigmaFromP(fit.ConfidenceLevel), j)

            End If
        Next


        If ComputeSigma Then
            ' The limits from the standard deviations are kept
        Else
            ' Reorder the parameter values into ascending order and choose limits by counting in the wings
            Dim temp_column(0 To Rounds - fit.NumOutliers - 1) As Single
            Dim parmindex As Integer
            ' Wing counting uses only non-outlier rounds, so temp_column holds Rounds -
            ' NumOutliers values.
            For i = 0 To fit.NParms - 1
                parmindex = fit.ParmsMap(i)

                ' Take the values of this parameter from every round that is not an outlier
                jj = 0
                For k = 0 To Rounds - 1
                    If fit.IsOutlier(k) = 0 Then
                        temp_column(jj) = fit.IntToExt(NewParameterSets(i, k), parmindex)
                        jj = jj + 1
                    End If
                Next

                Array.Sort(temp_column)

                T = (1 - fit.ConfidenceLevel) / 2

                ' Example: confidence 0.90 with 200 usable rounds gives T = 0.05, lower index
                ' Int(10) - 1 = 9, clamped at 0 for small counts, and upper index 200 - 9 - 1 =
                ' 190.
                jj = CInt(Int((Rounds - fit.NumOutliers) * T) - 1) 'index for the lower limit

                If jj < 0 Then jj = 0
                fit.ConfidenceIntervals(i, 0) = fit.ExtToInt(temp_column(jj), parmindex)

                jj = Rounds - fit.NumOutliers - jj - 1     'index for upper CL
                fit.ConfidenceIntervals(i, 1) = fit.ExtToInt(temp_column(jj), parmindex)
            Next
        End If

        MatInv.ArrayClone(NewParameterSets, fit.ParameterSets)
        fit = Nothing

    End Sub

    ''' <summary>
    ''' Monte Carlo intervals: each round restores the fit from BestGuess, sets MonteNoise to
    ''' NoiseToAdd, lets CreateMonteCarloDataSet build simulated data from the best fit, perturbs
    ''' the starting parameters and refits. The data are despiked once first unless that was already
    ''' done. Retry, abort and storage follow BootStrap, but the RMS check compares each round with
    ''' NoiseToAdd rather than with the mean round RMS.
    ''' </summary>
    Public Sub MonteCarlo(ByVal Rounds As Integer, ByVal ComputeSigma As Boolean, ByRef NoiseToAdd As Single, ByVal frm As frmWBMain, ByVal frmwait As WaitForm)
        ' WHOLE BOUNDARY
        ' Computes confidence intervals from simulated datasets, with
        ' random noise added to a smooth fit
        Dim SingularCount, NoConvergeCount As Integer
        Dim StartStatus As Short
        Static AutoFitCount As Integer = 0

        On Error GoTo MCarlo3
        Dim i, ii, k, jj As Integer
        Dim barometer As Single
        Dim brop As String

        'BestGuess is a copy of the starting fit, so you can copy it back when done.
        Dim BestGuess As WBFit
        Dim StartTime As Date
        Dim Elapsed, Remaining As TimeSpan
        Dim TimeEst As Double
        Dim index As Integer = -1
        barometer = RANDOM.Ran0(index)
        GC.Collect()
        BestGuess = New WBFit
        frmwait.Label2.Text = ""

        With frm.Fit

            .CalcResiduals(False)
            .ConfidenceIntervalsComputed = False
            ReDim .ConfidenceIntervals(0 To 0, 0 To 0)
            If gscnCurrentScans.DidDespike = False Then gscnCurrentScans.Despike()
            .Copy(BestGuess)
            StartStatus = .ShowIterations

            Dim ParmArray(0 To .NParms - 1, 0 To Rounds - 1) As Single
            ReDim .RMSArray(0 To Rounds - 1)
            Dim AvgArr As Single = 0
            ReDim .IsOutlier(0 To Rounds - 1)
            .NumOutliers = 0
            StartTime = Now()
            For ii = 0 To Rounds - 1
                If .WasAborted Then
                    BestGuess.Copy(frm.Fit)
                    gfitCurrentFit = frm.Fit
                    gscnCurrentScans = frm.Fit.Data.Scans
                    Exit Sub
                End If
                If frmwait.Visible Then
                    brop = "Working on simulation round # " & Format(ii + 1, "")
                    If ii > 0 Then
                        barometer = 100 * (ii / Rounds)
                        frmwait.ProgressBar1.Value = CInt(barometer)
                        brop &= "; total time remaining ~"
                        Elapsed = Now - StartTime
                        TimeEst = Elapsed.TotalSeconds
                        TimeEst *= (100 - barometer) / barometer
                        Remaining = TimeSpan.FromSeconds(TimeEst)
                        If Remaining.Hours > 0 Then
                            brop = brop & Format(Remaining.Hours, "") & " hr " & Format(Remaining.Minutes, "") & " min"
                        ElseIf Remaining.Minutes > 0 Then
                            brop = brop & Format(Remaining.Minutes, "") & " min " & Format(Remaining.Seconds, "") & " sec"
                        Else
                            brop = brop & Format(Remaining.Seconds, "") & " sec"
                        End If
                    End If
                    frmwait.Label2.Text = brop
                    frmwait.Refresh()
                End If
                frm.Fit.ClearArrays()
                GC.Collect()
                BestGuess.Copy(frm.Fit)

                gfitCurrentFit = frm.Fit
                gscnCurrentScans = frm.Fit.Data.Scans

                .MonteNoise = NoiseToAdd
                ' Creates the simulated datasets from the best fit while applying noise to the simulation
                CreateMonteCarloDataSet()

                'Perturb the starting parameters before fitting the simulated data
                For i = 0 To .NParms - 1
                    If .IsWeighted Then
                        .Parms(.ParmsMap(i)) += RANDOM.GaussNoise(1) * 0.2 * Math.Sqrt(Math.Abs(.PPt(i, i))) * Math.Sqrt(.SSQ / .GetNDF)
                    Else
                        .Parms(.ParmsMap(i)) += RANDOM.GaussNoise(1) * 0.2 * Math.Sqrt(Math.Abs(.PPt(i, i))) * .RMS
                    End If
                Next i

                .FitCompleted = False
                .ShowIterations = 0
                .InitFitArrays()
                PerformFit(frm)

                ' Failure handling matches BootStrap: singular rounds are counted, the flag is
                ' cleared, and the third consecutive failure aborts.
                If .Iterations >= .MaxIterations Or .MatrixIsSingular Then
                    If .MatrixIsSingular Then
                        SingularCount += 1
                    End If
                    .MatrixIsSingular = False
                    If AutoFitCount > 1 Then
                        MsgBox("Exceeded maximum iteration setting of " & _
                            Format(.MaxIterations, "") & _
                            " in three successive bootstrap rounds, aborting...", _
                            MsgBoxStyle.Exclamation, _
                            TheProgram)
                        BestGuess.Copy(frm.Fit)
                        Exit Sub
                    Else
                        AutoFitCount += 1
                        NoConvergeCount += 1
                        ii -= 1 'Subtract ii to make sure the simulation iterates the right number of times
                    End If
                Else

                    'ParmArray holds the fitted parameters of every round - arr(row,column)
                    For k = 0 To .NParms - 1
                        ParmArray(k, ii) = .Parms(.ParmsMap(k))
                    Next
                    .RMSArray(ii) = .RMS
                    AvgArr += .RMS

                    .ClearArrays()


                    frmwait.ProgressBar1.Value = CInt((100 * (ii + 1)) / Rounds)
                    AutoFitCount = 0
                End If

            Next
            ' END of Ii Loop

            .IsRMSArrayData = True
            BestGuess.Copy(frm.Fit)
            gfitCurrentFit = frm.Fit
            gscnCurrentScans = frm.Fit.Data.Scans

            For jj = 0 To Rounds - 1
                ' Example: NoiseToAdd 0.01 and a round RMS of 0.0103 give 1.03 > 1.02 and the
                ' notice is shown once; NoiseToAdd is the divisor here.
                If .RMSArray(jj) / NoiseToAdd > 1.02 Then
                    MsgBox("Warning, there is at least one Monte Carlo round whose r.m.s. deviation is more than 2% higher than the noise added to the simulation. That may indicate fit convergence issues.", MsgBoxStyle.Information, TheProgram)
                    Exit For
                End If
            Next


            CalcConfidenceLimits(Rounds, ComputeSigma, ParmArray)

            If ComputeSigma Then
                .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma
            Else
                gfitCurrentFit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSearch
            End If

            .MonteNoise = NoiseToAdd
            .ShowIterations = StartStatus
            .ConfidenceIntervalsComputed = True

            If SingularCount > 0 Or NoConvergeCount > 0 Then
                MsgBox("There were " & Format(NoConvergeCount, "") & " cases where the fit failed to converge after " & _
                                    Format(.MaxIterations, "") & " iterations, and " & _
                                    Format(SingularCount, "") & " cases where the fit failed due to a singular matrix. All those rounds were discarded and repeated.", _
                                    MsgBoxStyle.Information, TheProgram)

            End If

        End With

        Exit Sub

MCarlo3:
        BestGuess.Copy(frm.Fit)
        gfitCurrentFit = frm.Fit
        gscnCurrentScans = frm.Fit.Data.Scans
        MsgBox("Error '" & Err.Description & "' occurred during " & _
        "Monte Carlo confidence limit evaluation, aborting.", _
        MsgBoxStyle.Exclamation, TheProgram)

    End Sub

    ''' <summary>
    ''' Resets the formats with SetParmFormats, then for each fitted parameter appends or removes
    ''' trailing format digits until the uncertainty, formatted and stripped of separators, reads in
    ''' a set range: with computed intervals the interval width must read 6 to 70, otherwise
    ''' ParmError must read 2 to 30. Up to 11 digits are appended and up to 6 removed, and removal
    ''' happens only while the format contains a decimal point. Errors are ignored throughout.
    ''' </summary>
    Friend Sub SetParmFormatsFromErrors()
        ' This adjusts the number of digits for the parameters so that they 
        ' are consistent with the evaluated uncertainties
        On Error Resume Next
        SetParmFormats()

        Dim i, j, k As Integer
        Dim T As String
        Dim Uncert1 As Single

        Dim fit As WBFit = gfitCurrentFit
        For i = 0 To fit.NParms - 1
            j = fit.ParmsMap(i)
            If fit.ConfidenceIntervalsComputed Then
                ' Confidence intervals are being pretty-printed.
                ' Because of the sprintf behavior at 0.5, the criterion for not
                ' collapsing the parm format is that the difference be at least 6
                ' in the PRINTABLE range (i.e., including digits which spill beyond decimal point.)
                T = Format(Math.Abs(fit.IntToExt(fit.ConfidenceIntervals(i, 0), j) - _
                                    fit.IntToExt(fit.ConfidenceIntervals(i, 1), j)), _
                                    fit.ParmFormats(j))
                StripNonNumeric(T)
                ' Example: format 0.00 and width 0.034 print 0.03, read as 3 after stripping, so a
                ' 0 is appended; 0.000 prints 0.034, read as 34, which ends the widening.
                If CDbl(T) < 6 Then
                    fit.ParmFormats(j) &= "0"
                    ' Now, iterate to avoid inefficient number format.
                    T = Format(Math.Abs(fit.IntToExt(fit.ConfidenceIntervals(i, 0), j) - _
                                    fit.IntToExt(fit.ConfidenceIntervals(i, 1), j)), _
                                    fit.ParmFormats(j))
                    StripNonNumeric(T)
                    k = 0
                    ' The loop appends at most 10 further digits.
                    While CDbl(T) < 6
                        If k > 9 Then
                            Exit While
                        End If
                        k += 1
                        fit.ParmFormats(j) &= "0"
                        T = Format(Math.Abs(fit.IntToExt(fit.ConfidenceIntervals(i, 0), j) - _
                                    fit.IntToExt(fit.ConfidenceIntervals(i, 1), j)), _
                                    fit.ParmFormats(j))
                        StripNonNumeric(T)
                    End While
                Else
                    ' The numbers are wider than we need.
                    If (CDbl(T) > 70) And fit.ParmFormats(j).Contains(".") Then
                        ' Example: format 0.00 and width 1.23 read as 123, above 70, so one digit
                        ' is dropped; 0.0 prints 1.2, read as 12.
                        fit.ParmFormats(j) = Left(fit.ParmFormats(j), Len(fit.ParmFormats(j)) - 1)
                        T = Format(Math.Abs(fit.IntToExt(fit.ConfidenceIntervals(i, 0), j) - _
                                    fit.IntToExt(fit.ConfidenceIntervals(i, 1), j)), _
                                    fit.ParmFormats(j))
                        StripNonNumeric(T)
                        k = 0
                        While (CDbl(T) > 70) And fit.ParmFormats(j).Contains(".")
                            If k > 4 Then
                                Exit While
                            End If
                            fit.ParmFormats(j) = Left(fit.ParmFormats(j), Len(fit.ParmFormats(j)) - 1)
                            k += 1
                            T = Format(Math.Abs(fit.IntToExt(fit.ConfidenceIntervals(i, 0), j) - _
                                    fit.IntToExt(fit.ConfidenceIntervals(i, 1), j)), _
                                    fit.ParmFormats(j))
                            StripNonNumeric(T)

                        End While
                    End If
                End If
            Else
                ' There are no computed confidence limits
                ' Here we compute the rough uncertainty from the covariance matrix and rms
                ' Without intervals, the spread comes from the covariance matrix (ParmError).
                Uncert1 = fit.ParmError(i)
                T = Format(Uncert1, fit.ParmFormats(j))
                StripNonNumeric(T)

                ' Without intervals the tighter range 2 to 30 applies to ParmError formatted with
                ' the parameter's format.
                If CDbl(T) < 2 Then
                    fit.ParmFormats(j) &= "0"
                    T = Format(Uncert1, fit.ParmFormats(j))
                    StripNonNumeric(T)
                    k = 0
                    While CDbl(T) < 2
                        If k > 9 Then
                            Exit While
                        End If
                        k += 1
                        fit.ParmFormats(j) &= "0"
                        T = Format(Uncert1, fit.ParmFormats(j))
                        StripNonNumeric(T)
                    End While
                Else
                    ' The numbers are wider than we need.
                    If (CDbl(T) > 30) And fit.ParmFormats(j).Contains(".") Then
                        fit.ParmFormats(j) = Left(fit.ParmFormats(j), Len(fit.ParmFormats(j)) - 1)
                        T = Format(Uncert1, fit.ParmFormats(j))
                        StripNonNumeric(T)
                        k = 0
                        While (CDbl(T) > 30) And fit.ParmFormats(j).Contains(".")
                            If k > 4 Then
                                Exit While
                            End If
                            fit.ParmFormats(j) = Left(fit.ParmFormats(j), Len(fit.ParmFormats(j)) - 1)
                            k += 1
                            T = Format(Uncert1, fit.ParmFormats(j))
                            StripNonNumeric(T)
                        End While
                    End If
                End If
            End If
        Next i
        fit = Nothing
    End Sub
    ''' <summary>
    ''' Deletes every group separator and the first decimal separator of the application culture
    ''' from t, so the printed digits read as one whole number; e.g. in a culture using comma groups
    ''' and a point decimal, 1,234.5 becomes 12345.
    ''' </summary>
    Public Sub StripNonNumeric(ByRef t As String)
        Dim a, c As Integer
        Dim b As String
        If t.StartsWith(My.Application.Culture.NumberFormat.PositiveSign) Then
            t.TrimStart(CChar(My.Application.Culture.NumberFormat.PositiveSign))
        End If
        If t.StartsWith(My.Application.Culture.NumberFormat.NegativeSign) Then
            t.TrimStart(CChar(My.Application.Culture.NumberFormat.NegativeSign))
        End If

        ' Remove possible numeric group separator
        While t.Contains(My.Application.Culture.NumberFormat.NumberGroupSeparator)
            ' InStr is 1-based, so Left(a - 1) and Right(c - a) keep everything except the one
            ' character at position a; e.g. 1,234 gives 1 and 234.
            a = InStr(t, My.Application.Culture.NumberFormat.NumberGroupSeparator)
            c = Len(t)
            b = Left(t, a - 1) & Right(t, c - a)
            t = b
        End While

        ' Remove possible numeric decimal separator
        If t.Contains(My.Application.Culture.NumberFormat.NumberDecimalSeparator) Then
            a = InStr(t, My.Application.Culture.NumberFormat.NumberDecimalSeparator)
            c = Len(t)
            b = Left(t, a - 1) & Right(t, c - a)
            t = b
        End If

        If t.Contains(My.Application.Culture.NumberFormat.NumberGroupSeparator) Then
        End If

    End Sub

End Module
