Partial Public Class frmAgents
    Inherits Form

    <DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgents))
        '
        'LabListViewDataCollector
        '
        Me.LabListViewDataCollector.SettingsName = "Generic1"
        Me.LabListViewDataCollector.ShowFilterMenu = True
        Me.LabListViewDataCollector.ShowOptionsMenu = True
        Me.LabListViewDataCollector.Size = New System.Drawing.Size(720, 349)
        Me.LabListViewDataCollector.SortField = ""
        Me.LabListViewDataCollector.SortOrder = 1
        Me.LabListViewDataCollector.SQLBody = ""
        Me.LabListViewDataCollector.SQLWhere = ""
        Me.LabListViewDataCollector.TabIndex = 12
        Me.LabListViewDataCollector.UsersList = Nothing
        '
        'ltgCurrent
        '
        Me.ltgCurrent.Alarm = 20
        Me.ltgCurrent.AlarmAction = LTGauge.AlertActions.DoNothing
        Me.ltgCurrent.AlarmEnabled = True
        Me.ltgCurrent.AlarmString = Nothing
        Me.ltgCurrent.BorderColor = System.Drawing.Color.Gray
        Me.ltgCurrent.DataViewID = 0
        Me.ltgCurrent.DataXSQL = Nothing
        Me.ltgCurrent.DataYSQL = Nothing
        Me.ltgCurrent.Differental = False
        Me.ltgCurrent.FixedMax = False
        Me.ltgCurrent.Footer = ""
        Me.ltgCurrent.Location = New System.Drawing.Point(25, 8)
        Me.ltgCurrent.MaxX = CType(100, Long)
        Me.ltgCurrent.MaxY = CType(100, Long)
        Me.ltgCurrent.Mode = LTGauge.Modes.Wide
        Me.ltgCurrent.Name = "ltgCurrent"
        Me.ltgCurrent.ScaleDivisor = 1
        Me.ltgCurrent.ScaleIndicator = ""
        Me.ltgCurrent.SensorAlarmColor = System.Drawing.Color.Empty
        Me.ltgCurrent.SensorXColor = System.Drawing.Color.Lime
        Me.ltgCurrent.SensorYColor = System.Drawing.Color.Yellow
        Me.ltgCurrent.ShowAlarm = False
        Me.ltgCurrent.Size = New System.Drawing.Size(150, 75)
        Me.ltgCurrent.TabIndex = 1
        Me.ltgCurrent.Title = "Current"
        Me.ltgCurrent.Type = LTGauge.Types.Histogram
        Me.ltgCurrent.UpdateInterval = 300000
        Me.ltgCurrent.XFieldPos = 0
        Me.ltgCurrent.XMaxFieldPos = 1
        Me.ltgCurrent.XValue = CType(1, Long)
        Me.ltgCurrent.YFieldPos = 0
        Me.ltgCurrent.YMaxFieldPos = 1
        Me.ltgCurrent.YValue = CType(1, Long)
        '
        'ltgDaily
        '
        Me.ltgDaily.Alarm = 20
        Me.ltgDaily.AlarmAction = LTGauge.AlertActions.DoNothing
        Me.ltgDaily.AlarmEnabled = True
        Me.ltgDaily.AlarmString = Nothing
        Me.ltgDaily.BorderColor = System.Drawing.Color.Gray
        Me.ltgDaily.DataViewID = 0
        Me.ltgDaily.DataXSQL = Nothing
        Me.ltgDaily.DataYSQL = Nothing
        Me.ltgDaily.Differental = False
        Me.ltgDaily.FixedMax = False
        Me.ltgDaily.Footer = ""
        Me.ltgDaily.Location = New System.Drawing.Point(226, 8)
        Me.ltgDaily.MaxX = CType(100, Long)
        Me.ltgDaily.MaxY = CType(100, Long)
        Me.ltgDaily.Mode = LTGauge.Modes.Wide
        Me.ltgDaily.Name = "ltgDaily"
        Me.ltgDaily.ScaleDivisor = 1
        Me.ltgDaily.ScaleIndicator = ""
        Me.ltgDaily.SensorAlarmColor = System.Drawing.Color.Empty
        Me.ltgDaily.SensorXColor = System.Drawing.Color.Lime
        Me.ltgDaily.SensorYColor = System.Drawing.Color.Yellow
        Me.ltgDaily.ShowAlarm = False
        Me.ltgDaily.Size = New System.Drawing.Size(150, 75)
        Me.ltgDaily.TabIndex = 2
        Me.ltgDaily.Title = "Daily"
        Me.ltgDaily.Type = LTGauge.Types.Histogram
        Me.ltgDaily.UpdateInterval = 300000
        Me.ltgDaily.XFieldPos = 0
        Me.ltgDaily.XMaxFieldPos = 1
        Me.ltgDaily.XValue = CType(1, Long)
        Me.ltgDaily.YFieldPos = 0
        Me.ltgDaily.YMaxFieldPos = 1
        Me.ltgDaily.YValue = CType(1, Long)
        '
        'ltgWeekly
        '
        Me.ltgWeekly.Alarm = 20
        Me.ltgWeekly.AlarmAction = LTGauge.AlertActions.DoNothing
        Me.ltgWeekly.AlarmEnabled = True
        Me.ltgWeekly.AlarmString = Nothing
        Me.ltgWeekly.BorderColor = System.Drawing.Color.Gray
        Me.ltgWeekly.DataViewID = 0
        Me.ltgWeekly.DataXSQL = Nothing
        Me.ltgWeekly.DataYSQL = Nothing
        Me.ltgWeekly.Differental = False
        Me.ltgWeekly.FixedMax = False
        Me.ltgWeekly.Footer = ""
        Me.ltgWeekly.Location = New System.Drawing.Point(25, 88)
        Me.ltgWeekly.MaxX = CType(100, Long)
        Me.ltgWeekly.MaxY = CType(100, Long)
        Me.ltgWeekly.Mode = LTGauge.Modes.Wide
        Me.ltgWeekly.Name = "ltgWeekly"
        Me.ltgWeekly.ScaleDivisor = 1
        Me.ltgWeekly.ScaleIndicator = ""
        Me.ltgWeekly.SensorAlarmColor = System.Drawing.Color.Empty
        Me.ltgWeekly.SensorXColor = System.Drawing.Color.Lime
        Me.ltgWeekly.SensorYColor = System.Drawing.Color.Yellow
        Me.ltgWeekly.ShowAlarm = False
        Me.ltgWeekly.Size = New System.Drawing.Size(150, 75)
        Me.ltgWeekly.TabIndex = 3
        Me.ltgWeekly.Title = "Weekly"
        Me.ltgWeekly.Type = LTGauge.Types.Histogram
        Me.ltgWeekly.UpdateInterval = 300000
        Me.ltgWeekly.XFieldPos = 0
        Me.ltgWeekly.XMaxFieldPos = 1
        Me.ltgWeekly.XValue = CType(1, Long)
        Me.ltgWeekly.YFieldPos = 0
        Me.ltgWeekly.YMaxFieldPos = 1
        Me.ltgWeekly.YValue = CType(1, Long)
        '
        'ltgMonthly
        '
        Me.ltgMonthly.Alarm = 20
        Me.ltgMonthly.AlarmAction = LTGauge.AlertActions.DoNothing
        Me.ltgMonthly.AlarmEnabled = True
        Me.ltgMonthly.AlarmString = Nothing
        Me.ltgMonthly.BorderColor = System.Drawing.Color.Gray
        Me.ltgMonthly.DataViewID = 0
        Me.ltgMonthly.DataXSQL = Nothing
        Me.ltgMonthly.DataYSQL = Nothing
        Me.ltgMonthly.Differental = False
        Me.ltgMonthly.FixedMax = False
        Me.ltgMonthly.Footer = ""
        Me.ltgMonthly.Location = New System.Drawing.Point(226, 88)
        Me.ltgMonthly.MaxX = CType(100, Long)
        Me.ltgMonthly.MaxY = CType(100, Long)
        Me.ltgMonthly.Mode = LTGauge.Modes.Wide
        Me.ltgMonthly.Name = "ltgMonthly"
        Me.ltgMonthly.ScaleDivisor = 1
        Me.ltgMonthly.ScaleIndicator = ""
        Me.ltgMonthly.SensorAlarmColor = System.Drawing.Color.Empty
        Me.ltgMonthly.SensorXColor = System.Drawing.Color.Lime
        Me.ltgMonthly.SensorYColor = System.Drawing.Color.Yellow
        Me.ltgMonthly.ShowAlarm = False
        Me.ltgMonthly.Size = New System.Drawing.Size(150, 75)
        Me.ltgMonthly.TabIndex = 4
        Me.ltgMonthly.Title = "Monthly"
        Me.ltgMonthly.Type = LTGauge.Types.Histogram
        Me.ltgMonthly.UpdateInterval = 300000
        Me.ltgMonthly.XFieldPos = 0
        Me.ltgMonthly.XMaxFieldPos = 1
        Me.ltgMonthly.XValue = CType(1, Long)
        Me.ltgMonthly.YFieldPos = 0
        Me.ltgMonthly.YMaxFieldPos = 1
        Me.ltgMonthly.YValue = CType(1, Long)
        '
        'UcTrendingSlider
        '
        Me.UcTrendingSlider.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcTrendingSlider.Location = New System.Drawing.Point(3, 3)
        Me.UcTrendingSlider.Name = "UcTrendingSlider"
        Me.UcTrendingSlider.SelectedCoefficient = 0.5R
        Me.UcTrendingSlider.Size = New System.Drawing.Size(734, 103)
        Me.UcTrendingSlider.TabIndex = 0
        '
        'MainTrendChart
        '
        Me.MainTrendChart.AutoSize = True
        Me.MainTrendChart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MainTrendChart.ComputerID = -1
        Me.MainTrendChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTrendChart.EditPermission = True
        Me.MainTrendChart.KValue = -1.0R
        Me.MainTrendChart.Location = New System.Drawing.Point(3, 112)
        Me.MainTrendChart.MonitorID = -1
        Me.MainTrendChart.Name = "MainTrendChart"
        Me.MainTrendChart.ObjectDB = Nothing
        Me.MainTrendChart.Size = New System.Drawing.Size(734, 523)
        Me.MainTrendChart.TabIndex = 1
        '
        'frmAgents
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(762, 703)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlButtons)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(420, 555)
        Me.Name = "frmAgents"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Text = "Monitor"
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlResults.ResumeLayout(False)
        Me.pnlResults.PerformLayout()
        Me.LocationTableLayout.ResumeLayout(False)
        Me.LocationTableLayout.PerformLayout()
        Me.AlertTargetGroupBox.ResumeLayout(False)
        Me.pnlComputerSelector.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel46.ResumeLayout(False)
        Me.Panel44.ResumeLayout(False)
        Me.Panel43.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.pnl_inBoxScanDates.ResumeLayout(False)
        Me.pnl_inBoxScanDates.PerformLayout()
        Me.GroupBoxAutoCreatedMonitor.ResumeLayout(False)
        Me.GroupBoxAutoCreatedMonitor.PerformLayout()
        Me.gbxGroupControl.ResumeLayout(False)
        Me.Panel45.ResumeLayout(False)
        Me.Panel45.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.Panel32.PerformLayout()
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.Panel31.ResumeLayout(False)
        Me.Panel31.PerformLayout()
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        Me.Panel35.ResumeLayout(False)
        Me.Panel35.PerformLayout()
        Me.Panel36.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabStatus.ResumeLayout(False)
        Me.TabMonitor.ResumeLayout(False)
        Me.tabAlerting.ResumeLayout(False)
        Me.gbxAlertExtra.ResumeLayout(False)
        Me.TabSettings.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.tabDescription.ResumeLayout(False)
        Me.tabNetwork.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.tabSNMP.ResumeLayout(False)
        Me.tabSNMP.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.tabPerf.ResumeLayout(False)
        Me.pnlPerf3.ResumeLayout(False)
        Me.pnlPerf2.ResumeLayout(False)
        Me.pnlPerf1.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.tabFile.ResumeLayout(False)
        Me.tabFile.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.tabSVCPRODisk.ResumeLayout(False)
        Me.pnlSVC2.ResumeLayout(False)
        Me.tabRegistry.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.tabEvent.ResumeLayout(False)
        Me.pnlEvent5.ResumeLayout(False)
        Me.pnlEvent5.PerformLayout()
        Me.pnlEvent4.ResumeLayout(False)
        Me.pnlEvent4.PerformLayout()
        Me.pnlEvent3.ResumeLayout(False)
        Me.pnlEvent3.PerformLayout()
        Me.pnlEvent2.ResumeLayout(False)
        Me.pnlEvent1.ResumeLayout(False)
        Me.tabEXE.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.tabWMI.ResumeLayout(False)
        Me.tabPingWeb.ResumeLayout(False)
        Me.tabPingWeb.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.pnlPingEnableCheckCondition.ResumeLayout(False)
        Me.pnlPingEnableCheckCondition.PerformLayout()
        Me.tabBandwidth.ResumeLayout(False)
        Me.pnlBandwidthScrollPanel.ResumeLayout(False)
        Me.Panel38.ResumeLayout(False)
        Me.Panel38.PerformLayout()
        Me.pnlBandwidthIndexWalkProgress.ResumeLayout(False)
        Me.pnlBandwidthIndexWalkProgress.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.pnlBandwidthSnmpVersion3Fields.ResumeLayout(False)
        Me.pnlBandwidthSnmpVersion3Fields.PerformLayout()
        Me.Panel37.ResumeLayout(False)
        Me.Panel37.PerformLayout()
        Me.tabSensor.ResumeLayout(False)
        Me.Panel41.ResumeLayout(False)
        Me.Panel42.ResumeLayout(False)
        Me.Panel42.PerformLayout()
        Me.tabPLUGIN.ResumeLayout(False)
        Me.tabPLUGIN.PerformLayout()
        Me.tabNetworkWBEM.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.TabHistory.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabDataCollector.ResumeLayout(False)
        Me.TabDataCollector.PerformLayout()
        Me.DataCollector_ValueAndUnitName_Panel.ResumeLayout(False)
        Me.DataCollector_ValueAndUnitName_Panel.PerformLayout()
        Me.DataCollector_MaxAndYAxisValues_Panel.ResumeLayout(False)
        Me.DataCollector_MaxAndYAxisValues_Panel.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.Panel27.ResumeLayout(False)
        Me.TabPageTrending.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
