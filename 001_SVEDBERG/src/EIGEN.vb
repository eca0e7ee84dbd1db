Option Strict Off
Option Explicit On

Imports System.Math

Module EIGEN
    ''' <summary>
    ''' Eigenvalues and eigenvectors of the symmetric matrix a(0..n, 0..n) by cyclic Jacobi
    ''' rotations; a is used as work space. On return d holds the eigenvalues, largest first, and
    ''' column j of v the unit eigenvector of d(j). sweeps brings the most sweeps allowed and takes
    ''' back the number made; goodSign is True when every eigenvalue is positive.
    ''' </summary>
    Public Sub CyclicJacobi(ByVal a(,) As Single, ByVal n As Integer, ByVal d() As Single, ByVal v(,) As Single, ByRef sweeps As Integer, ByRef goodSign As Boolean)
        Dim m(n, n), e(n, n) As Double
        Dim i, j, k, p, q, sweep As Integer
        Dim off, diagsq, theta, t, c, s, x, y As Double

        For i = 0 To n
            For j = 0 To n
                m(i, j) = a(i, j)
            Next
            e(i, i) = 1
        Next
        For sweep = 0 To sweeps - 1
            off = 0 : diagsq = 0
            For p = 0 To n
                diagsq += m(p, p) ^ 2
                For q = p + 1 To n
                    off += m(p, q) ^ 2
                Next
            Next
            If off <= 1.0E-30 * diagsq Then Exit For
            For p = 0 To n - 1
                For q = p + 1 To n
                    If m(p, q) <> 0 Then
                        ' The rotation in the (p, q) plane that zeroes m(p, q).
                        theta = (m(q, q) - m(p, p)) / (2 * m(p, q))
                        t = 1 / (Abs(theta) + Sqrt(theta * theta + 1))
                        If theta < 0 Then t = -t
                        c = 1 / Sqrt(t * t + 1) : s = t * c
                        For k = 0 To n
                            x = m(k, p) : y = m(k, q)
                            m(k, p) = c * x - s * y : m(k, q) = s * x + c * y
                        Next
                        For k = 0 To n
                            x = m(p, k) : y = m(q, k)
                            m(p, k) = c * x - s * y : m(q, k) = s * x + c * y
                            x = e(k, p) : y = e(k, q)
                            e(k, p) = c * x - s * y : e(k, q) = s * x + c * y
                        Next
                    End If
                Next
            Next
        Next
        sweeps = sweep

        ' Largest eigenvalue first, each with its vector.
        Dim order(n) As Integer
        Dim vals(n) As Double
        For i = 0 To n
            order(i) = i : vals(i) = -m(i, i)
        Next
        Array.Sort(vals, order)
        goodSign = True
        For j = 0 To n
            d(j) = CSng(m(order(j), order(j)))
            If d(j) <= 0 Then goodSign = False
            For i = 0 To n
                v(i, j) = CSng(e(i, order(j)))
            Next
        Next
    End Sub
End Module
