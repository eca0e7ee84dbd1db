Imports System.IO
Imports System.Runtime.CompilerServices
Imports SVEDBERG

' The program's forms share globals (the current analysis, printers), so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Steps the tests share: a new analysis as File > New makes it, with the small scans in Data read
''' as the load step reads each chosen file, taken through the pages by Next as a user would.
''' </summary>
Friend Module TestAnalysis

    Friend Function DataDir(<CallerFilePath> Optional Source As String = "") As String
        Return Path.Combine(Path.GetDirectoryName(Source), "Data")
    End Function

    ''' <summary>When a T opens, Act fills it and clicks; a dialog Act leaves open is closed.</summary>
    Friend Sub WhenShown(Of T As Form)(ByVal Act As Action(Of T))
        Dim Tmr As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler Tmr.Tick, Sub()
                                 Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(d) d.Visible)
                                 If f Is Nothing Then Return
                                 Tmr.Dispose()
                                 Try
                                     Act(f)
                                 Finally
                                     If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                 End Try
                             End Sub
        Tmr.Start()
    End Sub

    ''' <summary>Answers the program's message boxes (new guesses? ...) with Yes until stopped.</summary>
    Friend Function AnsweringYes() As System.Windows.Forms.Timer
        Dim Yes As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler Yes.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(m) m.Modal AndAlso m.GetType().Assembly Is GetType(Form).Assembly).ToArray()
                                     f.DialogResult = DialogResult.Yes
                                 Next
                             End Sub
        Yes.Start()
        Return Yes
    End Function

    ''' <summary>
    ''' Types FileName (unless Nothing) into the file dialog's name box and presses its Button; the
    ''' program's message boxes get Yes, until stopped.
    ''' </summary>
    Friend Function AnsweringFileDialog(ByVal FileName As String, ByVal Button As String) As System.Windows.Forms.Timer
        Dim Answer As New System.Windows.Forms.Timer With {.Interval = 300}
        AddHandler Answer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(m) m.Modal AndAlso m.GetType().Assembly Is GetType(Form).Assembly).ToArray()
                                        Dim NameBox = f.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                                        If NameBox Is Nothing Then f.DialogResult = DialogResult.Yes : Continue For
                                        If FileName IsNot Nothing Then NameBox.Text = FileName
                                        f.Controls.OfType(Of Button).First(Function(b) b.Text = Button).PerformClick()
                                    Next
                                End Sub
        Answer.Start()
        Return Answer
    End Function

    ''' <summary>A new analysis window, with the test scans loaded when Scans is set, taken Steps pages on.</summary>
    Friend Function NewAnalysis(Optional ByVal Steps As Integer = 0, Optional ByVal Scans As Boolean = True) As frmWBMain
        TheProgram = "SVEDBERG"
        TheProgramExeName = "SVEDBERG"
        gfrmMainForm = New frmAnalMenu
        gfrmMainForm.Show()
        gfrmMainForm.mnuFileNew_Click(Nothing, EventArgs.Empty)
        Dim frm As frmWBMain = gfrmCurrentfrmMain
        If Not Scans Then Return frm
        With gfitCurrentFit.Data.Scans
            gfitCurrentFit.DataFromDirectory = DataDir()
            For Each FileName As String In Directory.GetFiles(DataDir(), "scan*.RA1").OrderBy(Function(f) f)
                Dim Comment As String = "", RunTime, Revs, Code As Integer, W2t, Temper As Single
                .ReadRawData(FileName, .CurrentIndex, Comment, RunTime, W2t, Revs, Temper, Code, False, 0, False, False)
                .ScanList(.CurrentIndex) = Path.GetFileName(FileName)
                .ScanDirectories(.CurrentIndex) = DataDir()
                .ScansIncluded(.CurrentIndex) = True
                .CurrentIndex += 1S
                .HighestIndex = .CurrentIndex
            Next
            .SortScans()
            .ScansLoaded = True
            gfitCurrentFit.IsNewData = True
        End With
        frm.LoadFileLists()
        frm.CheckSequenceStatus()
        Dim Yes As System.Windows.Forms.Timer = AnsweringYes()
        For i As Integer = 1 To Steps
            frm.cmdNext.PerformClick()
            If i = 1 Then
                ' The test scans were simulated with the meniscus at 6 cm; it is typed in and confirmed.
                frm.txtMeniscus.Text = "6"
                gfitCurrentFit.Data.Scans.Meniscus = 6.0F
                gfitCurrentFit.Data.Scans.MeniscusSet = True
                frm.CheckSequenceStatus()
            End If
        Next
        Yes.Dispose()
        Return frm
    End Function

    ''' <summary>Saves frm's analysis to a new file (its name in FileName), closes frm and opens the file from the recent list.</summary>
    Friend Function ReopenedFromRecentList(ByVal frm As frmWBMain, Optional ByRef FileName As String = Nothing) As frmWBMain
        FileName = Path.Combine(Path.GetTempPath(), "svedberg-test-" & Guid.NewGuid().ToString("N") & ".sved")
        frm.Fit.SaveFit1(FileName)
        frm.Close()
        gfrmMainForm.mnuRecentFile_Click(gfrmMainForm.mnuRecentFile(0), EventArgs.Empty)
        File.Delete(FileName)
        Return gfrmCurrentfrmMain
    End Function

    ''' <summary>A new analysis of the test scans, fitted by the Fit button on the fit page.</summary>
    Friend Function FittedAnalysis() As frmWBMain
        Dim frm As frmWBMain = NewAnalysis(4)
        Dim Yes As System.Windows.Forms.Timer = AnsweringYes()
        frm.cmdFit.PerformClick()
        Yes.Dispose()
        Return frm
    End Function

End Module
