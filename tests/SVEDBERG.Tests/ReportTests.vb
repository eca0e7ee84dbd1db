Imports System.Drawing.Printing
Imports SVEDBERG

Public Class ReportTests

    <Fact>
    Public Sub ReportOfAFitNamesEachFittedParameterWithItsValue()
        Dim frm As frmWBMain = FittedAnalysis()

        Dim Fit As WBFit = gfitCurrentFit
        Assert.True(Fit.FitCompleted)
        Assert.True(Fit.NParms > 0)
        ' The report written to the log after the fit, and the fitted parameters grid of the results page.
        Dim Grid As System.Data.DataTable = CType(frm.dgParmsFitted.DataSource, System.Data.DataTable)
        ' The grid holds one row for each fitted parameter.
        Assert.Equal(CInt(Fit.NParms), Grid.Rows.Count)
        Assert.True(frm.cmdPrintReport.Enabled And frm.cmdSendReportToClipboard.Enabled And frm.cmdViewCorr.Enabled)
        For i As Integer = 0 To Fit.NParms - 1
            ' ParmsMap turns the i-th fitted parameter into its index in Parms, ParmLabels and
            ' ParmFormats.
            Dim j As Integer = Fit.ParmsMap(i)
            ' The value is built the way the report builds it: converted to external units, then
            ' formatted with that parameter's format.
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
        ' A preview controller renders the pages without a printer.
        Dim Doc As New PrintDocument With {.PrintController = New PreviewPrintController}
        AddHandler Doc.PrintPage, Sub(sender, e)
                                      Pages += 1
                                      ' Print moves CharFrom on by what fits on the page, and the
                                      ' 100-page cap ends the loop if it keeps asking for more
                                      ' pages.
                                      e.HasMorePages = RichTextBoxPrinter.Print(Log, CharFrom, CharTo, e) AndAlso Pages < 100
                                  End Sub
        Doc.Print()
        Assert.True(Pages > 1)
        ' CharFrom reaching CharTo shows that every character was printed.
        Assert.Equal(CharTo, CharFrom)
    End Sub
End Class
