Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Computes the confidence intervals of the current fit by the ConfidenceSearchType chosen in
    ''' ConfidenceForm (with its rounds): along the error-ellipse axes, along those and the
    ''' parameter axes, by refitting, or by bootstrap or Monte Carlo rounds (Sigma kinds as
    ''' standard deviations). Cancel in the dialog computes nothing.
    ''' </summary>
    Private Sub cmdComputeConfidence_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdComputeConfidence.Click
        Dim frmwait As New WaitForm
        Dim Sigma As Boolean
        Dim Noise As Single
        Dim cform As New ConfidenceForm

        Dim Answer As DialogResult = cform.ShowDialog()
        cform.Dispose()
        If Answer <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        frmwait.Show()
        With Fit
            Sigma = .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma
            Select Case .ConfidenceSearchType
                Case NLLSQClass.ConfidenceSearchEnum.VectorAndAxes
                    ComputeConfidence2(Me, frmwait)
                Case NLLSQClass.ConfidenceSearchEnum.FullFit
                    ComputeConfidenceIntervalsByFitting(Me, frmwait)
                Case NLLSQClass.ConfidenceSearchEnum.BootstrapSigma, NLLSQClass.ConfidenceSearchEnum.BootstrapSearch
                    BootStrap(.BootstrapRounds, Sigma, Me, frmwait)
                Case NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma, NLLSQClass.ConfidenceSearchEnum.MonteCarloSearch
                    ' The noise added to the best fit is the fit's own rms deviation.
                    Noise = .RMS
                    MonteCarlo(.MonteCarloRounds, Sigma, Noise, Me, frmwait)
                Case Else
                    ComputeConfidenceIntervals(Me, frmwait)
            End Select
        End With
        frmwait.Close()
        Cursor = System.Windows.Forms.Cursors.Default

        If Fit.ConfidenceIntervalsComputed Then
            AddtoLog("Confidence intervals computed.")
            IsDirty = True
        End If
        ReportFit(Me)
        cmdGraphBootstrap.Enabled = Fit.ConfidenceIntervalsComputed And Fit.ConfidenceSearchType >= NLLSQClass.ConfidenceSearchEnum.BootstrapSigma
        If Fit.ConfidenceSearchType >= NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma Then
            cmdGraphBootstrap.Text = "&Graph Monte Carlo results"
        Else
            cmdGraphBootstrap.Text = "&Graph bootstrap results"
        End If
    End Sub

    ''' <summary>
    ''' Simulates a velocity run from ClaverieParms with the options chosen in ClavForm and loads
    ''' the simulated scans as the data of this analysis, as after loading scan files.
    ''' </summary>
    Private Sub cmdClaverie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClaverie.Click
        Dim cform As New ClavForm
        Dim CData(,) As Single
        Dim etime() As Single = Nothing

        gclvCurrentClavParms = ClaverieParms
        If cform.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        ClaverieParms = gclvCurrentClavParms
        CData = ClaverieSimulation(ClaverieParms, etime)
        With ClaverieParms
            TransferClavData(CData, .RPM, etime, .S, .D, cform)
            If ClaverieSummed Then TotalClaverieConcentration += .LoadC Else TotalClaverieConcentration = .LoadC
        End With
        cform.Dispose()
        Fit.Data.Scans.IsClaverie = True
        Fit.DataFromDirectory = ""

        RestoreNewDataState(False)
        LoadFileLists()
        Fit.Data.Scans.CountUsedScans()
        UpdateTreeStatus()
        cmdAddMoreScans.Enabled = True
        cmdReplaceScans.Enabled = True
        cmdRemoveScans.Enabled = True
        AddtoLog("Simulated " & Format(ClaverieParms.NumSets) & " scans (Claverie method): " & Fit.Data.Scans.Comment(0))
        CheckSequenceStatus()
        IsDirty = True
        Cursor = System.Windows.Forms.Cursors.Default
        cmdNext.Focus()
    End Sub

End Class
