Friend Partial Class ConstraintForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try 
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _Label2_2 As System.Windows.Forms.Label
	Public WithEvents _Label2_3 As System.Windows.Forms.Label
	Public WithEvents _Label2_4 As System.Windows.Forms.Label
	Public WithEvents _Label2_5 As System.Windows.Forms.Label
	Public WithEvents _Label2_6 As System.Windows.Forms.Label
	Public WithEvents _Label2_7 As System.Windows.Forms.Label
	Public WithEvents _Label2_8 As System.Windows.Forms.Label
	Public WithEvents _Label2_9 As System.Windows.Forms.Label
	Public WithEvents _Label2_10 As System.Windows.Forms.Label
	Public WithEvents _Label2_11 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _MWRatioInput_0 As System.Windows.Forms.TextBox
	Public WithEvents _MWRatioInput_1 As System.Windows.Forms.TextBox
	Public WithEvents _MWRatioInput_2 As System.Windows.Forms.TextBox
	Public WithEvents _MWRatioInput_3 As System.Windows.Forms.TextBox
	Public WithEvents _MoptLinkTo_3 As System.Windows.Forms.RadioButton
	Public WithEvents _MoptLinkTo_2 As System.Windows.Forms.RadioButton
	Public WithEvents _MoptLinkTo_1 As System.Windows.Forms.RadioButton
	Public WithEvents _MoptLinkTo_0 As System.Windows.Forms.RadioButton
	Public WithEvents _MoptLinkTo_4 As System.Windows.Forms.RadioButton
	Public WithEvents _MLinkToFrame_0 As System.Windows.Forms.GroupBox
	Public WithEvents _MLinkToFrame_1 As System.Windows.Forms.GroupBox
	Public WithEvents _MLinkToFrame_2 As System.Windows.Forms.GroupBox
	Public WithEvents _MLinkToFrame_3 As System.Windows.Forms.GroupBox
	Public WithEvents _MLinkToFrame_4 As System.Windows.Forms.GroupBox
	Public WithEvents _MWRatioInput_4 As System.Windows.Forms.TextBox
	Public WithEvents _LinkToFrame_4 As System.Windows.Forms.GroupBox
	Public WithEvents _RatioInput_4 As System.Windows.Forms.TextBox
	Public WithEvents ClearMButton As System.Windows.Forms.Button
	Public WithEvents ClearSButton As System.Windows.Forms.Button
	Public WithEvents _RatioInput_3 As System.Windows.Forms.TextBox
	Public WithEvents _RatioInput_2 As System.Windows.Forms.TextBox
	Public WithEvents _RatioInput_1 As System.Windows.Forms.TextBox
	Public WithEvents _LinkToFrame_3 As System.Windows.Forms.GroupBox
	Public WithEvents _LinkToFrame_2 As System.Windows.Forms.GroupBox
	Public WithEvents _LinkToFrame_1 As System.Windows.Forms.GroupBox
	Public WithEvents _optLinkTo_4 As System.Windows.Forms.RadioButton
	Public WithEvents _optLinkTo_3 As System.Windows.Forms.RadioButton
	Public WithEvents _optLinkTo_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optLinkTo_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optLinkTo_0 As System.Windows.Forms.RadioButton
	Public WithEvents _LinkToFrame_0 As System.Windows.Forms.GroupBox
	Public WithEvents _RatioInput_0 As System.Windows.Forms.TextBox
	Public WithEvents CancelButton_Renamed As System.Windows.Forms.Button
	Public WithEvents ClearAllButton As System.Windows.Forms.Button
	Public WithEvents OkButton As System.Windows.Forms.Button
	Public WithEvents _Line4_3 As System.Windows.Forms.Label
	Public WithEvents _ALabel_2 As System.Windows.Forms.Label
#End Region
End Class
