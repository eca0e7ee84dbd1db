''' <summary>
''' Asked once when several analyses with unsaved changes are closed together. The buttons return
''' Yes (save all), No (close all without saving), Ignore (ask for each) or Cancel (keep all open).
''' </summary>
Public Class ClosingDialog
    ''' <summary>
    ''' Number of analyses with unsaved changes, set by the caller before ShowDialog.
    ''' </summary>
    Public DirtyCount As Integer

    Private Sub ClosingDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblMessage.Text = Format(DirtyCount) & " analyses have unsaved changes. What do you want to do with them?"
    End Sub

End Class
