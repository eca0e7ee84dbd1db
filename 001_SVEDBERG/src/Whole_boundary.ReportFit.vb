Option Strict Off
Option Explicit On

Partial Module Whole_boundary

    ''' <summary>
    ''' Fills the results page of frm from gfitCurrentFit: the fitted parameters grid, the grid of
    ''' fixed, constrained and implicit parameters (columns sized to each grid's width), the fit
    ''' statistics and the warning about high cross-correlations.
    ''' </summary>
    Public Sub ReportFit(ByVal frm As frmWBMain)
        Dim NumHigh, NumHigh2 As Integer
        With gfitCurrentFit
            SetParmFormatsFromErrors()
            FillGrid(frm.dgParmsFitted, .ParmsTable())
            FillGrid(frm.dgParmsFixed, .FixedParmsTable(True))

            frm.lblSSQ.Text = Format(.SSQ, "0.#####E-0")
            frm.lblDegFreedom.Text = Format(.GetNDF(), "#,###,##0")
            frm.lblRMS.Text = Format(.RMS, "0.####E-0")
            frm.lblZScore.Text = Format(.ZScore, "0.0")
            ' Chi squared needs the weights; an unweighted fit has none to show.
            frm._lblResults1_3.Visible = CBool(.IsWeighted)
            frm.lblReducedChiSq.Visible = CBool(.IsWeighted)
            If .IsWeighted Then frm.lblReducedChiSq.Text = Format(.SSQ / .GetNDF(), "0.0###")

            .CheckCorrelations(NumHigh, NumHigh2)
            frm.lblCorrelationMessage.Visible = (NumHigh + NumHigh2 > 0)
            frm.lblCorrelationMessage.Text = "     Warning---there are " & Format(NumHigh + NumHigh2) & " parameters with cross-correlations > " _
                & Format(.HighCorrelation) & " and " & Format(NumHigh2) & " parameters above " & Format(.VeryHighCorrelation)
            ' The report, its copy and the cross-correlations can be had once the fit has run.
            frm.cmdPrintReport.Enabled = .FitCompleted
            frm.cmdSendReportToClipboard.Enabled = .FitCompleted
            frm.cmdViewCorr.Enabled = .FitCompleted
        End With
    End Sub

    ''' <summary>
    ''' Shows a table whose row 0 holds the headings in a DataGrid, the columns sharing its width.
    ''' </summary>
    Private Sub FillGrid(ByVal dg As DataGrid, ByVal Table(,) As String)
        Dim dt As New DataTable
        Dim i, j As Integer
        For j = 0 To UBound(Table, 2)
            dt.Columns.Add(Table(0, j))
        Next
        For i = 1 To UBound(Table, 1)
            Dim Row As DataRow = dt.NewRow()
            For j = 0 To UBound(Table, 2)
                Row(j) = Table(i, j)
            Next
            dt.Rows.Add(Row)
        Next
        j = dg.ClientSize.Width - SystemInformation.VerticalScrollBarWidth
        If dg.RowHeadersVisible Then j -= dg.RowHeaderWidth
        dg.PreferredColumnWidth = Math.Max(j \ (UBound(Table, 2) + 1), 10)
        dg.DataSource = dt
    End Sub
End Module
