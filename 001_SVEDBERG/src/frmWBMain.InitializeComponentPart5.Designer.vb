Partial Class frmWBMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWBMain))
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.HelpProvider1.SetShowHelp(Me.Panel4, True)
        Me.Panel4.Size = New System.Drawing.Size(572, 458)
        Me.Panel4.TabIndex = 193
        Me._lblFitMon5_2.AutoSize = True
        Me._lblFitMon5_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblFitMon5_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFitMon5_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._lblFitMon5_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFitMon5_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me._lblFitMon5_2, "hlp_fit_monitor4.html")
        Me.HelpProvider1.SetHelpNavigator(Me._lblFitMon5_2, System.Windows.Forms.HelpNavigator.Topic)
        Me._lblFitMon5_2.Location = New System.Drawing.Point(0, 7)
        Me._lblFitMon5_2.Name = "_lblFitMon5_2"
        Me._lblFitMon5_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me._lblFitMon5_2, True)
        Me._lblFitMon5_2.Size = New System.Drawing.Size(40, 13)
        Me._lblFitMon5_2.TabIndex = 178
        Me._lblFitMon5_2.Text = "Status:"
        Me._lblFitMon5_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._lblFitMon5_0.AutoSize = True
        Me._lblFitMon5_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblFitMon5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblFitMon5_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me._lblFitMon5_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblFitMon5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblFitMon5_0.Location = New System.Drawing.Point(168, 7)
        Me._lblFitMon5_0.Name = "_lblFitMon5_0"
        Me._lblFitMon5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblFitMon5_0.Size = New System.Drawing.Size(86, 13)
        Me._lblFitMon5_0.TabIndex = 177
        Me._lblFitMon5_0.Text = "Iteration number:"
        Me._lblFitMon5_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Panel5.Controls.Add(Me.cmdGraphBootstrap)
        Me.Panel5.Controls.Add(Me.dgParmsFixed)
        Me.Panel5.Controls.Add(Me.dgParmsFitted)
        Me.Panel5.Controls.Add(Me.fraPrintReport)
        Me.Panel5.Controls.Add(Me._fraFitStatistics_1)
        Me.Panel5.Controls.Add(Me.lblCorrelationMessage)
        Me.Panel5.Controls.Add(Me.cmdComputeConfidence)
        Me.Panel5.Controls.Add(Me.cmdViewCorr)
        Me.Panel5.Controls.Add(Me.cmdShowConstraint)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel5, "hs1360.html")
        Me.HelpProvider1.SetHelpNavigator(Me.Panel5, System.Windows.Forms.HelpNavigator.Topic)
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.HelpProvider1.SetShowHelp(Me.Panel5, True)
        Me.Panel5.Size = New System.Drawing.Size(572, 458)
        Me.Panel5.TabIndex = 194
        Me.Panel6.Controls.Add(Me.cmdAddGraphToLog)
        Me.Panel6.Controls.Add(Me.graVarious)
        Me.Panel6.Controls.Add(Me.grpGraphOptions)
        Me.Panel6.Controls.Add(Me.cmdCopyGraph)
        Me.Panel6.Controls.Add(Me.cmdPrintGraph)
        Me.Panel6.Controls.Add(Me.cmbGraphList)
        Me.Panel6.Controls.Add(Me._lblAny_19)
        Me.Panel6.Controls.Add(Me.graResid3D)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel6, "hs1440")
        Me.HelpProvider1.SetHelpNavigator(Me.Panel6, System.Windows.Forms.HelpNavigator.Topic)
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.HelpProvider1.SetShowHelp(Me.Panel6, True)
        Me.Panel6.Size = New System.Drawing.Size(572, 458)
        Me.Panel6.TabIndex = 195
        Me.grpGraphOptions.Controls.Add(Me.chkVaryPoints)
        Me.grpGraphOptions.Controls.Add(Me.spnGraphEveryN)
        Me.grpGraphOptions.Controls.Add(Me.chkEveryNth)
        Me.grpGraphOptions.Controls.Add(Me.chkVaryColors)
        Me.grpGraphOptions.Controls.Add(Me.spnScanNumber)
        Me.grpGraphOptions.Controls.Add(Me.chkSingleScan)
        Me.grpGraphOptions.Controls.Add(Me.chkShowLegend)
        Me.grpGraphOptions.Controls.Add(Me.chkRemoveTIN)
        Me.grpGraphOptions.Location = New System.Drawing.Point(7, 28)
        Me.grpGraphOptions.Name = "grpGraphOptions"
        Me.grpGraphOptions.Size = New System.Drawing.Size(553, 45)
        Me.grpGraphOptions.TabIndex = 4
        Me.grpGraphOptions.TabStop = False
        Me.grpGraphOptions.Text = "Graph Options"
        Me.graResid3D.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.graResid3D.Location = New System.Drawing.Point(3, 78)
        Me.graResid3D.Name = "graResid3D"
        Me.graResid3D.Size = New System.Drawing.Size(558, 370)
        Me.graResid3D.TabIndex = 188
        Me.graResid3D.Text = "Pe3do1"
        Me.Timer1.Interval = 5000
        Me.lblUserPrompt.BackColor = System.Drawing.SystemColors.Control
        Me.lblUserPrompt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserPrompt.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserPrompt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblUserPrompt.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserPrompt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.lblUserPrompt, "hs190.html")
        Me.HelpProvider1.SetHelpNavigator(Me.lblUserPrompt, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblUserPrompt.Location = New System.Drawing.Point(4, 3)
        Me.lblUserPrompt.Name = "lblUserPrompt"
        Me.lblUserPrompt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me.lblUserPrompt, True)
        Me.lblUserPrompt.Size = New System.Drawing.Size(309, 18)
        Me.lblUserPrompt.TabIndex = 187
        Me.lblUserPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ReSize1.About = Nothing
        Me.ReSize1.AutoCenterFormOnLoad = False
        Me.ReSize1.Enabled = False
        Me.ReSize1.HostContainer = Me
        Me.ReSize1.InitialHostContainerHeight = 484.0R
        Me.ReSize1.InitialHostContainerWidth = 572.0R
        Me.ReSize1.Tag = Nothing
        Me.pnlNavStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlNavStatus.Controls.Add(Me.cmdViewLog)
        Me.pnlNavStatus.Controls.Add(Me.lblUserPrompt)
        Me.pnlNavStatus.Controls.Add(Me.cmdNext)
        Me.pnlNavStatus.Controls.Add(Me.cmdBack)
        Me.pnlNavStatus.Controls.Add(Me.ProgressBar1)
        Me.pnlNavStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlNavStatus.Location = New System.Drawing.Point(0, 457)
        Me.pnlNavStatus.Name = "pnlNavStatus"
        Me.pnlNavStatus.Size = New System.Drawing.Size(572, 27)
        Me.pnlNavStatus.TabIndex = 197
        Me.ProgressBar1.Location = New System.Drawing.Point(317, 3)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(59, 21)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 188
        Me.LogPanel.Controls.Add(Me.lblLogZoom)
        Me.LogPanel.Controls.Add(Me.spnLogZoom)
        Me.LogPanel.Controls.Add(Me.cmdPrintLog)
        Me.LogPanel.Controls.Add(Me.cmdCopyLog)
        Me.LogPanel.Controls.Add(Me.cmdExitLog)
        Me.LogPanel.Controls.Add(Me.rtbLog)
        Me.LogPanel.Location = New System.Drawing.Point(0, 0)
        Me.LogPanel.Name = "LogPanel"
        Me.LogPanel.Size = New System.Drawing.Size(572, 482)
        Me.LogPanel.TabIndex = 198
        Me.lblLogZoom.AutoSize = True
        Me.lblLogZoom.Location = New System.Drawing.Point(133, 462)
        Me.lblLogZoom.Name = "lblLogZoom"
        Me.lblLogZoom.Size = New System.Drawing.Size(87, 13)
        Me.lblLogZoom.TabIndex = 5
        Me.lblLogZoom.Text = "Magnification (%)"
        Me.lblLogZoom.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.rtbLog.BackColor = System.Drawing.SystemColors.Window
        Me.rtbLog.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbLog.Location = New System.Drawing.Point(7, 6)
        Me.rtbLog.Name = "rtbLog"
        Me.rtbLog.ReadOnly = True
        Me.rtbLog.Size = New System.Drawing.Size(558, 448)
        Me.rtbLog.TabIndex = 0
        Me.rtbLog.Text = ""
        Me.PrintDialog1.AllowSelection = True
        Me.PrintDialog1.UseEXDialog = True
        Me.rtbReport.BackColor = System.Drawing.SystemColors.Window
        Me.rtbReport.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbReport.Location = New System.Drawing.Point(10, 10)
        Me.rtbReport.Name = "rtbReport"
        Me.rtbReport.ReadOnly = True
        Me.rtbReport.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.rtbReport.Size = New System.Drawing.Size(544, 438)
        Me.rtbReport.TabIndex = 199
        Me.rtbReport.Text = ""
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(572, 484)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel0)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.pnlNavStatus)
        Me.Controls.Add(Me.rtbReport)
        Me.Controls.Add(Me.LogPanel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "hs150.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 27)
        Me.MinimumSize = New System.Drawing.Size(372, 325)
        Me.Name = "frmWBMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, True)
        CType(Me.spnCell, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnLoadEveryN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnSpecies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraCell.ResumeLayout(False)
        CType(Me.dgParmsFixed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgParmsFitted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnScanNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnGraphEveryN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnMenN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFitRegion.ResumeLayout(False)
        Me.grpFitRegion.PerformLayout()
        Me.grpMaxBuildup.ResumeLayout(False)
        Me.grpMaxBuildup.PerformLayout()
        CType(Me.spnSections, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnLogZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuFileListContext.ResumeLayout(False)
        Me.fraPrintReport.ResumeLayout(False)
        Me.fraPrintReport.PerformLayout()
        Me._fraFitStatistics_1.ResumeLayout(False)
        Me.fraMWUnits.ResumeLayout(False)
        Me.fraMWUnits.PerformLayout()
        Me.fraVBar.ResumeLayout(False)
        Me.fraVBar.PerformLayout()
        Me.fraOptions.ResumeLayout(False)
        Me.grpSpeciesOptions.ResumeLayout(False)
        Me.grpSpeciesOptions.PerformLayout()
        Me.grpOffset.ResumeLayout(False)
        Me.grpOffset.PerformLayout()
        Me.fraFuncType.ResumeLayout(False)
        Me.fraFuncType.PerformLayout()
        Me.grpDataOptions.ResumeLayout(False)
        Me.grpDataOptions.PerformLayout()
        Me.grpPBM.ResumeLayout(False)
        Me.grpPBM.PerformLayout()
        Me.fraDorM.ResumeLayout(False)
        Me.fraDorM.PerformLayout()
        Me.grpConstraint.ResumeLayout(False)
        Me.grpConstraint.PerformLayout()
        Me.fraConvControl.ResumeLayout(False)
        Me.fraConvControl.PerformLayout()
        Me.tabFitMon.ResumeLayout(False)
        Me._tabFitMon_TabPage0.ResumeLayout(False)
        Me._tabFitMon_TabPage1.ResumeLayout(False)
        Me._tabFitMon_TabPage1.PerformLayout()
        CType(Me._pbMeniscusMarker_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraDataType.ResumeLayout(False)
        Me.fraLoadOptions.ResumeLayout(False)
        Me.fraLoadOptions.PerformLayout()
        CType(Me._pbMeniscusMarker_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel0.ResumeLayout(False)
        Me.Panel0.PerformLayout()
        Me.grpBaseline.ResumeLayout(False)
        Me.grpBaseline.PerformLayout()
        Me.grpPreselect.ResumeLayout(False)
        Me.mnuNavigationContext.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.pbCutoff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMeniscusOptions.ResumeLayout(False)
        Me.tbpgPositions.ResumeLayout(False)
        Me.grpCellBase.ResumeLayout(False)
        Me.grpCellBase.PerformLayout()
        Me.grpMeniscus.ResumeLayout(False)
        Me.grpMeniscus.PerformLayout()
        Me.tbpgMenDisplay.ResumeLayout(False)
        Me.grpMenData.ResumeLayout(False)
        Me.fraMenDisplay.ResumeLayout(False)
        Me.tbpgJitter.ResumeLayout(False)
        Me.fraFringe.ResumeLayout(False)
        Me.fraJitter.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.grpGraphOptions.ResumeLayout(False)
        Me.grpGraphOptions.PerformLayout()
        Me.pnlNavStatus.ResumeLayout(False)
        Me.LogPanel.ResumeLayout(False)
        Me.LogPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
