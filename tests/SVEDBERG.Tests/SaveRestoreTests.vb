Imports System.IO
Imports SVEDBERG

Public Class SaveRestoreTests

    ''' <summary>Saves Saved with SaveFit1 and reads the file back into a new analysis window.</summary>
    Private Shared Function SaveAndRestore(ByVal Saved As WBFit) As WBFit
        ' A fresh GUID in the temp name keeps test runs from overwriting each other's files.
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "svedberg-test-" & Guid.NewGuid().ToString("N") & ".sved")
        Saved.SaveFit1(FileName)
        ' Saving puts the file first in the recent-files list.
        Assert.Equal(FileName, gfrmMainForm.mnuRecentFile(0).Text)
        ' A new analysis becomes current, so gfitCurrentFit now refers to an empty fit that is
        ' separate from Saved.
        gfrmMainForm.mnuFileNew_Click(Nothing, EventArgs.Empty)
        Dim Restored As WBFit = gfitCurrentFit
        Assert.NotSame(Saved, Restored)
        Restored.RestoreFit1(FileName, 0, 0!)
        ' The file is deleted once it has been read; the restored fit still keeps its name as
        ' SavedFileName.
        File.Delete(FileName)
        Assert.False(Restored.WasAborted)
        Assert.True(Restored.WasSaved)
        Assert.Equal(FileName, Restored.SavedFileName)
        Return Restored
    End Function

    ''' <summary>
    ''' Assert.Equal compares the arrays element by element, so the whole data and parameter arrays
    ''' must match, not just their sizes.
    ''' </summary>
    Private Shared Sub AssertSameDataAndParameters(ByVal Saved As WBFit, ByVal Restored As WBFit)
        Assert.Equal(Saved.Data.Scans.ScanList, Restored.Data.Scans.ScanList)
        Assert.Equal(Saved.Data.Scans.RawY, Restored.Data.Scans.RawY)
        Assert.Equal(Saved.Data.Scans.Meniscus, Restored.Data.Scans.Meniscus)
        Assert.Equal(Saved.NSets, Restored.NSets)
        Assert.Equal(Saved.SetCounts, Restored.SetCounts)
        Assert.Equal(Saved.X, Restored.X)
        Assert.Equal(Saved.Y, Restored.Y)
        Assert.Equal(Saved.ModelNumber, Restored.ModelNumber)
        Assert.Equal(Saved.Parms, Restored.Parms)
    End Sub

    <Fact>
    Public Sub RestoringASavedFitGivesBackItsDataParametersAndResults()
        ' Message boxes are answered Yes until Stop, which comes after the restore so that its
        ' prompts are covered too.
        Dim Answer = AnsweringYes()
        Dim frm As frmWBMain = NewAnalysis(3)
        ' Moves on to the fitting page before fitting.
        frm.cmdNext.PerformClick()              ' fit
        frm.cmdFit.PerformClick()
        Dim Saved As WBFit = frm.Fit
        Assert.True(Saved.FitCompleted)
        Dim Restored As WBFit = SaveAndRestore(Saved)
        Answer.Stop()

        AssertSameDataAndParameters(Saved, Restored)
        Assert.True(Restored.FitCompleted)
        Assert.Equal(Saved.ParmsFitted, Restored.ParmsFitted)
        Assert.Equal(Saved.NParms, Restored.NParms)
        Assert.Equal(Saved.ParmsMap, Restored.ParmsMap)
        Assert.Equal(Saved.PPt, Restored.PPt)
        Assert.Equal(Saved.YFit, Restored.YFit)
        ' SSQ and RMS are compared to six decimal places.
        Assert.Equal(Saved.SSQ, Restored.SSQ, 6)
        Assert.Equal(Saved.RMS, Restored.RMS, 6)
    End Sub

    <Fact>
    Public Sub AnAnalysisSavedBeforeAnythingIsComputedIsRestored()
        Dim Answer = AnsweringYes()
        Dim Saved As WBFit = NewAnalysis(3).Fit
        ' The data is loaded but no model curve has been computed yet, so the save is of an
        ' analysis at its earliest stage.
        Assert.True(Saved.DataLoaded)
        Assert.False(Saved.FunctionComputed)
        Dim Restored As WBFit = SaveAndRestore(Saved)
        Answer.Stop()

        AssertSameDataAndParameters(Saved, Restored)
        Assert.False(Restored.FitCompleted)
    End Sub

    <Fact>
    Public Sub ABaselineScanIsRestoredWithTheAnalysis()
        Dim Answer = AnsweringYes()
        Dim Saved As WBFit = NewAnalysis(3).Fit
        Dim Read As Boolean
        ' Read is passed by reference and comes back True when the baseline scan was read.
        Saved.Data.ReadRawBaseline(Path.Combine(DataDir(), "scan1.RA1"), Read, False, 0)
        Assert.True(Read)
        Saved.Data.UseBaseline = True
        ' The flag and name are set by hand, as the baseline dialog would set them.
        Saved.Data.BaseName = "scan1.RA1"
        Dim Restored As WBFit = SaveAndRestore(Saved)
        Answer.Stop()

        Assert.True(Restored.Data.UseBaseline)
        Assert.Equal(Saved.Data.BasePoints, Restored.Data.BasePoints)
        Assert.Equal(Saved.Data.BaseY, Restored.Data.BaseY)
    End Sub

    <Fact>
    Public Sub ASavedAnalysisReopensFromTheRecentFilesList()
        Dim Answer = AnsweringYes()
        Dim frm As frmWBMain = NewAnalysis(3)
        Dim FileName As String = Nothing
        ' The helper returns the name it saved under in FileName.
        Dim Reopened As frmWBMain = ReopenedFromRecentList(frm, FileName)
        Answer.Stop()

        Assert.NotSame(frm, Reopened)
        Assert.False(Reopened.Fit.WasAborted)
        Assert.Equal(FileName, Reopened.Fit.SavedFileName)
        ' The reopened window's tree is headed by the file name.
        Assert.Equal(FileName, Reopened.TreeRoot.Text)
        AssertSameDataAndParameters(frm.Fit, Reopened.Fit)
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheAnalysisToTheFileNamedInTheSaveDialog()
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "svedberg-test-" & Guid.NewGuid().ToString("N") & ".sved")
        ' The save dialog is answered with FileName and the Save button.
        Dim Answer = AnsweringFileDialog(FileName, "Save")
        Dim Fit As WBFit = NewAnalysis(3).Fit
        Fit.SaveFit("sved")
        Answer.Stop()

        Assert.False(Fit.WasAborted)
        Assert.True(Fit.WasSaved)
        Assert.Equal(FileName, Fit.SavedFileName)
        Assert.True(File.Exists(FileName))
        File.Delete(FileName)
    End Sub

    <Fact>
    Public Sub CancellingSaveAsSavesNothing()
        ' Unlike the Save As test above, no answer for the file dialog is set up here; the save
        ' must end aborted and unsaved.
        Dim Answer = AnsweringYes()
        Dim Fit As WBFit = NewAnalysis(3).Fit
        Fit.SaveFit("sved")
        Answer.Stop()

        Assert.True(Fit.WasAborted)
        Assert.False(Fit.WasSaved)
    End Sub

    <Fact>
    Public Sub AScanFileIsNotRestoredAsAnAnalysis()
        Dim Answer = AnsweringYes()
        TheProgramExeName = "SVEDBERG"
        gfrmMainForm = New frmAnalMenu
        gfrmMainForm.Show()
        gfrmMainForm.mnuFileNew_Click(Nothing, EventArgs.Empty)
        Dim Fit As WBFit = gfitCurrentFit
        ' A raw scan file fed to RestoreFit1 must be refused: the fit ends aborted and is not
        ' marked saved.
        Fit.RestoreFit1(Path.Combine(DataDir(), "scan1.RA1"), 0, 0!)
        Answer.Stop()

        Assert.True(Fit.WasAborted)
        Assert.False(Fit.WasSaved)
    End Sub
End Class
