' Builds tab-separated text tables from the current fit or from the meniscus chart, and sends them
' either to a file the user picks or to the clipboard. CopyDataClip chooses a table by its flag
' and builds it into one string, row by row. For the long tables a CalcWait window shows progress,
' and the loop stops when the fit's WasAborted flag is raised. The string is then saved or copied,
' and the main form's cursor and enabled state are restored at the cleanup label. The two S20w
' routines call the same pair of setup routines, and CountScans counts the included, named scans
' in gscnCurrentScans.
Imports System.Windows.Forms.Form
Imports System.Windows.Forms
Imports Gigasoft.ProEssentials.Enums
Imports System.IO
Imports System.Math
Imports LarcomAndYoung.Windows.Forms

Partial Module Whole_boundary

    ''' <summary>
    ''' Does exactly what ConvertToS20w does: it calls EstablishLabels and then SetScaleTable, in
    ''' that order.
    ''' </summary>
    Public Sub ConvertFromS20w()
        EstablishLabels()
        SetScaleTable()
    End Sub

    Public Sub ConvertToS20w()
        EstablishLabels()
        SetScaleTable()
    End Sub

    ''' <summary>
    ''' Builds the table chosen by flag into strTemp, then writes it to a file if blnWrite is True
    ''' or puts it on the clipboard if it is False. The flag is passed ByRef but is only read here.
    ''' </summary>
    Public Sub CopyDataClip(ByRef flag As Short, ByVal blnWrite As Boolean)

        Dim line, strTemp As String
        Dim lines() As String
        ' Gives two fixed decimals, up to five more optional ones, and a signed exponent. For
        ' example, 12345.678 is written as 1.23457E+4.
        Dim ten_thousand As String = "0.00###E+0"
        ' Adds digit grouping for the row and column counts shown in the wait window. For example,
        ' 1234567 is shown as 1,234,567.
        Dim ten_groups As String = "#,###,###,##0"
        Dim tabstr As String = Chr(9)
        Dim crlfstr As String = Chr(13) & Chr(10)
        Dim textfilename As String = ""
        Dim j, k, n As Integer
        Dim i As Integer
        Dim ncsize As Integer
        ' ci holds one amplitude per species, at indexes 0 to 5, so case 6 relies on NumSpecies
        ' being at most six.
        Dim ci(5), onorm As Single
        Dim WaitWindow As CalcWait
        Dim m_Progress As Integer
        ' The window is created before the Try so that the Catch block, the normal path and the
        ' cleanup label can all close or dispose it.
        WaitWindow = New CalcWait

        line = ""
        strTemp = ""
        textfilename = ""
        Try
            gfrmMainForm.Cursor = Cursors.WaitCursor
            ' Flags 0, 1, 2 and 7, and any value not listed, build nothing. strTemp and
            ' textfilename then stay empty, but the save or copy step below still runs.
            Select Case flag
                Case 0  'no longer supported
                Case 1  'loading
                Case 2  'no longer supported
                Case 3      ' export X\Y pairs raw
                    WaitWindow.TextBox1.Text = "Creating table with " + Format(gfitCurrentFit.MaxCount, ten_groups) + " rows and " + Format(2 * gfitCurrentFit.NSets, ten_groups) + " columns..."
                    WaitWindow.Show()
                    WaitWindow.Refresh()
                    ' Rows follow the first dimension of X and sets follow the second, so each set
                    ' adds one X column and one Y column to the row.
                    For j = 0 To UBound(gfitCurrentFit.X, 1)
                        line = ""
                        For k = 0 To UBound(gfitCurrentFit.X, 2)
                            If k > 0 Then line = line & tabstr
                            ' A point equal to this value gets a single tab instead of a value
                            ' pair. Together with the separator tab, that leaves two empty cells,
                            ' so the columns of later sets stay aligned.
                            If gfitCurrentFit.X(j, k) = -3.4E+38F Then
                                line = line & tabstr
                            Else
                                line = line & Format(gfitCurrentFit.X(j, k), ten_thousand) & tabstr &
                                Format(gfitCurrentFit.Y(j, k), ten_thousand)
                            End If
                        Next k
                        line = line & crlfstr
                        ' The whole table is kept in memory in strTemp until the save or copy
                        ' step.
                        strTemp = strTemp & line
                        ' Message pumping, the abort check and the progress update run on every
                        ' row whose index is not a multiple of 100.
                        If ((j Mod 100) <> 0) Then
                            System.Windows.Forms.Application.DoEvents()
                            If gfitCurrentFit.WasAborted Then
                                WaitWindow.Close()
                                gfitCurrentFit.WasAborted = False
                                ' An aborted export jumps past the save and copy steps, so nothing
                                ' is written or copied.
                                GoTo cleanup
                            End If
                            ' MaxCount is taken as the row total. For example, j = 49 with
                            ' MaxCount = 200 gives 100 * 50 / 200 = 25 percent.
                            m_Progress = CInt(100 * ((j + 1) / gfitCurrentFit.MaxCount))
                            WaitWindow.ProgressBar1.Value = m_Progress
                            WaitWindow.ProgressBar1.Refresh()
                        End If
                    Next j
                    textfilename = "fit_data"
                Case 4      ' export x\spy pairs scaled, not retentate
                    WaitWindow.TextBox1.Text = "Creating table with " + Format(gfitCurrentFit.MaxCount, ten_groups) + " rows and " + Format(2 * gfitCurrentFit.NSets, ten_groups) + " columns..."
                    WaitWindow.Show()
                    WaitWindow.Refresh()
                    For j = 0 To UBound(gfitCurrentFit.X, 1)
                        line = ""
                        For k = 0 To UBound(gfitCurrentFit.X, 2)
                            If k > 0 Then line = line & tabstr
                            If gfitCurrentFit.X(j, k) = -3.4E+38F Then
                                line = line & tabstr
                            Else
                                ' Same layout as the raw export, but the second cell of each pair
                                ' is YFit instead of Y.
                                line = line & Format(gfitCurrentFit.X(j, k), ten_thousand) & tabstr _
                                & Format(gfitCurrentFit.YFit(j, k), ten_thousand)
                            End If
                        Next k
                        line = line & crlfstr
                        strTemp = strTemp & line
                        If ((j Mod 100) <> 0) Then
                            System.Windows.Forms.Application.DoEvents()
                            If gfitCurrentFit.WasAborted Then
                                WaitWindow.Close()
                                gfitCurrentFit.WasAborted = False
                                GoTo cleanup
                            End If
                            m_Progress = CInt(100 * ((j + 1) / gfitCurrentFit.MaxCount))
                            WaitWindow.ProgressBar1.Value = m_Progress
                            WaitWindow.ProgressBar1.Refresh()
                        End If
                    Next j
                    textfilename = "fit_function"
                Case 5      ' export x/resid pairs scaled, not retentate
                    ' CalcResiduals(False) runs before the loop so that the Resid values it reads
                    ' come from that call.
                    gfitCurrentFit.CalcResiduals(False)
                    WaitWindow.TextBox1.Text = "Creating table with " + Format(gfitCurrentFit.MaxCount, "") + " rows and " + Format(2 * gfitCurrentFit.NSets, "") + " columns..."
                    WaitWindow.Show()
                    WaitWindow.Refresh()
                    For j = 0 To UBound(gfitCurrentFit.X, 1)
                        line = ""
                        For k = 0 To UBound(gfitCurrentFit.X, 2)
                            If k > 0 Then line = line & tabstr
                            If gfitCurrentFit.X(j, k) = -3.4E+38F Then
                                line = line & tabstr
                            Else
                                ' Same layout again, with Resid as the second cell of each pair.
                                line = line & Format(gfitCurrentFit.X(j, k), ten_thousand) & tabstr _
                                & Format(gfitCurrentFit.Resid(j, k), ten_thousand)
                            End If
                        Next k
                        line = line & crlfstr
                        strTemp = strTemp & line
                        If ((j Mod 100) <> 0) Then
                            System.Windows.Forms.Application.DoEvents()
                            If gfitCurrentFit.WasAborted Then
                                WaitWindow.Close()
                                gfitCurrentFit.WasAborted = False
                                GoTo cleanup
                            End If
                            m_Progress = CInt(100 * ((j + 1) / gfitCurrentFit.MaxCount))
                            WaitWindow.ProgressBar1.Value = m_Progress
                            WaitWindow.ProgressBar1.Refresh()
                        End If
                    Next j
                    textfilename = "residuals"
                Case 6      ' export contributions of species
                    ' In fraction mode, Parms(0) gives the total amplitude and each later species
                    ' is that total scaled by Exp(Parms(3j)). Species 0 keeps whatever is left.
                    ' For example, Parms(0) = 0 and Parms(3) = ln 0.25 give ci(1) = 0.25 and ci(0)
                    ' = 1 - 0.25 = 0.75.
                    If gfitCurrentFit.FitFractions Then
                        ci(0) = Exp(gfitCurrentFit.Parms(0))
                        For j = 1 To gfitCurrentFit.NumSpecies - 1
                            ci(j) = Exp(gfitCurrentFit.Parms(3 * (j) + 0) + gfitCurrentFit.Parms(0))
                            ci(0) = ci(0) - ci(j)
                        Next j
                    Else
                        ' Otherwise each species has its own log amplitude, read every third
                        ' parameter: Parms(0), Parms(3), Parms(6) and so on.
                        For j = 0 To gfitCurrentFit.NumSpecies - 1
                            ci(j) = Exp(gfitCurrentFit.Parms(3 * (j) + 0))
                        Next j
                        ' Only the first species can be made negative, and only in this mode.
                        If gfitCurrentFit.Species1Negative Then ci(0) = -ci(0)
                    End If
                    WaitWindow.TextBox1.Text = "Creating table with " + Format(CLng(gfitCurrentFit.NSets) * CLng(gfitCurrentFit.MaxCount), ten_groups) + " rows and " + Format(gfitCurrentFit.NumSpecies + 3, "") + " columns..."
                    WaitWindow.Show(gfrmCurrentfrmMain)
                    WaitWindow.Refresh()
                    ' Each set's rows are gathered in their own string and then appended to
                    ' strTemp, so the output lists all rows of set 1, then all rows of set 2, and
                    ' so on.
                    ReDim lines(gfitCurrentFit.NSets - 1)
                    For n = 0 To gfitCurrentFit.NSets - 1
                        For j = 0 To UBound(gfitCurrentFit.X, 1)
                            ' Each row starts with the 1-based set number, then X and YFit
                            ' multiplied by their scale factors. The empty-point value is not
                            ' checked here.
                            line = Format(n + 1, "") & tabstr & Format(gfitCurrentFit.XScaleFactor * gfitCurrentFit.X(j, n), ten_thousand) & tabstr & Format(gfitCurrentFit.YFit(j, n) * gfitCurrentFit.YScaleFactor, ten_thousand)
                            ' This is a linear weight in X applied to every species. For example,
                            ' Parms(21) = 0.1 and X = 7.5 give onorm = 1 + 0.1 * 1 = 1.1.
                            onorm = CSng(1 + gfitCurrentFit.Parms(21) * (gfitCurrentFit.X(j, n) - 6.5))
                            For i = 0 To gfitCurrentFit.NumSpecies - 1
                                ' Each species column is its weight times ci times the species
                                ' profile, in Y scale units. Added together, these are the species
                                ' contributions at that point.
                                line = line & tabstr & Format(onorm * ci(i) * gfitCurrentFit.Species(j, n, i) * gfitCurrentFit.YScaleFactor, ten_thousand)
                            Next i
                            line = line & crlfstr
                            lines(n) += line
                        Next j
                        strTemp = strTemp & lines(n)
                        ' In this case the abort check and the progress update run once per set,
                        ' not once per row.
                        System.Windows.Forms.Application.DoEvents()
                        If gfitCurrentFit.WasAborted Then
                            WaitWindow.Close()
                            gfitCurrentFit.WasAborted = False
                            GoTo cleanup
                        End If
                        ' Progress counts sets. For example, after set 3 of 4 it shows 75 percent.
                        m_Progress = CInt(100 * ((n + 1) / gfitCurrentFit.NSets))
                        WaitWindow.ProgressBar1.Value = m_Progress
                        WaitWindow.ProgressBar1.Refresh()
                    Next n
                    textfilename = "species"
                Case 8      ' export scan data from current dataset
                    ' Both arrays are sized to hold every point of every subset, one subset after
                    ' another, so each PEvget call fills one whole array.
                    Dim FileColX(gfrmCurrentfrmMain.graSetMeniscus.PeData.Points * gfrmCurrentfrmMain.graSetMeniscus.PeData.Subsets - 1) As Single
                    Dim FileColY(gfrmCurrentfrmMain.graSetMeniscus.PeData.Points * gfrmCurrentfrmMain.graSetMeniscus.PeData.Subsets - 1) As Single
                    Dim dataindex As Integer
                    ' The two PEvget calls copy the chart object's values into FileColX and
                    ' FileColY.
                    Gigasoft.ProEssentials.Api.PEvget(gfrmCurrentfrmMain.graSetMeniscus.PeSpecial.HObject, 2135, FileColX)
                    Gigasoft.ProEssentials.Api.PEvget(gfrmCurrentfrmMain.graSetMeniscus.PeSpecial.HObject, 2140, FileColY)
                    ncsize = gfrmCurrentfrmMain.graSetMeniscus.PeData.Points
                    WaitWindow.TextBox1.Text = "Creating table with " + Format(ncsize, "") + " rows and " + Format(2 * gfrmCurrentfrmMain.graSetMeniscus.PeData.Subsets, "") + " columns..."
                    WaitWindow.Show()
                    WaitWindow.Refresh()
                    For j = 0 To gfrmCurrentfrmMain.graSetMeniscus.PeData.Points - 1
                        line = ""
                        For k = 0 To gfrmCurrentfrmMain.graSetMeniscus.PeData.Subsets - 1
                            ' Subset k starts at k * Points in the flat arrays. For example, with
                            ' 500 points, row 3 of subset 2 is at index 1003.
                            dataindex = j + k * (ncsize)
                            If k > 0 Then line = line & tabstr
                            If FileColX(dataindex) = -3.4E+38F Then
                                line = line & tabstr
                            Else
                                line = line & Format(FileColX(dataindex), "") & tabstr & Format(FileColY(dataindex), "")
                            End If
                        Next k
                        line = line & crlfstr
                        strTemp = strTemp & line
                        ' This loop has no DoEvents and no abort check, so the window only
                        ' repaints its progress bar.
                        If ((j Mod 100) <> 0) Then
                            WaitWindow.ProgressBar1.Value = CInt(100 * ((j + 1) / gfrmCurrentfrmMain.graSetMeniscus.PeData.Points))
                            WaitWindow.ProgressBar1.Refresh()
                        End If
                    Next j
                    textfilename = "scan_data"
                Case 97
                    ' One value per line.
                    For j = 0 To UBound(gfitCurrentFit.RIN, 1)
                        strTemp = strTemp & Format(gfitCurrentFit.RIN(j), "") & crlfstr
                    Next j
                    textfilename = "RIN"
                Case 98
                    ' Two tab-separated columns, taken from the two columns of TIN.
                    For j = 0 To UBound(gfitCurrentFit.TIN, 1)
                        strTemp = strTemp & Format(gfitCurrentFit.TIN(j, 0), "") & tabstr & Format(gfitCurrentFit.TIN(j, 1), "") & crlfstr
                    Next j
                    textfilename = "TIN"
                Case 99
                    ' Writes PPt as a matrix, with tabs between columns and CRLF after each row.
                    For j = 0 To UBound(gfitCurrentFit.PPt, 1)
                        For k = 0 To UBound(gfitCurrentFit.PPt, 2)
                            If k > 0 Then strTemp = strTemp & tabstr
                            strTemp = strTemp & Format(gfitCurrentFit.PPt(j, k), "")
                        Next k
                        strTemp = strTemp & crlfstr
                    Next j
                    textfilename = "PPt matrix"
                Case 7  'no longer supported
            End Select
        Catch ex As Exception
            ' Any failure while building the table ends the export here and restores the cursor
            ' and form state. The cleanup label is not used on this path.
            MsgBox("Error - '" & Err.Description & "' during data export. Aborting...", MsgBoxStyle.Exclamation, TheProgram)
            gfrmMainForm.Cursor = Cursors.Default
            gfrmMainForm.Enabled = True
            WaitWindow.Close()
            WaitWindow.Dispose()
            Exit Sub
        End Try

        ' The wait window is closed before the file dialog or the clipboard step, so it does not
        ' stay on screen during them.
        WaitWindow.Close()
        WaitWindow.Dispose()
        gfrmMainForm.Activate()

        If blnWrite Then
            Dim wcpath As New Windows.Forms.SaveFileDialog
            Dim f_id As Integer
            wcpath.Title() = TheProgram + " - Save Data as ASCII Text"
            wcpath.DefaultExt = ".DAT"
            wcpath.Filter() = "DAT files (*.DAT)|*.DAT|text files (*.txt)|*.txt|all files (*.*)|*.*"
            wcpath.FilterIndex = 1
            wcpath.ValidateNames = True
            wcpath.AddExtension = True
            wcpath.FileName = textfilename
            wcpath.OverwritePrompt() = True
            ' The starting folder is the saved fit's folder if the fit was saved. Otherwise it is
            ' the data folder when fits are stored with scans, then SaveToDir if it is not empty,
            ' and the data folder as the last choice.
            If (gfitCurrentFit.WasSaved) Then
                wcpath.InitialDirectory = IO.Path.GetDirectoryName(gfitCurrentFit.SavedFileName)
            Else
                If StoreFitWithScans Then
                    wcpath.InitialDirectory = gfitCurrentFit.DataFromDirectory
                Else
                    If SaveToDir <> "" Then
                        wcpath.InitialDirectory = SaveToDir
                    Else
                        wcpath.InitialDirectory = gfitCurrentFit.DataFromDirectory
                    End If
                End If
            End If
            If wcpath.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                f_id = FreeFile()
                Try
                    ' The old file is deleted first because opening in Binary mode does not
                    ' shorten an existing file. Without this, a shorter export would leave old
                    ' bytes at the end.
                    IO.File.Delete(wcpath.FileName)
                    FileOpen(f_id, wcpath.FileName, OpenMode.Binary)
                Catch ex As Exception
                    MsgBox("Cannot open file " + wcpath.FileName + " for writing. Aborting...", MsgBoxStyle.Exclamation, TheProgram)
                    GoTo cleanup
                End Try
                Try
                    gfrmMainForm.Cursor = Cursors.WaitCursor
                    ' The whole table is written in one call.
                    FilePut(f_id, strTemp)
                Catch ex As Exception
                    MsgBox("Error - '" & Err.Description & "' during text write operation. Aborting...", MsgBoxStyle.Exclamation, TheProgram)
                    gfrmMainForm.Cursor = Cursors.Default
                    FileClose(f_id)
                    GoTo cleanup
                End Try
                FileClose(f_id)
            End If
        Else
            Try
                Dim myData As New DataObject
                ' The table is stored as plain text so that other programs can paste it.
                myData.SetData(DataFormats.Text, strTemp)
                Clipboard.SetDataObject(myData)
            Catch ex As Exception
                MsgBox("Error - '" & Err.Description & "' during text copy to Clipboard. Aborting...", MsgBoxStyle.Exclamation, TheProgram)
            End Try
            Beep()
        End If

cleanup:
        ' All exits except the Catch above pass through here, so the main form always gets back
        ' its default cursor and is enabled again.
        If WaitWindow IsNot Nothing Then WaitWindow.Dispose()
        gfrmMainForm.Cursor = Cursors.Default
        gfrmMainForm.Enabled = True

    End Sub

    ''' <summary>
    ''' Counts the scan slots from 0 to MaxScans - 1 that are marked as included and whose name is
    ''' not blank after trimming.
    ''' </summary>
    Public Function CountScans() As Short

        Dim j As Integer
        Dim n As Integer

        n = 0
        For j = 0 To gscnCurrentScans.MaxScans - 1
            ' VB's And evaluates both sides, so the name is checked even for slots that are not
            ' included.
            If gscnCurrentScans.ScansIncluded(j) And Len(Trim(gscnCurrentScans.ScanList(j))) > 0 Then n = n + 1
        Next j
        CountScans = CShort(n)
    End Function
End Module
