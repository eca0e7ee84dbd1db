<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClavForm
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtS = New MyControls.FloatBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtD = New MyControls.FloatBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCdep = New MyControls.FloatBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtLoadC = New MyControls.FloatBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNoise = New MyControls.FloatBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtInner = New MyControls.FloatBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMeniscus = New MyControls.FloatBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtOuter = New MyControls.FloatBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtNumPts = New MyControls.FloatBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtRPM = New MyControls.FloatBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtStart = New MyControls.FloatBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtInterval = New MyControls.FloatBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtNumSets = New MyControls.FloatBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCalcInterval = New MyControls.FloatBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optAbs = New System.Windows.Forms.RadioButton()
        Me.optInt = New System.Windows.Forms.RadioButton()
        Me.optFluor = New System.Windows.Forms.RadioButton()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtS)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtD)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtCdep)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtLoadC)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtNoise)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(360, 188)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sample"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Sedimentation coeff. s (S)"
        '
        'txtS
        '
        Me.txtS.Location = New System.Drawing.Point(262, 24)
        Me.txtS.Name = "txtS"
        Me.txtS.NextControl = Me.txtD
        Me.txtS.Size = New System.Drawing.Size(84, 22)
        Me.txtS.TabIndex = 1
        Me.txtS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtS, "Sedimentation coefficient in svedbergs (1E-13 s)")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(240, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Diffusion coeff. D (F, 1E-7 cm²/s)"
        '
        'txtD
        '
        Me.txtD.Location = New System.Drawing.Point(262, 56)
        Me.txtD.Name = "txtD"
        Me.txtD.NextControl = Me.txtCdep
        Me.txtD.Size = New System.Drawing.Size(84, 22)
        Me.txtD.TabIndex = 3
        Me.txtD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtD, "Diffusion coefficient in ficks (1E-7 cm²/s)")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(240, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Concentration dependence of s"
        '
        'txtCdep
        '
        Me.txtCdep.Location = New System.Drawing.Point(262, 88)
        Me.txtCdep.Name = "txtCdep"
        Me.txtCdep.NextControl = Me.txtLoadC
        Me.txtCdep.Size = New System.Drawing.Size(84, 22)
        Me.txtCdep.TabIndex = 5
        Me.txtCdep.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtCdep, "ks in s = s0 / (1 + ks c), c in the units of the data; 0 for none")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(240, 17)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Loading concentration (data units)"
        '
        'txtLoadC
        '
        Me.txtLoadC.Location = New System.Drawing.Point(262, 120)
        Me.txtLoadC.Name = "txtLoadC"
        Me.txtLoadC.NextControl = Me.txtNoise
        Me.txtLoadC.Size = New System.Drawing.Size(84, 22)
        Me.txtLoadC.TabIndex = 7
        Me.txtLoadC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtLoadC, "Concentration at the start, in the units of the scans (OD, fringes or intensity)")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 155)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(240, 17)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Noise (rms, data units)"
        '
        'txtNoise
        '
        Me.txtNoise.Location = New System.Drawing.Point(262, 152)
        Me.txtNoise.Name = "txtNoise"
        Me.txtNoise.NextControl = Me.txtInner
        Me.txtNoise.Size = New System.Drawing.Size(84, 22)
        Me.txtNoise.TabIndex = 9
        Me.txtNoise.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtNoise, "Root-mean-square random noise added to each point; 0 for none")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.txtInner)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtMeniscus)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txtOuter)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.txtNumPts)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 206)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(360, 156)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Cell"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(240, 17)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Inner radius of the scans (cm)"
        '
        'txtInner
        '
        Me.txtInner.Location = New System.Drawing.Point(262, 24)
        Me.txtInner.Name = "txtInner"
        Me.txtInner.NextControl = Me.txtMeniscus
        Me.txtInner.Size = New System.Drawing.Size(84, 22)
        Me.txtInner.TabIndex = 1
        Me.txtInner.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtInner, "First radius of each scan; the meniscus to start the scans there")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 59)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(240, 17)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Meniscus (cm)"
        '
        'txtMeniscus
        '
        Me.txtMeniscus.Location = New System.Drawing.Point(262, 56)
        Me.txtMeniscus.Name = "txtMeniscus"
        Me.txtMeniscus.NextControl = Me.txtOuter
        Me.txtMeniscus.Size = New System.Drawing.Size(84, 22)
        Me.txtMeniscus.TabIndex = 3
        Me.txtMeniscus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtMeniscus, "Radius of the meniscus, not below the inner radius")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(240, 17)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Outer radius, cell base (cm)"
        '
        'txtOuter
        '
        Me.txtOuter.Location = New System.Drawing.Point(262, 88)
        Me.txtOuter.Name = "txtOuter"
        Me.txtOuter.NextControl = Me.txtNumPts
        Me.txtOuter.Size = New System.Drawing.Size(84, 22)
        Me.txtOuter.TabIndex = 5
        Me.txtOuter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtOuter, "Last radius of each scan and the base of the cell, above the meniscus")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 123)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(240, 17)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Radial points per scan"
        '
        'txtNumPts
        '
        Me.txtNumPts.Location = New System.Drawing.Point(262, 120)
        Me.txtNumPts.LowerLimit = 2.0!
        Me.txtNumPts.Name = "txtNumPts"
        Me.txtNumPts.NextControl = Me.txtRPM
        Me.txtNumPts.Size = New System.Drawing.Size(84, 22)
        Me.txtNumPts.TabIndex = 7
        Me.txtNumPts.TestRange = True
        Me.txtNumPts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtNumPts, "Number of radii in each scan, also the grid of the calculation")
        Me.txtNumPts.UpperLimit = 32767.0!
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.txtRPM)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.txtStart)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.txtInterval)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.txtNumSets)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.txtCalcInterval)
        Me.GroupBox4.Location = New System.Drawing.Point(380, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(360, 188)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Run"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 27)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(240, 17)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Rotor speed (rpm)"
        '
        'txtRPM
        '
        Me.txtRPM.Location = New System.Drawing.Point(262, 24)
        Me.txtRPM.Name = "txtRPM"
        Me.txtRPM.NextControl = Me.txtStart
        Me.txtRPM.Size = New System.Drawing.Size(84, 22)
        Me.txtRPM.TabIndex = 1
        Me.txtRPM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtRPM, "Rotor speed in revolutions per minute")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 59)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(240, 17)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Time of the first scan (s)"
        '
        'txtStart
        '
        Me.txtStart.Location = New System.Drawing.Point(262, 56)
        Me.txtStart.Name = "txtStart"
        Me.txtStart.NextControl = Me.txtInterval
        Me.txtStart.Size = New System.Drawing.Size(84, 22)
        Me.txtStart.TabIndex = 3
        Me.txtStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtStart, "Time from the start of sedimentation to the first scan")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 91)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(240, 17)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Time between scans (s)"
        '
        'txtInterval
        '
        Me.txtInterval.Location = New System.Drawing.Point(262, 88)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.NextControl = Me.txtNumSets
        Me.txtInterval.Size = New System.Drawing.Size(84, 22)
        Me.txtInterval.TabIndex = 5
        Me.txtInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtInterval, "Time from one scan to the next")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 123)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(240, 17)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Number of scans"
        '
        'txtNumSets
        '
        Me.txtNumSets.Location = New System.Drawing.Point(262, 120)
        Me.txtNumSets.LowerLimit = 1.0!
        Me.txtNumSets.Name = "txtNumSets"
        Me.txtNumSets.NextControl = Me.txtCalcInterval
        Me.txtNumSets.Size = New System.Drawing.Size(84, 22)
        Me.txtNumSets.TabIndex = 7
        Me.txtNumSets.TestRange = True
        Me.txtNumSets.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtNumSets, "Number of scans to simulate")
        Me.txtNumSets.UpperLimit = 32767.0!
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 155)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(240, 17)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Calculation time step (s)"
        '
        'txtCalcInterval
        '
        Me.txtCalcInterval.Location = New System.Drawing.Point(262, 152)
        Me.txtCalcInterval.Name = "txtCalcInterval"
        Me.txtCalcInterval.NextControl = Me.OkButton
        Me.txtCalcInterval.Size = New System.Drawing.Size(84, 22)
        Me.txtCalcInterval.TabIndex = 9
        Me.txtCalcInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtCalcInterval, "Time step of the numerical solution: smaller is more accurate and slower")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optAbs)
        Me.GroupBox1.Controls.Add(Me.optInt)
        Me.GroupBox1.Controls.Add(Me.optFluor)
        Me.GroupBox1.Location = New System.Drawing.Point(380, 206)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 112)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Simulate data from the optical system"
        '
        'optAbs
        '
        Me.optAbs.AutoSize = True
        Me.optAbs.Checked = True
        Me.optAbs.Location = New System.Drawing.Point(14, 24)
        Me.optAbs.Name = "optAbs"
        Me.optAbs.Size = New System.Drawing.Size(230, 21)
        Me.optAbs.TabIndex = 0
        Me.optAbs.TabStop = True
        Me.optAbs.Text = "&Absorbance (OD at 280 nm)"
        Me.ToolTip1.SetToolTip(Me.optAbs, "Simulated scans are absorbance scans")
        Me.optAbs.UseVisualStyleBackColor = True
        '
        'optInt
        '
        Me.optInt.AutoSize = True
        Me.optInt.Location = New System.Drawing.Point(14, 52)
        Me.optInt.Name = "optInt"
        Me.optInt.Size = New System.Drawing.Size(230, 21)
        Me.optInt.TabIndex = 1
        Me.optInt.Text = "&Interference (fringes)"
        Me.ToolTip1.SetToolTip(Me.optInt, "Simulated scans are interference scans")
        Me.optInt.UseVisualStyleBackColor = True
        '
        'optFluor
        '
        Me.optFluor.AutoSize = True
        Me.optFluor.Location = New System.Drawing.Point(14, 80)
        Me.optFluor.Name = "optFluor"
        Me.optFluor.Size = New System.Drawing.Size(230, 21)
        Me.optFluor.TabIndex = 2
        Me.optFluor.Text = "&Fluorescence (intensity)"
        Me.ToolTip1.SetToolTip(Me.optFluor, "Simulated scans are fluorescence scans")
        Me.optFluor.UseVisualStyleBackColor = True
        '
        'Check1
        '
        Me.Check1.AutoSize = True
        Me.Check1.Location = New System.Drawing.Point(394, 328)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(290, 21)
        Me.Check1.TabIndex = 4
        Me.Check1.Text = "A&dd the simulation to the data now loaded"
        Me.ToolTip1.SetToolTip(Me.Check1, "Sum the simulated scans with the scans already loaded instead of replacing them")
        Me.Check1.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(280, 374)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(85, 30)
        Me.OkButton.TabIndex = 5
        Me.OkButton.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.OkButton, "Simulate the data with these options")
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(385, 374)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(85, 30)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Close without simulating")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'ClavForm
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(750, 414)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClavForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Claverie Simulation"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtS As MyControls.FloatBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtD As MyControls.FloatBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtCdep As MyControls.FloatBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtLoadC As MyControls.FloatBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtNoise As MyControls.FloatBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtInner As MyControls.FloatBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtMeniscus As MyControls.FloatBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtOuter As MyControls.FloatBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtNumPts As MyControls.FloatBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtRPM As MyControls.FloatBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtStart As MyControls.FloatBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtInterval As MyControls.FloatBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtNumSets As MyControls.FloatBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtCalcInterval As MyControls.FloatBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents optAbs As RadioButton
    Friend WithEvents optInt As RadioButton
    Friend WithEvents optFluor As RadioButton
    Friend WithEvents Check1 As CheckBox
    Friend WithEvents OkButton As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
