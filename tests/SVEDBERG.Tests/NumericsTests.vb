''' <summary>
''' Checks numeric helpers against answers worked by hand. MatInvD overwrites its matrix with the
''' inverse and returns True for a singular one. CyclicJacobi gives eigenvalues largest first, with
''' the eigenvectors in the matching columns. ColorFromAhsb maps hues 0, 120 and 240 at full
''' saturation and half brightness to pure red, green and blue, keeping alpha.
''' </summary>
Public Class NumericsTests
    <Fact>
    Public Sub MatInvD_InvertsInPlace()
        ' The determinant is 4, so entry (0,0) of the inverse is its cofactor 2·2 - 1 = 3, divided
        ' by 4: 0.75.
        Dim a(,) As Double = {{2, -1, 0}, {-1, 2, -1}, {0, -1, 2}}
        Dim inverse(,) As Double = {{0.75, 0.5, 0.25}, {0.5, 1, 0.5}, {0.25, 0.5, 0.75}}
        Assert.False(MatInv.MatInvD(a))
        For i = 0 To 2
            For j = 0 To 2
                Assert.Equal(inverse(i, j), a(i, j), 12)
            Next
        Next
    End Sub

    <Fact>
    Public Sub MatInvD_ReportsSingular()
        ' In the first matrix row 3 = 2·row 2 - row 1; in the second, row 2 is twice row 1.
        Assert.True(MatInv.MatInvD(New Double(,) {{1, 2, 3}, {4, 5, 6}, {7, 8, 9}}))
        Assert.True(MatInv.MatInvD(New Double(,) {{1, 2}, {2, 4}}))
    End Sub

    <Fact>
    Public Sub CyclicJacobi_FindsEigenpairsLargestFirst()
        ' The upper-left block has eigenvalues 3 and 1, with vectors (1,1)/√2 and (1,-1)/√2; 5
        ' stands alone on the third axis.
        Dim m(,) As Single = {{2, 1, 0}, {1, 2, 0}, {0, 0, 5}}
        Dim values(2) As Single, vectors(2, 2) As Single, sweeps As Integer = 50, goodSign As Boolean
        EIGEN.CyclicJacobi(m, 2, values, vectors, sweeps, goodSign)
        Assert.Equal(New Single() {5, 3, 1}, values.Select(Function(v) CSng(Math.Round(v, 5))).ToArray())
        Dim r As Single = CSng(Math.Sqrt(0.5))
        Dim expected(,) As Single = {{0, r, r}, {0, r, -r}, {1, 0, 0}}
        For j = 0 To 2
            ' An eigenvector's sign is free: compare with the sign of its largest component.
            Dim sign As Single = If(vectors(0, j) + vectors(2, j) < 0, -1, 1)
            For i = 0 To 2
                Assert.Equal(expected(i, j), sign * vectors(i, j), 5)
            Next
        Next
        Assert.True(goodSign)
    End Sub

    <Fact>
    Public Sub ColorFromAhsb_PureHues()
        Assert.Equal(Color.FromArgb(255, 255, 0, 0).ToArgb(), ConvertColors.ColorFromAhsb(255, 0, 1, 0.5).ToArgb())
        Assert.Equal(Color.FromArgb(255, 0, 255, 0).ToArgb(), ConvertColors.ColorFromAhsb(255, 120, 1, 0.5).ToArgb())
        Assert.Equal(Color.FromArgb(128, 0, 0, 255).ToArgb(), ConvertColors.ColorFromAhsb(128, 240, 1, 0.5).ToArgb())
    End Sub
End Class
