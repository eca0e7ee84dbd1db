<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MWCalcForm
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblVbar = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblDensity = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblViscosity = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtS = New MyControls.FloatBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFRatio = New MyControls.FloatBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtD = New MyControls.FloatBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtM = New MyControls.FloatBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblTemp)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblVbar)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblDensity)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lblViscosity)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(340, 140)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sample conditions of the current analysis"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Sample temperature (°C)"
        '
        'lblTemp
        '
        Me.lblTemp.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblTemp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTemp.Location = New System.Drawing.Point(240, 26)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(90, 20)
        Me.lblTemp.TabIndex = 1
        Me.lblTemp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblTemp, "Set on the analysis window")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Solute vbar (mL/g)"
        '
        'lblVbar
        '
        Me.lblVbar.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblVbar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVbar.Location = New System.Drawing.Point(240, 54)
        Me.lblVbar.Name = "lblVbar"
        Me.lblVbar.Size = New System.Drawing.Size(90, 20)
        Me.lblVbar.TabIndex = 3
        Me.lblVbar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblVbar, "vbar of species 1, set on the analysis window")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(200, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Solvent density (g/mL)"
        '
        'lblDensity
        '
        Me.lblDensity.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblDensity.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDensity.Location = New System.Drawing.Point(240, 82)
        Me.lblDensity.Name = "lblDensity"
        Me.lblDensity.Size = New System.Drawing.Size(90, 20)
        Me.lblDensity.TabIndex = 5
        Me.lblDensity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblDensity, "Set on the analysis window")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(200, 17)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Solvent viscosity (cp)"
        '
        'lblViscosity
        '
        Me.lblViscosity.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblViscosity.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblViscosity.Location = New System.Drawing.Point(240, 110)
        Me.lblViscosity.Name = "lblViscosity"
        Me.lblViscosity.Size = New System.Drawing.Size(90, 20)
        Me.lblViscosity.TabIndex = 7
        Me.lblViscosity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblViscosity, "Set on the analysis window")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 161)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 17)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Sedimentation coefficient (S)"
        '
        'txtS
        '
        Me.txtS.FormatRounded = False
        Me.txtS.FormatString = ""
        Me.txtS.FormatWithString = False
        Me.txtS.Location = New System.Drawing.Point(248, 158)
        Me.txtS.LowerLimit = 1.0E-06!
        Me.txtS.Name = "txtS"
        Me.txtS.NextControl = Me.txtFRatio
        Me.txtS.Size = New System.Drawing.Size(90, 22)
        Me.txtS.TabIndex = 2
        Me.txtS.TestRange = True
        Me.txtS.Text = "4.5"
        Me.txtS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtS, "Enter the sedimentation coefficient in svedbergs")
        Me.txtS.UpperLimit = 1.0E+06!
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 193)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(200, 17)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Frictional ratio f/f0"
        '
        'txtFRatio
        '
        Me.txtFRatio.FormatRounded = False
        Me.txtFRatio.FormatString = ""
        Me.txtFRatio.FormatWithString = False
        Me.txtFRatio.Location = New System.Drawing.Point(248, 190)
        Me.txtFRatio.LowerLimit = 1.0!
        Me.txtFRatio.Name = "txtFRatio"
        Me.txtFRatio.NextControl = Me.OkButton
        Me.txtFRatio.Size = New System.Drawing.Size(90, 22)
        Me.txtFRatio.TabIndex = 4
        Me.txtFRatio.TestRange = True
        Me.txtFRatio.Text = "1.4"
        Me.txtFRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtFRatio, "Enter the frictional ratio (1 for a smooth sphere)")
        Me.txtFRatio.UpperLimit = 100.0!
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 229)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(200, 17)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Diffusion coefficient (F)"
        '
        'txtD
        '
        Me.txtD.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.txtD.FormatRounded = True
        Me.txtD.FormatString = ""
        Me.txtD.FormatWithString = False
        Me.txtD.Location = New System.Drawing.Point(248, 226)
        Me.txtD.Name = "txtD"
        Me.txtD.NextControl = Nothing
        Me.txtD.ReadOnly = True
        Me.txtD.SignificantFigures = 4
        Me.txtD.Size = New System.Drawing.Size(90, 22)
        Me.txtD.TabIndex = 6
        Me.txtD.TabStop = False
        Me.txtD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtD, "Calculated diffusion coefficient, in units of 1E-07 cm²/s")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 261)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(200, 17)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Molecular mass (kDa)"
        '
        'txtM
        '
        Me.txtM.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.txtM.FormatRounded = True
        Me.txtM.FormatString = ""
        Me.txtM.FormatWithString = False
        Me.txtM.Location = New System.Drawing.Point(248, 258)
        Me.txtM.Name = "txtM"
        Me.txtM.NextControl = Nothing
        Me.txtM.ReadOnly = True
        Me.txtM.SignificantFigures = 4
        Me.txtM.Size = New System.Drawing.Size(90, 22)
        Me.txtM.TabIndex = 8
        Me.txtM.TabStop = False
        Me.txtM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtM, "Calculated molecular mass")
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(138, 296)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(85, 30)
        Me.OkButton.TabIndex = 9
        Me.OkButton.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.OkButton, "Close this window")
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'MWCalcForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OkButton
        Me.ClientSize = New System.Drawing.Size(356, 336)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtS)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtFRatio)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtD)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtM)
        Me.Controls.Add(Me.OkButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MWCalcForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mass/Diffusion Calculator"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lblTemp As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblVbar As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblDensity As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblViscosity As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtS As MyControls.FloatBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtFRatio As MyControls.FloatBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtD As MyControls.FloatBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtM As MyControls.FloatBox
    Friend WithEvents OkButton As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
