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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optAbs = New System.Windows.Forms.RadioButton()
        Me.optInt = New System.Windows.Forms.RadioButton()
        Me.optFluor = New System.Windows.Forms.RadioButton()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optAbs)
        Me.GroupBox1.Controls.Add(Me.optInt)
        Me.GroupBox1.Controls.Add(Me.optFluor)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(300, 112)
        Me.GroupBox1.TabIndex = 0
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
        Me.Check1.Location = New System.Drawing.Point(14, 130)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(290, 21)
        Me.Check1.TabIndex = 1
        Me.Check1.Text = "A&dd the simulation to the data now loaded"
        Me.ToolTip1.SetToolTip(Me.Check1, "Sum the simulated scans with the scans already loaded instead of replacing them")
        Me.Check1.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(62, 166)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(85, 30)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.OkButton, "Simulate the data with these options")
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(172, 166)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(85, 30)
        Me.cmdCancel.TabIndex = 3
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
        Me.ClientSize = New System.Drawing.Size(320, 206)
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
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents optAbs As RadioButton
    Friend WithEvents optInt As RadioButton
    Friend WithEvents optFluor As RadioButton
    Friend WithEvents Check1 As CheckBox
    Friend WithEvents OkButton As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
