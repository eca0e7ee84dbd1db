Imports System.Globalization

''' <summary>
''' A TextBox that holds one number. Value is read from the text and written to it, formatted
''' with FormatString when FormatWithString is set, else to SignificantFigures when FormatRounded
''' is set, else plainly. With TestRange set, a number outside LowerLimit to UpperLimit typed by the
''' user is refused on leaving the box: the user is told and the text the box held on entry comes
''' back before the form's own Leave handler runs. Enter moves focus to NextControl unless a
''' KeyPress handler of the form has already handled the key.
''' </summary>
Public Class FloatBox
    Inherits System.Windows.Forms.TextBox
    Private mFormatString As String = ""
    Private mOldText As String
    Public Property FormatWithString As Boolean
    Public Property FormatRounded As Boolean
    Public Property SignificantFigures As Integer = 5
    Public Property TestRange As Boolean
    Public Property LowerLimit As Single = -1.0E+38!
    Public Property UpperLimit As Single = 1.0E+38!
    Public Property NextControl As Control

    Public Property FormatString As String
        Get
            Return mFormatString
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = ""
            mFormatString = value
        End Set
    End Property

    Public Property Value As Single
        Get
            Dim v As Single
            If Single.TryParse(Text, NumberStyles.Float, CultureInfo.CurrentCulture, v) Then Return v
            Return 0
        End Get
        Set(ByVal value As Single)
            Text = FormatValue(value)
        End Set
    End Property

    Private Function FormatValue(ByVal v As Single) As String
        If FormatWithString Then Return Format(v, mFormatString)
        If FormatRounded Then Return RoundedText(v)
        Return v.ToString(CultureInfo.CurrentCulture)
    End Function

    ''' <summary>
    ''' v to SignificantFigures figures, trailing zeros kept: 0.2 with 5 gives 0.20000, 2.5 with 3
    ''' gives 2.50. Exponent form below 1E-4 and from 1E+7 up.
    ''' </summary>
    Private Function RoundedText(ByVal v As Single) As String
        Dim n As Integer = Math.Max(1, SignificantFigures)
        Dim x As Double = Double.Parse(v.ToString("R", CultureInfo.InvariantCulture), CultureInfo.InvariantCulture)
        If x = 0 Then Return x.ToString("F" & (n - 1))
        Dim e As Integer = CInt(Math.Floor(Math.Log10(Math.Abs(x))))
        Dim unit As Double = 10 ^ (e - n + 1)
        x = Math.Round(x / unit) * unit
        e = CInt(Math.Floor(Math.Log10(Math.Abs(x))))
        If e < -4 OrElse e >= 7 Then Return x.ToString("0." & New String("0"c, n - 1) & "E+00")
        Return x.ToString("F" & Math.Max(0, n - 1 - e))
    End Function

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        mOldText = Text
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        Dim v As Single
        Dim isNumber As Boolean = Single.TryParse(Text, NumberStyles.Float, CultureInfo.CurrentCulture, v)
        If TestRange AndAlso (Not isNumber OrElse v < LowerLimit OrElse v > UpperLimit) Then
            If mOldText IsNot Nothing Then Text = mOldText
            MsgBox("Please enter a number from " & LowerLimit.ToString() & " to " & UpperLimit.ToString() & ".", MsgBoxStyle.Exclamation)
        End If
        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If Not e.Handled AndAlso e.KeyChar = ControlChars.Cr AndAlso NextControl IsNot Nothing Then
            e.Handled = True
            NextControl.Focus()
        End If
    End Sub
End Class
