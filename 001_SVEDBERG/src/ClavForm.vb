Public Class ClavForm
    ''' <summary>
    ''' TransferClavData reads the choices: the optical system of the simulated scans, and Check1
    ''' (only when enabled) to add them to the scans already loaded. ShowDialog returns OK or
    ''' Cancel.
    ''' </summary>
    Private Sub ClavForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Adding needs loaded scans, and the simulation then starts from their optical system.
        Check1.Enabled = gscnCurrentScans.ScansLoaded
        If gscnCurrentScans.ScansLoaded Then
            If gscnCurrentScans.Interference Then
                optInt.Checked = True
            ElseIf gscnCurrentScans.Fluorescence Then
                optFluor.Checked = True
            End If
        End If
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
