' Supplies random numbers: Ran0 returns uniform values in [0, 1) from a 97-entry shuffle table
' filled from Rnd, GaussNoise turns pairs of them into normal deviates by the polar method, and
' RndSign gives a random -1 or 1.
Option Strict Off
Option Explicit On

Imports System.Math

Module RANDOM
    Public Function GaussNoise(ByRef idum As Short) As Single
        Dim v1, v2 As Single
        Dim r, fac As Single
        Dim DummySgl As Single
        Static gset As Single
        Static iset As Short

        ' Each pass yields two deviates; the second is cached in gset for the next call.
        If iset <> 0 Then
            iset = 0
            GaussNoise = gset
            Exit Function
        Else
            Do
                DummySgl = 2
                v1 = DummySgl * Ran0(idum) - 1
                DummySgl = 2
                v2 = DummySgl * Ran0(idum) - 1
                r = (v1 * v1) + (v2 * v2)
            Loop Until (r > 0 And r <= 1)
            fac = Sqrt(-2 * Log(r) / r)
            gset = v1 * fac
            iset = -1
            GaussNoise = v2 * fac
        End If

    End Function

    Public Function Ran0(ByRef idum As Integer) As Single
        Dim iy As Single
        Static ir(97) As Single
        Static IFF As Boolean
        Static dum As Single
        Dim DummyRnd As Single
        Dim j As Integer

        ' A negative idum or the first call reseeds, then idum becomes 1 so later calls skip this.
        If (idum < 0) Or (IFF = False) Then
            IFF = True
            iy = Abs(idum)
            idum = 1
            Randomize()
            For j = 1 To 97
                DummyRnd = Rnd()
            Next
            For j = 1 To 97
                ir(j) = Rnd()
            Next
            dum = Rnd()
        End If

        ' The previous output picks slot 1 to 97, which is returned and refilled.
        j = CInt(1 + Int(97 * dum))
        dum = ir(j)
        ir(j) = Rnd()
        Ran0 = dum
    End Function

    Public Function RndSign() As Integer
        Dim dum As Single = 2
        If (dum * Ran0(0) < 1) Then
            RndSign = -1
        Else
            RndSign = 1
        End If
    End Function

End Module
