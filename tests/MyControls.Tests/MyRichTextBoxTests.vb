Imports MyControls

Public Class MyRichTextBoxTests
    <Fact>
    Public Sub AppendTableLaysOutColumns()
        ' The table is three rows by three columns, with the first row as headers, and cell (2, 2)
        ' is left Nothing.
        Dim table(2, 2) As String
        table(0, 0) = "File Name" : table(0, 1) = "Min radius" : table(0, 2) = "Max radius"
        table(1, 0) = "00001.ip1" : table(1, 1) = "6.012" : table(1, 2) = "7.100"
        table(2, 0) = "00002.ip1" : table(2, 1) = "6.020"
        Using rtb As New MyRichTextBox()
            rtb.AppendTextLine("Scans:")
            rtb.AppendTable(table, True, True)
            ' Cells are joined by tabs and each row ends with a line feed. So the empty last cell
            ' leaves a trailing tab, and the split ends with an empty string.
            Assert.Equal({"Scans:", "File Name" & vbTab & "Min radius" & vbTab & "Max radius",
                          "00001.ip1" & vbTab & "6.012" & vbTab & "7.100", "00002.ip1" & vbTab & "6.020" & vbTab, ""}, rtb.Text.Split(ControlChars.Lf))
            ' The header row comes out bold and the data rows don't.
            rtb.Select(rtb.Text.IndexOf("File"), 4)
            Assert.True(rtb.SelectionFont.Bold)
            rtb.Select(rtb.Text.IndexOf("00001"), 5)
            Assert.False(rtb.SelectionFont.Bold)
        End Using
    End Sub
End Class
