<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClosingDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.cmdSaveAll = New System.Windows.Forms.Button()
        Me.cmdDiscardAll = New System.Windows.Forms.Button()
        Me.cmdAskEach = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(12, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(456, 40)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Several analyses have unsaved changes. What do you want to do with them?"
        '
        'cmdSaveAll
        '
        Me.cmdSaveAll.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.cmdSaveAll.Location = New System.Drawing.Point(12, 62)
        Me.cmdSaveAll.Name = "cmdSaveAll"
        Me.cmdSaveAll.Size = New System.Drawing.Size(108, 30)
        Me.cmdSaveAll.TabIndex = 1
        Me.cmdSaveAll.Text = "&Save all"
        Me.ToolTip1.SetToolTip(Me.cmdSaveAll, "Save every analysis with unsaved changes, then close them all")
        Me.cmdSaveAll.UseVisualStyleBackColor = True
        '
        'cmdDiscardAll
        '
        Me.cmdDiscardAll.DialogResult = System.Windows.Forms.DialogResult.No
        Me.cmdDiscardAll.Location = New System.Drawing.Point(128, 62)
        Me.cmdDiscardAll.Name = "cmdDiscardAll"
        Me.cmdDiscardAll.Size = New System.Drawing.Size(108, 30)
        Me.cmdDiscardAll.TabIndex = 2
        Me.cmdDiscardAll.Text = "&Discard all"
        Me.ToolTip1.SetToolTip(Me.cmdDiscardAll, "Close every analysis without saving")
        Me.cmdDiscardAll.UseVisualStyleBackColor = True
        '
        'cmdAskEach
        '
        Me.cmdAskEach.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.cmdAskEach.Location = New System.Drawing.Point(244, 62)
        Me.cmdAskEach.Name = "cmdAskEach"
        Me.cmdAskEach.Size = New System.Drawing.Size(108, 30)
        Me.cmdAskEach.TabIndex = 3
        Me.cmdAskEach.Text = "&Ask for each"
        Me.ToolTip1.SetToolTip(Me.cmdAskEach, "Ask whether to save each analysis as it closes")
        Me.cmdAskEach.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(360, 62)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 30)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Close nothing")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'ClosingDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(480, 104)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.cmdSaveAll)
        Me.Controls.Add(Me.cmdDiscardAll)
        Me.Controls.Add(Me.cmdAskEach)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClosingDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Close analyses"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMessage As Label
    Friend WithEvents cmdSaveAll As Button
    Friend WithEvents cmdDiscardAll As Button
    Friend WithEvents cmdAskEach As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
