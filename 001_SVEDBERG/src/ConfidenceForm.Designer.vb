<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfidenceForm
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optVectorOnly = New System.Windows.Forms.RadioButton()
        Me.optVectorAndAxes = New System.Windows.Forms.RadioButton()
        Me.optFullFit = New System.Windows.Forms.RadioButton()
        Me.optBootstrapSigma = New System.Windows.Forms.RadioButton()
        Me.optBootstrapSearch = New System.Windows.Forms.RadioButton()
        Me.optMonteCarloSigma = New System.Windows.Forms.RadioButton()
        Me.optMonteCarloSearch = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRounds = New MyControls.FloatBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optVectorOnly)
        Me.GroupBox1.Controls.Add(Me.optVectorAndAxes)
        Me.GroupBox1.Controls.Add(Me.optFullFit)
        Me.GroupBox1.Controls.Add(Me.optBootstrapSigma)
        Me.GroupBox1.Controls.Add(Me.optBootstrapSearch)
        Me.GroupBox1.Controls.Add(Me.optMonteCarloSigma)
        Me.GroupBox1.Controls.Add(Me.optMonteCarloSearch)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(430, 226)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Method"
        '
        'optVectorOnly
        '
        Me.optVectorOnly.AutoSize = True
        Me.optVectorOnly.Location = New System.Drawing.Point(14, 24)
        Me.optVectorOnly.Name = "optVectorOnly"
        Me.optVectorOnly.Size = New System.Drawing.Size(400, 21)
        Me.optVectorOnly.TabIndex = 0
        Me.optVectorOnly.TabStop = True
        Me.optVectorOnly.Text = "F-statistic search along the error-&ellipse axes"
        Me.ToolTip1.SetToolTip(Me.optVectorOnly, "Searches along the axes of the error ellipse for the F-statistic limit (the default)")
        Me.optVectorOnly.UseVisualStyleBackColor = True
        '
        'optVectorAndAxes
        '
        Me.optVectorAndAxes.AutoSize = True
        Me.optVectorAndAxes.Location = New System.Drawing.Point(14, 52)
        Me.optVectorAndAxes.Name = "optVectorAndAxes"
        Me.optVectorAndAxes.Size = New System.Drawing.Size(400, 21)
        Me.optVectorAndAxes.TabIndex = 1
        Me.optVectorAndAxes.Text = "F-statistic search along those and the &parameter axes"
        Me.ToolTip1.SetToolTip(Me.optVectorAndAxes, "Searches along the error-ellipse axes and along each parameter axis")
        Me.optVectorAndAxes.UseVisualStyleBackColor = True
        '
        'optFullFit
        '
        Me.optFullFit.AutoSize = True
        Me.optFullFit.Location = New System.Drawing.Point(14, 80)
        Me.optFullFit.Name = "optFullFit"
        Me.optFullFit.Size = New System.Drawing.Size(400, 21)
        Me.optFullFit.TabIndex = 2
        Me.optFullFit.Text = "F-statistic search by &refitting"
        Me.ToolTip1.SetToolTip(Me.optFullFit, "Holds each parameter in turn at offsets from its best value while the others are refitted")
        Me.optFullFit.UseVisualStyleBackColor = True
        '
        'optBootstrapSigma
        '
        Me.optBootstrapSigma.AutoSize = True
        Me.optBootstrapSigma.Location = New System.Drawing.Point(14, 108)
        Me.optBootstrapSigma.Name = "optBootstrapSigma"
        Me.optBootstrapSigma.Size = New System.Drawing.Size(400, 21)
        Me.optBootstrapSigma.TabIndex = 3
        Me.optBootstrapSigma.Text = "&Bootstrap: limits from the standard deviations"
        Me.ToolTip1.SetToolTip(Me.optBootstrapSigma, "Refits resampled data each round; limits from the spread of the parameters")
        Me.optBootstrapSigma.UseVisualStyleBackColor = True
        '
        'optBootstrapSearch
        '
        Me.optBootstrapSearch.AutoSize = True
        Me.optBootstrapSearch.Location = New System.Drawing.Point(14, 136)
        Me.optBootstrapSearch.Name = "optBootstrapSearch"
        Me.optBootstrapSearch.Size = New System.Drawing.Size(400, 21)
        Me.optBootstrapSearch.TabIndex = 4
        Me.optBootstrapSearch.Text = "Boo&tstrap: limits by counting in the wings"
        Me.ToolTip1.SetToolTip(Me.optBootstrapSearch, "Refits resampled data each round; limits from the sorted parameter values")
        Me.optBootstrapSearch.UseVisualStyleBackColor = True
        '
        'optMonteCarloSigma
        '
        Me.optMonteCarloSigma.AutoSize = True
        Me.optMonteCarloSigma.Location = New System.Drawing.Point(14, 164)
        Me.optMonteCarloSigma.Name = "optMonteCarloSigma"
        Me.optMonteCarloSigma.Size = New System.Drawing.Size(400, 21)
        Me.optMonteCarloSigma.TabIndex = 5
        Me.optMonteCarloSigma.Text = "&Monte Carlo: limits from the standard deviations"
        Me.ToolTip1.SetToolTip(Me.optMonteCarloSigma, "Refits the best fit plus noise of its rms each round; limits from the spread of the parameters")
        Me.optMonteCarloSigma.UseVisualStyleBackColor = True
        '
        'optMonteCarloSearch
        '
        Me.optMonteCarloSearch.AutoSize = True
        Me.optMonteCarloSearch.Location = New System.Drawing.Point(14, 192)
        Me.optMonteCarloSearch.Name = "optMonteCarloSearch"
        Me.optMonteCarloSearch.Size = New System.Drawing.Size(400, 21)
        Me.optMonteCarloSearch.TabIndex = 6
        Me.optMonteCarloSearch.Text = "Mo&nte Carlo: limits by counting in the wings"
        Me.ToolTip1.SetToolTip(Me.optMonteCarloSearch, "Refits the best fit plus noise of its rms each round; limits from the sorted parameter values")
        Me.optMonteCarloSearch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 249)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Rounds (bootstrap and Monte Carlo only)"
        '
        'txtRounds
        '
        Me.txtRounds.Location = New System.Drawing.Point(342, 246)
        Me.txtRounds.LowerLimit = 2.0!
        Me.txtRounds.Name = "txtRounds"
        Me.txtRounds.NextControl = Me.OkButton
        Me.txtRounds.Size = New System.Drawing.Size(84, 22)
        Me.txtRounds.TabIndex = 2
        Me.txtRounds.TestRange = True
        Me.txtRounds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtRounds, "Number of refits of a bootstrap or Monte Carlo search")
        Me.txtRounds.UpperLimit = 32767.0!
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(125, 284)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(85, 30)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.OkButton, "Compute the confidence intervals by this method")
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(240, 284)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(85, 30)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Close without computing")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'ConfidenceForm
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(450, 324)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtRounds)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConfidenceForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Confidence Intervals"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents optVectorOnly As RadioButton
    Friend WithEvents optVectorAndAxes As RadioButton
    Friend WithEvents optFullFit As RadioButton
    Friend WithEvents optBootstrapSigma As RadioButton
    Friend WithEvents optBootstrapSearch As RadioButton
    Friend WithEvents optMonteCarloSigma As RadioButton
    Friend WithEvents optMonteCarloSearch As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents txtRounds As MyControls.FloatBox
    Friend WithEvents OkButton As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
