<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_stat_calc_form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_stat_calc_form))
        Me.spnSecondDegrees = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.spnFirstDegrees = New System.Windows.Forms.NumericUpDown()
        Me.Probability = New MyControls.FloatBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.F_Output = New MyControls.FloatBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.lblDegFreedom = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNParms = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.spnSecondDegrees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnFirstDegrees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'spnSecondDegrees
        '
        Me.spnSecondDegrees.Location = New System.Drawing.Point(229, 110)
        Me.spnSecondDegrees.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.spnSecondDegrees.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnSecondDegrees.Name = "spnSecondDegrees"
        Me.spnSecondDegrees.Size = New System.Drawing.Size(77, 22)
        Me.spnSecondDegrees.TabIndex = 1
        Me.spnSecondDegrees.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.spnSecondDegrees.ThousandsSeparator = True
        Me.ToolTip1.SetToolTip(Me.spnSecondDegrees, "Enter the number for the second degrees of freedom")
        Me.spnSecondDegrees.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(217, 17)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Second degrees of freedom for F"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(196, 17)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "First degrees of freedom for F"
        '
        'spnFirstDegrees
        '
        Me.spnFirstDegrees.Location = New System.Drawing.Point(229, 77)
        Me.spnFirstDegrees.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.spnFirstDegrees.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnFirstDegrees.Name = "spnFirstDegrees"
        Me.spnFirstDegrees.Size = New System.Drawing.Size(77, 22)
        Me.spnFirstDegrees.TabIndex = 0
        Me.spnFirstDegrees.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.spnFirstDegrees.ThousandsSeparator = True
        Me.ToolTip1.SetToolTip(Me.spnFirstDegrees, "Enter the number for the first degrees of freedom")
        Me.spnFirstDegrees.Value = New Decimal(New Integer() {1000000, 0, 0, 0})
        '
        'Probability
        '
        Me.Probability.FormatRounded = False
        Me.Probability.FormatString = ""
        Me.Probability.FormatWithString = False
        Me.Probability.Location = New System.Drawing.Point(229, 143)
        Me.Probability.LowerLimit = 0.0!
        Me.Probability.Name = "Probability"
        Me.Probability.NextControl = Me.OkButton
        Me.Probability.SignificantFigures = 5
        Me.Probability.Size = New System.Drawing.Size(77, 22)
        Me.Probability.TabIndex = 2
        Me.Probability.TestRange = True
        Me.Probability.Text = "68.3"
        Me.Probability.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Probability, "Enter the confidence probability as a percent (0-100)")
        Me.Probability.UpperLimit = 100.0!
        Me.Probability.Value = 68.3!
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(112, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 17)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Probability (%)"
        '
        'F_Output
        '
        Me.F_Output.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.F_Output.FormatRounded = True
        Me.F_Output.FormatString = ""
        Me.F_Output.FormatWithString = False
        Me.F_Output.Location = New System.Drawing.Point(229, 178)
        Me.F_Output.LowerLimit = -1.0E+38!
        Me.F_Output.Name = "F_Output"
        Me.F_Output.NextControl = Nothing
        Me.F_Output.ReadOnly = True
        Me.F_Output.SignificantFigures = 5
        Me.F_Output.Size = New System.Drawing.Size(77, 22)
        Me.F_Output.TabIndex = 3
        Me.F_Output.TestRange = True
        Me.F_Output.Text = "1"
        Me.F_Output.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.F_Output, "This is the calculated F ratio")
        Me.F_Output.UpperLimit = 1.0E+38!
        Me.F_Output.Value = 1.0!
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(112, 181)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 17)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Critical F ratio"
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(122, 216)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(69, 30)
        Me.OkButton.TabIndex = 8
        Me.OkButton.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.OkButton, "Close this window")
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'lblDegFreedom
        '
        Me.lblDegFreedom.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblDegFreedom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDegFreedom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDegFreedom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDegFreedom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDegFreedom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDegFreedom.Location = New System.Drawing.Point(229, 11)
        Me.lblDegFreedom.Name = "lblDegFreedom"
        Me.lblDegFreedom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDegFreedom.Size = New System.Drawing.Size(77, 18)
        Me.lblDegFreedom.TabIndex = 9
        Me.lblDegFreedom.Text = "2046"
        Me.lblDegFreedom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblDegFreedom, "Degrees of freedom for the latest fit")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(196, 17)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Degrees of freedom for last fit"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(216, 17)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Total fitting parameters for last fit"
        '
        'lblNParms
        '
        Me.lblNParms.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblNParms.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNParms.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNParms.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblNParms.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNParms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNParms.Location = New System.Drawing.Point(228, 44)
        Me.lblNParms.Name = "lblNParms"
        Me.lblNParms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNParms.Size = New System.Drawing.Size(77, 18)
        Me.lblNParms.TabIndex = 11
        Me.lblNParms.Text = "2046"
        Me.lblNParms.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblNParms, "Total number of fitting parameters for the latest fit (includes TIN and RIN if us" &
        "ed)")
        '
        'F_stat_calc_form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 254)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblNParms)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDegFreedom)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.F_Output)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Probability)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.spnFirstDegrees)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.spnSecondDegrees)
        Me.HelpProvider1.SetHelpKeyword(Me, "F_statistics_calculator.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "F_stat_calc_form"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "F Statistics Calculator"
        CType(Me.spnSecondDegrees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnFirstDegrees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents spnSecondDegrees As NumericUpDown
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents spnFirstDegrees As NumericUpDown
    Friend WithEvents Probability As MyControls.FloatBox
    Friend WithEvents Label5 As Label
    Friend WithEvents F_Output As MyControls.FloatBox
    Friend WithEvents Label6 As Label
    Friend WithEvents OkButton As Button
    Public WithEvents lblDegFreedom As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Public WithEvents lblNParms As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents HelpProvider1 As HelpProvider
End Class
