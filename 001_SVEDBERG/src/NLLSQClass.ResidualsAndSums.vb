' Computes the model at every data point, the residuals and the weighted and unweighted sums of
' squares. It tests convergence, counts strongly correlated parameter pairs, edits parameter
' bounds, loads fit defaults and restores saved fits. CalcSSQ fills YFit from fcn, with optional
' hooks before and after; CalcResiduals then subtracts YFit from Y, so it relies on an earlier
' CalcSSQ. Converged compares SSQ with SSQPrevious and Parms with OldParms, which the caller must
' hold from the previous iteration. WasAborted is the shared flag that dialogs, errors and the
' point loop use to stop work.
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.FileIO
Imports System
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Public Class NLLSQClass

    ''' <summary>
    ''' When True, Converged skips the sum-of-squares test, so only the parameter-settling test can
    ''' report convergence.
    ''' </summary>
    Public ParameterUnbounded As Boolean

    ''' <summary>
    ''' These gate ProcessPreCalc before the point loop in CalcSSQ and ProcessPostCalc after it.
    ''' </summary>
    Public DoPreCalc, DoPostCalc As Boolean

    ''' <summary>
    ''' Earlier parameter values, indexed like Parms through ParmsMap, which Converged compares
    ''' against the current ones.
    ''' </summary>
    Friend OldParms() As Single

    ''' <summary>
    ''' Correlation matrix of size NParms by NParms, filled by CheckCorrelations from PPt.
    ''' </summary>
    Public CC(,) As Double

    ''' <summary>
    ''' If the chosen file is already open in a window, this offers a clone and sets WasAborted
    ''' instead of loading; otherwise it hands the file to RestoreFit1.
    ''' </summary>
    Public Sub RestoreFit(ByVal filetype As String)
        On Error Resume Next
        WasAborted = False
        gfrmMainForm.dlgFileOpen.Title = TheProgram + " - Restore Fit Data & Parameters"
        gfrmMainForm.dlgFileOpen.Filter = "saved analyses (*." + filetype + "; *.fit)|*." + filetype + ";*.fit|newer saved analyses (*." + filetype + ")|*." + filetype + "|older saved analyses (*.fit)|*.fit|all files (*.*)|*.*"
        gfrmMainForm.dlgFileOpen.FilterIndex = 1
        gfrmMainForm.dlgFileOpen.CheckFileExists = True
        gfrmMainForm.dlgFileOpen.CheckPathExists = True

        Dim ThisPixelsPerUnit As Single
        ' With StoreFitWithScans, the last data directory from settings is tried first, then
        ' SaveToDir, then DataFromDirectory.
        If StoreFitWithScans Then
            Dim s As String
            s = My.Settings.LastDataDirectory
            Err.Clear()
            ' If Dir raises on a bad path, Resume Next carries on past the test, so Err.Number
            ' and the test decide between the saved directory and the fallback.
            Dim sFound As Boolean = Len(s) > 0 AndAlso Dir(s, vbDirectory) <> ""
            If Err.Number = 0 And sFound Then
                gfrmMainForm.dlgFileOpen.InitialDirectory = s
            ElseIf SaveToDir <> "" Then
                gfrmMainForm.dlgFileOpen.InitialDirectory = SaveToDir
            Else
                gfrmMainForm.dlgFileOpen.InitialDirectory = DataFromDirectory
            End If
        Else
            If SaveToDir <> "" Then
                gfrmMainForm.dlgFileOpen.InitialDirectory = SaveToDir
            Else
                gfrmMainForm.dlgFileOpen.InitialDirectory = DataFromDirectory
            End If
        End If

        On Error Resume Next
        WasAborted = False
        If gfrmMainForm.dlgFileOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim i As Integer
            ' Index 0 is not searched; each later window's SavedFileName is compared with the
            ' chosen file.
            For i = 1 To UBound(gfrmMainForm.frmFormMainArray)
                If gfrmMainForm.dlgFileOpen.FileName = gfrmMainForm.frmFormMainArray(i).Fit.SavedFileName Then
                    Dim rtn As Short
                    rtn = MsgBox("Analysis " + gfrmMainForm.dlgFileOpen.FileName + " is currently open. Do you want to clone a copy into a new window?", _
                                 MsgBoxStyle.YesNo Or MsgBoxStyle.Information, TheProgram)
                    If rtn = MsgBoxResult.Yes Then
                        Dim OldMainForm As frmWBMain
                        ' The matching window is made current so mnuClone clones it, and the
                        ' window that was current before is then closed.
                        OldMainForm = gfrmCurrentfrmMain
                        gfrmCurrentfrmMain = gfrmMainForm.frmFormMainArray(i)
                        gfrmMainForm.mnuClone.PerformClick()
                        OldMainForm.Close()

                        gfrmMainForm.frmFormMainArray(0).Activate()
                    End If
                    WasAborted = True
                    Exit Sub
                End If
            Next i
            ' The extra parentheses make the file name an expression, so even a ByRef parameter
            ' cannot write back to the dialog's property.
            RestoreFit1((gfrmMainForm.dlgFileOpen.FileName), 0, ThisPixelsPerUnit)
        Else
            WasAborted = True
        End If

    End Sub

    ''' <summary>
    ''' Pads T one space at a time until its measured width reaches desiredlength; e.g. text
    ''' measuring 80 with a target of 100 grows until it measures at least 100. The caller owns g,
    ''' which is not disposed here.
    ''' </summary>
    Public Sub AddSpaces(ByRef T As String, ByRef desiredlength As Single, ByVal cntrl As Windows.Forms.Control, _
                         ByVal g As Graphics)
        Dim SIZE1 As New SizeF
        Dim DiffWidth As Single
        Dim sf As New StringFormat
        ' Without this flag, trailing spaces measure as zero width and padding would never
        ' increase the width.
        sf.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
        SIZE1 = g.MeasureString(T, cntrl.Font, cntrl.Width, sf)
        Do Until desiredlength - SIZE1.Width <= 0
            T = T & " "
            SIZE1 = g.MeasureString(T, cntrl.Font, cntrl.Width, sf)
        Loop
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Same padding as AddSpaces but with tabs and an unbounded layout, using its own Graphics
    ''' object, which it disposes.
    ''' </summary>
    Public Sub AddTabs(ByRef T As String, ByRef desiredlength As Single, ByRef cntrl As Windows.Forms.Control)
        Dim Tab As String = vbTab
        Dim SIZE1 As New SizeF
        Dim DiffWidth As Single
        Dim g As Graphics
        g = cntrl.CreateGraphics
        Dim sf As New StringFormat
        sf.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
        SIZE1 = g.MeasureString(T, cntrl.Font, New PointF(0, 0), sf)
        Do Until desiredlength - SIZE1.Width <= 0  'diffwidth
            T = T & Tab
            SIZE1 = g.MeasureString(T, cntrl.Font, New PointF(0, 0), sf)
        Loop
        sf.Dispose()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Resid is reallocated to MaxCount by NSets, so rows past SetCounts(j) stay zero. With flag
    ''' True the sums are rebuilt from these residuals; SSQUnWeighted grows only for weighted fits.
    ''' </summary>
    Public Sub CalcResiduals(ByVal flag As Boolean)

        Resid = Nothing
        ReDim Resid(MaxCount - 1, NSets - 1)
        If flag Then SSQ = 0
        If flag Then SSQUnWeighted = 0
        Dim i As Integer
        For j As Integer = 0 To NSets - 1
            For i = 0 To SetCounts(j) - 1
                Resid(i, j) = Y(i, j) - YFit(i, j)

                If flag Then
                    If IsWeighted Then
                        ' Example: Y 5, YFit 4.5, weight 4 gives residual 0.5, adding 1 to SSQ and
                        ' 0.25 to SSQUnWeighted.
                        SSQ += Resid(i, j) * Resid(i, j) * Weights(i, j)
                        SSQUnWeighted += Resid(i, j) * Resid(i, j)
                    Else
                        SSQ += Resid(i, j) * Resid(i, j)
                    End If
                End If

            Next
        Next j
        CalcRMS()
    End Sub

    ''' <summary>
    ''' Any runtime error in the loop, including a zero PauseInterval in the Mod test, goes to the
    ''' handler, which shows the message and sets WasAborted.
    ''' </summary>
    Public Sub CalcSSQ()
        On Error GoTo CalcSSQError
        Dim e, term As Double
        Dim i, j As Integer
        Dim counter As Integer
        SSQ = 0
        SSQUnWeighted = 0.0
        ReDim YFit(MaxCount - 1, NSets - 1)
        ' FunctionComputed stays False unless every point is evaluated, so an abort or error
        ' leaves it False with partial sums.
        FunctionComputed = False
        If DoPreCalc Then ProcessPreCalc()
        For j = 0 To NSets - 1
            For i = 0 To SetCounts(j) - 1
                If WasAborted Then Exit Sub 'Don't freeze while fit is running, can check for abort now
                counter += 1
                ' Yielding every PauseInterval points keeps the window responsive and lets an
                ' abort request set WasAborted.
                If (counter Mod PauseInterval) = 0 Then Application.DoEvents()
                term = fcn(i, j)
                YFit(i, j) = term
                e = Y(i, j) - term
                If IsWeighted Then
                    SSQ = SSQ + (e * e * Weights(i, j))
                    SSQUnWeighted = SSQUnWeighted + (e * e)
                Else
                    SSQ = SSQ + (e * e)
                End If
            Next
        Next j
        If DoPostCalc Then ProcessPostCalc()
        FunctionComputed = True
        Exit Sub
CalcSSQError:
        MsgBox("Error during sums over data points, aborting fit: " & Err.Description, MsgBoxStyle.Critical, TheProgram)
        WasAborted = True
        Exit Sub
    End Sub

    ''' <summary>
    ''' numhigh and numhigh2 are only incremented, so the caller must zero them first.
    ''' </summary>
    Public Sub CheckCorrelations(ByRef numhigh As Integer, ByRef numhigh2 As Integer)

        ReDim CC(NParms - 1, NParms - 1)

        Dim i, j As Integer
        Dim ccof As Single

        Dim denom As Double
        For j = 0 To NParms - 1
            For i = 0 To NParms - 1
                denom = PPt(j, j) * PPt(i, i)
                ' A non-positive variance product yields correlation 0 instead of a division error
                ' or a square root of a negative number.
                If denom > 0.0 Then
                    CC(j, i) = PPt(j, i) / System.Math.Sqrt(denom)
                Else
                    CC(j, i) = 0.0
                End If
            Next i
        Next j

        For j = 0 To NParms - 1
            ' Only the lower triangle is scanned, so each off-diagonal pair is counted once; e.g.
            ' with limits 0.9 and 0.99, 0.95 counts in numhigh and 0.995 in numhigh2.
            For i = 0 To j
                ccof = CC(j, i)
                If j <> i And System.Math.Abs(ccof) > HighCorrelation And _
                    System.Math.Abs(ccof) <= VeryHighCorrelation Then
                    numhigh = numhigh + 1
                End If
                If j <> i And System.Math.Abs(ccof) > VeryHighCorrelation Then
                    numhigh2 = numhigh2 + 1
                End If
            Next i
        Next j

    End Sub 'CheckCorrelations

    ''' <summary>
    ''' Returns False whenever SSQ is not positive, so an exact fit of zero is not reported as
    ''' converged here.
    ''' </summary>
    Public Function Converged() As Boolean
        With gfitCurrentFit
            If SSQ > 0 Then
                ' The relative change must fall below ConvergenceLimit divided by NPts minus
                ' NParms; e.g. limit 0.001 with 102 points and 2 parameters gives 1e-5, and SSQ 10
                ' against 10.00005 passes.
                If ((System.Math.Abs((SSQPrevious - SSQ) / SSQ)) < (ConvergenceLimit / (NPts - NParms))) And _
                   (Iterations > 1) And (Not ParameterUnbounded) And (SSQ <= SSQPrevious) Then
                    Return True
                End If

                Dim i As Integer
                Dim area As Boolean = True

                ' The other route requires every mapped parameter's change, in external units
                ' divided by its current value, to stay within ParmsAccuracy.
                For i = 0 To NParms - 1 'find out if parameters have settled down
                    If System.Math.Abs((.IntToExt(Parms(ParmsMap(i)), ParmsMap(i)) - .IntToExt(OldParms(ParmsMap(i)), ParmsMap(i))) / Parms(ParmsMap(i))) > ParmsAccuracy Then
                        area = False
                        Exit For
                    End If
                Next i
                If area Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End With
    End Function 'Converged

    Public Sub GetBounds()
        Dim ParmBoundsHold(,) As Single
        Dim i, j As Integer
        Dim ChangesMade As Boolean
        ' A snapshot of ParmBounds is taken so a cancelled dialog, signalled through WasAborted,
        ' can be undone.
        ReDim ParmBoundsHold(MaxParms - 1, 1)
        For j = 0 To MaxParms - 1
            For i = 0 To 1
                ParmBoundsHold(j, i) = ParmBounds(j, i)
            Next i
        Next j
        Dim BoundsForm As New BoundsForm
        BoundsForm.ShowDialog()
        BoundsForm.Close()
        If WasAborted Then
            For j = 0 To MaxParms - 1
                For i = 0 To 1
                    ParmBounds(j, i) = ParmBoundsHold(j, i)
                Next i
            Next j
            ' The flag is cleared so the cancel does not abort later operations.
            WasAborted = False
        Else
            For j = 0 To MaxParms - 1
                For i = 0 To 1
                    If ParmBounds(j, i) <> ParmBoundsHold(j, i) Then
                        ChangesMade = True
                        Exit For
                    End If
                Next i
            Next j
            ' The window is marked dirty only when some bound actually differs from the snapshot.
            If ChangesMade Then gfrmCurrentfrmMain.IsDirty = True
        End If

    End Sub

    Public Sub GetFitDefaults()
        ConfidenceLevel = My.Settings.ConfidenceLevel
        ConvergenceLimit = My.Settings.ConvergenceLimit
        ParmsAccuracy = My.Settings.ParmsAccuracy
        HighCorrelation = My.Settings.HighCorrelation
        VeryHighCorrelation = My.Settings.VeryHighCorrelation
        MaxIterations = My.Settings.MaxIterations
        ' The yield interval from settings becomes the PauseInterval used by the point loop in
        ' CalcSSQ.
        PauseInterval = My.Settings.YieldInterval
        GraphOptions.SpreadResiduals = My.Settings.SpreadResiduals
    End Sub

End Class 'NLLSQClass
