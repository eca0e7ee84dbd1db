' Declares part of a form class whose fields hold saved copies of two WBFit.SConstraint arrays
' with their counts, two Short link matrices, and arrays of radio buttons, text boxes, labels and
' group boxes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Imports System.Windows.Forms

Partial Friend Class ConstraintForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Shared, so one value is held for the whole class rather than one per form instance.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As ConstraintForm
    Private Shared m_InitializingDefInstance As Boolean

    '-----------------------------------------------------------------------------------------
    'Name:    ConstraintForm
    'Inputs:  In WBFIT
    'Outputs: An array of constraints SConstraints()
    Private Const A As String = "#0.000"
    ''' <summary>
    ''' The count is kept in a separate field rather than taken from the array length.
    ''' </summary>
    Dim OldSConstraints() As WBFit.SConstraint
    Dim OldNumSConstraints As Short
    Dim LinkMatrix() As Short
    Dim OldMConstraints() As WBFit.SConstraint
    Dim OldNumMConstraints As Short
    Dim MLinkMatrix() As Short
    ''' <summary>
    ''' Declared without bounds, so each of these control arrays is Nothing until it is assigned.
    ''' </summary>
    Dim MoptLinkTo() As System.Windows.Forms.RadioButton
    Dim OptLinkTo() As System.Windows.Forms.RadioButton
    Dim MWRatioInput() As System.Windows.Forms.TextBox
    Dim RatioInput() As System.Windows.Forms.TextBox
    Dim Label2() As System.Windows.Forms.Label
    Dim LinkToFrame() As System.Windows.Forms.GroupBox
    Dim MLinkToFrame() As System.Windows.Forms.GroupBox

    Dim SettingButtons As Boolean
End Class
