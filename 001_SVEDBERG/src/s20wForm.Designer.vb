<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class s20wForm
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTemp = New MyControls.FloatBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDensity = New MyControls.FloatBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtViscosity = New MyControls.FloatBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtVbar = New MyControls.FloatBox()
        Me.chkCalcVbar20 = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtVbar20 = New MyControls.FloatBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Sample temperature T (°C)"
        '
        'txtTemp
        '
        Me.txtTemp.FormatRounded = False
        Me.txtTemp.FormatString = "#0.0"
        Me.txtTemp.FormatWithString = True
        Me.txtTemp.Location = New System.Drawing.Point(250, 12)
        Me.txtTemp.LowerLimit = -20.0!
        Me.txtTemp.Name = "txtTemp"
        Me.txtTemp.NextControl = Me.txtDensity
        Me.txtTemp.Size = New System.Drawing.Size(90, 22)
        Me.txtTemp.TabIndex = 1
        Me.txtTemp.TestRange = True
        Me.txtTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtTemp, "Temperature of the sample during the run")
        Me.txtTemp.UpperLimit = 40.0!
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(190, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Solvent density at T (g/mL)"
        '
        'txtDensity
        '
        Me.txtDensity.FormatRounded = False
        Me.txtDensity.FormatString = "0.000000"
        Me.txtDensity.FormatWithString = True
        Me.txtDensity.Location = New System.Drawing.Point(250, 44)
        Me.txtDensity.LowerLimit = 0.5!
        Me.txtDensity.Name = "txtDensity"
        Me.txtDensity.NextControl = Me.txtViscosity
        Me.txtDensity.Size = New System.Drawing.Size(90, 22)
        Me.txtDensity.TabIndex = 3
        Me.txtDensity.TestRange = True
        Me.txtDensity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtDensity, "Density of the solvent at the sample temperature")
        Me.txtDensity.UpperLimit = 2.0!
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(190, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Solvent viscosity at T (cp)"
        '
        'txtViscosity
        '
        Me.txtViscosity.FormatRounded = False
        Me.txtViscosity.FormatString = "0.0000"
        Me.txtViscosity.FormatWithString = True
        Me.txtViscosity.Location = New System.Drawing.Point(250, 76)
        Me.txtViscosity.LowerLimit = 0.1!
        Me.txtViscosity.Name = "txtViscosity"
        Me.txtViscosity.NextControl = Me.txtVbar
        Me.txtViscosity.Size = New System.Drawing.Size(90, 22)
        Me.txtViscosity.TabIndex = 5
        Me.txtViscosity.TestRange = True
        Me.txtViscosity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtViscosity, "Viscosity of the solvent at the sample temperature")
        Me.txtViscosity.UpperLimit = 100.0!
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(170, 17)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Solute vbar at T (mL/g)"
        '
        'txtVbar
        '
        Me.txtVbar.FormatRounded = False
        Me.txtVbar.FormatString = "0.0000"
        Me.txtVbar.FormatWithString = True
        Me.txtVbar.Location = New System.Drawing.Point(250, 108)
        Me.txtVbar.LowerLimit = 0.1!
        Me.txtVbar.Name = "txtVbar"
        Me.txtVbar.NextControl = Me.txtVbar20
        Me.txtVbar.Size = New System.Drawing.Size(90, 22)
        Me.txtVbar.TabIndex = 7
        Me.txtVbar.TestRange = True
        Me.txtVbar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtVbar, "Partial specific volume of the solute (all species) at the sample temperature")
        Me.txtVbar.UpperLimit = 2.0!
        '
        'chkCalcVbar20
        '
        Me.chkCalcVbar20.AutoSize = True
        Me.chkCalcVbar20.Location = New System.Drawing.Point(15, 140)
        Me.chkCalcVbar20.Name = "chkCalcVbar20"
        Me.chkCalcVbar20.Size = New System.Drawing.Size(280, 21)
        Me.chkCalcVbar20.TabIndex = 8
        Me.chkCalcVbar20.Text = "Calculate vbar at 20 °C from vbar at T"
        Me.ToolTip1.SetToolTip(Me.chkCalcVbar20, "vbar(20 °C) = vbar(T) - 0.000425 (T - 20)")
        Me.chkCalcVbar20.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 172)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(190, 17)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Solute vbar at 20 °C (mL/g)"
        '
        'txtVbar20
        '
        Me.txtVbar20.FormatRounded = False
        Me.txtVbar20.FormatString = "0.0000"
        Me.txtVbar20.FormatWithString = True
        Me.txtVbar20.Location = New System.Drawing.Point(250, 169)
        Me.txtVbar20.LowerLimit = 0.1!
        Me.txtVbar20.Name = "txtVbar20"
        Me.txtVbar20.NextControl = Me.OkButton
        Me.txtVbar20.Size = New System.Drawing.Size(90, 22)
        Me.txtVbar20.TabIndex = 10
        Me.txtVbar20.TestRange = True
        Me.txtVbar20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtVbar20, "Partial specific volume of the solute at 20 °C")
        Me.txtVbar20.UpperLimit = 2.0!
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(80, 208)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(85, 30)
        Me.OkButton.TabIndex = 11
        Me.OkButton.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.OkButton, "Convert to s(20,w) units with these values")
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(190, 208)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(85, 30)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Keep raw sedimentation coefficient units")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        's20wForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(356, 250)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTemp)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDensity)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtViscosity)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtVbar)
        Me.Controls.Add(Me.chkCalcVbar20)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtVbar20)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "s20wForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Conversion to s(20,w)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents txtTemp As MyControls.FloatBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtDensity As MyControls.FloatBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtViscosity As MyControls.FloatBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtVbar As MyControls.FloatBox
    Friend WithEvents chkCalcVbar20 As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtVbar20 As MyControls.FloatBox
    Friend WithEvents OkButton As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
