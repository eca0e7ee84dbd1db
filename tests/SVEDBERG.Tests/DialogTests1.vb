''' <summary>
''' The wait, closing and options dialogs, each driven as a user would (a timer clicks the button
''' once the dialog shows) and judged by what the calling code does with the answer.
''' </summary>
Public Class DialogTests1

    <Fact>
    Public Sub CloseAllWindows_DiscardAll_ClosesEveryUnsavedAnalysis()
        Dim menu As New frmAnalMenu
        gfrmMainForm = menu
        menu.Show()
        For i = 1 To 3
            menu.mnuFileNew.PerformClick()
            ' Each new analysis becomes the current window, so each of the three is marked unsaved
            ' and closing it has to ask.
            gfrmCurrentfrmMain.IsDirty = True
        Next
        ' The answer is set up before the menu click that opens the dialog, so Discard All is
        ' pressed once the dialog shows; every one of the three dirty windows must then close
        ' without being saved.
        WhenShown(Of ClosingDialog)(Sub(d) d.cmdDiscardAll.PerformClick())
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
            ' ReDim fills both arrays with zeros, and their values do not matter because the copy
            ' is cancelled.
            ReDim .X(4999, 1)
            ReDim .Y(4999, 1)
        End With
        ' The clipboard is seeded with a known text, so a copy stopped by Cancel shows up as that
        ' text left unchanged.
        Clipboard.SetText("unchanged")
        WhenShown(Of CalcWait)(Sub(w) w.cmdCancel.PerformClick())
        CopyDataClip(3, False)
        Assert.Equal("unchanged", Clipboard.GetText())
        ' Cancelling the wait window stops the copy without marking the fit as aborted.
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
            WhenShown(Of Preferences)(Sub(p)
                                          ' The level is typed as a percent: "90" must reach the
                                          ' fit as 0.9.
                                          p.txtConfidenceLevel.Text = "90"
                                          p.OkButton.PerformClick()
                                      End Sub)
            Using menu As New frmAnalMenu
                menu.mnuPreferences.PerformClick()
            End Using
            ' A fit created before the dialog still gets the new value, because GetFitDefaults
            ' reads the settings when it is called.
            fit.GetFitDefaults()
            Assert.Equal(0.9F, fit.ConfidenceLevel)
        Finally
            ' The settings are shared by every test and run, so the old value is put back and
            ' saved even when the test fails.
            settings.ConfidenceLevel = old
            settings.Save()
        End Try
    End Sub

End Class
