Imports SVEDBERG

Public Class StartTests

    ''' <summary>
    ''' The splash's timer builds the main window and starts a new analysis, which opens on its
    ''' first page (loading scans).
    ''' </summary>
    <Fact>
    Public Sub SplashBuildsTheMainWindowAndANewAnalysis()
        gfrmMainForm = Nothing
        gfrmCurrentfrmMain = Nothing
        Dim frm As New Splash
        Try
            frm.Show()
            Dim Until As Date = Now.AddSeconds(20)
            Do While (gfrmCurrentfrmMain Is Nothing OrElse Not gfrmMainForm.Enabled) And Now < Until
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            Assert.True(gfrmMainForm.Visible)
            Assert.True(gfrmMainForm.Enabled)
            Assert.Same(gfrmMainForm, gfrmCurrentfrmMain.MdiParent)
            Assert.Equal(0, gfrmCurrentfrmMain.CurrentStep)
            Assert.True(gfrmCurrentfrmMain.Panel0.Visible)
        Finally
            frm.Dispose()
        End Try
    End Sub

End Class
