''' <summary>
''' Help > About: the program name, version and date that the splash screen sets at start-up.
''' </summary>
Public Class AboutForm

    Private Sub AboutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "About " & TheProgram
        lblProgram.Text = TheProgram
        lblVersion.Text = "Version " & TheProgramVersion
        lblDate.Text = TheProgramDate
    End Sub

End Class
