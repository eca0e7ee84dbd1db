' Builds and tears down the main form, and declares its state fields and WithEvents controls. The
' constructor registers the first suitable object as the form's default instance: it takes this
' one if the shared initializing flag is set, or if the assembly's entry point is declared by this
' form's type. Once a default instance exists, later forms never replace it. IsInitializing is
' true only while InitializeComponent runs.
Option Strict Off
Option Explicit On

Imports System.Math
Partial Friend Class frmWBMain
	Inherits System.Windows.Forms.Form

    Dim mblnGraphsInColor As Boolean = True
    Dim mintSaveN As Integer = 2
    ''' <summary>
    ''' In Visual Basic the bound 6 is the upper index, so this array holds seven panels, indexed 0
    ''' to 6.
    ''' </summary>
    Dim mctrlPanels(6) As System.Windows.Forms.Panel
    Dim crlf As String = vbCrLf
    ''' <summary>
    ''' Fit and ClaverieParms are created with the form, so each form instance gets its own objects.
    ''' </summary>
    Friend Fit As New WBFit
    Friend ClaverieParms As New Whole_boundary.ClaverieSet

    Public Sub New()
        MyBase.New()
        ' Only the first form to pass the checks below becomes the default instance.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    ' EntryPoint is Nothing when the assembly has no entry point, which makes this
                    ' line throw. The empty Catch absorbs that and leaves the default instance
                    ' unset.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose call, not from the finalizer path.
        ' The base Dispose runs in both cases.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls' events.
    ''' </summary>
    Public WithEvents _lblAny_11 As System.Windows.Forms.Label
    Public WithEvents _lblAny_4 As System.Windows.Forms.Label
    Public WithEvents _lblAny_5 As System.Windows.Forms.Label
    Public WithEvents fraMWUnits As System.Windows.Forms.GroupBox
    Public WithEvents _txtVBarInput_4 As MyControls.FloatBox
    Public WithEvents _txtVBarInput_3 As MyControls.FloatBox
    Public WithEvents _txtVBarInput_2 As MyControls.FloatBox
    Public WithEvents _txtVBarInput_0 As MyControls.FloatBox
    Public WithEvents _txtVBarInput_1 As MyControls.FloatBox
    Public WithEvents _lblVbar_4 As System.Windows.Forms.Label
    Public WithEvents _lblVbar_3 As System.Windows.Forms.Label
    Public WithEvents _lblVbar_2 As System.Windows.Forms.Label
    Public WithEvents _lblVbar_1 As System.Windows.Forms.Label
    Public WithEvents lblSolventDensity As System.Windows.Forms.Label
    Public WithEvents _lblVbar_0 As System.Windows.Forms.Label
    Public WithEvents fraVBar As System.Windows.Forms.GroupBox
    Public WithEvents fraDorM As System.Windows.Forms.GroupBox
    Public WithEvents lblSpecies As System.Windows.Forms.Label
    Public WithEvents fraOptions As System.Windows.Forms.GroupBox
    Public WithEvents _lblGuess1_0 As System.Windows.Forms.Label
    Public WithEvents _lblGuess3_0 As System.Windows.Forms.Label
    Public WithEvents _lblGuess2_0 As System.Windows.Forms.Label
    Public WithEvents cmdSetBounds As System.Windows.Forms.Button
    Public WithEvents cmdCancelGuesses As System.Windows.Forms.Button
    Public WithEvents txtConvergenceInput As MyControls.FloatBox
    Public WithEvents txtAccuracyInput As MyControls.FloatBox
    Public WithEvents _lblGuessLabel_1 As System.Windows.Forms.Label
    Public WithEvents _lblGuessLabel_0 As System.Windows.Forms.Label
    Public WithEvents fraConvControl As System.Windows.Forms.GroupBox
    Public WithEvents cmdPage2 As System.Windows.Forms.Button
    Public WithEvents cmdSimulate As System.Windows.Forms.Button
    Public WithEvents _tabFitMon_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents lblFitMon2_0 As System.Windows.Forms.Label
    Public WithEvents _lblFitMon5_1 As System.Windows.Forms.Label
    Public WithEvents lblAlpha As System.Windows.Forms.Label
    Public WithEvents lblFitMon3_0 As System.Windows.Forms.Label
    Public WithEvents lblFitMon1_0 As System.Windows.Forms.Label
    Public WithEvents cmdFitMonPage2 As System.Windows.Forms.Button
End Class
