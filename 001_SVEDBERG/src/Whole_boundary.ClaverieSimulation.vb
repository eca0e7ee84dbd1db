Imports System.Math
Partial Module Whole_boundary

    ''' <summary>
    ''' Claverie simulation of a sedimentation velocity run: the Lamm equation
    ''' dc/dt = (1/r) d/dr [r D dc/dr - s w^2 r^2 c] is solved by linear finite elements on numpts
    ''' nodes from the meniscus to the cell base (no flux through either end), stepped in time by
    ''' Crank-Nicolson with CalcInterval seconds per step, starting from LoadC everywhere. s is in
    ''' svedbergs and falls with concentration as S / (1 + cdep c); D is in Fick units (1e-7 cm2/s).
    ''' Returns the scans as TransferClavData takes them: column 0 holds numpts radii from Inner to
    ''' Outer, column k the concentrations of scan k (zero inside the meniscus); etime(k - 1) is the
    ''' time of scan k, Start + (k - 1) * Interval seconds.
    ''' </summary>
    Public Function ClaverieSimulation(ByVal p As ClaverieSet, ByRef etime() As Single) As Single(,)
        Dim n As Integer = p.numpts
        Dim CData(n - 1, p.NumSets) As Single
        Dim r(n - 1), c(n - 1), rhs(n - 1), lo(n - 1), di(n - 1), up(n - 1) As Double
        Dim w2 As Double = (PI * p.RPM / 30) ^ 2
        Dim D As Double = p.D * 0.0000001
        Dim h As Double = (p.Outer - p.Meniscus) / (n - 1)
        Dim dt As Double = IIf(p.CalcInterval > 0, p.CalcInterval, 1)
        Dim t, tNext, stepT As Double
        Dim i, k, q As Integer
        ReDim etime(p.NumSets - 1)
        For i = 0 To n - 1
            r(i) = p.Meniscus + i * h
            c(i) = p.LoadC
        Next
        For k = 1 To p.NumSets
            tNext = p.Start + (k - 1) * p.Interval
            etime(k - 1) = CSng(tNext)
            Do While t < tNext - 0.000001
                stepT = Min(dt, tNext - t)
                ' Element matrices by two-point Gauss quadrature: mass r phi_i phi_j and transport
                ' r D phi_i' phi_j' - s w2 r^2 phi_j phi_i'.
                For i = 0 To n - 1
                    lo(i) = 0 : di(i) = 0 : up(i) = 0 : rhs(i) = 0
                Next
                Dim M(1, 1), A(1, 1) As Double
                For i = 0 To n - 2
                    Dim sEl As Double = p.S * 0.0000000000001 / (1 + p.cdep * 0.5 * (c(i) + c(i + 1)))
                    Array.Clear(M, 0, 4) : Array.Clear(A, 0, 4)
                    For q = 0 To 1
                        Dim xi As Double = 0.5 + IIf(q = 0, -0.5, 0.5) / Sqrt(3)
                        Dim rq As Double = r(i) + xi * h
                        Dim phi() As Double = {1 - xi, xi}
                        Dim dphi() As Double = {-1 / h, 1 / h}
                        For a1 As Integer = 0 To 1
                            For b1 As Integer = 0 To 1
                                M(a1, b1) += 0.5 * h * rq * phi(a1) * phi(b1)
                                A(a1, b1) += 0.5 * h * (rq * D * dphi(a1) * dphi(b1) - sEl * w2 * rq * rq * phi(b1) * dphi(a1))
                            Next
                        Next
                    Next
                    di(i) += M(0, 0) + 0.5 * stepT * A(0, 0)
                    up(i) += M(0, 1) + 0.5 * stepT * A(0, 1)
                    lo(i + 1) += M(1, 0) + 0.5 * stepT * A(1, 0)
                    di(i + 1) += M(1, 1) + 0.5 * stepT * A(1, 1)
                    rhs(i) += (M(0, 0) - 0.5 * stepT * A(0, 0)) * c(i) + (M(0, 1) - 0.5 * stepT * A(0, 1)) * c(i + 1)
                    rhs(i + 1) += (M(1, 0) - 0.5 * stepT * A(1, 0)) * c(i) + (M(1, 1) - 0.5 * stepT * A(1, 1)) * c(i + 1)
                Next
                ' Tridiagonal solve (Thomas algorithm).
                For i = 1 To n - 1
                    Dim f As Double = lo(i) / di(i - 1)
                    di(i) -= f * up(i - 1)
                    rhs(i) -= f * rhs(i - 1)
                Next
                c(n - 1) = rhs(n - 1) / di(n - 1)
                For i = n - 2 To 0 Step -1
                    c(i) = (rhs(i) - up(i) * c(i + 1)) / di(i)
                Next
                t += stepT
            Loop
            ' The scan is read on numpts radii from Inner to Outer, by linear interpolation.
            For i = 0 To n - 1
                Dim rr As Double = p.Inner + i * (p.Outer - p.Inner) / (n - 1)
                CData(i, 0) = CSng(rr)
                If rr >= p.Meniscus Then
                    Dim j As Integer = Min(n - 2, CInt(Floor((rr - p.Meniscus) / h)))
                    Dim fr As Double = (rr - r(j)) / h
                    CData(i, k) = CSng(c(j) + fr * (c(j + 1) - c(j)))
                End If
            Next
        Next
        Return CData
    End Function

End Module
