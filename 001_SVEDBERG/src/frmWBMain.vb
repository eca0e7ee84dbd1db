' Declares the state of a Windows Forms main form as one part of a partial class. The state covers
' its designer-style controls, a pair of shared fields for a single default instance, private
' flags and saved values, public analysis-level data, and arrays of labels, boxes, check boxes and
' radio buttons that other code must create and fill. With Option Strict Off, implicit narrowing
' conversions and late-bound calls compile in the rest of the class, while Option Explicit On
' still requires every variable to be declared.
Option Strict Off
Option Explicit On

Imports System.IO.TextReader
Imports System.IO.TextWriter
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports MyControls
Imports MyControls.MyRichTextBox
Imports LarcomAndYoung.Windows.Forms
Imports LarcomAndYoung.Windows.Forms.ReSize
Imports MyControls.Extensions
Imports MyControls.ModNativeWindow

Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets methods in any part of this partial class attach to these controls' events
    ''' through Handles clauses, and assigning a new object to such a field moves those handlers to
    ''' it.
    ''' </summary>
    Friend WithEvents cmdClaverie As System.Windows.Forms.Button
    Friend WithEvents dlgFileOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents Panel0 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mnuFileListContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuShowHeader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditScan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpPreselect As System.Windows.Forms.GroupBox
    Friend WithEvents chkPreselect As System.Windows.Forms.CheckBox
    Friend WithEvents mnuNavigationContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseAllButThis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGoTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPage0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPage1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPage2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPage3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPage4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPage5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPage6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ReSize1 As LarcomAndYoung.Windows.Forms.ReSize
    Friend WithEvents grpBaseline As System.Windows.Forms.GroupBox
    Friend WithEvents cmdBaselineSelect As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpOffset As System.Windows.Forms.GroupBox
    Friend WithEvents grpConstraint As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Both fields are Shared, so one value is held for the class as a whole rather than one per
    ''' open form.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmWBMain
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' These Boolean fields start as False and the Single fields below start at 0 whenever a form
    ''' is constructed.
    ''' </summary>
    Private mblnFormIsClosing As Boolean
    Private mblnGraphInteractionIsPending As Boolean
    Private mbSettingJitterRange As Boolean
    Private mblnAutoJitterPending As Boolean
    Private mblnDoingCustomRange As Boolean
    Private msngOldConvergence As Single
    Private msngOldPrecision As Single
    Private mblnGuessPage2 As Boolean 'which tab of the parameter guess tabs is active...true if page 2
    Private mblnFitMonPage2 As Boolean 'which tab of the fit monitor tabs is active...true if page 2
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is assigned or dimensioned with
    ''' ReDim.
    ''' </summary>
    Private mintOldControl() As Short
    Private mblnForcedEveryN As Boolean
    Private mblnSaveEveryN As Boolean
    ''' <summary>
    ''' Const values are fixed at compile time and cannot be changed at run time.
    ''' </summary>
    Private Const DCDTPanels As Short = 2
    Private Const FitPanels As Short = 5
    Private mblnDoubleClickFlag As Boolean 'used to control double clicks on tree nodes
    ''' <summary>
    ''' The single As clause at the end of the list gives all four names the Boolean type.
    ''' </summary>
    Private mblnLegendOn, mblnNoOffsetMessage, mblnNoRINMessage, mblnNoTinMessage As Boolean
    ''' <summary>
    ''' Both start at -1, which cannot be a zero-based index, so that value marks that no point or
    ''' set is recorded yet.
    ''' </summary>
    Private mintLastDeletedPointIndex As Integer = -1, mintLastDeletedSetIndex As Integer = -1

    'constraint dialog-related
    Private ShownParms As Integer
    Private ShownParmsMap() As Integer '1D array to hold the INDICES to the parameters we want to show

    ''' <summary>
    ''' Public members of a Friend class can still be reached only from code within the same
    ''' assembly.
    ''' </summary>
    Public IsInitializing As Boolean
    Public AnalysisName As String
    Public IsDirty As Boolean
    Public TreeRoot As TreeNode
    Public CloneCount As Integer
    Public TotalClaverieConcentration As Single
    Public ClaverieSummed As Boolean
    Public ClaverieHasNoise As Boolean
    Friend CascadeIndex As Integer
    Public LoadedSedfitParameters As Boolean
    '--------------------------------------------------------
    Friend lblVBar() As Label
    Friend optWeighted() As RadioButton
    Friend optInitSpecies() As RadioButton
    '--------------------------------------------------------
    Friend lblParameterName() As Label
    Friend txtParmGuess() As FloatBox
    Friend chkFitParm() As CheckBox
    '---------------------------------
    Friend lblParmName() As Label
    Friend txtCurValue() As TextBox
    Friend txtPrevValue() As TextBox
    '---------------------------
    'character positions in a RichTextBox
    Private mCharFrom As Integer
    Private mCharTo As Integer

End Class
