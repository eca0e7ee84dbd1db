Option Strict Off
Option Explicit On

Module ConvertColors
    ''' <summary>
    ''' The colour of hue h (degrees; 0 red, 120 green, 240 blue), saturation s and lightness l
    ''' (0 to 1; 0.5 is the full colour), with alpha a (0 to 255).
    ''' </summary>
    Public Function ColorFromAhsb(ByVal a As Integer, ByVal h As Single, ByVal s As Single, ByVal l As Single) As Color
        Dim q As Double = If(l < 0.5, l * (1 + s), l + s - l * s)
        Dim p As Double = 2 * l - q
        Dim hk As Double = h / 360.0
        Return Color.FromArgb(a, HueToChannel(p, q, hk + 1 / 3.0), HueToChannel(p, q, hk), HueToChannel(p, q, hk - 1 / 3.0))
    End Function

    Private Function HueToChannel(ByVal p As Double, ByVal q As Double, ByVal t As Double) As Integer
        Dim v As Double
        t -= Math.Floor(t)
        If t < 1 / 6.0 Then
            v = p + (q - p) * 6 * t
        ElseIf t < 0.5 Then
            v = q
        ElseIf t < 2 / 3.0 Then
            v = p + (q - p) * (2 / 3.0 - t) * 6
        Else
            v = p
        End If
        Return CInt(Math.Round(v * 255))
    End Function
End Module
