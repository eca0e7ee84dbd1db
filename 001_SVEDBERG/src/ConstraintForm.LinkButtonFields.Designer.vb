Partial Friend Class ConstraintForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _optLinkTo_21 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_16 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_12 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_13 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_14 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_15 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_10 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_6 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_7 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_8 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_9 As System.Windows.Forms.RadioButton
    Public WithEvents _MOptLinkTo_34 As System.Windows.Forms.RadioButton
    Public WithEvents _MOptLinkTo_33 As System.Windows.Forms.RadioButton
    Public WithEvents _MOptLinkTo_32 As System.Windows.Forms.RadioButton
    Public WithEvents _MOptLinkTo_31 As System.Windows.Forms.RadioButton
    Public WithEvents _MOptLinkTo_30 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_32 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_31 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_30 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_5 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_11 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_17 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_23 As System.Windows.Forms.RadioButton
    Public WithEvents _optLinkTo_29 As System.Windows.Forms.RadioButton
    Public WithEvents _MOptLinkTo_5 As System.Windows.Forms.RadioButton
    Public WithEvents _MOptLinkTo_11 As System.Windows.Forms.RadioButton
    Public WithEvents _MOptLinkTo_17 As System.Windows.Forms.RadioButton
    Public WithEvents _MOptLinkTo_23 As System.Windows.Forms.RadioButton
    Public WithEvents _MOptLinkTo_29 As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents _MOptLinkTo_35 As System.Windows.Forms.RadioButton
End Class
