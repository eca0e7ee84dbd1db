Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.CompilerServices
Imports SVEDBERG

Public Class ReportTests

    Private Shared Function DataDir(<CallerFilePath> Optional Source As String = "") As String
        Return Path.Combine(Path.GetDirectoryName(Source), "Data")
    End Function

    <Fact>
    Public Sub ReportOfAFitNamesEachFittedParameterWithItsValue()
        ' Every question the program asks on the way (such as new initial guesses) is answered Yes.
        Dim Answer As New System.Windows.Forms.Timer With {.Interval = 300}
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
        ' Three small absorbance scans, read as the load step reads each chosen file.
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
            frm.LoadFileLists()
            frm.CheckSequenceStatus()
            frm.cmdNext.PerformClick()          ' meniscus and data range
            frm.txtMeniscus.Text = "6"
            .Meniscus = 6.0F : .MeniscusSet = True
            frm.CheckSequenceStatus()
        End With
        frm.cmdNext.PerformClick()              ' model
        frm.cmdNext.PerformClick()              ' parameters
        frm.cmdNext.PerformClick()              ' fit
        frm.cmdFit.PerformClick()               ' fits, logs the report and shows the results
        Answer.Stop()

        Dim Fit As WBFit = gfitCurrentFit
        Assert.True(Fit.FitCompleted)
        Assert.True(Fit.NParms > 0)
        ' The report written to the log after the fit, and the fitted parameters grid of the results page.
        Dim Grid As System.Data.DataTable = CType(frm.dgParmsFitted.DataSource, System.Data.DataTable)
        Assert.Equal(CInt(Fit.NParms), Grid.Rows.Count)
        For i As Integer = 0 To Fit.NParms - 1
            Dim j As Integer = Fit.ParmsMap(i)
            Dim Value As String = Format(Fit.IntToExt(Fit.Parms(j), j), Fit.ParmFormats(j))
            Assert.Contains(Fit.ParmLabels(j) & vbTab & Value, frm.rtbLog.Text)
            Assert.Equal(Fit.ParmLabels(j), Grid.Rows(i)(0))
            Assert.Equal(Value, Grid.Rows(i)(1))
        Next
    End Sub

    <Fact>
    Public Sub PrintingALongLogTakesMoreThanOnePage()
        Dim Log As New MyControls.MyRichTextBox
        For i As Integer = 1 To 300
            Log.AppendTextLine("Log entry " & i)
        Next
        Dim CharFrom As Integer = 0, CharTo As Integer = Log.TextLength, Pages As Integer = 0
        Dim Doc As New PrintDocument With {.PrintController = New PreviewPrintController}
        AddHandler Doc.PrintPage, Sub(sender, e)
                                      Pages += 1
                                      e.HasMorePages = RichTextBoxPrinter.Print(Log, CharFrom, CharTo, e) AndAlso Pages < 100
                                  End Sub
        Doc.Print()
        Assert.True(Pages > 1)
        Assert.Equal(CharTo, CharFrom)
    End Sub
End Class
