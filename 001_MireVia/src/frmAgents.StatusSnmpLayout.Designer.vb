Partial Public Class frmAgents
    Inherits Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Panel26.Controls.Add(Me.txtSubjectFailure)
        Panel26.Controls.Add(Me.Label31)
        Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Panel26.Location = New System.Drawing.Point(0, 148)
        Panel26.Name = "Panel26"
        Panel26.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Panel26.Size = New System.Drawing.Size(718, 24)
        Panel26.TabIndex = 4
        txtSubjectFailure.BackColor = System.Drawing.Color.White
        txtSubjectFailure.Dock = System.Windows.Forms.DockStyle.Fill
        txtSubjectFailure.Location = New System.Drawing.Point(187, 2)
        txtSubjectFailure.Name = "txtSubjectFailure"
        txtSubjectFailure.Size = New System.Drawing.Size(531, 21)
        txtSubjectFailure.TabIndex = 4
        Label31.Dock = System.Windows.Forms.DockStyle.Left
        Label31.Location = New System.Drawing.Point(0, 2)
        Label31.Name = "Label31"
        Label31.Padding = New System.Windows.Forms.Padding(2)
        Label31.Size = New System.Drawing.Size(187, 20)
        Label31.TabIndex = 17
        Label31.Text = "Alert Message Subject on Failure:"
        Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel25.Controls.Add(Me.txtSubjectSuccess)
        Panel25.Controls.Add(Me.Label5)
        Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Panel25.Location = New System.Drawing.Point(0, 41)
        Panel25.Name = "Panel25"
        Panel25.Padding = New System.Windows.Forms.Padding(2)
        Panel25.Size = New System.Drawing.Size(718, 25)
        Panel25.TabIndex = 2
        txtSubjectSuccess.BackColor = System.Drawing.Color.White
        txtSubjectSuccess.Dock = System.Windows.Forms.DockStyle.Fill
        txtSubjectSuccess.Location = New System.Drawing.Point(189, 2)
        txtSubjectSuccess.Name = "txtSubjectSuccess"
        txtSubjectSuccess.Size = New System.Drawing.Size(527, 21)
        txtSubjectSuccess.TabIndex = 2
        Label5.Dock = System.Windows.Forms.DockStyle.Left
        Label5.Location = New System.Drawing.Point(2, 2)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(187, 21)
        Label5.TabIndex = 17
        Label5.Text = "Alert Message Subject on Success:"
        Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        cbxAlertStyle.Dock = System.Windows.Forms.DockStyle.Top
        cbxAlertStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbxAlertStyle.Location = New System.Drawing.Point(0, 20)
        cbxAlertStyle.Name = "cbxAlertStyle"
        cbxAlertStyle.Size = New System.Drawing.Size(718, 21)
        cbxAlertStyle.TabIndex = 1
        lblAlertStyle.Dock = System.Windows.Forms.DockStyle.Top
        lblAlertStyle.Location = New System.Drawing.Point(0, 0)
        lblAlertStyle.Name = "lblAlertStyle"
        lblAlertStyle.Padding = New System.Windows.Forms.Padding(2)
        lblAlertStyle.Size = New System.Drawing.Size(718, 20)
        lblAlertStyle.TabIndex = 0
        lblAlertStyle.Text = "Alert Style - How long to wait before sending failures."
        lblAlertStyle.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        txtFailCount.BackColor = System.Drawing.SystemColors.Info
        txtFailCount.Dock = System.Windows.Forms.DockStyle.Fill
        txtFailCount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtFailCount.Location = New System.Drawing.Point(123, 0)
        txtFailCount.Name = "txtFailCount"
        txtFailCount.ReadOnly = True
        txtFailCount.Size = New System.Drawing.Size(591, 21)
        txtFailCount.TabIndex = 9
        txtFailCount.TabStop = False
        lblFailCount.BackColor = System.Drawing.SystemColors.Control
        lblFailCount.Dock = System.Windows.Forms.DockStyle.Left
        lblFailCount.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblFailCount.Location = New System.Drawing.Point(0, 0)
        lblFailCount.Name = "lblFailCount"
        lblFailCount.Size = New System.Drawing.Size(123, 24)
        lblFailCount.TabIndex = 8
        lblFailCount.Text = "Current Notification:"
        lblFailCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        txtInstalled.BackColor = System.Drawing.SystemColors.Info
        txtInstalled.Dock = System.Windows.Forms.DockStyle.Fill
        txtInstalled.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtInstalled.Location = New System.Drawing.Point(123, 0)
        txtInstalled.Name = "txtInstalled"
        txtInstalled.ReadOnly = True
        txtInstalled.Size = New System.Drawing.Size(591, 21)
        txtInstalled.TabIndex = 7
        txtInstalled.TabStop = False
        lblInstalled.BackColor = System.Drawing.SystemColors.Control
        lblInstalled.Dock = System.Windows.Forms.DockStyle.Left
        lblInstalled.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblInstalled.Location = New System.Drawing.Point(0, 0)
        lblInstalled.Name = "lblInstalled"
        lblInstalled.Size = New System.Drawing.Size(123, 24)
        lblInstalled.TabIndex = 6
        lblInstalled.Text = "Monitor Setup Status:"
        lblInstalled.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        pnl_inBoxScanDates.BackColor = System.Drawing.SystemColors.Control
        pnl_inBoxScanDates.Controls.Add(Me.GroupBoxAutoCreatedMonitor)
        pnl_inBoxScanDates.Controls.Add(Me.gbxGroupControl)
        pnl_inBoxScanDates.Controls.Add(Me.txtStatusInfo)
        pnl_inBoxScanDates.Controls.Add(Me.lblStatusInfo)
        pnl_inBoxScanDates.Controls.Add(Me.GroupBox3)
        pnl_inBoxScanDates.Controls.Add(Me.Panel35)
        pnl_inBoxScanDates.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_inBoxScanDates.Location = New System.Drawing.Point(0, 0)
        pnl_inBoxScanDates.Name = "pnl_inBoxScanDates"
        pnl_inBoxScanDates.Padding = New System.Windows.Forms.Padding(12)
        pnl_inBoxScanDates.Size = New System.Drawing.Size(744, 642)
        pnl_inBoxScanDates.TabIndex = 0
        GroupBoxAutoCreatedMonitor.Controls.Add(Me.LabelAutoAlterationInstructions)
        GroupBoxAutoCreatedMonitor.Controls.Add(Me.CheckBoxOverrideAutoSettings)
        GroupBoxAutoCreatedMonitor.Controls.Add(Me.LabelAutoGenerationMethod)
        GroupBoxAutoCreatedMonitor.Dock = System.Windows.Forms.DockStyle.Top
        GroupBoxAutoCreatedMonitor.Location = New System.Drawing.Point(12, 445)
        GroupBoxAutoCreatedMonitor.Name = "GroupBoxAutoCreatedMonitor"
        GroupBoxAutoCreatedMonitor.Padding = New System.Windows.Forms.Padding(7, 3, 3, 3)
        GroupBoxAutoCreatedMonitor.Size = New System.Drawing.Size(720, 142)
        GroupBoxAutoCreatedMonitor.TabIndex = 22
        GroupBoxAutoCreatedMonitor.TabStop = False
        GroupBoxAutoCreatedMonitor.Text = "Automatically Created Monitor"
        LabelAutoAlterationInstructions.Location = New System.Drawing.Point(10, 39)
        LabelAutoAlterationInstructions.Name = "LabelAutoAlterationInstructions"
        LabelAutoAlterationInstructions.Size = New System.Drawing.Size(675, 90)
        LabelAutoAlterationInstructions.TabIndex = 2
        LabelAutoAlterationInstructions.Text = "Label27"
        CheckBoxOverrideAutoSettings.AutoSize = True
        CheckBoxOverrideAutoSettings.Location = New System.Drawing.Point(578, 17)
        CheckBoxOverrideAutoSettings.Name = "CheckBoxOverrideAutoSettings"
        CheckBoxOverrideAutoSettings.Size = New System.Drawing.Size(110, 17)
        CheckBoxOverrideAutoSettings.TabIndex = 1
        CheckBoxOverrideAutoSettings.Text = "Override Settings"
        CheckBoxOverrideAutoSettings.UseVisualStyleBackColor = True
        LabelAutoGenerationMethod.AutoSize = True
        LabelAutoGenerationMethod.Location = New System.Drawing.Point(10, 17)
        LabelAutoGenerationMethod.Name = "LabelAutoGenerationMethod"
        LabelAutoGenerationMethod.Size = New System.Drawing.Size(115, 13)
        LabelAutoGenerationMethod.TabIndex = 0
        LabelAutoGenerationMethod.Text = "<Generation Method>"
        gbxGroupControl.Controls.Add(Me.Panel45)
        gbxGroupControl.Dock = System.Windows.Forms.DockStyle.Top
        gbxGroupControl.Location = New System.Drawing.Point(12, 405)
        gbxGroupControl.Name = "gbxGroupControl"
        gbxGroupControl.Padding = New System.Windows.Forms.Padding(7, 3, 3, 3)
        gbxGroupControl.Size = New System.Drawing.Size(720, 40)
        gbxGroupControl.TabIndex = 21
        gbxGroupControl.TabStop = False
        gbxGroupControl.Text = "Group Created Monitor"
        Panel45.Controls.Add(Me.lblSourceGroup)
        Panel45.Controls.Add(Me.lblMonitorCreatedBy)
        Panel45.Controls.Add(Me.chkGroupOverride)
        Panel45.Dock = System.Windows.Forms.DockStyle.Fill
        Panel45.Location = New System.Drawing.Point(7, 17)
        Panel45.Name = "Panel45"
        Panel45.Size = New System.Drawing.Size(710, 20)
        Panel45.TabIndex = 20
        lblSourceGroup.Dock = System.Windows.Forms.DockStyle.Fill
        lblSourceGroup.Location = New System.Drawing.Point(0, 0)
        lblSourceGroup.Name = "lblSourceGroup"
        lblSourceGroup.Size = New System.Drawing.Size(600, 20)
        lblSourceGroup.TabIndex = 2
        lblSourceGroup.Text = "Group"
        lblSourceGroup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        lblMonitorCreatedBy.AutoSize = True
        lblMonitorCreatedBy.Dock = System.Windows.Forms.DockStyle.Left
        lblMonitorCreatedBy.Location = New System.Drawing.Point(0, 0)
        lblMonitorCreatedBy.Name = "lblMonitorCreatedBy"
        lblMonitorCreatedBy.Size = New System.Drawing.Size(0, 13)
        lblMonitorCreatedBy.TabIndex = 1
        chkGroupOverride.AutoSize = True
        chkGroupOverride.Dock = System.Windows.Forms.DockStyle.Right
        chkGroupOverride.Location = New System.Drawing.Point(600, 0)
        chkGroupOverride.Name = "chkGroupOverride"
        chkGroupOverride.Size = New System.Drawing.Size(110, 20)
        chkGroupOverride.TabIndex = 0
        chkGroupOverride.Text = "Override Settings"
        chkGroupOverride.UseVisualStyleBackColor = True
        txtStatusInfo.BackColor = System.Drawing.Color.White
        txtStatusInfo.Dock = System.Windows.Forms.DockStyle.Top
        txtStatusInfo.Location = New System.Drawing.Point(12, 339)
        txtStatusInfo.Multiline = True
        txtStatusInfo.Name = "txtStatusInfo"
        txtStatusInfo.ReadOnly = True
        txtStatusInfo.Size = New System.Drawing.Size(720, 66)
        txtStatusInfo.TabIndex = 19
        txtStatusInfo.TabStop = False
        lblStatusInfo.BackColor = System.Drawing.SystemColors.Control
        lblStatusInfo.Dock = System.Windows.Forms.DockStyle.Top
        lblStatusInfo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblStatusInfo.Location = New System.Drawing.Point(12, 310)
        lblStatusInfo.Name = "lblStatusInfo"
        lblStatusInfo.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        lblStatusInfo.Size = New System.Drawing.Size(720, 29)
        lblStatusInfo.TabIndex = 18
        lblStatusInfo.Text = "Return Information"
        lblStatusInfo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        GroupBox3.Controls.Add(Me.Panel32)
        GroupBox3.Controls.Add(Me.Panel30)
        GroupBox3.Controls.Add(Me.Panel34)
        GroupBox3.Controls.Add(Me.Panel31)
        GroupBox3.Controls.Add(Me.Panel33)
        GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GroupBox3.Location = New System.Drawing.Point(12, 165)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New System.Drawing.Size(720, 145)
        GroupBox3.TabIndex = 7
        GroupBox3.TabStop = False
        GroupBox3.Text = "Status Info"
        Panel32.Controls.Add(Me.txtInstalled)
        Panel32.Controls.Add(Me.lblInstalled)
        Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Panel32.Location = New System.Drawing.Point(3, 113)
        Panel32.Name = "Panel32"
        Panel32.Size = New System.Drawing.Size(714, 24)
        Panel32.TabIndex = 5
        Panel30.Controls.Add(Me.txtLastScan)
        Panel30.Controls.Add(Me.lblLastScan)
        Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Panel30.Location = New System.Drawing.Point(3, 89)
        Panel30.Name = "Panel30"
        Panel30.Size = New System.Drawing.Size(714, 24)
        Panel30.TabIndex = 3
        txtLastScan.BackColor = System.Drawing.SystemColors.Info
        txtLastScan.Dock = System.Windows.Forms.DockStyle.Fill
        txtLastScan.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtLastScan.Location = New System.Drawing.Point(123, 0)
        txtLastScan.Name = "txtLastScan"
        txtLastScan.ReadOnly = True
        txtLastScan.Size = New System.Drawing.Size(591, 21)
        txtLastScan.TabIndex = 3
        txtLastScan.TabStop = False
        lblLastScan.BackColor = System.Drawing.SystemColors.Control
        lblLastScan.Dock = System.Windows.Forms.DockStyle.Left
        lblLastScan.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblLastScan.Location = New System.Drawing.Point(0, 0)
        lblLastScan.Name = "lblLastScan"
        lblLastScan.Size = New System.Drawing.Size(123, 24)
        lblLastScan.TabIndex = 2
        lblLastScan.Text = "Last Check Time:"
        lblLastScan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel34.Controls.Add(Me.txtNextScan)
        Panel34.Controls.Add(Me.lblNextScan)
        Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Panel34.Location = New System.Drawing.Point(3, 65)
        Panel34.Name = "Panel34"
        Panel34.Size = New System.Drawing.Size(714, 24)
        Panel34.TabIndex = 6
        txtNextScan.BackColor = System.Drawing.SystemColors.Info
        txtNextScan.Dock = System.Windows.Forms.DockStyle.Fill
        txtNextScan.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtNextScan.ForeColor = System.Drawing.SystemColors.WindowText
        txtNextScan.Location = New System.Drawing.Point(123, 0)
        txtNextScan.Name = "txtNextScan"
        txtNextScan.ReadOnly = True
        txtNextScan.Size = New System.Drawing.Size(591, 21)
        txtNextScan.TabIndex = 5
        txtNextScan.TabStop = False
        lblNextScan.BackColor = System.Drawing.SystemColors.Control
        lblNextScan.Dock = System.Windows.Forms.DockStyle.Left
        lblNextScan.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNextScan.Location = New System.Drawing.Point(0, 0)
        lblNextScan.Name = "lblNextScan"
        lblNextScan.Size = New System.Drawing.Size(123, 24)
        lblNextScan.TabIndex = 4
        lblNextScan.Text = "Next Scheduled Check:"
        lblNextScan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel31.Controls.Add(Me.txtFailCount)
        Panel31.Controls.Add(Me.lblFailCount)
        Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Panel31.Location = New System.Drawing.Point(3, 41)
        Panel31.Name = "Panel31"
        Panel31.Size = New System.Drawing.Size(714, 24)
        Panel31.TabIndex = 4
        Panel33.Controls.Add(Me.txtDuration)
        Panel33.Controls.Add(Me.lblDuration)
        Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Panel33.Location = New System.Drawing.Point(3, 17)
        Panel33.Name = "Panel33"
        Panel33.Size = New System.Drawing.Size(714, 24)
        Panel33.TabIndex = 5
        txtDuration.BackColor = System.Drawing.SystemColors.Info
        txtDuration.Dock = System.Windows.Forms.DockStyle.Fill
        txtDuration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtDuration.Location = New System.Drawing.Point(123, 0)
        txtDuration.Name = "txtDuration"
        txtDuration.ReadOnly = True
        txtDuration.Size = New System.Drawing.Size(591, 21)
        txtDuration.TabIndex = 11
        txtDuration.TabStop = False
        lblDuration.BackColor = System.Drawing.SystemColors.Control
        lblDuration.Dock = System.Windows.Forms.DockStyle.Left
        lblDuration.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblDuration.Location = New System.Drawing.Point(0, 0)
        lblDuration.Name = "lblDuration"
        lblDuration.Size = New System.Drawing.Size(123, 24)
        lblDuration.TabIndex = 10
        lblDuration.Text = "Current State Duration:"
        lblDuration.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel35.Controls.Add(Me.Panel36)
        Panel35.Controls.Add(Me.txtStatus)
        Panel35.Controls.Add(Me.lblStatus)
        Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Panel35.Location = New System.Drawing.Point(12, 12)
        Panel35.Name = "Panel35"
        Panel35.Padding = New System.Windows.Forms.Padding(30, 0, 30, 30)
        Panel35.Size = New System.Drawing.Size(720, 153)
        Panel35.TabIndex = 3
        Panel36.Controls.Add(Me.ltgHistory)
        Panel36.Controls.Add(Me.ltgReliablity)
        Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Panel36.Location = New System.Drawing.Point(30, 47)
        Panel36.Name = "Panel36"
        Panel36.Padding = New System.Windows.Forms.Padding(0, 15, 0, 0)
        Panel36.Size = New System.Drawing.Size(660, 101)
        Panel36.TabIndex = 3
        txtStatus.BackColor = System.Drawing.Color.Maroon
        txtStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtStatus.Dock = System.Windows.Forms.DockStyle.Top
        txtStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtStatus.ForeColor = System.Drawing.Color.White
        txtStatus.Location = New System.Drawing.Point(30, 26)
        txtStatus.Name = "txtStatus"
        txtStatus.ReadOnly = True
        txtStatus.Size = New System.Drawing.Size(660, 21)
        txtStatus.TabIndex = 1
        txtStatus.TabStop = False
        txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        lblStatus.BackColor = System.Drawing.SystemColors.Control
        lblStatus.Dock = System.Windows.Forms.DockStyle.Top
        lblStatus.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblStatus.Location = New System.Drawing.Point(30, 0)
        lblStatus.Name = "lblStatus"
        lblStatus.Size = New System.Drawing.Size(660, 26)
        lblStatus.TabIndex = 0
        lblStatus.Text = "Status"
        lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        TabControl1.Controls.Add(Me.TabStatus)
        TabControl1.Controls.Add(Me.TabMonitor)
        TabControl1.Controls.Add(Me.tabAlerting)
        TabControl1.Controls.Add(Me.TabSettings)
        TabControl1.Controls.Add(Me.TabHistory)
        TabControl1.Controls.Add(Me.TabDataCollector)
        TabControl1.Controls.Add(Me.TabPageTrending)
        TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        TabControl1.Location = New System.Drawing.Point(4, 4)
        TabControl1.Name = "TabControl1"
        TabControl1.Padding = New System.Drawing.Point(0, 0)
        TabControl1.SelectedIndex = 0
        TabControl1.Size = New System.Drawing.Size(754, 670)
        TabControl1.TabIndex = 2
        TabStatus.BackColor = System.Drawing.Color.Transparent
        TabStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TabStatus.Controls.Add(Me.pnl_inBoxScanDates)
        TabStatus.Location = New System.Drawing.Point(4, 22)
        TabStatus.Name = "TabStatus"
        TabStatus.Size = New System.Drawing.Size(746, 644)
        TabStatus.TabIndex = 0
        TabStatus.Text = "Status"
        TabStatus.UseVisualStyleBackColor = True
        TabMonitor.BackColor = System.Drawing.SystemColors.Control
        TabMonitor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TabMonitor.Controls.Add(Me.AlertTargetGroupBox)
        TabMonitor.Controls.Add(Me.LocationTableLayout)
        TabMonitor.Location = New System.Drawing.Point(4, 22)
        TabMonitor.Name = "TabMonitor"
        TabMonitor.Padding = New System.Windows.Forms.Padding(10)
        TabMonitor.Size = New System.Drawing.Size(746, 644)
        TabMonitor.TabIndex = 1
        TabMonitor.Text = "Location"
        tabAlerting.BackColor = System.Drawing.SystemColors.Control
        tabAlerting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        tabAlerting.Controls.Add(Me.gbxAlertExtra)
        tabAlerting.Controls.Add(Me.AlertTemplateSelector)
        tabAlerting.Location = New System.Drawing.Point(4, 22)
        tabAlerting.Name = "tabAlerting"
        tabAlerting.Padding = New System.Windows.Forms.Padding(10)
        tabAlerting.Size = New System.Drawing.Size(746, 644)
        tabAlerting.TabIndex = 5
        tabAlerting.Text = "Alerting"
        gbxAlertExtra.Controls.Add(Me.Panel5)
        gbxAlertExtra.Dock = System.Windows.Forms.DockStyle.Fill
        gbxAlertExtra.Location = New System.Drawing.Point(10, 110)
        gbxAlertExtra.Name = "gbxAlertExtra"
        gbxAlertExtra.Size = New System.Drawing.Size(724, 522)
        gbxAlertExtra.TabIndex = 2
        gbxAlertExtra.TabStop = False
        gbxAlertExtra.Text = "Additional Alerting Properties"
        TabSettings.BackColor = System.Drawing.SystemColors.Control
        TabSettings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TabSettings.Controls.Add(Me.GroupBox2)
        TabSettings.Controls.Add(Me.Panel13)
        TabSettings.Location = New System.Drawing.Point(4, 22)
        TabSettings.Name = "TabSettings"
        TabSettings.Padding = New System.Windows.Forms.Padding(10)
        TabSettings.Size = New System.Drawing.Size(746, 644)
        TabSettings.TabIndex = 2
        TabSettings.Text = "Configuration"
        GroupBox2.BackColor = System.Drawing.SystemColors.Control
        GroupBox2.Controls.Add(Me.tabDescription)
        GroupBox2.Controls.Add(Me.pnlResults)
        GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        GroupBox2.Location = New System.Drawing.Point(10, 61)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        GroupBox2.Size = New System.Drawing.Size(724, 571)
        GroupBox2.TabIndex = 1
        GroupBox2.TabStop = False
        GroupBox2.Text = "Monitor Options"
        tabDescription.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        tabDescription.Controls.Add(Me.tabNetwork)
        tabDescription.Controls.Add(Me.tabSNMP)
        tabDescription.Controls.Add(Me.tabPerf)
        tabDescription.Controls.Add(Me.tabFile)
        tabDescription.Controls.Add(Me.tabSVCPRODisk)
        tabDescription.Controls.Add(Me.tabRegistry)
        tabDescription.Controls.Add(Me.tabEvent)
        tabDescription.Controls.Add(Me.tabEXE)
        tabDescription.Controls.Add(Me.tabWMI)
        tabDescription.Controls.Add(Me.tabPingWeb)
        tabDescription.Controls.Add(Me.tabBandwidth)
        tabDescription.Controls.Add(Me.tabSensor)
        tabDescription.Controls.Add(Me.tabPLUGIN)
        tabDescription.Controls.Add(Me.tabNetworkWBEM)
        tabDescription.Dock = System.Windows.Forms.DockStyle.Fill
        tabDescription.ItemSize = New System.Drawing.Size(0, 1)
        tabDescription.Location = New System.Drawing.Point(3, 14)
        tabDescription.Margin = New System.Windows.Forms.Padding(0)
        tabDescription.Name = "tabDescription"
        tabDescription.Padding = New System.Drawing.Point(0, 0)
        tabDescription.SelectedIndex = 0
        tabDescription.Size = New System.Drawing.Size(718, 374)
        tabDescription.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        tabDescription.TabIndex = 0
        tabNetwork.BackColor = System.Drawing.Color.Transparent
        tabNetwork.Controls.Add(Me.TableLayoutPanel6)
        tabNetwork.Location = New System.Drawing.Point(4, 5)
        tabNetwork.Margin = New System.Windows.Forms.Padding(0)
        tabNetwork.Name = "tabNetwork"
        tabNetwork.Size = New System.Drawing.Size(710, 365)
        tabNetwork.TabIndex = 0
        TableLayoutPanel6.ColumnCount = 2
        TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel6.Controls.Add(Me.txtWhere, 1, 0)
        TableLayoutPanel6.Controls.Add(Me.lblWhere, 0, 0)
        TableLayoutPanel6.Controls.Add(Me.txtWhat, 1, 1)
        TableLayoutPanel6.Controls.Add(Me.Label32, 0, 4)
        TableLayoutPanel6.Controls.Add(Me.lblWhat, 0, 1)
        TableLayoutPanel6.Controls.Add(Me.txtDataOUT, 0, 3)
        TableLayoutPanel6.Controls.Add(Me.lblDataOUT, 0, 2)
        TableLayoutPanel6.Controls.Add(Me.MonitorTabHelpLabel, 0, 5)
        TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        TableLayoutPanel6.Location = New System.Drawing.Point(0, 0)
        TableLayoutPanel6.Name = "TableLayoutPanel6"
        TableLayoutPanel6.RowCount = 7
        TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 104.0!))
        TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel6.Size = New System.Drawing.Size(710, 365)
        TableLayoutPanel6.TabIndex = 6
        txtWhere.BackColor = System.Drawing.Color.White
        txtWhere.Dock = System.Windows.Forms.DockStyle.Fill
        txtWhere.Location = New System.Drawing.Point(94, 3)
        txtWhere.MaxLength = 255
        txtWhere.Name = "txtWhere"
        txtWhere.Size = New System.Drawing.Size(613, 21)
        txtWhere.TabIndex = 0
        txtWhat.BackColor = System.Drawing.Color.White
        txtWhat.Dock = System.Windows.Forms.DockStyle.Fill
        txtWhat.Items.AddRange(New Object() {"21", "23", "25", "53", "80", "110", "119", "143", "1433", "1645"})
        txtWhat.Location = New System.Drawing.Point(94, 30)
        txtWhat.Name = "txtWhat"
        txtWhat.Size = New System.Drawing.Size(613, 21)
        txtWhat.TabIndex = 1
        MonitorTabHelpLabel.AutoSize = True
        TableLayoutPanel6.SetColumnSpan(Me.MonitorTabHelpLabel, 2)
        MonitorTabHelpLabel.Dock = System.Windows.Forms.DockStyle.Fill
        MonitorTabHelpLabel.Location = New System.Drawing.Point(3, 154)
        MonitorTabHelpLabel.Name = "MonitorTabHelpLabel"
        MonitorTabHelpLabel.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
        MonitorTabHelpLabel.Size = New System.Drawing.Size(704, 104)
        MonitorTabHelpLabel.TabIndex = 6
        tabSNMP.BackColor = System.Drawing.SystemColors.Control
        tabSNMP.Controls.Add(Me.TableLayoutPanel2)
        tabSNMP.Location = New System.Drawing.Point(4, 5)
        tabSNMP.Name = "tabSNMP"
        tabSNMP.Size = New System.Drawing.Size(710, 365)
        tabSNMP.TabIndex = 1
        TableLayoutPanel2.AutoSize = True
        TableLayoutPanel2.ColumnCount = 3
        TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        TableLayoutPanel2.Controls.Add(Me.LinkLabel1, 2, 2)
        TableLayoutPanel2.Controls.Add(Me.GroupBox1, 0, 4)
        TableLayoutPanel2.Controls.Add(Me.txtNetOID, 1, 2)
        TableLayoutPanel2.Controls.Add(Me.txtNetCommunity, 1, 1)
        TableLayoutPanel2.Controls.Add(Me.txtNETSNMPServer, 1, 0)
        TableLayoutPanel2.Controls.Add(Me.Label28, 0, 0)
        TableLayoutPanel2.Controls.Add(Me.Label36, 0, 1)
        TableLayoutPanel2.Controls.Add(Me.Label37, 0, 2)
        TableLayoutPanel2.Controls.Add(Me.chkNetSNMPV2, 0, 3)
        TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        TableLayoutPanel2.Name = "TableLayoutPanel2"
        TableLayoutPanel2.RowCount = 6
        TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel2.Size = New System.Drawing.Size(710, 365)
        TableLayoutPanel2.TabIndex = 26
        LinkLabel1.AutoSize = True
        LinkLabel1.Dock = System.Windows.Forms.DockStyle.Fill
        LinkLabel1.Location = New System.Drawing.Point(644, 54)
        LinkLabel1.Name = "LinkLabel1"
        LinkLabel1.Size = New System.Drawing.Size(63, 27)
        LinkLabel1.TabIndex = 3
        LinkLabel1.TabStop = True
        LinkLabel1.Text = "OID Lookup"
        LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        TableLayoutPanel2.SetColumnSpan(Me.GroupBox1, 3)
        GroupBox1.Controls.Add(Me.TableLayoutPanel3)
        GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        GroupBox1.Location = New System.Drawing.Point(3, 107)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Padding = New System.Windows.Forms.Padding(5)
        GroupBox1.Size = New System.Drawing.Size(704, 131)
        GroupBox1.TabIndex = 22
        GroupBox1.TabStop = False
        GroupBox1.Text = "Preloaded SNMP Checks"
        TableLayoutPanel3.ColumnCount = 2
        TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel3.Controls.Add(Me.cbxSNMPGroup, 1, 0)
        TableLayoutPanel3.Controls.Add(Me.cbxSNMPMan, 1, 1)
        TableLayoutPanel3.Controls.Add(Me.cbxSNMPModel, 1, 2)
        TableLayoutPanel3.Controls.Add(Me.cbxSNMPCheck, 1, 3)
        TableLayoutPanel3.Controls.Add(Me.Label73, 0, 0)
        TableLayoutPanel3.Controls.Add(Me.Label76, 0, 3)
        TableLayoutPanel3.Controls.Add(Me.Label75, 0, 2)
        TableLayoutPanel3.Controls.Add(Me.Label74, 0, 1)
        TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        TableLayoutPanel3.Location = New System.Drawing.Point(5, 19)
        TableLayoutPanel3.Name = "TableLayoutPanel3"
        TableLayoutPanel3.RowCount = 4
        TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableLayoutPanel3.Size = New System.Drawing.Size(694, 107)
        TableLayoutPanel3.TabIndex = 4
        cbxSNMPGroup.Dock = System.Windows.Forms.DockStyle.Fill
        cbxSNMPGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbxSNMPGroup.FormattingEnabled = True
        cbxSNMPGroup.Location = New System.Drawing.Point(85, 3)
        cbxSNMPGroup.Name = "cbxSNMPGroup"
        cbxSNMPGroup.Size = New System.Drawing.Size(606, 21)
        cbxSNMPGroup.TabIndex = 0
        cbxSNMPMan.Dock = System.Windows.Forms.DockStyle.Fill
        cbxSNMPMan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbxSNMPMan.FormattingEnabled = True
        cbxSNMPMan.Location = New System.Drawing.Point(85, 30)
        cbxSNMPMan.Name = "cbxSNMPMan"
        cbxSNMPMan.Size = New System.Drawing.Size(606, 21)
        cbxSNMPMan.TabIndex = 1
        cbxSNMPModel.Dock = System.Windows.Forms.DockStyle.Fill
        cbxSNMPModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbxSNMPModel.FormattingEnabled = True
        cbxSNMPModel.Location = New System.Drawing.Point(85, 57)
        cbxSNMPModel.Name = "cbxSNMPModel"
        cbxSNMPModel.Size = New System.Drawing.Size(606, 21)
        cbxSNMPModel.TabIndex = 2
        cbxSNMPCheck.Dock = System.Windows.Forms.DockStyle.Fill
        cbxSNMPCheck.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbxSNMPCheck.FormattingEnabled = True
        cbxSNMPCheck.Location = New System.Drawing.Point(85, 84)
        cbxSNMPCheck.Name = "cbxSNMPCheck"
        cbxSNMPCheck.Size = New System.Drawing.Size(606, 21)
        cbxSNMPCheck.TabIndex = 3
        Label73.AutoSize = True
        Label73.Dock = System.Windows.Forms.DockStyle.Fill
        Label73.Location = New System.Drawing.Point(3, 0)
        Label73.Name = "Label73"
        Label73.Size = New System.Drawing.Size(76, 27)
        Label73.TabIndex = 0
        Label73.Text = "Group:"
        Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label76.AutoSize = True
        Label76.Dock = System.Windows.Forms.DockStyle.Fill
        Label76.Location = New System.Drawing.Point(3, 81)
        Label76.Name = "Label76"
        Label76.Size = New System.Drawing.Size(76, 27)
        Label76.TabIndex = 0
        Label76.Text = "Check :"
        Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label75.AutoSize = True
        Label75.Dock = System.Windows.Forms.DockStyle.Fill
        Label75.Location = New System.Drawing.Point(3, 54)
        Label75.Name = "Label75"
        Label75.Size = New System.Drawing.Size(76, 27)
        Label75.TabIndex = 0
        Label75.Text = "Model:"
        Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label74.AutoSize = True
        Label74.Dock = System.Windows.Forms.DockStyle.Fill
        Label74.Location = New System.Drawing.Point(3, 27)
        Label74.Name = "Label74"
        Label74.Size = New System.Drawing.Size(76, 27)
        Label74.TabIndex = 0
        Label74.Text = "Manufacturer:"
        Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        txtNetOID.Dock = System.Windows.Forms.DockStyle.Fill
        txtNetOID.Location = New System.Drawing.Point(104, 57)
        txtNetOID.Name = "txtNetOID"
        txtNetOID.Size = New System.Drawing.Size(534, 21)
        txtNetOID.TabIndex = 2
        TableLayoutPanel2.SetColumnSpan(Me.txtNetCommunity, 2)
        txtNetCommunity.Dock = System.Windows.Forms.DockStyle.Fill
        txtNetCommunity.Location = New System.Drawing.Point(104, 30)
        txtNetCommunity.Name = "txtNetCommunity"
        txtNetCommunity.Size = New System.Drawing.Size(603, 21)
        txtNetCommunity.TabIndex = 1
        txtNetCommunity.Text = "public"
        txtNETSNMPServer.BackColor = System.Drawing.Color.White
        TableLayoutPanel2.SetColumnSpan(Me.txtNETSNMPServer, 2)
        txtNETSNMPServer.Dock = System.Windows.Forms.DockStyle.Fill
        txtNETSNMPServer.Location = New System.Drawing.Point(104, 3)
        txtNETSNMPServer.Name = "txtNETSNMPServer"
        txtNETSNMPServer.Size = New System.Drawing.Size(603, 21)
        txtNETSNMPServer.TabIndex = 0
        Label28.AutoSize = True
        Label28.Dock = System.Windows.Forms.DockStyle.Fill
        Label28.Location = New System.Drawing.Point(3, 0)
        Label28.Name = "Label28"
        Label28.Size = New System.Drawing.Size(95, 27)
        Label28.TabIndex = 0
        Label28.Text = "Server Address:"
        Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label36.AutoSize = True
        Label36.Dock = System.Windows.Forms.DockStyle.Fill
        Label36.Location = New System.Drawing.Point(3, 27)
        Label36.Name = "Label36"
        Label36.Size = New System.Drawing.Size(95, 27)
        Label36.TabIndex = 13
        Label36.Text = "Community String:"
        Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label37.AutoSize = True
        Label37.Dock = System.Windows.Forms.DockStyle.Fill
        Label37.Location = New System.Drawing.Point(3, 54)
        Label37.Name = "Label37"
        Label37.Size = New System.Drawing.Size(95, 27)
        Label37.TabIndex = 14
        Label37.Text = "Object Identifier:"
        Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        chkNetSNMPV2.AutoSize = True
        chkNetSNMPV2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        TableLayoutPanel2.SetColumnSpan(Me.chkNetSNMPV2, 3)
        chkNetSNMPV2.Dock = System.Windows.Forms.DockStyle.Fill
        chkNetSNMPV2.Location = New System.Drawing.Point(3, 84)
        chkNetSNMPV2.Name = "chkNetSNMPV2"
        chkNetSNMPV2.Padding = New System.Windows.Forms.Padding(0, 0, 75, 0)
        chkNetSNMPV2.Size = New System.Drawing.Size(704, 17)
        chkNetSNMPV2.TabIndex = 4
        chkNetSNMPV2.Text = "Use SNMP Protocol v2"
        chkNetSNMPV2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkNetSNMPV2.UseVisualStyleBackColor = True
        tabPerf.BackColor = System.Drawing.SystemColors.Control
        tabPerf.Controls.Add(Me.btnLoadList)
        tabPerf.Controls.Add(Me.Label13)
        tabPerf.Controls.Add(Me.pnlPerf3)
        tabPerf.Controls.Add(Me.pnlPerf2)
        tabPerf.Controls.Add(Me.pnlPerf1)
        tabPerf.Controls.Add(Me.Label70)
        tabPerf.Controls.Add(Me.Panel16)
        tabPerf.Location = New System.Drawing.Point(4, 5)
        tabPerf.Name = "tabPerf"
        tabPerf.Size = New System.Drawing.Size(710, 365)
        tabPerf.TabIndex = 2
        btnLoadList.Location = New System.Drawing.Point(222, 148)
        btnLoadList.Name = "btnLoadList"
        btnLoadList.Size = New System.Drawing.Size(127, 21)
        btnLoadList.TabIndex = 5
        btnLoadList.Text = "Load List from Agent"
        btnLoadList.UseVisualStyleBackColor = True
        Label13.Dock = System.Windows.Forms.DockStyle.Top
        Label13.Location = New System.Drawing.Point(0, 125)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(710, 20)
        Label13.TabIndex = 58
        Label13.Text = "List loaded from control center workstation."
        Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        pnlPerf3.Controls.Add(Me.cbxPerfInstance)
        pnlPerf3.Controls.Add(Me.Label20)
        pnlPerf3.Dock = System.Windows.Forms.DockStyle.Top
        pnlPerf3.Location = New System.Drawing.Point(0, 99)
        pnlPerf3.Name = "pnlPerf3"
        pnlPerf3.Padding = New System.Windows.Forms.Padding(2)
        pnlPerf3.Size = New System.Drawing.Size(710, 26)
        pnlPerf3.TabIndex = 4
        cbxPerfInstance.Dock = System.Windows.Forms.DockStyle.Fill
        cbxPerfInstance.Location = New System.Drawing.Point(177, 2)
        cbxPerfInstance.Name = "cbxPerfInstance"
        cbxPerfInstance.Size = New System.Drawing.Size(531, 21)
        cbxPerfInstance.TabIndex = 0
        Label20.Dock = System.Windows.Forms.DockStyle.Left
        Label20.Location = New System.Drawing.Point(2, 2)
        Label20.Name = "Label20"
        Label20.Size = New System.Drawing.Size(175, 22)
        Label20.TabIndex = 7
        Label20.Text = "Instance:"
        Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        pnlPerf2.Controls.Add(Me.cbxPerfCounter)
        pnlPerf2.Controls.Add(Me.Label19)
        pnlPerf2.Dock = System.Windows.Forms.DockStyle.Top
        pnlPerf2.Location = New System.Drawing.Point(0, 74)
        pnlPerf2.Name = "pnlPerf2"
        pnlPerf2.Padding = New System.Windows.Forms.Padding(2)
        pnlPerf2.Size = New System.Drawing.Size(710, 25)
        pnlPerf2.TabIndex = 3
        cbxPerfCounter.Dock = System.Windows.Forms.DockStyle.Fill
        cbxPerfCounter.Location = New System.Drawing.Point(177, 2)
        cbxPerfCounter.Name = "cbxPerfCounter"
        cbxPerfCounter.Size = New System.Drawing.Size(531, 21)
        cbxPerfCounter.TabIndex = 0
        Label19.Dock = System.Windows.Forms.DockStyle.Left
        Label19.Location = New System.Drawing.Point(2, 2)
        Label19.Name = "Label19"
        Label19.Size = New System.Drawing.Size(175, 21)
        Label19.TabIndex = 6
        Label19.Text = "Performance Counter:"
        Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        pnlPerf1.Controls.Add(Me.cbxPerfObject)
        pnlPerf1.Controls.Add(Me.Label18)
        pnlPerf1.Dock = System.Windows.Forms.DockStyle.Top
        pnlPerf1.Location = New System.Drawing.Point(0, 49)
        pnlPerf1.Name = "pnlPerf1"
        pnlPerf1.Padding = New System.Windows.Forms.Padding(2)
        pnlPerf1.Size = New System.Drawing.Size(710, 25)
        pnlPerf1.TabIndex = 2
        cbxPerfObject.Dock = System.Windows.Forms.DockStyle.Fill
        cbxPerfObject.Location = New System.Drawing.Point(177, 2)
        cbxPerfObject.Name = "cbxPerfObject"
        cbxPerfObject.Size = New System.Drawing.Size(531, 21)
        cbxPerfObject.TabIndex = 0
    End Sub
End Class
