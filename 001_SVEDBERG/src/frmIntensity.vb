''' <summary>
''' A dialog that picks true absorbance or pseudo-absorbance from the sample (channel 0) or
''' reference (channel 1) intensity, and whether intensity is written. It edits the shared
''' gscnCurrentScans directly. IsInitializing keeps the option handlers from writing back while the
''' constructor and Load set the controls from the current settings.
''' </summary>
Public Class frmIntensity
    Dim IsInitializing As Boolean = True

    Public Sub New()
        InitializeComponent()
        IsInitializing = False
    End Sub

	Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()

    End Sub
	Private Sub optTrue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTrue.CheckedChanged

        If IsInitializing Then Return

        ' Only the newly checked button acts, since the one being cleared also raises
        ' CheckedChanged.
        If optTrue.Checked = True Then gscnCurrentScans.PseudoAbsorbance = False
	End Sub

	Private Sub optSample_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSample.CheckedChanged

        If IsInitializing Then Return

        If optSample.Checked = True Then
            gscnCurrentScans.PseudoAbsorbance = True
            gscnCurrentScans.IntensityChannel = 0
		End If
	End Sub

	Private Sub optReference_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optReference.CheckedChanged

        If IsInitializing Then Return

        If optReference.Checked = True Then
            gscnCurrentScans.PseudoAbsorbance = True
            gscnCurrentScans.IntensityChannel = 1
        End If
	End Sub
	
	Private Sub frmIntensity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = gfrmMainForm.Icon

        IsInitializing = True

        If gscnCurrentScans.PseudoAbsorbance = True Then
            ' Any nonzero channel is shown as the reference choice.
            If gscnCurrentScans.IntensityChannel <> 0 Then
                Me.optReference.Checked = True
            Else
                Me.optSample.Checked = True
            End If
        Else
            Me.optTrue.Checked = True
		End If
        ' The checkbox handler has no IsInitializing guard, so this writes the same value back.
        chkWrite.Checked = gscnCurrentScans.WriteIntensity

        Me.IsInitializing = False
        ' The help file is expected beside the executable.
        Me.HelpProvider1.HelpNamespace = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "svedberg.chm"
        Call SetFormSize(Me, Me.ReSize1)
	End Sub

	Private Sub chkWrite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWrite.CheckedChanged

        gscnCurrentScans.WriteIntensity = Me.chkWrite.Checked
    End Sub
End Class
