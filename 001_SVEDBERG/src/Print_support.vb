' Builds a plain-text report in memory and prints it, optionally followed by up to two
' ProEssentials charts. InitReportPrint creates the print document, sizes the page in lines and
' characters, and opens a fresh memory stream. Callers then write through MyPrint and MyPrintLine,
' using StringFit, TooLong and SplitLine to stay within CharsPerLine. ClosePendingReport flushes
' and rewinds the stream, and PrintPendingReport reads it back page by page in pd_PrintPage, which
' places the charts with DrawGraphic1 once the text runs out. The module-level flags, counters and
' streams are shared across these calls, so that order must be kept.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.IO
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Module Print_support
    '  Report variables
    Friend gsngReportFontSize As Single = 10
    ''' <summary>
    ''' Copy of everything written to the report, with CRLF line ends, kept alongside the memory
    ''' stream.
    ''' </summary>
    Friend gstrReportText As String = ""
    Friend gstrReportPrinter As String
    Friend gstrReportFooter As String
    ''' <summary>
    ''' When True, InitReportPrint reserves two lines per page and pd_PrintPage draws
    ''' gstrReportFooter below the text.
    ''' </summary>
    Friend gblnPrintFooter As Boolean = True
    Friend gstrPrinterFile As String
    Friend gmetaMetafile1 As System.Drawing.Imaging.Metafile
    Friend gmetaMetafile2 As System.Drawing.Imaging.Metafile
    Friend ggraPesgo1 As Gigasoft.ProEssentials.Pesgo = Nothing   'A PEsgo control, can be embedded into a dialog
    Friend ggraPesgo2 As Gigasoft.ProEssentials.Pesgo = Nothing   'A second PEsgo control
    ''' <summary>
    ''' Set once a chart is drawn, or set before printing by PrintPendingReport when that chart is
    ''' not to be printed; pd_PrintPage uses both flags to decide whether another page is needed.
    ''' </summary>
    Friend gblnGraphic1Printed As Boolean
    Friend gblnGraphic2Printed As Boolean
    Friend gblnPrintGraphics As Boolean

    ''' <summary>
    ''' Printable area in hundredths of an inch, the unit of PageSettings bounds and margins.
    ''' </summary>
    Friend gsngPrintHeight As Single
    Friend gsngPrintWidth As Single
    ''' <summary>
    ''' One-based column and line of the next character written; MyPrint advances the column and
    ''' MyPrintLine resets it.
    ''' </summary>
    Friend gintCurrentChar As Integer
    Friend gintCurrentLine As Integer
    Friend gintMetafile1Source As Integer
    Friend gintMetafile2Source As Integer

    Dim grx As Graphics
    Dim printFont As System.Drawing.Font
    Dim filePath As String = Path.GetTempPath()
    Dim StreamToPrint As StreamReader
    Dim MemStream As MemoryStream
    Dim MyStreamWriter As StreamWriter
    Dim LinesPerPage As Integer
    Dim CharsPerLine As Integer
    ''' <summary>
    ''' Height of one report line in inches, measured on the printer's measurement graphics.
    ''' </summary>
    Dim LineHeight As Single
    Dim crlf As String = Chr(13) & Chr(10)

    ''' <summary>
    ''' Must run before any report text is written: it replaces the print document and the memory
    ''' stream, so anything left from an earlier report is discarded.
    ''' </summary>
    Friend Sub InitReportPrint()
        Dim LeftMargin, RightMargin, topmargin, BottomMargin As Single
        If Not gdocMyPrintDocument Is Nothing Then gdocMyPrintDocument.Dispose()
        gdocMyPrintDocument = New System.Drawing.Printing.PrintDocument()

        ' An empty or unset printer name leaves the default printer in place; a failure to set the
        ' name is only reported.
        If Len(gstrReportPrinter) Then
            Try
                gdocMyPrintDocument.PrinterSettings.PrinterName = gstrReportPrinter
            Catch ex As Exception
                MessageBox.Show("Error: " & ex.Message & "when setting printer for report as " & gstrReportPrinter & ". If that is not a valid printer please set the default using the Preferences dialog.")
            End Try
        Else
        End If
        gdocMyPrintDocument.PrinterSettings.DefaultPageSettings.Landscape = False
        gdocMyPrintDocument.DocumentName = TheProgram & "_report"
        gdocMyPrintDocument.OriginAtMargins = True

        LeftMargin = gdocMyPrintDocument.PrinterSettings.DefaultPageSettings.Margins.Left
        RightMargin = gdocMyPrintDocument.PrinterSettings.DefaultPageSettings.Margins.Right
        topmargin = gdocMyPrintDocument.PrinterSettings.DefaultPageSettings.Margins.Top
        BottomMargin = gdocMyPrintDocument.PrinterSettings.DefaultPageSettings.Margins.Bottom

        ' For example, an 1100-high page with top and bottom margins of 100 leaves 900.
        gsngPrintHeight = gdocMyPrintDocument.PrinterSettings.DefaultPageSettings.Bounds.Height - topmargin - BottomMargin
        gsngPrintWidth = gdocMyPrintDocument.PrinterSettings.DefaultPageSettings.Bounds.Width - LeftMargin - RightMargin

        grx = gdocMyPrintDocument.PrinterSettings.CreateMeasurementGraphics()
        ' Inch units make LineHeight come out in inches, which is why the next two calculations
        ' multiply by 100.
        grx.PageUnit = GraphicsUnit.Inch

        printFont = New System.Drawing.Font("Courier New", gsngReportFontSize)
        LineHeight = printFont.GetHeight(grx)

        ' Lines that fit, less one spare: with 900 available and a 0.15 in line height, 900 / 15 -
        ' 1 = 59, or 57 when two lines are kept for the footer.
        LinesPerPage = CInt(gsngPrintHeight / (LineHeight * 100) - 1)
        If gblnPrintFooter Then LinesPerPage = LinesPerPage - 2

        ' Five times the width of twenty zeros equals one character's width in hundredths of an
        ' inch, so a 650-wide area and a 2 in run of zeros give 650 / 10 = 65 characters.
        CharsPerLine = CInt(gsngPrintWidth / (5 * grx.MeasureString(New String("0"c, 20), printFont).Width))

        gintCurrentLine = 1
        gintCurrentChar = 1

        If Not MemStream Is Nothing Then MemStream.Dispose()
        MemStream = New MemoryStream()
        MyStreamWriter = New StreamWriter(MemStream)

        gstrReportText = ""
        gblnGraphic1Printed = False
        gblnGraphic2Printed = False

    End Sub

    ''' <summary>
    ''' PrintPage handler: prints up to LinesPerPage lines of the report, then the footer, then
    ''' decides where the charts go and whether another page follows.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim CurrentY As Single = 0.0
        Dim lintLinesPrinted, DummyInt, ChartPage As Integer
        Dim strNextLine As String

        lintLinesPrinted = 0
        Do While lintLinesPrinted < LinesPerPage
            strNextLine = StreamToPrint.ReadLine
            If strNextLine Is Nothing Then Exit Do

            CurrentY = lintLinesPrinted * printFont.GetHeight(ev.Graphics)

            ev.Graphics.DrawString(strNextLine, printFont, System.Drawing.Brushes.Black, 0, CurrentY, New StringFormat())
            lintLinesPrinted = lintLinesPrinted + 1

        Loop

        'Print footer if there are more pages to come
        If (lintLinesPrinted > 0 Or Not gblnGraphic1Printed Or Not gblnGraphic2Printed) Then
            ' The footer sits one line below the last text slot, in the lines InitReportPrint
            ' reserved for it.
            If (gblnPrintFooter And Len(gstrReportFooter)) Then
                CurrentY = (LinesPerPage + 1) * printFont.GetHeight(ev.Graphics)

                ev.Graphics.DrawString(gstrReportFooter, printFont, System.Drawing.Brushes.Black, 0, CurrentY, New StringFormat())

            End If
        End If

        ' A non-empty last read means the page filled, so the charts wait. If the text ends
        ' exactly at the page end, the next call reads nothing and goes straight to the charts.
        If Not strNextLine Is Nothing Then
            ev.HasMorePages = True
            Return
        End If

        ' Print graphics if required
        If gblnPrintGraphics Then
            ' With the first chart done, a still-pending second chart takes the top of this new
            ' page and ends the job.
            If gblnGraphic1Printed Then
                If gblnGraphic2Printed Then
                    ev.HasMorePages = False
                    Return
                Else
                    DrawGraphic1(ev, 0, ggraPesgo2)
                    gblnGraphic2Printed = True
                    ev.HasMorePages = False
                    Return
                End If
            End If

            ' Less than half a page of text leaves room below it for a chart of 48% of the
            ' printable height.
            If lintLinesPrinted < (LinesPerPage / 2) Then
                'Print graphic 1 on this page if there is room for graphic 2 on the same page
                'otherwise only put it on if the page is empty
                'Check whether there is something printed on the first page, as we want the graph to start on lines after the footer on each page
                If (lintLinesPrinted > 0) Then
                    ChartPage = lintLinesPrinted + 2
                End If
                ' Converts the line offset into chart heights: 20 text lines, 0.15 in lines and a
                ' 900 print height give (20 + 2) * 15 / 432, about 0.76, two lines below the text.
                ' An empty page gives 0.
                DrawGraphic1(ev, CSng(ChartPage * LineHeight * 100 / (0.48 * gsngPrintHeight)))
                ' Counts the chart as half a page plus the two-line gap.
                lintLinesPrinted = CInt(lintLinesPrinted + 2 + (LinesPerPage / 2))
                gblnGraphic1Printed = True
                ' The second chart was marked done before printing began, so the job ends here.
                If gblnGraphic2Printed Then
                    ev.HasMorePages = False
                    Return
                End If
                If lintLinesPrinted <= (LinesPerPage / 2) Then
                    DrawGraphic1(ev, DummyInt)
                    gblnGraphic2Printed = True
                    Return
                Else
                    ' The second chart then goes on the next page, through the branch above, since
                    ' gblnGraphic1Printed is now set.
                    ev.HasMorePages = True
                    Return
                End If
            End If

            'Print graph on this page if it is empty
            If lintLinesPrinted = 0 Then
                DrawGraphic1(ev, 0)
                gblnGraphic1Printed = True
            Else
                ev.HasMorePages = True
            End If

        Else
            ev.HasMorePages = False
        End If
    End Sub
    ''' <summary>
    ''' Needs ClosePendingReport first so the reader starts at the beginning of the flushed text.
    ''' Charts that are switched off or have no control are marked printed in advance, so
    ''' pd_PrintPage never waits for them.
    ''' </summary>
    Friend Sub PrintPendingReport()
        gblnGraphic1Printed = False
        gblnGraphic2Printed = False

        If Not gblnPrintGraphics Then
            gblnGraphic1Printed = True
            gblnGraphic2Printed = True
        Else
            If ggraPesgo1 Is Nothing Then gblnGraphic1Printed = True
            If ggraPesgo2 Is Nothing Then gblnGraphic2Printed = True
        End If

        Try
            StreamToPrint = New StreamReader(MemStream)
            Try
                AddHandler gdocMyPrintDocument.PrintPage, AddressOf pd_PrintPage
                ' Print raises the PrintPage events before it returns; the document is disposed
                ' afterwards, so InitReportPrint must run again before the next report.
                gdocMyPrintDocument.Print()
            Finally
                StreamToPrint.Close()
                gdocMyPrintDocument.Dispose()
            End Try
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message & " during printing")
            StreamToPrint.Close()
        End Try
        Try
            MemStream.Close()
        Catch ex As Exception
            MessageBox.Show("Cannot close report memory stream")
        End Try
    End Sub

    ''' <summary>
    ''' Pushes buffered writer output into the memory stream and rewinds it, so PrintPendingReport
    ''' reads from the first line.
    ''' </summary>
    Public Sub ClosePendingReport()
        MyStreamWriter.Flush()
        MemStream.Position = 0

    End Sub


    ''' <summary>
    ''' At column 60 with CharsPerLine 65, a six-character T gives 66 &gt; 65 and does not fit;
    ''' TooLong returns the opposite result.
    ''' </summary>
    Public Function StringFit(ByRef T As String) As Boolean
        If gintCurrentChar + Len(T) > CharsPerLine Then Return False
        Return True
    End Function

    Public Function TooLong(ByRef T As String) As Boolean
        If gintCurrentChar + Len(T) > CharsPerLine Then Return True
        Return False
    End Function

    Public Sub MyPrint(ByVal T As String)
        MyStreamWriter.Write(T)
        gstrReportText = gstrReportText & T
        gintCurrentChar = gintCurrentChar + Len(T)
    End Sub

    Public Sub MyPrintLine(ByVal T As String)
        MyStreamWriter.WriteLine(T)

        gstrReportText = gstrReportText & T & crlf
        gintCurrentChar = 1
        gintCurrentLine = gintCurrentLine + 1
    End Sub

    ''' <summary>
    ''' Cuts T to fit one line and returns the remainder in t1. The search runs backwards from
    ''' CharsPerLine for a blank: with CharsPerLine 10, "alpha beta gamma" finds it at 6, giving T =
    ''' "alpha" and t1 = "beta gamma", the blank dropped.
    ''' </summary>
    Public Sub SplitLine(ByRef T As String, ByRef t1 As String)
        Dim l1, l2 As Integer

        For l1 = CharsPerLine To 1 Step -1
            'search for a blank
            If Mid(T, l1, 1) = " " Then Exit For
        Next l1
        ' The loop ran out (l1 = 0) or the only blank is first; "abcdefghijkl" with CharsPerLine
        ' 10 gives T = "abcdefghij" and t1 = "kl", while a shorter T stays whole with t1 empty.
        If l1 <= 1 Then
            'no usable blank: split at the line width
            l2 = Math.Min(CharsPerLine, Len(T)) + 1
            t1 = Right(T, Len(T) - l2 + 1)
            T = Left(T, l2 - 1)
        Else
            t1 = Right(T, Len(T) - l1)
            T = Left(T, l1 - 1)
        End If
    End Sub

    ''' <summary>
    ''' Draws Chart, or ggraPesgo1 when none is given, into the printer's device context. ChartTop is
    ''' measured in chart heights below the top margin, so 0 puts the chart at the margin and 1
    ''' directly below a first chart.
    ''' </summary>
    Friend Sub DrawGraphic1(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal ChartTop As Single, Optional ByVal Chart As Gigasoft.ProEssentials.Pesgo = Nothing)
        Dim PageWidth, PageHeight As Integer
        Dim LeftMargin, RightMargin, TopMargin, BottomMargin As Integer
        Dim OK, ChartHeight As Integer
        Dim IntPointer As IntPtr
        Dim MeaSource As Integer
        If Chart Is Nothing Then Chart = ggraPesgo1

        ' grx now refers to the page's Graphics, replacing the measurement graphics set by
        ' InitReportPrint.
        grx = e.Graphics
        ' Hundredths of an inch times DPI give device pixels for the raw device context; 1100 at
        ' 600 dpi gives 6600.
        PageWidth = CInt(grx.DpiX * (e.PageBounds.Width / 100))
        PageHeight = CInt(grx.DpiY * (e.PageBounds.Height / 100))
        LeftMargin = CInt((gdocMyPrintDocument.PrinterSettings.DefaultPageSettings.Margins.Left / 100) * grx.DpiX)
        RightMargin = CInt((gdocMyPrintDocument.PrinterSettings.DefaultPageSettings.Margins.Right / 100) * grx.DpiX)
        TopMargin = CInt((gdocMyPrintDocument.PrinterSettings.DefaultPageSettings.Margins.Top / 100) * grx.DpiY)
        BottomMargin = CInt((gdocMyPrintDocument.PrinterSettings.DefaultPageSettings.Margins.Bottom / 100) * grx.DpiY)

        'Must restore the hDC when done drawing.
        ' You can not save it or re-use it at a later time.
        IntPointer = grx.GetHdc()
        ' Chart fonts are scaled to the printer's resolution before the image is rebuilt at
        ' printer size.
        Chart.PeFont.DpiX = e.PageSettings.PrinterResolution.X
        Chart.PeFont.DpiY = e.PageSettings.PrinterResolution.Y
        OK = PageWidth - (LeftMargin + RightMargin)
        ' Two charts of 48% fit one above the other: 6600 pixels with 600-pixel margins give 0.48
        ' * 5400 = 2592, and ChartTop 1 starts at 600 + 2592 = 3192.
        ChartHeight = CInt(0.48 * (PageHeight - (TopMargin + BottomMargin)))
        Chart.PeFunction.ResetImageEx(OK, ChartHeight, LeftMargin, CInt(TopMargin + ChartTop * ChartHeight))

        MeaSource = Api.PEgetmeta(Chart.PeSpecial.HObject)

        ' For a bitmap and gradient background
        ' you must call PEbitmapandgradients() and fill the
        '  destination rectangle before PlayMetaFile():

        If Chart.PeColor.ViewingStyle = 0 And Chart.PeColor.BitmapGradientMode Then
            Dim DestRect As Gigasoft.ProEssentials.Structs.Rect = New Gigasoft.ProEssentials.Structs.Rect
            DestRect.Left = LeftMargin
            DestRect.Top = CInt(TopMargin + ChartTop * ChartHeight)
            DestRect.Right = LeftMargin + OK
            DestRect.Bottom = DestRect.Top + ChartHeight
            Call Api.PEbitmapandgradients(Chart.PeSpecial.HObject, IntPointer.ToInt32, IntPointer.ToInt32, DestRect)

        End If

        ' Stretch the contents of the control into the printer's hDC
        Dim MapMode As Integer
        Dim PointSource As Gigasoft.ProEssentials.Structs.Point
        Dim TempRatio As Gigasoft.ProEssentials.Structs.Point
        Dim TempSize As Gigasoft.ProEssentials.Structs.Point

        ' Changes the map mode so the viewport origin and extent set next scale the metafile into
        ' the chart rectangle; the old mode, origin and extent are saved and restored afterwards.
        MapMode = Win32.SetMapMode(IntPointer.ToInt32, 8)
        PointSource = New Gigasoft.ProEssentials.Structs.Point

        TempRatio = New Gigasoft.ProEssentials.Structs.Point
        TempSize = New Gigasoft.ProEssentials.Structs.Point
        Win32.SetViewportOrgEx(IntPointer.ToInt32, LeftMargin, CInt(TopMargin + ChartTop * ChartHeight), TempRatio)
        Win32.SetViewportExtEx(IntPointer.ToInt32, OK, ChartHeight, TempSize)

        Win32.PlayMetaFile(IntPointer.ToInt32, MeaSource)
        Win32.SetMapMode(IntPointer.ToInt32, MapMode)
        Win32.SetViewportOrgEx(IntPointer.ToInt32, TempRatio.X, TempRatio.Y, PointSource)
        Win32.SetViewportExtEx(IntPointer.ToInt32, TempSize.X, TempSize.Y, PointSource)

        ' The handle must be released before the Graphics object draws again.
        grx.ReleaseHdc(IntPointer)


    End Sub
    ''' <summary>
    ''' Prepares a caller-supplied document like InitReportPrint, but with fixed one-inch margins of
    ''' 100 hundredths.
    ''' </summary>
    Friend Sub InitPrintDoc(ByVal MyPrintDocument As System.Drawing.Printing.PrintDocument)

        MyPrintDocument.PrinterSettings.DefaultPageSettings.Landscape = False
        MyPrintDocument.DocumentName = TheProgram & "_report"
        MyPrintDocument.OriginAtMargins = True
        MyPrintDocument.PrinterSettings.DefaultPageSettings.Margins.Left = 100
        MyPrintDocument.PrinterSettings.DefaultPageSettings.Margins.Right = 100
        MyPrintDocument.PrinterSettings.DefaultPageSettings.Margins.Top = 100
        MyPrintDocument.PrinterSettings.DefaultPageSettings.Margins.Bottom = 100

        If Len(gstrReportPrinter) Then
            Try
                MyPrintDocument.PrinterSettings.PrinterName = gstrReportPrinter
            Catch ex As Exception
                MessageBox.Show("Error: " & ex.Message & "when setting printer for report as " & gstrReportPrinter & ". If that is not a valid printer please set the default using the Preferences dialog.")
            End Try
            ' An invalid printer falls back to the default (empty name), and the stored name is
            ' cleared so later reports also use the default.
            If MyPrintDocument.PrinterSettings.IsValid = False Then
                MyPrintDocument.PrinterSettings.PrinterName = ""
                gstrReportPrinter = ""
            End If
        Else
        End If


    End Sub
End Module
