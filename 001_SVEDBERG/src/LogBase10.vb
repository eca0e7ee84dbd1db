' Rounds Single values to a number of significant figures or decimal places. LOG10 returns -40 for
' zero or negative input, so every significant-figure routine still gets a finite scale for zero
' and gives 0. Each one sets decade = 10^(Int(log10|x|) - Places + 1), turns x into a whole count
' of decades and multiplies back. If that conversion overflows, it returns x unchanged.
Option Strict Off
Option Explicit On

Imports System.Math

Module LogBase10
    Const Logof10Inv As Double = 0.4342945

    Public Function LOG10(ByRef x As Single) As Single
        'LOG10 is the same number as:
        ' Natural_Log(x)*Logof10Inv
        If x > 0 Then
            LOG10 = CSng(Log10(x))
        Else
            LOG10 = -40
        End If

    End Function
    Public Sub RoundPlaces(ByRef x As Single, ByRef Places As Integer, ByRef y As Single, ByRef Digits As Long, ByRef decade As Single)

        Try
            ' Example: x = 1234.5, Places 3 gives Int(3.09) = 3, decade 10, Digits 123, y 1230.
            decade = CSng(10 ^ (Int(LOG10(Math.Abs(x))) - Places + 1))
            ' CLng rounds halves to even: x = 125, Places 2 gives 12.5, then 12, so y is 120.
            Digits = CLng(x / decade)
            y = Digits * decade

        Catch ex As Exception
            y = x
        End Try


    End Sub
    Public Sub RoundDown(ByRef x As Single, ByRef Places As Integer, ByRef y As Single, ByRef Digits As Integer, ByRef decade As Single)

        Try
            decade = CSng(10 ^ (Int(LOG10(Math.Abs(x))) - Places + 1))
            ' Int rounds toward negative infinity; beyond 32767 either way, as with Places 5 and x = 50000,
            ' CShort throws and y keeps x.
            Digits = CShort(Int(x / decade))
            y = Digits * decade

        Catch ex As Exception
            y = x
        End Try


    End Sub
    Public Sub RoundUp(ByRef x As Single, ByRef Places As Integer, ByRef y As Single, ByRef Digits As Integer, ByRef decade As Single)

        Try
            decade = CSng(10 ^ (Int(LOG10(Math.Abs(x))) - Places + 1))
            ' The 0.4999999 added before CShort's nearest rounding pushes up any fraction above
            ' about 0.0000001: 1231 with Places 3 gives 123.6, then 124, so y is 1240.
            Digits = CShort(x / decade + 0.4999999)
            y = Digits * decade

        Catch ex As Exception
            y = x
        End Try


    End Sub
    Function Rounded(ByRef X As Single, ByRef Places As Short) As Single
        Dim decade As Double
        Dim Digits As Integer

        Try
            decade = 10 ^ (Int(LOG10(Math.Abs(X))) - Places + 1)
            ' Example: X = 0.012345, Places 2 gives Int(-1.91) = -2, decade 0.001, Digits 12,
            ' result 0.012.
            Digits = CInt(X / decade)
            Rounded = CSng(Digits * decade)

        Catch ex As Exception
            Rounded = X
        End Try

    End Function

    Function RoundedDecimals(ByRef X As Single, ByRef Places As Short) As Single
        Dim decade As Double
        Dim Digits As Integer

        Try
            ' Here Places counts decimals, not significant figures: 3.14159 with Places 2 gives
            ' 314, then 3.14.
            decade = CDbl(10 ^ Places)
            Digits = CInt(X * decade)

            RoundedDecimals = CSng(Digits / decade)
        Catch ex As Exception
            RoundedDecimals = X
        End Try

    End Function
End Module
