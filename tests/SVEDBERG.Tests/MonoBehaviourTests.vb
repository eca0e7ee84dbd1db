Imports System.IO
Imports System.Reflection
Imports SVEDBERG

''' <summary>
''' What the program does on Windows, checked as it runs here: the scan list's right-click menu, the
''' offset box handing over to TIN, and the recent-files list kept across a restart.
''' </summary>
Public Class MonoBehaviourTests

    ''' <summary>Presses the right mouse button on the list at Where, as a user's right-click does.</summary>
    Private Shared Sub RightClick(ByVal List As ListBox, ByVal Where As Point)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(List, {New MouseEventArgs(MouseButtons.Right, 1, Where.X, Where.Y, 0)})
    End Sub

    <Fact>
    Public Sub ScanListMenu_ShowsTheHeaderOfTheScanRightClicked()
        Dim frm As frmWBMain = NewAnalysis()
        Dim Shown As String = Nothing
        WhenShown(Of InfoBox)(Sub(b) Shown = b.Label1.Text)
        RightClick(frm.lstFileList, frm.lstFileList.GetItemRectangle(1).Location + New Size(2, 2))
        frm.mnuShowHeader.PerformClick()
        frm.mnuFileListContext.Close()
        Assert.Contains("Time=" & Str(frm.Fit.Data.Scans.ElapsedTime(1)) & " s", Shown)
        RightClick(frm.lstFileList, New Point(2, frm.lstFileList.ClientSize.Height - 2))
        Assert.False(frm.mnuShowHeader.Enabled)
        frm.mnuFileListContext.Close()
    End Sub

    <Fact>
    Public Sub UntickingTheOffset_TurnsTINOnOnce()
        Dim Answer = AnsweringYes()
        Dim frm As frmWBMain = NewAnalysis(3)
        frm.chkOffset.Checked = False
        Answer.Stop()
        Assert.True(frm.Fit.DoTIN)
        Assert.Equal(1, Split(frm.rtbLog.Text, "Turned on fitting of TIN.").Length - 1)
    End Sub

    <Fact>
    Public Sub ASavedAnalysisIsFirstInTheRecentListAfterExitAndANewStart()
        Dim Answer = AnsweringYes()
        Dim frm As frmWBMain = NewAnalysis(3)
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "svedberg-test-" & Guid.NewGuid().ToString("N") & ".sved")
        frm.Fit.SaveFit1(FileName)
        File.Delete(FileName)
        gfrmMainForm.mnuExit.PerformClick()
        Global.SVEDBERG.My.MySettings.Default.Reload()
        gfrmMainForm = New frmAnalMenu
        gfrmMainForm.Show()
        Answer.Stop()
        Assert.Equal(FileName, gfrmMainForm.mnuRecentFile(0).Text)
        gfrmMainForm.Close()
    End Sub

End Class
