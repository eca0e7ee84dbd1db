Imports System.Drawing.Printing

''' <summary>
''' Tools > Options: the user settings that new analyses start from (GetModelDefaults and
''' GetFitDefaults read them). Ok writes them to My.Settings and saves them; Cancel keeps the old
''' ones.
''' </summary>
Public Class Preferences

    ''' <summary>
    ''' Each stored setting is copied into its control here, and OkButton_Click writes the same
    ''' settings back in the same order. A setting added to one handler needs a matching line in the
    ''' other, or it will not round-trip.
    ''' </summary>
    Private Sub Preferences_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim printer As String
        With My.Settings
            txtSolventDensity.Value = .SolventDensity
            txtSolventViscosity.Value = .SolventViscosity
            txtSoluteVBar.Value = .SoluteVBar
            chkCalcVBar20.Checked = .CalcVBar20
            ' Combo boxes hold the stored number directly as their selected index, so the saved
            ' value must lie within the combo's item range for the assignment to succeed.
            cmbFuncType.SelectedIndex = .FuncType
            chkFitMW.Checked = .FitMW
            cmbMWUnits.SelectedIndex = .kDaUnits
            cmbBaseline.SelectedIndex = .BaselineMethod
            chkDoRIN.Checked = .DoRIN

            spnMaxPtsPerSet.Value = .MaxPtsPerSet
            cmbFringeShift.SelectedIndex = .FringeShiftMethod
            txtMeniscusWidth.Value = .MeniscusWidth
            txtFitRMax.Value = .FitRMax
            txtCellBase.Value = .CellBase
            txtBuildUpFactor.Value = .BuildUpFactor
            txtODLimit.Value = .ODLimit
            chkLimitRawScans.Checked = .LimitRawScans
            chkUseRainbow.Checked = .UseRainbow
            chkStartPreselect.Checked = .StartPreSelect

            ' Fractions are shown as percentages, and OkButton_Click divides by 100 again. For
            ' example, a ConfidenceLevel of 0.95 shows as 95 and is stored back as 0.95. The
            ' correlation thresholds are shown unscaled.
            txtConfidenceLevel.Value = 100 * .ConfidenceLevel
            txtConvergenceLimit.Value = 100 * .ConvergenceLimit
            txtParmsAccuracy.Value = 100 * .ParmsAccuracy
            txtHighCorrelation.Value = .HighCorrelation
            txtVeryHighCorrelation.Value = .VeryHighCorrelation
            spnMaxIterations.Value = .MaxIterations
            spnYieldInterval.Value = .YieldInterval
            chkSpreadResiduals.Checked = .SpreadResiduals

            chkRememberScanFolder.Checked = .RememberScanFolder
            txtDataDirectory.Text = .DataDirectory
            chkStoreFitWithScans.Checked = .StoreFitWithScans
            txtSaveToDirectory.Text = .SaveToDirectory
            ' Item 0 stands for the system's default printer, which is stored as "".
            cmbReportPrinter.Items.Add("(default printer)")
            ' InstalledPrinters yields printer names as strings, and each one follows the default
            ' entry at index 0.
            For Each printer In PrinterSettings.InstalledPrinters
                cmbReportPrinter.Items.Add(printer)
            Next
            If .ReportPrinter = "" Then
                cmbReportPrinter.SelectedIndex = 0
            Else
                ' A saved printer that is no longer installed is added to the list, so selecting
                ' it still works and pressing Ok keeps it instead of dropping it.
                If Not cmbReportPrinter.Items.Contains(.ReportPrinter) Then cmbReportPrinter.Items.Add(.ReportPrinter)
                cmbReportPrinter.SelectedItem = .ReportPrinter
            End If
            txtReportFontSize.Value = .ReportFontSize
            spnWindowSize.Value = .WindowSize
        End With
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        With My.Settings
            .SolventDensity = txtSolventDensity.Value
            .SolventViscosity = txtSolventViscosity.Value
            .SoluteVBar = txtSoluteVBar.Value
            .CalcVBar20 = chkCalcVBar20.Checked
            ' Combo indexes and spinner values are narrowed with CShort or CInt before they are
            ' stored. CShort rounds the spinner's decimal value to a whole number.
            .FuncType = CShort(cmbFuncType.SelectedIndex)
            .FitMW = chkFitMW.Checked
            .kDaUnits = cmbMWUnits.SelectedIndex
            .BaselineMethod = cmbBaseline.SelectedIndex
            .DoRIN = chkDoRIN.Checked

            .MaxPtsPerSet = CShort(spnMaxPtsPerSet.Value)
            .FringeShiftMethod = CShort(cmbFringeShift.SelectedIndex)
            .MeniscusWidth = txtMeniscusWidth.Value
            .FitRMax = txtFitRMax.Value
            .CellBase = txtCellBase.Value
            .BuildUpFactor = txtBuildUpFactor.Value
            .ODLimit = txtODLimit.Value
            .LimitRawScans = chkLimitRawScans.Checked
            .UseRainbow = chkUseRainbow.Checked
            .StartPreSelect = chkStartPreselect.Checked

            .ConfidenceLevel = txtConfidenceLevel.Value / 100
            .ConvergenceLimit = txtConvergenceLimit.Value / 100
            .ParmsAccuracy = txtParmsAccuracy.Value / 100
            .HighCorrelation = txtHighCorrelation.Value
            .VeryHighCorrelation = txtVeryHighCorrelation.Value
            .MaxIterations = CShort(spnMaxIterations.Value)
            .YieldInterval = CShort(spnYieldInterval.Value)
            .SpreadResiduals = chkSpreadResiduals.Checked

            .RememberScanFolder = chkRememberScanFolder.Checked
            .DataDirectory = txtDataDirectory.Text
            .StoreFitWithScans = chkStoreFitWithScans.Checked
            .SaveToDirectory = txtSaveToDirectory.Text
            ' This is the reverse of the load step: the default-printer entry maps back to "", and
            ' any other entry stores the displayed printer name.
            If cmbReportPrinter.SelectedIndex = 0 Then
                .ReportPrinter = ""
            Else
                .ReportPrinter = cmbReportPrinter.Text
            End If
            .ReportFontSize = txtReportFontSize.Value
            .WindowSize = CInt(spnWindowSize.Value)
            ' Save persists the changes to the user's settings file. Without it, the new values
            ' would last only until the program closes.
            .Save()
        End With
        ' Setting DialogResult closes the modal form and returns OK to the code that called
        ' ShowDialog.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdBrowseData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseData.Click
        BrowseFolder(txtDataDirectory)
    End Sub

    Private Sub cmdBrowseSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseSave.Click
        BrowseFolder(txtSaveToDirectory)
    End Sub

    ''' <summary>
    ''' BrowseFolder is shared by both browse buttons. The dialog opens at the path already in the
    ''' box, and the box is updated only when the user picks OK, so cancelling keeps the typed text.
    ''' </summary>
    Private Sub BrowseFolder(ByVal txt As TextBox)
        FolderBrowserDialog1.SelectedPath = txt.Text
        If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txt.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

End Class
