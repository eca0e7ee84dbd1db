Public Class BoundsForm
    ''' <summary>
    ''' One row per parameter in use (not NotFittable, as on the guess page): RowParm holds the
    ''' ParmBounds index of the row. Bounds are in external units, the units CheckBounds tests.
    ''' </summary>
    Private RowParm() As Integer
    Private txtLower() As MyControls.FloatBox
    Private txtUpper() As MyControls.FloatBox

    Private Sub BoundsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim n As Integer = 0
        Dim lbl As Label
        With gfitCurrentFit
            ReDim RowParm(.MaxParms - 1), txtLower(.MaxParms - 1), txtUpper(.MaxParms - 1)
            For i = 0 To .MaxParms - 1
                If .ParmsFitted(i) <> NLLSQClass.ParmStatusEnum.NotFittable Then
                    RowParm(n) = i
                    txtLower(n) = NewBoundBox(Label2.Left - Panel1.Left - 4, n, .ParmBounds(i, 0))
                    txtUpper(n) = NewBoundBox(Label3.Left - Panel1.Left - 4, n, .ParmBounds(i, 1))
                    txtUpper(n).TabIndex += 1
                    lbl = New Label()
                    lbl.AutoSize = False
                    lbl.SetBounds(0, txtLower(n).Top, txtLower(n).Left - 6, txtLower(n).Height)
                    lbl.TextAlign = ContentAlignment.MiddleRight
                    lbl.Text = .ParmLabels(i)
                    If Len(.ParmUnits(i)) > 0 Then lbl.Text = lbl.Text & "  (" & .ParmUnits(i) & ")"
                    Panel1.Controls.Add(lbl)
                    ToolTip1.SetToolTip(txtLower(n), "Lowest value allowed for " & .ParmLabels(i) & " during the fit")
                    ToolTip1.SetToolTip(txtUpper(n), "Highest value allowed for " & .ParmLabels(i) & " during the fit")
                    n += 1
                End If
            Next i
        End With
        ' Enter steps from each box to the next, lower then upper, and from the last to Ok.
        For i = 0 To n - 1
            txtLower(i).NextControl = txtUpper(i)
            If i < n - 1 Then txtUpper(i).NextControl = txtLower(i + 1) Else txtUpper(i).NextControl = OkButton
        Next i
        ReDim Preserve RowParm(n - 1), txtLower(n - 1), txtUpper(n - 1)
    End Sub

    ''' <summary>
    ''' A box in row row under the heading at left. Sizes come from the headings and buttons as
    ''' the form's font scaled them.
    ''' </summary>
    Private Function NewBoundBox(ByVal left As Integer, ByVal row As Integer, ByVal bound As Single) As MyControls.FloatBox
        Dim box As New MyControls.FloatBox()
        box.FormatRounded = True
        box.SignificantFigures = 5
        box.TextAlign = HorizontalAlignment.Center
        box.SetBounds(left, 2 + row * OkButton.Height, Label3.Left - Label2.Left - 10, box.Height)
        box.TabIndex = 2 * row
        box.Value = bound
        ' The text first shown; a box left as shown keeps its bound unrounded.
        box.Tag = box.Text
        Panel1.Controls.Add(box)
        Return box
    End Function

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim i As Integer
        ' Only boxes whose text was changed are written into the fit's ParmBounds.
        For i = 0 To UBound(RowParm)
            If txtLower(i).Text <> CStr(txtLower(i).Tag) Then gfitCurrentFit.ParmBounds(RowParm(i), 0) = txtLower(i).Value
            If txtUpper(i).Text <> CStr(txtUpper(i).Tag) Then gfitCurrentFit.ParmBounds(RowParm(i), 1) = txtUpper(i).Value
        Next i
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' GetBounds puts the old bounds back when WasAborted is set.
        gfitCurrentFit.WasAborted = True
        Me.Close()
    End Sub
End Class
