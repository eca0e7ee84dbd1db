Option Strict Off
Option Explicit On

Imports System.Math

Module MatInv
    ''' <summary>
    ''' Inverts the square matrix a in place by Gauss-Jordan elimination with full pivoting.
    ''' Returns True, with a left part-way reduced, when a is singular.
    ''' </summary>
    Public Function MatInvD(ByVal a(,) As Double) As Boolean
        Dim n As Integer = UBound(a, 1) + 1
        Dim indxc(n - 1), indxr(n - 1), ipiv(n - 1), rowof(n - 1) As Integer
        Dim diag(n - 1) As Double
        Dim i, j, k, l, ll, irow, icol As Integer
        Dim big, dum, pivinv As Double

        For j = 0 To n - 1
            diag(j) = Abs(a(j, j)) : rowof(j) = j
        Next
        For i = 0 To n - 1
            big = 0
            For j = 0 To n - 1
                If ipiv(j) = 0 Then
                    For k = 0 To n - 1
                        If ipiv(k) = 0 AndAlso Abs(a(j, k)) >= big Then
                            big = Abs(a(j, k)) : irow = j : icol = k
                        End If
                    Next
                End If
            Next
            ' Singular: a zero pivot, or one at rounding level of the diagonal elements of its
            ' original row and column (for a normal matrix, a parameter fully determined by the
            ' others), whatever the scale of each parameter.
            If big = 0 OrElse big <= n * 0.00000000000001 * Sqrt(diag(rowof(irow)) * diag(icol)) Then Return True
            ipiv(icol) = 1
            If irow <> icol Then
                l = rowof(irow) : rowof(irow) = rowof(icol) : rowof(icol) = l
                For l = 0 To n - 1
                    dum = a(irow, l) : a(irow, l) = a(icol, l) : a(icol, l) = dum
                Next
            End If
            indxr(i) = irow : indxc(i) = icol
            pivinv = 1 / a(icol, icol)
            a(icol, icol) = 1
            For l = 0 To n - 1
                a(icol, l) *= pivinv
            Next
            For ll = 0 To n - 1
                If ll <> icol Then
                    dum = a(ll, icol)
                    a(ll, icol) = 0
                    For l = 0 To n - 1
                        a(ll, l) -= a(icol, l) * dum
                    Next
                End If
            Next
        Next
        ' Undo the column order the row interchanges gave the inverse.
        For l = n - 1 To 0 Step -1
            If indxr(l) <> indxc(l) Then
                For k = 0 To n - 1
                    dum = a(k, indxr(l)) : a(k, indxr(l)) = a(k, indxc(l)) : a(k, indxc(l)) = dum
                Next
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Puts into destination a copy of source of the same type and shape (Nothing for Nothing).
    ''' </summary>
    Public Sub ArrayClone(ByVal source As Array, ByRef destination As Array)
        If source Is Nothing Then
            destination = Nothing
        Else
            destination = CType(source.Clone(), Array)
        End If
    End Sub
End Module
