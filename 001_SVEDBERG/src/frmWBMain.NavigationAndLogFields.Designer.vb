Partial Class frmWBMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents pnlNavStatus As System.Windows.Forms.Panel
    Public WithEvents lblUserPrompt As System.Windows.Forms.Label
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LogPanel As System.Windows.Forms.Panel
    Friend WithEvents rtbLog As MyControls.MyRichTextBox
    Public WithEvents cmdViewLog As System.Windows.Forms.Button
    Friend WithEvents cmdExitLog As System.Windows.Forms.Button
    Friend WithEvents cmdCopyLog As System.Windows.Forms.Button
    Friend WithEvents cmdPrintLog As System.Windows.Forms.Button
    Friend WithEvents docLogPrintDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents rtbReport As MyControls.MyRichTextBox
    Friend WithEvents chkGraphinReport As System.Windows.Forms.CheckBox
    Public WithEvents cmdAddGraphToLog As System.Windows.Forms.Button
    Friend WithEvents grpSpeciesOptions As System.Windows.Forms.GroupBox
    Friend WithEvents optFitFractions As System.Windows.Forms.RadioButton
    Friend WithEvents optFitConcentrations As System.Windows.Forms.RadioButton
    Friend WithEvents cmdGraphBootstrap As System.Windows.Forms.Button
    Public WithEvents lblZlabel As System.Windows.Forms.Label
    Public WithEvents lblZScore As System.Windows.Forms.Label
    Friend WithEvents lblSegments As System.Windows.Forms.Label
    Friend WithEvents spnSections As System.Windows.Forms.NumericUpDown
    Public WithEvents cmdImportFromCofS As System.Windows.Forms.Button
    Friend WithEvents grpPBM As System.Windows.Forms.GroupBox
    Friend WithEvents chkLimitSMin As System.Windows.Forms.CheckBox
    Friend WithEvents txtSMin As MyControls.FloatBox
    Friend WithEvents graSetMeniscus As MyControls.MyPesgo
    Friend WithEvents lblS2 As System.Windows.Forms.Label
    Friend WithEvents txtSMax As MyControls.FloatBox
    Friend WithEvents chkLimitSMax As System.Windows.Forms.CheckBox
    Friend WithEvents lblS As System.Windows.Forms.Label
    Friend WithEvents chkFirstNegative As System.Windows.Forms.CheckBox
    Friend WithEvents graResid3D As Gigasoft.ProEssentials.Pe3do
    Public WithEvents optTPlot As System.Windows.Forms.RadioButton
    Friend WithEvents spnLogZoom As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLogZoom As System.Windows.Forms.Label
    Public WithEvents _lblGuess1_1 As System.Windows.Forms.Label
    Public WithEvents _lblGuess3_1 As System.Windows.Forms.Label
    Public WithEvents _lblGuess2_1 As System.Windows.Forms.Label
    Public WithEvents lblFitMon3_1 As System.Windows.Forms.Label
    Public WithEvents lblFitMon2_1 As System.Windows.Forms.Label
    Public WithEvents lblFitMon1_1 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel

#End Region

End Class
