Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Declared WithEvents, like every field here, so methods in any part of this partial class can
    ''' bind to its events with a Handles clause, and assigning a new control to the field moves
    ''' those handlers to it.
    ''' </summary>
    Public WithEvents lbl_Any_20 As System.Windows.Forms.Label

    Public WithEvents lblFitStatus As System.Windows.Forms.Label
    Public WithEvents _lblFitMon5_2 As System.Windows.Forms.Label
    Public WithEvents _lblFitMon5_0 As System.Windows.Forms.Label
    Public WithEvents lblIterNum As System.Windows.Forms.Label

    Public WithEvents _pbMeniscusMarker_1 As System.Windows.Forms.PictureBox
    Public WithEvents grpDataOptions As System.Windows.Forms.GroupBox
    Public WithEvents fraFuncType As System.Windows.Forms.GroupBox
    Public WithEvents chkConvertS20w As System.Windows.Forms.CheckBox
End Class
