''' <summary>
''' The wait, closing and options dialogs, each driven as a user would (a timer clicks the button
''' once the dialog shows) and judged by what the calling code does with the answer.
''' </summary>
Imports System.IO
Imports System.Runtime.CompilerServices

Public Class DialogTests1

    Private Shared Sub ClickWhenShown(Of T As Form)(ByVal pick As Func(Of T, Button))
        Dim tmr As New Timer With {.Interval = 10}
        AddHandler tmr.Tick, Sub()
                                 Dim dlg = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                 If dlg Is Nothing Then Return
                                 tmr.Dispose()
                                 pick(dlg).PerformClick()
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>
    ''' An analysis of the three test scans, fitted as the user would: load, Next to the fit, Fit.
    ''' </summary>
    Private Shared Function FittedAnalysis(<CallerFilePath> Optional Source As String = "") As frmWBMain
        Dim Dir As String = Path.Combine(Path.GetDirectoryName(Source), "Data")
        Dim Answer As New Timer With {.Interval = 300}
        AddHandler Answer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If f.Modal Then f.DialogResult = DialogResult.Yes
                                    Next
                                End Sub
        Answer.Start()
        TheProgram = "SVEDBERG"
        gfrmMainForm = New frmAnalMenu
        gfrmMainForm.Show()
        gfrmMainForm.mnuFileNew_Click(Nothing, EventArgs.Empty)
        Dim frm As frmWBMain = gfrmCurrentfrmMain
        With gfitCurrentFit.Data.Scans
            gfitCurrentFit.DataFromDirectory = Dir
            For Each FileName As String In Directory.GetFiles(Dir, "scan*.RA1").OrderBy(Function(f) f)
                Dim Comment As String = "", RunTime, Revs, Code As Integer, W2t, Temper As Single
                .ReadRawData(FileName, .CurrentIndex, Comment, RunTime, W2t, Revs, Temper, Code, False, 0, False, False)
                .ScanList(.CurrentIndex) = Path.GetFileName(FileName)
                .ScanDirectories(.CurrentIndex) = Dir
                .ScansIncluded(.CurrentIndex) = True
                .CurrentIndex += 1S
                .HighestIndex = .CurrentIndex
            Next
            .SortScans()
            .ScansLoaded = True
            gfitCurrentFit.IsNewData = True
            frm.LoadFileLists()
            frm.CheckSequenceStatus()
            frm.cmdNext.PerformClick()
            frm.txtMeniscus.Text = "6"
            .Meniscus = 6.0F : .MeniscusSet = True
            frm.CheckSequenceStatus()
        End With
        For i = 1 To 3
            frm.cmdNext.PerformClick()
        Next
        frm.cmdFit.PerformClick()
        Answer.Dispose()
        Return frm
    End Function

    <Fact>
    Public Sub CancelOnConfidenceWaitWindow_LeavesNoIntervals()
        Dim frm As frmWBMain = FittedAnalysis()
        gfitCurrentFit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.FullFit
        ClickWhenShown(Of WaitForm)(Function(w) w.cmdCancel)
        frm.cmdComputeConfidence.PerformClick()
        Assert.False(gfitCurrentFit.ConfidenceIntervalsComputed)
        gfrmMainForm.Dispose()
    End Sub

    <Fact>
    Public Sub CloseAllWindows_DiscardAll_ClosesEveryUnsavedAnalysis()
        Dim menu As New frmAnalMenu
        gfrmMainForm = menu
        menu.Show()
        For i = 1 To 3
            menu.mnuFileNew.PerformClick()
            gfrmCurrentfrmMain.IsDirty = True
        Next
        ClickWhenShown(Of ClosingDialog)(Function(d) d.cmdDiscardAll)
        menu.mnuCloseAllWindows.PerformClick()
        Assert.Empty(menu.MdiChildren)
        menu.Dispose()
    End Sub

    <Fact>
    Public Sub CancelOnWaitWindow_StopsTableCopy()
        gfrmMainForm = New frmAnalMenu
        gfitCurrentFit = New WBFit
        With gfitCurrentFit
            .NSets = 2
            .MaxCount = 5000
            ReDim .X(4999, 1)
            ReDim .Y(4999, 1)
        End With
        Clipboard.SetText("unchanged")
        ClickWhenShown(Of CalcWait)(Function(w) w.cmdCancel)
        CopyDataClip(3, False)
        Assert.Equal("unchanged", Clipboard.GetText())
        Assert.False(gfitCurrentFit.WasAborted)
        gfrmMainForm.Dispose()
    End Sub

    <Fact>
    Public Sub OptionsOk_NewFitsStartWithTheChangedSetting()
        Dim settings = Global.SVEDBERG.My.MySettings.Default
        Dim old As Single = settings.ConfidenceLevel
        Dim fit As New WBFit
        Try
            settings.ConfidenceLevel = 0.95F
            ClickWhenShown(Of Preferences)(Function(p)
                                               p.txtConfidenceLevel.Text = "90"
                                               Return p.OkButton
                                           End Function)
            Using menu As New frmAnalMenu
                menu.mnuPreferences.PerformClick()
            End Using
            fit.GetFitDefaults()
            Assert.Equal(0.9F, fit.ConfidenceLevel)
        Finally
            settings.ConfidenceLevel = old
            settings.Save()
        End Try
    End Sub

End Class
