' Runs the program's startup from a splash form. Load sets the global program name and a version
' trimmed to three parts, then Timer1 ticks drive a staged sequence through the shared
' ImageCounter, which each tick increments: it creates the main menu form into gfrmMainForm, shows
' it, triggers File New, and finally enables the main window. If the first command-line argument
' names an existing .SVED or .FIT file, that fit is restored. Timer2 is then started to fade out
' and hide the splash.
Imports VB = Microsoft.VisualBasic
Imports System.Environment
Friend Class Splash
    Inherits System.Windows.Forms.Form
    Private Shared m_vb6FormDefInstance As Splash
    Private Shared m_InitializingDefInstance As Boolean
    Private ImageCounter As Short

    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(My.Forms.Splash)
    End Sub

    Public Sub New()
        MyBase.New()
        ' Becomes the shared default instance only if created through DefInstance, which raises
        ' the flag, or if this class holds the entry point.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

    Public Shared Property DefInstance() As Splash
        Get
            ' A disposed default instance is replaced, so callers never get a closed form.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Splash()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As Splash)
            m_vb6FormDefInstance = value
        End Set
    End Property

    Private Sub ExitButton_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs)
        gfrmMainForm.Close()
        End
    End Sub

    Private Sub Splash_Load(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Application.EnableVisualStyles()
        Call GetScreenInfo()
        TheProgram = "SVEDBERG"
        TheProgramExeName = "SVEDBERG"
        Dim pos As Integer
        Dim thever As String
        thever = System.Windows.Forms.Application.ProductVersion
        pos = InStr(thever, ".")
        pos = InStr(pos + 1, thever, ".")
        pos = InStr(pos + 1, thever, ".")
        If pos > 0 Then
            thever = VB.Left(thever, pos - 1)
        End If
        TheProgramVersion = thever
        TheProgramDate = "12/08/2024"
        LowestOkVersion = 0
        Label1.Text = TheProgram & " version " & TheProgramVersion & " " & TheProgramDate & " by John Telvedor"
        Call ReSize1.CenterForm()
    End Sub
    ''' <summary>
    ''' ByRef lets the new form land directly in the caller's variable, here the global
    ''' gfrmMainForm.
    ''' </summary>
    Private Sub CreateAnalmenu(ByRef frm As Form)
        Dim mnu As New frmAnalMenu
        frm = mnu
    End Sub
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error GoTo ERR_HANDLER
        Dim chv As Single

        Dim CommandLine As String
        Dim strSplit As String
        Dim Args() As String
        ' ImageCounter starts at 0, so the first tick only increments it and the menu form is
        ' created on the second tick.
        If ImageCounter = 1 Then
            ImageCounter = 2
            Call CreateAnalmenu(gfrmMainForm)
        End If
        If ImageCounter = 3 Then
            ' Resetting to 2 means the increment below brings the count back to 3, so this step is
            ' retried next tick until the main form exists.
            If gfrmMainForm Is Nothing Then
                ImageCounter = 2
            Else
                gfrmMainForm.Show()
                gfrmMainForm.IsInitializing = True
                gfrmMainForm.SetSplitter()
                gfrmMainForm.IsInitializing = False
                gfrmMainForm.Enabled = False
            End If
        End If
        If ImageCounter = 5 Then
            ' Timer1 is stopped around DoEvents and the File New click so that a tick during them
            ' cannot re-enter this sequence.
            Timer1.Enabled = False
            gfrmMainForm.Enabled = True
            Application.DoEvents()
            gfrmMainForm.mnuFileNew.PerformClick()
            gfrmMainForm.Enabled = False
            Timer1.Enabled = True
        End If
        ' Final step, which runs once because Timer1 stays disabled afterwards while Timer2 takes
        ' over.
        If ImageCounter > 10 Then
            Timer1.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            strSplit = " "
            CommandLine = Command()
            Args = CommandLine.Split(strSplit.ToCharArray)
            Timer2.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            gfrmMainForm.Enabled = True
            gfrmMainForm.Activate()
            gfrmCurrentfrmMain.Show()
            gfrmCurrentfrmMain.cmdLoad.Focus()

            If My.Application.CommandLineArgs.Count > 0 Then
                ' The first argument must end in .SVED or .FIT, compared case-insensitively.
                If My.Application.CommandLineArgs(0) <> "" And (UCase(VB.Right(My.Application.CommandLineArgs(0), 5)) = ".SVED" Or UCase(VB.Right(My.Application.CommandLineArgs(0), 4)) = ".FIT") Then
                    ' With Resume Next, a failing Dir sets Err instead of jumping to the handler,
                    ' so a bad path just skips the restore.
                    On Error Resume Next
                    Dim test As String
                    test = Dir(My.Application.CommandLineArgs(0), FileAttribute.Normal)
                    If Err.Number = 0 And test <> "" Then
                        On Error GoTo ERR_HANDLER
                        gfrmMainForm.Enabled = False
                        gfitCurrentFit.RestoreFit1(My.Application.CommandLineArgs(0), -1, chv)
                        If Not gfitCurrentFit.WasAborted Then gfrmCurrentfrmMain.RestoreHighestState()
                        ' An aborted restore skips RestoreHighestState, and the flag is cleared so
                        ' later fits don't see it.
                        If gfitCurrentFit.WasAborted = True Then
                            gfitCurrentFit.WasAborted = False
                        End If
                        gfrmCurrentfrmMain.CheckSequenceStatus()
                        gfrmCurrentfrmMain.UpdateTreeStatus()
                        gfrmCurrentfrmMain.LoadFileLists()
                        gfrmCurrentfrmMain.Fit.Data.Scans.CountUsedScans()
                        gfrmCurrentfrmMain.TreeRoot.Text = gfitCurrentFit.SavedFileName
                        gfrmCurrentfrmMain.SetWindowText()
                        gfrmMainForm.Enabled = True
                        gfrmMainForm.Activate()
                    End If
                End If
            End If
        End If
        ImageCounter = ImageCounter + 1
        Exit Sub
ERR_HANDLER:
        ' Reports the step reached and resumes at the next statement, so the startup keeps going
        ' after an error.
        MsgBox("Error: " & ErrorToString() & " during Splash Timer1 event at ImageCounter value " & Format(ImageCounter) & ". Trying to continue...")
        Resume Next
    End Sub
    Private ar As Integer
    ''' <summary>
    ''' Each tick lowers opacity by a twentieth: ar 1 gives 0.95 and ar 19 gives 0.05, after which
    ''' the timer stops and the form hides.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim val As Double
        ar = ar + 1
        val = (20 - ar)
        Me.Opacity = val / 20.0
        If ar = 19 Then 'approx 1.5 second time span
            Me.Timer2.Enabled = False
            Me.Hide()
        End If

    End Sub

End Class
