''' <summary>
''' A small form whose one default instance is kept in a shared field; DefInstance creates it on
''' demand and creates a new one once the old one is disposed. Clicks on the form or its label are
''' passed to Command1, which closes the form. holdtextchanged measures the label text and enlarges
''' the label and form to fit it. While it runs, ReSize1 is disabled and IsNewText is set, and
''' ReSize1's PreResize handler then tells the resizer to skip every control. IsNewText starts as
''' True, so the resize done in Load through SetFormSize also skips controls until holdtextchanged
''' has run once.
''' </summary>
Friend Class InfoBox
    Private Shared m_vb6FormDefInstance As InfoBox
    Private Shared m_InitializingDefInstance As Boolean
    Public IsNewText As Boolean = True

    Public Sub New()
        MyBase.New()
        ' The new form becomes the default only when none exists and either DefInstance is
        ' building it or this type declares the assembly's entry point; any exception from the
        ' entry-point lookup is ignored, leaving the default unset.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Shared Property DefInstance() As InfoBox
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag brackets the New call so the constructor above claims this instance as
                ' the default.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New InfoBox()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As InfoBox)
            ' Setting Nothing makes the next read build a fresh form.
            m_vb6FormDefInstance = Value
        End Set
    End Property

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Me.Close()
	End Sub

    Private Sub InfoBox_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click
        ' Clicks on the form go through the button so closing is handled in one place.
        Call Command1.PerformClick()

    End Sub

    Private Sub Label1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label1.Click
        Call Command1.PerformClick()
    End Sub

    Private Sub Label1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.TextChanged

    End Sub

    Private Sub holdtextchanged()
        Dim textH As Single
        Dim TextW As Single

        Dim labelGraphics As System.Drawing.Graphics
        labelGraphics = Me.Label1.CreateGraphics

        Dim szHeldString As New SizeF

        ' The flag and the disabled resizer keep ReSize1 from overriding the sizes set by hand
        ' below.
        IsNewText = True
        Me.ReSize1.Enabled = False

        szHeldString = labelGraphics.MeasureString(Me.Label1.Text, Me.Label1.Font)
        TextW = szHeldString.Width  'Solves problem of "Use Compatible Text rendering off"

        If TextW > Me.Label1.Width Then
			' Example: text measuring 200 wide in a 150-wide label makes the label 206 and the
			' form 210.
			Me.Label1.Width = CInt(TextW + 6)
			Me.Width = CInt(TextW + 10)
		End If


        textH = szHeldString.Height  'Solves problem of "Use Compatible Text rendering off"
        szHeldString = labelGraphics.MeasureString("1", Me.Label1.Font)
        ' Half the height of one line is added as a margin; with text 40 high and "1" 16 high,
        ' textH is 48, so a 30-high label becomes 48 and the form 54.
        textH = textH + szHeldString.Height / 2

        If textH > Me.Label1.Height Then
            Me.Height = CInt(textH + 6)
            Me.Label1.Height = CInt(textH)

        End If
        ' Graphics from CreateGraphics must be disposed by the caller.
        labelGraphics.Dispose()

        IsNewText = False
        Me.ReSize1.Enabled = True

    End Sub

    Private Sub InfoBox_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetFormSize(Me, ReSize1)
    End Sub

    Private Sub ReSize1_PreResize(ByVal ControlName As String, ByVal ControlType As String, ByRef NewTop As Integer, ByRef NewLeft As Integer, ByRef NewWidth As Integer, ByRef NewHeight As Integer, ByRef NewFontSize As Single, ByRef IgnoreControl As Boolean, ByVal CurrentControl As System.Windows.Forms.Control) Handles ReSize1.PreResize
        If IsNewText Then IgnoreControl = True
    End Sub
End Class
