Imports System.IO

Partial Public Class NLLSQClass

    ''' <summary>
    ''' Save As: asks for the file name with the filter and starting folder RestoreFit uses, then
    ''' writes with SaveFit1, which records SavedFileName and WasSaved. A cancel sets WasAborted.
    ''' </summary>
    Public Sub SaveFit(ByVal filetype As String)
        Dim dlg As New SaveFileDialog
        WasAborted = False
        dlg.Title = TheProgram + " - Save Fit Data & Parameters"
        dlg.Filter = "saved analyses (*." + filetype + "; *.fit)|*." + filetype + ";*.fit|newer saved analyses (*." + filetype + ")|*." + filetype + "|older saved analyses (*.fit)|*.fit|all files (*.*)|*.*"
        dlg.FilterIndex = 1
        dlg.DefaultExt = filetype
        dlg.AddExtension = True
        dlg.FileName = gfrmCurrentfrmMain.AnalysisName

        On Error Resume Next
        If StoreFitWithScans Then
            Dim s As String
            s = My.Settings.LastDataDirectory
            Err.Clear()
            ' As in RestoreFit, an error from Dir resumes past the test, so Err.Number and the
            ' test decide between the saved directory and the fallback.
            Dim sFound As Boolean = Len(s) > 0 AndAlso Dir(s, vbDirectory) <> ""
            If Err.Number = 0 And sFound Then
                dlg.InitialDirectory = s
            ElseIf SaveToDir <> "" Then
                dlg.InitialDirectory = SaveToDir
            Else
                dlg.InitialDirectory = DataFromDirectory
            End If
        ElseIf SaveToDir <> "" Then
            dlg.InitialDirectory = SaveToDir
        Else
            dlg.InitialDirectory = DataFromDirectory
        End If
        On Error GoTo 0

        If dlg.ShowDialog() = DialogResult.OK Then
            SaveFit1(dlg.FileName)
        Else
            WasAborted = True
        End If
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Reads a file written by SaveFit1 field by field in the same order and types, then the
    ''' fit-specific part through RestoreFitSpecial. A file that is not a saved analysis of this
    ''' program, or that cannot be read, sets WasAborted.
    ''' </summary>
    Public Sub RestoreFit1(ByVal fname As String, ByVal flag As Short, ByRef PixelsPerUnit As Single)
        Dim intFile As Integer
        Dim s As String = ""
        Dim vnum As Single
        Dim nscans, iii As Short
        On Error GoTo errhandler
        WasAborted = False
        Cursor.Current = Cursors.WaitCursor
        intFile = FreeFile()
        FileOpen(intFile, fname, OpenMode.Binary, OpenAccess.Read)

        ReadString(s, intFile)
        If s <> TheProgramExeName Then GoTo notanalysis
        ReadString(s, intFile)
        vnum = CSng(Val(s))
        If vnum < LowestOkVersion Then GoTo notanalysis
        FileGet(intFile, TrueMaxParms)
        FileGet(intFile, MaxParms)
        FileGet(intFile, NParms)
        FileGet(intFile, nscans)
        FileGet(intFile, NSets)
        FileGet(intFile, MaxPtsPerSet)
        FileGet(intFile, iii)
        FileGet(intFile, NPts)
        FileGet(intFile, MaxCount)
        FileGet(intFile, MaxIterations)
        FileGet(intFile, DoBound)
        FileGet(intFile, DoConstraints)
        FileGet(intFile, ShowIterations)
        FileGet(intFile, ConvergenceLimit)
        FileGet(intFile, ConfidenceLevel)
        FileGet(intFile, HighCorrelation)
        FileGet(intFile, VeryHighCorrelation)
        FileGet(intFile, FitCompleted)
        FileGet(intFile, FunctionComputed)
        FileGet(intFile, SSQ)
        FileGet(intFile, RMS)
        FileGet(intFile, ConfidenceIntervalsComputed)
        FileGet(intFile, XLogFlag)
        FileGet(intFile, ShowDirFlag)
        ' The scan arrays and the per-scan fit arrays take the stored scan count, which
        ' RestoreFitSpecial reads as its numscans.
        gfitCurrentFit.Data.Scans.ReDimSetArrays(nscans, True)
        MaxFitSets = nscans
        ' FileGet fills each array to its current shape, so every one is first given the shape
        ' it had when written.
        ReDim Parms(TrueMaxParms - 1)
        FileGet(intFile, Parms)
        ReDim ParmBounds(TrueMaxParms - 1, 1)
        FileGet(intFile, ParmBounds)
        ReadStringArray(ParmLabels, intFile, 0, TrueMaxParms - 1)
        ReadStringArray(ParmUnits, intFile, 0, TrueMaxParms - 1)
        ReadStringArray(ParmFormats, intFile, 0, TrueMaxParms - 1)
        ReadStringArray(SetLabels, intFile, 0, nscans - 1)
        ReDim SetCounts(nscans - 1)
        FileGet(intFile, SetCounts)
        ReDim X(MaxCount - 1, NSets - 1)
        FileGet(intFile, X)
        ReDim Y(MaxCount - 1, NSets - 1)
        FileGet(intFile, Y)
        If UsesWeighting Then
            ReDim Weights(MaxCount - 1, 0)
            FileGet(intFile, Weights)
        End If
        ReDim YFit(MaxCount - 1, NSets - 1)
        FileGet(intFile, YFit)
        ReDim PPt(NParms - 1, NParms - 1)
        FileGet(intFile, PPt)
        ReDim ParmsMap(TrueMaxParms - 1)
        FileGet(intFile, ParmsMap)
        ReDim ParmsFitted(TrueMaxParms - 1)
        FileGet(intFile, ParmsFitted)
        ReadString(TheFitLabel, intFile)
        ReadString(TheXLabel, intFile)
        ReadString(TheYLabel, intFile)
        ReadString(DataFromDirectory, intFile)
        If ConfidenceIntervalsComputed Then
            ReDim ConfidenceIntervals(NParms - 1, 1)
            FileGet(intFile, ConfidenceIntervals)
        End If
        If IsWeighted Then FileGet(intFile, SSQUnWeighted)
        RestoreFitSpecial(intFile, vnum)
        FileClose(intFile)

        UpDateFileMenu(fname)
        SavedFileName = fname
        gfrmCurrentfrmMain.AnalysisName = Path.GetFileNameWithoutExtension(fname)
        WasSaved = True
        gfrmCurrentfrmMain.IsDirty = False
        Cursor.Current = Cursors.Default
        Return

notanalysis:
        MsgBox(fname & " is not an analysis saved by " & TheProgram & ".", MsgBoxStyle.Exclamation, TheProgram)
        GoTo finish
errhandler:
        MsgBox("Error '" & ErrorToString() & "' occurred while restoring fit data and parameters from " & fname,
               MsgBoxStyle.Exclamation, TheProgram)
finish:
        FileClose(intFile)
        WasAborted = True
        Cursor.Current = Cursors.Default
    End Sub

End Class
