Option Strict Off
Option Explicit On

Imports MyControls

Partial Public Class WBFit
    ''' <summary>
    ''' Writes the fit report into rtb. flag marks a stand-alone report (title, analysis and date
    ''' first), HeaderFlag adds the heading of files, cell, conditions and model. Then come the
    ''' fitted parameters with their errors or confidence limits, the fixed and implicit ones,
    ''' constraints, the fit statistics and the derived species values.
    ''' </summary>
    Public Sub PrintReport(ByVal flag As Boolean, ByVal HeaderFlag As Boolean, ByRef rtb As MyRichTextBox)
        Dim Table(,) As String
        SetParmFormatsFromErrors()
        If flag Then
            rtb.AppendRTFCodes("\b " & TheProgram & " " & TheProgramVersion & " fit report\b0\par\par")
            rtb.AppendTextLine(Whole_boundary.gfrmCurrentfrmMain.AnalysisName & "; " & Format(Now, "d") & "; " & Format(Now, "HH:mm:ss"))
            rtb.AppendTextLine("")
        End If
        If HeaderFlag Then Whole_boundary.PrintHeading(rtb)

        rtb.AppendRTFCodes("\b Fitted parameters:\b0\par\par")
        rtb.AppendTable(ParmsTable(), True, True)
        rtb.AppendTextLine("")
        If ConfidenceIntervalsComputed Then
            rtb.AppendTextLine("The error limits are " & Format(100 * ConfidenceLevel) & "% confidence intervals.")
        Else
            rtb.AppendTextLine("The errors are estimated from the curvature of the sum of squares at the best fit.")
        End If
        rtb.AppendTextLine("")

        Table = FixedParmsTable(False)
        If UBound(Table, 1) > 0 Then
            rtb.AppendRTFCodes("\b Fixed and implicit parameters:\b0\par\par")
            rtb.AppendTable(Table, True, True)
            rtb.AppendTextLine("")
        End If
        If DoConstraints Then Whole_boundary.PrintConstraints(rtb)

        rtb.AppendRTFCodes("\b Fit statistics:\b0\par\par")
        ' A weighted fit also shows chi squared over the degrees of freedom.
        Table = New String(If(IsWeighted, 6, 5), 1) {}
        Table(0, 0) = "Statistic" : Table(0, 1) = "Value"
        Table(1, 0) = "Sum of squared residuals" : Table(1, 1) = Format(SSQ, "0.#####E-0")
        Table(2, 0) = "Degrees of freedom" : Table(2, 1) = Format(GetNDF(), "#,###,##0")
        Table(3, 0) = "RMS residual" : Table(3, 1) = Format(RMS, "0.####E-0") & " " & ParmUnits(0)
        Table(4, 0) = "Iterations" : Table(4, 1) = Format(Iterations)
        Table(5, 0) = "Runs test Z" : Table(5, 1) = Format(ZScore, "0.0")
        If IsWeighted Then Table(6, 0) = "Reduced chi squared" : Table(6, 1) = Format(SSQ / GetNDF(), "0.0###")
        rtb.AppendTable(Table, True, True)
        rtb.AppendTextLine("")

        Whole_boundary.PrintPostFitAdditions(rtb)
    End Sub

    ''' <summary>
    ''' Error of fitted parameter i (index into ParmsMap) in external units: sqrt|PPt(i,i)| times
    ''' the residual scale, converted both ways from the best value and the wider side kept.
    ''' </summary>
    Friend Function ParmError(ByVal i As Integer) As Single
        Dim j As Integer = ParmsMap(i)
        Dim Uncert, Up, Down As Single
        If IsWeighted Then
            Uncert = CSng(Math.Sqrt(Math.Abs(PPt(i, i))) * Math.Sqrt(SSQ / GetNDF()))
        Else
            Uncert = CSng(Math.Sqrt(Math.Abs(PPt(i, i))) * RMS)
        End If
        Up = Math.Abs(IntToExt(Parms(j) + Uncert, j) - IntToExt(Parms(j), j))
        Down = Math.Abs(IntToExt(Parms(j) - Uncert, j) - IntToExt(Parms(j), j))
        If Down > Up Then Return Down
        Return Up
    End Function

    ''' <summary>
    ''' Row 0 holds the headings, then one row per fitted parameter: label, value, error (± or the
    ''' confidence interval) and units.
    ''' </summary>
    Friend Function ParmsTable() As String(,)
        Dim i, j As Integer
        Dim Table(NParms, 3) As String
        Table(0, 0) = "Parameter" : Table(0, 1) = "Value" : Table(0, 3) = "Units"
        If ConfidenceIntervalsComputed Then
            Table(0, 2) = Format(100 * ConfidenceLevel) & "% confidence interval"
        Else
            Table(0, 2) = "Error"
        End If
        For i = 0 To NParms - 1
            j = ParmsMap(i)
            Table(i + 1, 0) = ParmLabels(j)
            Table(i + 1, 1) = Format(IntToExt(Parms(j), j), ParmFormats(j))
            If ConfidenceIntervalsComputed Then
                Table(i + 1, 2) = Format(IntToExt(ConfidenceIntervals(i, 0), j), ParmFormats(j)) & " to " & Format(IntToExt(ConfidenceIntervals(i, 1), j), ParmFormats(j))
            Else
                Table(i + 1, 2) = "± " & Format(ParmError(i), ParmFormats(j))
            End If
            Table(i + 1, 3) = ParmUnits(j)
        Next
        Return Table
    End Function

    ''' <summary>
    ''' Row 0 holds the headings, then the parameters held fixed or set by a constraint, the
    ''' constraints themselves when WithConstraints, and the implicit values: the species 1 fraction
    ''' or the total loading, and the TIN.
    ''' </summary>
    Friend Function FixedParmsTable(ByVal WithConstraints As Boolean) As String(,)
        Dim j, Row, Counter, Rows As Integer
        Dim Sum As Single
        Rows = Whole_boundary.GetImplicitRows()
        For j = 0 To MaxParms - 1
            If ParmsFitted(j) < 0 And ParmsFitted(j) <> ParmStatusEnum.NotFittable Then Rows += 1
        Next
        If WithConstraints Then
            If DoConstraints And ConstraintEnum.MConstraint Then Rows += NumMConstraints
            If DoConstraints And ConstraintEnum.SConstraint Then Rows += NumSConstraints
        End If
        Dim Table(Rows, 1) As String
        Table(0, 0) = "Parameter" : Table(0, 1) = "Value"
        Row = 1
        For j = 0 To MaxParms - 1
            If ParmsFitted(j) < 0 And ParmsFitted(j) <> ParmStatusEnum.NotFittable Then
                Table(Row, 0) = ParmLabels(j)
                Table(Row, 1) = Format(IntToExt(Parms(j), j), ParmFormats(j)) & " " & ParmUnits(j)
                Row += 1
            End If
        Next
        If WithConstraints Then AddConstraintText(Table, Row)
        If NumSpecies > 1 Then
            ' Species 1 takes what the other fractions leave; without fractions the amplitudes
            ' add up to the loading.
            If FitFractions Then
                Sum = 1
                For Counter = 1 To NumSpecies - 1
                    Sum -= CSng(Math.Exp(Parms(3 * Counter)))
                Next
                Table(Row, 0) = "% species(1)"
                Table(Row, 1) = Format(100 * Sum, ParmFormats(3))
            Else
                For Counter = 0 To NumSpecies - 1
                    Sum += CSng(Math.Exp(Parms(3 * Counter)))
                Next
                Table(Row, 0) = "C(load)"
                Table(Row, 1) = Format(Sum, ParmFormats(0)) & " " & ParmUnits(0)
            End If
            Row += 1
        End If
        If DoTIN Then
            Table(Row, 0) = "TIN"
            Table(Row, 1) = "fitted, " & Format(TinPts) & " points"
        End If
        Return Table
    End Function
End Class
