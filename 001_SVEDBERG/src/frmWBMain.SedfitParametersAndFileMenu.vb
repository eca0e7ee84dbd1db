' Imports SEDFIT settings from a temporary parameters file stored beside the scan data into the
' current fit, and handles the file menu, the delta-C section count, the sedimentation-coefficient
' radius limits and one fit-monitor tab. The shared flag mblnSettingButtons is set while code
' changes controls, so that their event handlers return at once instead of acting on the change.
' Most handlers that change the fitted range follow one order: turn DeltaC off, rebuild the set
' map with MakeSetMap, change the radius range, then restore DeltaC and either invalidate or
' rebuild the fit data. A range change that reports an abort is rolled back to the previous value.
Imports System.IO

Imports Microsoft.VisualBasic

Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form

#Region "Received event handlers"


    ''' <summary>
    ''' Reads the file by position with Input, so each value's meaning comes only from how many
    ''' Input calls came before it; adding or removing one read shifts every later setting. fratio
    ''' and FoundFRatio are set before any exit that follows, so a caller asking only for f/f0
    ''' (FOverF0Only) gets them without any fit setting being changed. With AskFirst, the user is
    ''' asked before the file is opened; otherwise the f/f0 value is logged first and the question
    ''' about the other settings comes after it.
    ''' </summary>
    Friend Sub LoadSedfitParameters(ByVal Directory As String, ByVal AskFirst As Boolean, ByVal FOverF0Only As Boolean, ByRef FoundFRatio As Boolean, ByRef fratio As Single)
        Dim temp, filelast As String
        Dim i As Integer, a As Single
        Dim filenum As Integer
        temp = ""

        ' The file name takes the extension of the first scan, so a scan named "00001.ra1" in
        ' folder D leads to D\~tmppars.ra1; ScanList must hold at least one entry.
        filelast = System.IO.Path.GetExtension(Fit.Data.Scans.ScanList(0))
        filelast = Directory & System.IO.Path.DirectorySeparatorChar & "~tmppars" & filelast
        ' Dir returns an empty name when the file is missing, and its zero length compares equal
        ' to False, so the sub returns without touching fratio or FoundFRatio.
        If Len(Dir(filelast, FileAttribute.Normal)) = False Then Exit Sub
        If AskFirst Then
            If MsgBox("There is a SEDFIT parameters file for this cell. Do you want to load the vbar, density, fitting range, and other parameters from that?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, TheProgram) = MsgBoxResult.No Then Exit Sub
        End If
        ' The file number from FreeFile has to be closed on each exit path, which is why the two
        ' early exits below call FileClose before Exit Sub.
        filenum = FreeFile()
        Try
            FileOpen(filenum, filelast, OpenMode.Input)
            If AskFirst Then
                AddtoLog("Reading SEDFIT temporary parameters file...")
                ' The indent applies to the log text that follows and is set back to 0 after a
                ' successful import.
                rtbLog.SelectionIndent = gintReportIndent
            Else
                rtbLog.AppendTextLine("Reading SEDFIT temporary parameters file...")
            End If

            ' Only the last of these 21 reads is kept, so f/f0 is the 21st value in the file.
            For i = 1 To 21
                Input(filenum, temp)
            Next i
            fratio = CSng(temp)
            FoundFRatio = True
            If Not AskFirst Then
                rtbLog.AppendTextLine("Found f/f0 ratio = " & Format(fratio) & ".")
            End If
            If FOverF0Only Then
                FileClose(filenum)
                Exit Sub
            End If
            If Not AskFirst Then
                If MsgBox("Do you want to use the vbar, density, fitting range, and other parameters from the SEDFIT temporary parameters file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Import from c(s)") = MsgBoxResult.No Then
                    FileClose(filenum)
                    Exit Sub
                End If
                rtbLog.AppendTextLine("Accepting further parameters from the SEDFIT temporary parameters file...")
            End If
            ' Here, as in most later groups, one read skips a value and the next read supplies the
            ' setting. The single vbar is then copied to every species index.
            Input(filenum, temp)
            Input(filenum, temp)
            a = CSng(temp)
            If a <> Fit.Data.Vbar(0) Then
                rtbLog.AppendTextLine("Changing vbar to " & Format(CSng(temp)) & ".")
            End If
            Fit.Data.Vbar(0) = CSng(temp)
            For i = 1 To Fit.MaxSpecies - 1
                Fit.Data.Vbar(i) = Fit.Data.Vbar(0)
            Next i

            Input(filenum, temp)
            Input(filenum, temp)
            If CSng(temp) <> Fit.Data.SolventDensity Then
                rtbLog.AppendTextLine("Changing solvent density to " & Format(CSng(temp)) & ".")
            End If
            Fit.Data.SolventDensity = CSng(temp)

            Input(filenum, temp)
            Input(filenum, temp)
            Input(filenum, temp)
            Input(filenum, temp)
            Input(filenum, temp)
            ' The file holds viscosity at 1/100 of the fit's scale; for example, 0.01002 in the
            ' file becomes 1.002.
            If (100 * CSng(temp)) <> Fit.Data.SolventViscosity Then
                rtbLog.AppendTextLine("Changing solvent viscosity to " & Format(100 * CSng(temp)) & ".")
            End If
            Fit.Data.SolventViscosity = 100 * CSng(temp)

            Input(filenum, temp)
            Input(filenum, temp)
            Input(filenum, temp)
            ' Set before the check boxes are changed, so that their handlers return early; it is
            ' cleared again after a successful import and in the Catch block.
            mblnSettingButtons = True
            ' Only the integer 1 means on; any other number means off. A non-numeric entry makes
            ' CInt throw, and control goes to the Catch block.
            If CInt(temp) = 1 Then
                chkOffset.Checked = True
            Else
                chkOffset.Checked = False
            End If

            Input(filenum, temp)
            Input(filenum, temp)
            Input(filenum, temp)
            Input(filenum, temp)
            Input(filenum, temp)
            If CSng(temp) <> Fit.Parms(20) Then
                rtbLog.AppendTextLine("Changing baseline offset to " & Format(CSng(temp)) & ".")
            End If
            ' Parms(20) holds the baseline offset, as the log message shows.
            Fit.Parms(20) = CSng(temp)

            Input(filenum, temp)
            Input(filenum, temp)
            ' The change is checked against Scans.Meniscus, but the new value is written to both
            ' Parms(18) and the scans, and MeniscusSet is raised.
            If CSng(temp) <> Fit.Data.Scans.Meniscus Then
                rtbLog.AppendTextLine("Changing meniscus to " & Format(CSng(temp)) & " cm.")
            End If
            Fit.Parms(18) = CSng(temp)
            Fit.Data.Scans.Meniscus = Fit.Parms(18)
            Fit.Data.Scans.MeniscusSet = True
            Input(filenum, temp)
            If CSng(temp) <> Fit.Data.Scans.CellBase Then
                rtbLog.AppendTextLine("Changing cell base to " & Format(CSng(temp)) & " cm.")
            End If
            Fit.Parms(19) = CSng(temp)
            Fit.Data.Scans.CellBase = Fit.Parms(19)

            Input(filenum, temp)
            If CSng(temp) <> Fit.FitRMin Then
                rtbLog.AppendTextLine("Changing minimum radius included in fitting to " & Format(CSng(temp)) & " cm.")
            End If
            Fit.FitRMin = CSng(temp)
            ' Needs the meniscus read above; for example, a meniscus of 5.9 cm and FitRMin of 6.0
            ' cm give a width of 0.1 cm.
            Fit.Data.Scans.MeniscusWidth = Fit.FitRMin - Fit.Data.Scans.Meniscus
            Input(filenum, temp)
            If CSng(temp) <> Fit.FitRMax Then
                rtbLog.AppendTextLine("Changing maximum radius included in fitting to " & Format(CSng(temp)) & " cm.")
            End If
            Fit.FitRMax = CSng(temp)
            ' Runs only after both FitRMin and FitRMax are set. Despiking happens at most once,
            ' and then the set map is rebuilt and the range is applied to all scans.
            If Not Fit.Data.Scans.DidDespike Then Fit.Data.Scans.Despike()
            Fit.Data.MakeSetMap(False)
            SetRangeUniformly()
            Input(filenum, temp)
            Input(filenum, temp)
            Input(filenum, temp)
            ' In ParmsFitted, 0 marks a parameter for fitting and NotFitted marks it fixed; any
            ' value of 0 or more is treated as fitted. A message is logged only when the state
            ' actually changes.
            If CInt(temp) = 1 Then
                If Fit.ParmsFitted(18) = NLLSQClass.ParmStatusEnum.NotFitted Then
                    rtbLog.AppendTextLine("Turned on fitting of meniscus.")
                End If
                Fit.ParmsFitted(18) = 0
            Else
                If Fit.ParmsFitted(18) >= 0 Then
                    rtbLog.AppendTextLine("Turned off fitting of meniscus.")
                End If
                Fit.ParmsFitted(18) = NLLSQClass.ParmStatusEnum.NotFitted
            End If
            Input(filenum, temp)
            Input(filenum, temp)
            If CInt(temp) = 1 Then
                If Fit.ParmsFitted(19) = NLLSQClass.ParmStatusEnum.NotFitted Then
                    rtbLog.AppendTextLine("Turned on fitting of cell base.")
                End If
                Fit.ParmsFitted(19) = 0
            Else
                If Fit.ParmsFitted(19) >= 0 Then
                    rtbLog.AppendTextLine("Turned off fitting of cell base.")
                End If
                Fit.ParmsFitted(19) = NLLSQClass.ParmStatusEnum.NotFitted
            End If
            Input(filenum, temp)
            ' Column 1 holds the upper bound and column 0 the lower bound. A change is logged only
            ' when the meniscus is fitted, but the bound is stored in every case.
            If (CSng(temp) <> Fit.ParmBounds(18, 1)) And (Fit.ParmsFitted(18) >= 0) Then
                rtbLog.AppendTextLine("Upper bound for meniscus changed to " & Format(CSng(temp)) & " cm.")
            End If
            Fit.ParmBounds(18, 1) = CSng(temp)
            Input(filenum, temp)
            If (CSng(temp) <> Fit.ParmBounds(18, 0)) And (Fit.ParmsFitted(18) >= 0) Then
                rtbLog.AppendTextLine("Lower bound for meniscus changed to " & Format(CSng(temp)) & " cm.")
            End If
            Fit.ParmBounds(18, 0) = CSng(temp)

            Input(filenum, temp)
            If (CSng(temp) <> Fit.ParmBounds(19, 1)) And (Fit.ParmsFitted(19) >= 0) Then
                rtbLog.AppendTextLine("Upper bound for cell base changed to " & Format(CSng(temp)) & " cm.")
            End If
            Fit.ParmBounds(19, 1) = CSng(temp)
            Input(filenum, temp)
            If (CSng(temp) <> Fit.ParmBounds(19, 0)) And (Fit.ParmsFitted(19) >= 0) Then
                rtbLog.AppendTextLine("Lower bound for cell base changed to " & Format(CSng(temp)) & " cm.")
            End If
            Fit.ParmBounds(19, 0) = CSng(temp)
            ' The last of these 24 reads is the TIN switch.
            For i = 1 To 24
                Input(filenum, temp)
            Next i

            ' TIN and the baseline-offset check box are kept exclusive: turning TIN on unchecks
            ' and disables the offset box, and turning it off enables and checks the box.
            If CInt(temp) = 1 Then
                If Fit.DoTIN = False Then
                    rtbLog.AppendTextLine("Turned on fitting of TIN.")
                End If
                Fit.DoTIN = True
                chkTIN.Checked = True
                chkOffset.Checked = False
                chkOffset.Enabled = False
            Else
                If Fit.DoTIN Then
                    rtbLog.AppendTextLine("Turned off fitting of TIN, turned on fitting of baseline offset.")
                End If
                chkTIN.Checked = False
                Fit.DoTIN = False
                chkOffset.Enabled = True
                chkOffset.Checked = True
            End If
            Input(filenum, temp)
            Input(filenum, temp)
            Input(filenum, temp)
            Input(filenum, temp)
            Input(filenum, temp)
            If CInt(temp) = 1 Then
                If Fit.DoRIN = False Then
                    rtbLog.AppendTextLine("Turned on fitting of RIN.")
                End If
                Fit.DoRIN = True
                chkRIN.Checked = True
            Else
                If Fit.DoRIN Then
                    rtbLog.AppendTextLine("Turned off fitting of RIN.")
                End If
                chkRIN.Checked = False
                Fit.DoRIN = False
            End If
            ' The fitting state of the offset, Parms(20), follows chkOffset only when neither TIN
            ' nor RIN is on; otherwise ParmsFitted(20) is left unchanged.
            If chkTIN.Checked = False And chkRIN.Checked = False Then
                If chkOffset.Checked = True Then
                    If Fit.ParmsFitted(20) = NLLSQClass.ParmStatusEnum.NotFitted Then
                        rtbLog.AppendTextLine("Turned on fitting of baseline offset.")
                    End If
                    Fit.ParmsFitted(20) = 0
                Else
                    If Fit.ParmsFitted(20) >= 0 Then
                        rtbLog.AppendTextLine("Turned off fitting of baseline offset.")
                    End If
                    Fit.ParmsFitted(20) = NLLSQClass.ParmStatusEnum.NotFitted
                End If
            End If

            FileClose(filenum)
            mblnSettingButtons = False
            rtbLog.SelectionIndent = 0
            rtbLog.AppendTextLine("Finished SEDFIT parameters import.")
            ' Set only after a full import, not after an f/f0-only read or a declined import.
            LoadedSedfitParameters = True
        Catch ex As Exception
            mblnSettingButtons = False
            MsgBox("Error - " & Err.Description & "during reading of SEDFIT temporary parameters file.", MsgBoxStyle.Exclamation, TheProgram)
            ' FileClose with no arguments closes every open file, which includes the one opened
            ' above. FoundFRatio may already be True at this point.
            FileClose()
        End Try

    End Sub

    Private Sub mnuFileClose_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuFileClose.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' TreeRoot.Index is this window's position in frmFormMainArray. The first loop closes the
    ''' entry at j+1 a total of UBound−j times, and the second loop closes entry 0 j times. For
    ''' example, with UBound 4 and j 2, index 3 is closed twice and then index 0 twice.
    ''' </summary>
    Private Sub mnuCloseAllButThis_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCloseAllButThis.Click
        Dim j, i As Integer

        j = TreeRoot.Index              'this form will be kept
        With gfrmMainForm
            .Cancel = False
            .CloseWithoutQuery = False
            .DidSaveCheck = False
            .CloseWithSave = False
            .IsMultipleWindowClose = False
            ' Raised when the array's upper index is above 1.
            If UBound(.frmFormMainArray) > 1 Then .IsMultipleWindowClose = True
            If UBound(.frmFormMainArray) > j Then
                For i = 0 To UBound(.frmFormMainArray) - j - 1
                    .frmFormMainArray(j + 1).Close()
                    ' If .Cancel is True after a close, all further closing stops and both flags
                    ' are reset.
                    If .Cancel = True Then
                        .IsMultipleWindowClose = False
                        .Cancel = False
                        Exit Sub
                    End If
                Next i
            End If
            If j > 0 Then
                For i = 0 To j - 1
                    .frmFormMainArray(0).Close()
                    If .Cancel = True Then
                        .IsMultipleWindowClose = False
                        .Cancel = False
                        Exit Sub
                    End If
                Next i
            End If
            .Cancel = False
            .IsMultipleWindowClose = False
        End With

    End Sub

    ''' <summary>
    ''' Saving is passed to the main form's fit-save menu item.
    ''' </summary>
    Private Sub mnuFileSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSave.Click
        gfrmMainForm.mnuDoFitSave.PerformClick()
    End Sub

    ''' <summary>
    ''' The new count is always stored, but the data are rebuilt only in delta-C mode. The s-based
    ''' radius limits are applied again with DeltaC off, and a True result from them sends control
    ''' to Reset.
    ''' </summary>
    Private Sub spnSections_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles spnSections.ValueChanged
        Dim temp As Integer
        Dim success As Boolean

        If IsInitializing Then Exit Sub
        If mblnSettingButtons = True Then Exit Sub

        temp = CInt(Fit.Data.DeltaCSections)
        Fit.Data.DeltaCSections = CShort(spnSections.Value)
        If Fit.Data.DeltaC = False Then Exit Sub

        Fit.InvalidateFitData()
        Fit.Data.DeltaC = False
        Fit.Data.MakeSetMap(False)
        If Fit.Data.RMinFromS Then
            SetLowerRangeUniformly()
            SetLowerDataRangeByS(Fit.Data.FitSMin, success)
            ' A True second argument is the case the other handlers in this file treat as an
            ' abort.
            If success Then GoTo Reset
        End If
        If Fit.Data.RMaxFromS Then
            SetUpperRangeUniformly()
            SetUpperDataRangeByS(Fit.Data.FitSMax, success)
            If success Then GoTo Reset
        End If
        Fit.Data.DeltaC = True
        Fit.WasAborted = False
        ' WasAborted is cleared first so that its value afterwards reflects only this rebuild.
        CreateDataSet(True, True)
        If Fit.WasAborted = False Then
            AddtoLog("Changed to " & Format(spnSections.Value) & " delta-C mode sections.")
            Exit Sub
        End If
' Puts back the previous count, updating the spinner with the flag set so this handler does not
' run again, then rebuilds the data with the old settings and with DataLoaded cleared.
Reset:
        Fit.Data.DeltaCSections = CShort(temp)
        mblnSettingButtons = True
        spnSections.Value = CInt(temp)
        mblnSettingButtons = False
        Fit.Data.DeltaC = False

        Fit.Data.MakeSetMap(False)
        Fit.WasAborted = False
        If Fit.Data.RMinFromS Then
            SetLowerRangeUniformly()
            SetLowerDataRangeByS(Fit.Data.FitSMin, success)

        End If
        If Fit.Data.RMaxFromS Then
            SetUpperRangeUniformly()
            SetUpperDataRangeByS(Fit.Data.FitSMax, success)
        End If
        Fit.Data.DeltaC = True
        Fit.DataLoaded = False
        CreateDataSet(True, True)
        grpDataOptions.Refresh()
    End Sub

    Private Sub _tabFitMon_TabPage1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _tabFitMon_TabPage1.Enter
        Dim i As Integer
        If IsInitializing Then Exit Sub
        If mblnSettingButtons = True Then Exit Sub

        ' Only when tab index 1 is selected. Indices run from 0 to NParms inclusive, so each
        ' control array needs NParms+1 entries.
        If tabFitMon.SelectedIndex = 1 Then
            For i = 0 To Fit.NParms
                lblParmName(i).UseWaitCursor = False
                txtCurValue(i).UseWaitCursor = False
                txtPrevValue(i).UseWaitCursor = False
            Next i

        End If

    End Sub

    ''' <summary>
    ''' The old FitSMin is kept so that an aborted range change can be undone. DeltaC is switched
    ''' off while the set map and range are rebuilt and then switched back on.
    ''' </summary>
    Private Sub chkLimitSMin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLimitSMin.Click
        Dim aborted, prevdeltac As Boolean
        Dim lowerlimit As Single
        If IsInitializing Then Exit Sub
        If mblnSettingButtons = True Then Exit Sub
        lowerlimit = Fit.Data.FitSMin
        If chkLimitSMin.Checked Then
            Fit.Data.FitSMin = CSng(txtSMin.Value)
            If Fit.Data.DeltaC Then
                Fit.Data.DeltaC = False
                prevdeltac = True
                Fit.Data.MakeSetMap(False)
            End If
            SetLowerDataRangeByS(Fit.Data.FitSMin, aborted)
            ' Rolls back by restoring FitSMin, unchecking the box without re-entering this
            ' handler, restoring a uniform lower range and rebuilding the data set.
            If aborted = True Then
                Fit.Data.FitSMin = lowerlimit
                mblnSettingButtons = True
                chkLimitSMin.Checked = False
                mblnSettingButtons = False
                Fit.WasAborted = False
                Fit.InvalidateFitData()
                SetLowerRangeUniformly()
                If prevdeltac Then Fit.Data.DeltaC = True
                CreateDataSet(True, True)
                grpDataOptions.Refresh()
            Else
                If prevdeltac Then Fit.Data.DeltaC = True
                Fit.Data.RMinFromS = True
                Fit.Data.OneRange = False
                AddtoLog("The minimum fitted radius for every scan was constrained based on a minimum sedimentation coefficient of " & Format(Fit.Data.FitSMin) & " S.")
                Fit.InvalidateFitData()
            End If

        Else
            Fit.Data.RMinFromS = False
            ' OneRange becomes True again only when no maximum-s limit is set either.
            If Fit.Data.RMaxFromS = False Then Fit.Data.OneRange = True
            AddtoLog("The minimum radius constraint based on a minimum sedimentation coefficient of " & Format(Fit.Data.FitSMin) & " S was removed.")
            If Fit.Data.DeltaC Then
                Fit.Data.DeltaC = False
                prevdeltac = True
                Fit.Data.MakeSetMap(False)
            End If
            SetLowerRangeUniformly()
            If prevdeltac Then Fit.Data.DeltaC = True
            Fit.InvalidateFitData()

        End If

    End Sub

    ''' <summary>
    ''' Works the same way as the minimum handler for the upper radius limit. When the limit is
    ''' removed, DoLimitBuildup runs again after the uniform upper range is restored, if
    ''' LimitBuildup is on.
    ''' </summary>
    Private Sub chkLimitSMax_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLimitSMax.Click
        Dim aborted As Boolean
        Dim prevdeltac As Boolean
        Dim upperlimit As Single
        If IsInitializing Then Exit Sub
        If mblnSettingButtons = True Then Exit Sub

        If chkLimitSMax.Checked Then
            upperlimit = Fit.Data.FitSMax
            Fit.Data.FitSMax = CSng(txtSMax.Value)
            If Fit.Data.DeltaC Then
                Fit.Data.DeltaC = False
                prevdeltac = True
                Fit.Data.MakeSetMap(False)
            End If

            SetUpperDataRangeByS(Fit.Data.FitSMax, aborted)
            If aborted Then
                Fit.Data.FitSMax = upperlimit
                mblnSettingButtons = True
                chkLimitSMax.Checked = False
                mblnSettingButtons = False
                SetUpperRangeUniformly()
                Fit.WasAborted = False
                If prevdeltac Then Fit.Data.DeltaC = True
                Fit.DataLoaded = False
                CreateDataSet(True, True)
                grpDataOptions.Refresh()
            Else
                If prevdeltac Then Fit.Data.DeltaC = True
                Fit.Data.RMaxFromS = True
                Fit.Data.OneRange = False
                AddtoLog("The maximum fitted radius for every scan was constrained based on a maximum sedimentation coefficient of " & Format(Fit.Data.FitSMax) & " S.")
                Fit.InvalidateFitData()
            End If

        Else
            Fit.Data.RMaxFromS = False
            If chkLimitSMin.Checked = False Then Fit.Data.OneRange = True
            AddtoLog("The maximum radius constraint based on a maximum sedimentation coefficient of " & Format(Fit.Data.FitSMax) & " S was removed.")
            If Fit.Data.DeltaC Then
                Fit.Data.DeltaC = False
                prevdeltac = True
                Fit.Data.MakeSetMap(False)
            End If
            SetUpperRangeUniformly()
            If Fit.Data.LimitBuildup Then Fit.Data.DoLimitBuildup()
            If prevdeltac Then Fit.Data.DeltaC = True
            Fit.InvalidateFitData()

        End If

    End Sub

    Private Sub txtSMin_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSMin.Validated
        Dim aborted As Boolean
        Dim lowerlimit As Single
        If IsInitializing Then Exit Sub
        If mblnSettingButtons = True Then Exit Sub

        ' Keeps the minimum below the maximum: a minimum of 10 with a maximum of 8 raises the
        ' maximum to 12.
        If CSng(txtSMin.Text) > txtSMax.Value Then txtSMax.Value = 1.2 * CSng(txtSMin.Text)
        If chkLimitSMin.Checked Then
            lowerlimit = Fit.Data.FitSMin
            Fit.Data.FitSMin = CSng(txtSMin.Value)
            SetLowerDataRangeByS(Fit.Data.FitSMin, aborted)
            ' On an abort only FitSMin is restored, and the check box stays checked.
            If aborted Then
                Fit.Data.FitSMin = lowerlimit
            Else
                Fit.Data.RMinFromS = True
                Fit.Data.OneRange = False
                AddtoLog("The minimum fitted radius for every scan was constrained based on a minimum sedimentation coefficient of " & Format(Fit.Data.FitSMin) & " S.")
                Fit.InvalidateFitData()
            End If
        End If

    End Sub

    Private Sub txtSMax_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSMax.Validated
        Dim aborted As Boolean
        Dim upperlimit As Single
        If IsInitializing Then Exit Sub
        If mblnSettingButtons = True Then Exit Sub

        ' Keeps the maximum above the minimum: a maximum of 5 with a minimum of 6 lowers the
        ' minimum to 4.
        If CSng(txtSMax.Text) < txtSMin.Value Then txtSMin.Value = 0.8 * CSng(txtSMax.Text)
        If chkLimitSMax.Checked Then
            upperlimit = Fit.Data.FitSMax
            Fit.Data.FitSMax = CSng(txtSMax.Value)
            SetUpperDataRangeByS(Fit.Data.FitSMax, aborted)
            ' On an abort only FitSMax is restored, and the range flags and log are left
            ' unchanged.
            If aborted Then
                Fit.Data.FitSMax = upperlimit
            Else
                Fit.Data.RMaxFromS = True
                Fit.Data.OneRange = False
                AddtoLog("The maximum fitted radius for every scan was constrained based on a maximum sedimentation coefficient of " & Format(Fit.Data.FitSMax) & " S.")
                Fit.InvalidateFitData()
            End If
        End If
    End Sub

#End Region

End Class
