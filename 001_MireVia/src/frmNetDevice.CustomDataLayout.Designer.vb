Partial Class frmNetDevice
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNetDevice))
        '
        'TabPageCustomHistoricalDataGraph
        '
        Me.TabPageCustomHistoricalDataGraph.TabIndex = 1
        Me.TabPageCustomHistoricalDataGraph.Text = "Historical Graph"
        Me.TabPageCustomHistoricalDataGraph.UseVisualStyleBackColor = True
        '
        'ZedGraphControlCustomData
        '
        Me.ZedGraphControlCustomData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ZedGraphControlCustomData.IsShowPointValues = True
        Me.ZedGraphControlCustomData.Location = New System.Drawing.Point(9, 107)
        Me.ZedGraphControlCustomData.Name = "ZedGraphControlCustomData"
        Me.ZedGraphControlCustomData.PointValueFormat = "n2"
        Me.ZedGraphControlCustomData.ScrollGrace = 0R
        Me.ZedGraphControlCustomData.ScrollMaxX = 0R
        Me.ZedGraphControlCustomData.ScrollMaxY = 0R
        Me.ZedGraphControlCustomData.ScrollMaxY2 = 0R
        Me.ZedGraphControlCustomData.ScrollMinX = 0R
        Me.ZedGraphControlCustomData.ScrollMinY = 0R
        Me.ZedGraphControlCustomData.ScrollMinY2 = 0R
        Me.ZedGraphControlCustomData.Size = New System.Drawing.Size(1059, 600)
        Me.ZedGraphControlCustomData.TabIndex = 2
        '
        'GroupBoxCustonDataParameters
        '
        Me.GroupBoxCustonDataParameters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxCustonDataParameters.Controls.Add(Me.Panel47)
        Me.GroupBoxCustonDataParameters.Location = New System.Drawing.Point(6, 6)
        Me.GroupBoxCustonDataParameters.Name = "GroupBoxCustonDataParameters"
        Me.GroupBoxCustonDataParameters.Size = New System.Drawing.Size(1065, 100)
        Me.GroupBoxCustonDataParameters.TabIndex = 1
        Me.GroupBoxCustonDataParameters.TabStop = False
        Me.GroupBoxCustonDataParameters.Text = "Historical Graph Parameters"
        '
        'Panel47
        '
        Me.Panel47.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel47.AutoScroll = True
        Me.Panel47.AutoScrollMinSize = New System.Drawing.Size(740, 57)
        Me.Panel47.Controls.Add(Me.LabelCustomDataNoHistorical)
        Me.Panel47.Controls.Add(Me.CheckBoxCustomDataPointLabels)
        Me.Panel47.Controls.Add(Me.CheckBoxCustomDataGridLines)
        Me.Panel47.Controls.Add(Me.CheckBoxCustomDataLegend)
        Me.Panel47.Controls.Add(Me.ComboBoxCustomGraphIndex)
        Me.Panel47.Controls.Add(Me.Label79)
        Me.Panel47.Controls.Add(Me.ButtonCustomDataRefresh)
        Me.Panel47.Controls.Add(Me.DateTimePickerCustomDataEnd)
        Me.Panel47.Controls.Add(Me.ComboBoxCustomDataFieldOne)
        Me.Panel47.Controls.Add(Me.Label80)
        Me.Panel47.Controls.Add(Me.Label81)
        Me.Panel47.Controls.Add(Me.DateTimePickerCustomDataStart)
        Me.Panel47.Controls.Add(Me.Label82)
        Me.Panel47.Controls.Add(Me.Label83)
        Me.Panel47.Controls.Add(Me.ComboBoxCustomDataFieldTwo)
        Me.Panel47.Location = New System.Drawing.Point(3, 18)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(1059, 80)
        Me.Panel47.TabIndex = 0
        '
        'LabelCustomDataNoHistorical
        '
        Me.LabelCustomDataNoHistorical.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCustomDataNoHistorical.AutoSize = True
        Me.LabelCustomDataNoHistorical.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCustomDataNoHistorical.ForeColor = System.Drawing.Color.Red
        Me.LabelCustomDataNoHistorical.Location = New System.Drawing.Point(778, 40)
        Me.LabelCustomDataNoHistorical.Name = "LabelCustomDataNoHistorical"
        Me.LabelCustomDataNoHistorical.Size = New System.Drawing.Size(262, 13)
        Me.LabelCustomDataNoHistorical.TabIndex = 16
        Me.LabelCustomDataNoHistorical.Text = "No Historical Data Available for this Template"
        '
        'CheckBoxCustomDataPointLabels
        '
        Me.CheckBoxCustomDataPointLabels.AutoSize = True
        Me.CheckBoxCustomDataPointLabels.Location = New System.Drawing.Point(247, 60)
        Me.CheckBoxCustomDataPointLabels.Name = "CheckBoxCustomDataPointLabels"
        Me.CheckBoxCustomDataPointLabels.Size = New System.Drawing.Size(83, 17)
        Me.CheckBoxCustomDataPointLabels.TabIndex = 15
        Me.CheckBoxCustomDataPointLabels.Text = "Point Labels"
        Me.CheckBoxCustomDataPointLabels.UseVisualStyleBackColor = True
        '
        'CheckBoxCustomDataGridLines
        '
        Me.CheckBoxCustomDataGridLines.AutoSize = True
        Me.CheckBoxCustomDataGridLines.Location = New System.Drawing.Point(169, 60)
        Me.CheckBoxCustomDataGridLines.Name = "CheckBoxCustomDataGridLines"
        Me.CheckBoxCustomDataGridLines.Size = New System.Drawing.Size(72, 17)
        Me.CheckBoxCustomDataGridLines.TabIndex = 14
        Me.CheckBoxCustomDataGridLines.Text = "Grid Lines"
        Me.CheckBoxCustomDataGridLines.UseVisualStyleBackColor = True
        '
        'CheckBoxCustomDataLegend
        '
        Me.CheckBoxCustomDataLegend.AutoSize = True
        Me.CheckBoxCustomDataLegend.Location = New System.Drawing.Point(101, 60)
        Me.CheckBoxCustomDataLegend.Name = "CheckBoxCustomDataLegend"
        Me.CheckBoxCustomDataLegend.Size = New System.Drawing.Size(61, 17)
        Me.CheckBoxCustomDataLegend.TabIndex = 13
        Me.CheckBoxCustomDataLegend.Text = "Legend"
        Me.CheckBoxCustomDataLegend.UseVisualStyleBackColor = True
        '
        'ComboBoxCustomGraphIndex
        '
        Me.ComboBoxCustomGraphIndex.DisplayMember = "Text"
        Me.ComboBoxCustomGraphIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCustomGraphIndex.DropDownWidth = 300
        Me.ComboBoxCustomGraphIndex.FormattingEnabled = True
        Me.ComboBoxCustomGraphIndex.Location = New System.Drawing.Point(53, 3)
        Me.ComboBoxCustomGraphIndex.Name = "ComboBoxCustomGraphIndex"
        Me.ComboBoxCustomGraphIndex.Size = New System.Drawing.Size(251, 21)
        Me.ComboBoxCustomGraphIndex.TabIndex = 1
        Me.ComboBoxCustomGraphIndex.ValueMember = "Tag"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(8, 36)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(68, 13)
        Me.Label79.TabIndex = 6
        Me.Label79.Text = "Date Range:"
        '
        'ButtonCustomDataRefresh
        '
        Me.ButtonCustomDataRefresh.Location = New System.Drawing.Point(950, 6)
        Me.ButtonCustomDataRefresh.Name = "ButtonCustomDataRefresh"
        Me.ButtonCustomDataRefresh.Size = New System.Drawing.Size(106, 21)
        Me.ButtonCustomDataRefresh.TabIndex = 12
        Me.ButtonCustomDataRefresh.Text = "Refresh"
        Me.ButtonCustomDataRefresh.UseVisualStyleBackColor = True
        '
        'DateTimePickerCustomDataEnd
        '
        Me.DateTimePickerCustomDataEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerCustomDataEnd.Location = New System.Drawing.Point(244, 32)
        Me.DateTimePickerCustomDataEnd.Name = "DateTimePickerCustomDataEnd"
        Me.DateTimePickerCustomDataEnd.Size = New System.Drawing.Size(100, 21)
        Me.DateTimePickerCustomDataEnd.TabIndex = 9
        '
        'ComboBoxCustomDataFieldOne
        '
        Me.ComboBoxCustomDataFieldOne.DisplayMember = "Name"
        Me.ComboBoxCustomDataFieldOne.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCustomDataFieldOne.FormattingEnabled = True
        Me.ComboBoxCustomDataFieldOne.Location = New System.Drawing.Point(434, 3)
        Me.ComboBoxCustomDataFieldOne.Name = "ComboBoxCustomDataFieldOne"
        Me.ComboBoxCustomDataFieldOne.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxCustomDataFieldOne.TabIndex = 3
        Me.ComboBoxCustomDataFieldOne.ValueMember = "ColumnName"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(207, 34)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(34, 13)
        Me.Label80.TabIndex = 8
        Me.Label80.Text = " - to -"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(360, 6)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(68, 13)
        Me.Label81.TabIndex = 2
        Me.Label81.Text = "Data Field 1:"
        '
        'DateTimePickerCustomDataStart
        '
        Me.DateTimePickerCustomDataStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerCustomDataStart.Location = New System.Drawing.Point(101, 32)
        Me.DateTimePickerCustomDataStart.Name = "DateTimePickerCustomDataStart"
        Me.DateTimePickerCustomDataStart.Size = New System.Drawing.Size(100, 21)
        Me.DateTimePickerCustomDataStart.TabIndex = 7
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(360, 34)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(68, 13)
        Me.Label82.TabIndex = 10
        Me.Label82.Text = "Data Field 2:"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(8, 6)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(39, 13)
        Me.Label83.TabIndex = 0
        Me.Label83.Text = "Index:"
        '
        'ComboBoxCustomDataFieldTwo
        '
        Me.ComboBoxCustomDataFieldTwo.DisplayMember = "Name"
        Me.ComboBoxCustomDataFieldTwo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCustomDataFieldTwo.FormattingEnabled = True
        Me.ComboBoxCustomDataFieldTwo.Location = New System.Drawing.Point(434, 31)
        Me.ComboBoxCustomDataFieldTwo.Name = "ComboBoxCustomDataFieldTwo"
        Me.ComboBoxCustomDataFieldTwo.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxCustomDataFieldTwo.TabIndex = 11
        Me.ComboBoxCustomDataFieldTwo.ValueMember = "ColumnName"
        '
        'ButtonRefreshTemplates
        '
        Me.ButtonRefreshTemplates.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRefreshTemplates.Location = New System.Drawing.Point(972, 9)
        Me.ButtonRefreshTemplates.Name = "ButtonRefreshTemplates"
        Me.ButtonRefreshTemplates.Size = New System.Drawing.Size(121, 23)
        Me.ButtonRefreshTemplates.TabIndex = 2
        Me.ButtonRefreshTemplates.Text = "Refresh Templates"
        Me.ButtonRefreshTemplates.UseVisualStyleBackColor = True
        '
        'ComboBoxCustomDataTemplate
        '
        Me.ComboBoxCustomDataTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxCustomDataTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCustomDataTemplate.FormattingEnabled = True
        Me.ComboBoxCustomDataTemplate.Location = New System.Drawing.Point(70, 11)
        Me.ComboBoxCustomDataTemplate.Name = "ComboBoxCustomDataTemplate"
        Me.ComboBoxCustomDataTemplate.Size = New System.Drawing.Size(896, 21)
        Me.ComboBoxCustomDataTemplate.Sorted = True
        Me.ComboBoxCustomDataTemplate.TabIndex = 1
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(13, 14)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(51, 13)
        Me.Label76.TabIndex = 0
        Me.Label76.Text = "Template"
        '
        'TabPageTickets
        '
        Me.TabPageTickets.Controls.Add(Me.UcTicketsList)
        Me.TabPageTickets.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTickets.Name = "TabPageTickets"
        Me.TabPageTickets.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTickets.Size = New System.Drawing.Size(1109, 786)
        Me.TabPageTickets.TabIndex = 10
        Me.TabPageTickets.Text = "Tickets"
        Me.TabPageTickets.UseVisualStyleBackColor = True
        '
        'UcTicketsList
        '
        Me.UcTicketsList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcTicketsList.Location = New System.Drawing.Point(3, 3)
        Me.UcTicketsList.Name = "UcTicketsList"
        Me.UcTicketsList.Size = New System.Drawing.Size(1103, 780)
        Me.UcTicketsList.TabIndex = 0
        '
        'TabPageMonitors
        '
        Me.TabPageMonitors.Controls.Add(Me.ListViewMonitors)
        Me.TabPageMonitors.Location = New System.Drawing.Point(4, 22)
        Me.TabPageMonitors.Name = "TabPageMonitors"
        Me.TabPageMonitors.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageMonitors.Size = New System.Drawing.Size(1109, 786)
        Me.TabPageMonitors.TabIndex = 11
        Me.TabPageMonitors.Text = "Monitors"
        Me.TabPageMonitors.UseVisualStyleBackColor = True
        '
        'ListViewMonitors
        '
        Me.ListViewMonitors.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9})
        Me.ListViewMonitors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewMonitors.FullRowSelect = True
        Me.ListViewMonitors.Location = New System.Drawing.Point(3, 3)
        Me.ListViewMonitors.Name = "ListViewMonitors"
        Me.ListViewMonitors.Size = New System.Drawing.Size(1103, 780)
        Me.ListViewMonitors.TabIndex = 0
        Me.ListViewMonitors.UseCompatibleStateImageBehavior = False
        Me.ListViewMonitors.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 163
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Host"
        Me.ColumnHeader2.Width = 117
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Service"
        Me.ColumnHeader3.Width = 56
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Status"
        Me.ColumnHeader4.Width = 43
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Duration"
        Me.ColumnHeader5.Width = 113
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Last Check"
        Me.ColumnHeader6.Width = 141
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Next Check"
        Me.ColumnHeader7.Width = 75
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Reliability"
        Me.ColumnHeader8.Width = 58
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Status Information"
        Me.ColumnHeader9.Width = 277
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.Location = New System.Drawing.Point(0, 386)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(384, 12)
        Me.Label7.TabIndex = 42
        '
        'mnuBeginButton
        '
        Me.mnuBeginButton.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiProbeCommands})
        Me.mnuBeginButton.Name = "mnuBeginButton"
        Me.mnuBeginButton.Size = New System.Drawing.Size(171, 26)
        '
        'tsmiProbeCommands
        '
        Me.tsmiProbeCommands.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCollectAsap, Me.tsmiRediscover, Me.tsmiGetOidValue, Me.tsmiSetOidValue, Me.tsmiSnmpWalk})
        Me.tsmiProbeCommands.Name = "tsmiProbeCommands"
        Me.tsmiProbeCommands.Size = New System.Drawing.Size(170, 22)
        Me.tsmiProbeCommands.Text = "Probe Commands"
        '
        'tsmiCollectAsap
        '
        Me.tsmiCollectAsap.Name = "tsmiCollectAsap"
        Me.tsmiCollectAsap.Size = New System.Drawing.Size(147, 22)
        Me.tsmiCollectAsap.Text = "Collect ASAP"
        '
        'tsmiRediscover
        '
        Me.tsmiRediscover.Name = "tsmiRediscover"
        Me.tsmiRediscover.Size = New System.Drawing.Size(147, 22)
        Me.tsmiRediscover.Text = "Re-Detect"
        '
        'tsmiGetOidValue
        '
        Me.tsmiGetOidValue.Name = "tsmiGetOidValue"
        Me.tsmiGetOidValue.Size = New System.Drawing.Size(147, 22)
        Me.tsmiGetOidValue.Text = "Get OID Value"
        '
        'tsmiSetOidValue
        '
        Me.tsmiSetOidValue.Name = "tsmiSetOidValue"
        Me.tsmiSetOidValue.Size = New System.Drawing.Size(147, 22)
        Me.tsmiSetOidValue.Text = "Set OID Value"
        '
        'tsmiSnmpWalk
        '
        Me.tsmiSnmpWalk.Name = "tsmiSnmpWalk"
        Me.tsmiSnmpWalk.Size = New System.Drawing.Size(147, 22)
        Me.tsmiSnmpWalk.Text = "SNMP Walk"
        '
        'imgSNMP
        '
        Me.imgSNMP.ImageStream = CType(resources.GetObject("imgSNMP.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgSNMP.TransparentColor = System.Drawing.Color.Transparent
        Me.imgSNMP.Images.SetKeyName(0, "EvvaLinApp.ico")
        Me.imgSNMP.Images.SetKeyName(1, "netdevice.ico")
        Me.imgSNMP.Images.SetKeyName(2, "terminal.ico")
        Me.imgSNMP.Images.SetKeyName(3, "printer.ico")
        Me.imgSNMP.Images.SetKeyName(4, "winPC.ico")
        Me.imgSNMP.Images.SetKeyName(5, "disk1.ico")
        Me.imgSNMP.Images.SetKeyName(6, "voip.ico")
        Me.imgSNMP.Images.SetKeyName(7, "scanner.ico")
        Me.imgSNMP.Images.SetKeyName(8, "dotted.ico")
        Me.imgSNMP.Images.SetKeyName(9, "int.ICO")
        Me.imgSNMP.Images.SetKeyName(10, "string.ICO")
        Me.imgSNMP.Images.SetKeyName(11, "null.ICO")
        Me.imgSNMP.Images.SetKeyName(12, "OID.ICO")
        Me.imgSNMP.Images.SetKeyName(13, "IP.ICO")
        Me.imgSNMP.Images.SetKeyName(14, "counter.ICO")
        Me.imgSNMP.Images.SetKeyName(15, "gauge.ICO")
        Me.imgSNMP.Images.SetKeyName(16, "time.ICO")
        Me.imgSNMP.Images.SetKeyName(17, "null.ICO")
        Me.imgSNMP.Images.SetKeyName(18, "null.ICO")
        Me.imgSNMP.Images.SetKeyName(19, "counter.ICO")
        Me.imgSNMP.Images.SetKeyName(20, "int.ICO")
        '
        'barStatus
        '
        Me.barStatus.Location = New System.Drawing.Point(0, 836)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.Size = New System.Drawing.Size(1117, 22)
        Me.barStatus.TabIndex = 1
        '
        'tmrStatus
        '
        Me.tmrStatus.Interval = 1000
        '
        'barCommon
        '
        Me.barCommon.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.barCommon.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.barCommon.Controls.Add(Me.splitBar_Refresh)
        Me.barCommon.Controls.Add(Me.btnFasTalk)
        Me.barCommon.Controls.Add(Me.splitBar_FastTalk)
        Me.barCommon.Controls.Add(Me.btnCommonBarRefresh)
        Me.barCommon.Controls.Add(Me.splitBar_Begin)
        Me.barCommon.Controls.Add(Me.btnBegin)
        Me.barCommon.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barCommon.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.barCommon.Location = New System.Drawing.Point(0, 813)
        Me.barCommon.Name = "barCommon"
        Me.barCommon.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.barCommon.Size = New System.Drawing.Size(1117, 23)
        Me.barCommon.TabIndex = 4
        '
        'splitBar_Refresh
        '
        Me.splitBar_Refresh.Location = New System.Drawing.Point(221, 0)
        Me.splitBar_Refresh.Name = "splitBar_Refresh"
        Me.splitBar_Refresh.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_Refresh.TabIndex = 8
        Me.splitBar_Refresh.TabStop = False
        '
        'btnFasTalk
        '
        Me.btnFasTalk.BackColor = System.Drawing.Color.Transparent
        Me.btnFasTalk.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnFasTalk.FlatAppearance.BorderSize = 0
        Me.btnFasTalk.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnFasTalk.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Highlight
        Me.btnFasTalk.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnFasTalk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFasTalk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFasTalk.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnFasTalk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFasTalk.ImageIndex = 0
        Me.btnFasTalk.ImageList = Me.imgFastTalk
        Me.btnFasTalk.Location = New System.Drawing.Point(141, 0)
        Me.btnFasTalk.Name = "btnFasTalk"
        Me.btnFasTalk.Size = New System.Drawing.Size(80, 23)
        Me.btnFasTalk.TabIndex = 2
        Me.btnFasTalk.TabStop = False
        Me.btnFasTalk.Tag = ""
        Me.btnFasTalk.Text = "FasTalk™"
        Me.btnFasTalk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnFasTalk.UseVisualStyleBackColor = False
        '
        'imgFastTalk
        '
        Me.imgFastTalk.ImageStream = CType(resources.GetObject("imgFastTalk.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgFastTalk.TransparentColor = System.Drawing.Color.Transparent
        Me.imgFastTalk.Images.SetKeyName(0, "")
        Me.imgFastTalk.Images.SetKeyName(1, "")
        Me.imgFastTalk.Images.SetKeyName(2, "")
        Me.imgFastTalk.Images.SetKeyName(3, "")
        '
        'splitBar_FastTalk
        '
        Me.splitBar_FastTalk.Location = New System.Drawing.Point(136, 0)
        Me.splitBar_FastTalk.Name = "splitBar_FastTalk"
        Me.splitBar_FastTalk.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_FastTalk.TabIndex = 3
        Me.splitBar_FastTalk.TabStop = False
        '
        'btnCommonBarRefresh
        '
        Me.btnCommonBarRefresh.BackColor = System.Drawing.Color.Transparent
        Me.btnCommonBarRefresh.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCommonBarRefresh.FlatAppearance.BorderSize = 0
        Me.btnCommonBarRefresh.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCommonBarRefresh.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Highlight
        Me.btnCommonBarRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnCommonBarRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCommonBarRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCommonBarRefresh.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCommonBarRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCommonBarRefresh.ImageIndex = 1
        Me.btnCommonBarRefresh.ImageList = Me.imgButtons
        Me.btnCommonBarRefresh.Location = New System.Drawing.Point(66, 0)
        Me.btnCommonBarRefresh.Name = "btnCommonBarRefresh"
        Me.btnCommonBarRefresh.Size = New System.Drawing.Size(70, 23)
        Me.btnCommonBarRefresh.TabIndex = 1
        Me.btnCommonBarRefresh.TabStop = False
        Me.btnCommonBarRefresh.Tag = "Refresh:70"
        Me.btnCommonBarRefresh.Text = "Refresh"
        Me.btnCommonBarRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCommonBarRefresh.UseVisualStyleBackColor = False
        '
        'splitBar_Begin
        '
        Me.splitBar_Begin.Location = New System.Drawing.Point(61, 0)
        Me.splitBar_Begin.Name = "splitBar_Begin"
        Me.splitBar_Begin.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_Begin.TabIndex = 4
        Me.splitBar_Begin.TabStop = False
        '
        'btnBegin
        '
        Me.btnBegin.AutoEllipsis = True
        Me.btnBegin.BackColor = System.Drawing.Color.Transparent
        Me.btnBegin.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnBegin.FlatAppearance.BorderSize = 0
        Me.btnBegin.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Highlight
        Me.btnBegin.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnBegin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBegin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBegin.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnBegin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBegin.ImageIndex = 3
        Me.btnBegin.ImageList = Me.imgButtons
        Me.btnBegin.Location = New System.Drawing.Point(1, 0)
        Me.btnBegin.Name = "btnBegin"
        Me.btnBegin.Size = New System.Drawing.Size(60, 23)
        Me.btnBegin.TabIndex = 0
        Me.btnBegin.TabStop = False
        Me.btnBegin.Tag = "Begin:60"
        Me.btnBegin.Text = "Begin"
        Me.btnBegin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBegin.UseVisualStyleBackColor = False
        '
        'hbarGraphHorizontalBar
        '
        Me.hbarGraphHorizontalBar.LargeChange = 100
        Me.hbarGraphHorizontalBar.Location = New System.Drawing.Point(3, 531)
        Me.hbarGraphHorizontalBar.Name = "hbarGraphHorizontalBar"
        Me.hbarGraphHorizontalBar.Size = New System.Drawing.Size(748, 22)
        Me.hbarGraphHorizontalBar.SmallChange = 20
        Me.hbarGraphHorizontalBar.TabIndex = 16
        '
        'bgwInterfaceSummaryLoad
        '
        Me.bgwInterfaceSummaryLoad.WorkerReportsProgress = True
        Me.bgwInterfaceSummaryLoad.WorkerSupportsCancellation = True
        '
        'Label27
        '
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label27.Location = New System.Drawing.Point(0, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(34, 22)
        Me.Label27.TabIndex = 5
        '
        'btnExpand
        '
        Me.btnExpand.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnExpand.Location = New System.Drawing.Point(34, 0)
        Me.btnExpand.Name = "btnExpand"
        Me.btnExpand.Size = New System.Drawing.Size(75, 22)
        Me.btnExpand.TabIndex = 0
        Me.btnExpand.Text = "Expand All"
        Me.btnExpand.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label22.Location = New System.Drawing.Point(109, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 22)
        Me.Label22.TabIndex = 3
        '
        'btnTree
        '
        Me.btnTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnTree.Location = New System.Drawing.Point(150, 0)
        Me.btnTree.Name = "btnTree"
        Me.btnTree.Size = New System.Drawing.Size(75, 22)
        Me.btnTree.TabIndex = 1
        Me.btnTree.Text = "Flat View"
        Me.btnTree.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label26.Location = New System.Drawing.Point(225, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(40, 22)
        Me.Label26.TabIndex = 4
        '
        'Button2
        '
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Button2.Location = New System.Drawing.Point(265, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(143, 22)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Refresh From Device"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label28.Location = New System.Drawing.Point(408, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(36, 22)
        Me.Label28.TabIndex = 6
        '
        'lblDate
        '
        Me.lblDate.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblDate.Location = New System.Drawing.Point(558, 0)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(245, 22)
        Me.lblDate.TabIndex = 7
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mnuSnmpTree
        '
        Me.mnuSnmpTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSnmpSetValue, Me.tsmiSnmpCreateMonitor})
        Me.mnuSnmpTree.Name = "mnuSnmpTree"
        Me.mnuSnmpTree.Size = New System.Drawing.Size(155, 48)
        '
        'tsmiSnmpSetValue
        '
        Me.tsmiSnmpSetValue.Name = "tsmiSnmpSetValue"
        Me.tsmiSnmpSetValue.Size = New System.Drawing.Size(154, 22)
        Me.tsmiSnmpSetValue.Text = "Set Value"
        '
        'tsmiSnmpCreateMonitor
        '
        Me.tsmiSnmpCreateMonitor.Name = "tsmiSnmpCreateMonitor"
        Me.tsmiSnmpCreateMonitor.Size = New System.Drawing.Size(154, 22)
        Me.tsmiSnmpCreateMonitor.Text = "Create Monitor"
        '
        'TabPageHistoricalData
        '
        Me.TabPageHistoricalData.Controls.Add(Me.LabListViewHistoricalData)
        Me.TabPageHistoricalData.Controls.Add(Me.LabelNoHistoricalData)
        Me.TabPageHistoricalData.Location = New System.Drawing.Point(4, 22)
        Me.TabPageHistoricalData.Name = "TabPageHistoricalData"
        Me.TabPageHistoricalData.Size = New System.Drawing.Size(1077, 716)
        Me.TabPageHistoricalData.TabIndex = 2
        Me.TabPageHistoricalData.Text = "Historical Data"
        Me.TabPageHistoricalData.UseVisualStyleBackColor = True
        '
        'LabListViewHistoricalData
        '
        Me.LabListViewHistoricalData.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.LabListViewHistoricalData.AutoRefresh = False
        Me.LabListViewHistoricalData.AutoRefreshTime = -1
        Me.LabListViewHistoricalData.ClientList = Nothing
        Me.LabListViewHistoricalData.ColumnList = Nothing
        Me.LabListViewHistoricalData.ComputersList = Nothing
        Me.LabListViewHistoricalData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabListViewHistoricalData.FieldList = Nothing
        Me.LabListViewHistoricalData.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabListViewHistoricalData.GroupField = ""
        Me.LabListViewHistoricalData.HiddenList = Nothing
        Me.LabListViewHistoricalData.IDColumn = ""
        Me.LabListViewHistoricalData.ImageList = Nothing
        Me.LabListViewHistoricalData.LabListName = "LabListView"
        Me.LabListViewHistoricalData.ListTag = Nothing
        Me.LabListViewHistoricalData.Location = New System.Drawing.Point(0, 0)
        Me.LabListViewHistoricalData.LocationsList = Nothing
        Me.LabListViewHistoricalData.Name = "LabListViewHistoricalData"
        Me.LabListViewHistoricalData.objDB = Nothing
        Me.LabListViewHistoricalData.PageNumber = 1
        Me.LabListViewHistoricalData.PageSize = 30
        Me.LabListViewHistoricalData.SettingsName = "Generic1"
        Me.LabListViewHistoricalData.ShowFilterMenu = True
        Me.LabListViewHistoricalData.ShowOptionsMenu = True
        Me.LabListViewHistoricalData.Size = New System.Drawing.Size(1077, 716)
        Me.LabListViewHistoricalData.SortField = ""
        Me.LabListViewHistoricalData.SortOrder = 1
        Me.LabListViewHistoricalData.SQLBody = ""
        Me.LabListViewHistoricalData.SQLWhere = ""
        Me.LabListViewHistoricalData.TabIndex = 0
        Me.LabListViewHistoricalData.UsersList = Nothing
        '
        'LabelNoHistoricalData
        '
        Me.LabelNoHistoricalData.AutoSize = True
        Me.LabelNoHistoricalData.Location = New System.Drawing.Point(8, 18)
        Me.LabelNoHistoricalData.Name = "LabelNoHistoricalData"
        Me.LabelNoHistoricalData.Size = New System.Drawing.Size(268, 13)
        Me.LabelNoHistoricalData.TabIndex = 1
        Me.LabelNoHistoricalData.Text = "This template does not appear to store historical data."
        '
        'frmNetDevice
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(1117, 858)
        Me.Controls.Add(Me.barCommon)
        Me.Controls.Add(Me.barStatus)
        Me.Controls.Add(Me.tcNetDeviceTabs)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frmNetDevice"
        Me.Text = "Network Device"
        Me.tcNetDeviceTabs.ResumeLayout(False)
        Me.tpMain.ResumeLayout(False)
        Me.scMainTab.Panel1.ResumeLayout(False)
        Me.scMainTab.Panel1.PerformLayout()
        Me.scMainTab.Panel2.ResumeLayout(False)
        Me.scMainTab.ResumeLayout(False)
        Me.pMainTabLeftSide.ResumeLayout(False)
        Me.gbMainComments.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlExtraProbeData.ResumeLayout(False)
        Me.pnlExtraProbeData.PerformLayout()
        Me.gbMainPingResults.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.Panel39.ResumeLayout(False)
        Me.Panel39.PerformLayout()
        Me.Panel40.ResumeLayout(False)
        Me.Panel40.PerformLayout()
        Me.Panel48.ResumeLayout(False)
        Me.Panel48.PerformLayout()
        Me.Panel49.ResumeLayout(False)
        Me.Panel49.PerformLayout()
        Me.Panel51.ResumeLayout(False)
        Me.Panel51.PerformLayout()
        Me.Panel54.ResumeLayout(False)
        Me.Panel54.PerformLayout()
        Me.gbMainSystemInfo.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel36.ResumeLayout(False)
        Me.Panel36.PerformLayout()
        Me.Panel38.ResumeLayout(False)
        Me.Panel38.PerformLayout()
        Me.Panel37.ResumeLayout(False)
        Me.Panel37.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        Me.gbMainIdentify.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel44.ResumeLayout(False)
        Me.Panel44.PerformLayout()
        Me.Panel45.ResumeLayout(False)
        Me.Panel45.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel53.ResumeLayout(False)
        Me.Panel53.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.pnlIPs_lbls.ResumeLayout(False)
        Me.pnlIPs_lbls.PerformLayout()
        Me.Panel52.ResumeLayout(False)
        Me.Panel52.PerformLayout()
        Me.gbMainIdentification.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel42.ResumeLayout(False)
        Me.Panel82.ResumeLayout(False)
        Me.Panel43.ResumeLayout(False)
        Me.Panel43.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.pMainTabRightSide.ResumeLayout(False)
        Me.gbMainAdditionalAlertMessage.ResumeLayout(False)
        Me.gbMainAdditionalAlertMessage.PerformLayout()
        Me.gbMainSnmpV3Settings.ResumeLayout(False)
        Me.gbMainSnmpV3Settings.PerformLayout()
        Me.gbMainCollectionTemplate.ResumeLayout(False)
        Me.Panel41.ResumeLayout(False)
        Me.gbMainLastContact.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        Me.gbMainNetwork.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.gbMainStatus.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlIPs_txts.ResumeLayout(False)
        Me.pnlIPs_txts.PerformLayout()
        Me.Panel35.ResumeLayout(False)
        Me.Panel35.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.tpPortsMonitors.ResumeLayout(False)
        Me.Panel46.ResumeLayout(False)
        Me.tpSnmpExplorer.ResumeLayout(False)
        Me.scSMNPExplorerContainer.Panel1.ResumeLayout(False)
        Me.scSMNPExplorerContainer.Panel2.ResumeLayout(False)
        Me.scSMNPExplorerContainer.ResumeLayout(False)
        Me.gbSnmpExplorerDisplayOptions.ResumeLayout(False)
        Me.gbSnmpExplorerDisplayOptions.PerformLayout()
        Me.pnlSnmpWalkResultCount.ResumeLayout(False)
        Me.pnlSnmpWalkResultCount.PerformLayout()
        Me.gbSnmpWalkResults.ResumeLayout(False)
        Me.gbMibFileResults.ResumeLayout(False)
        Me.gbMibFileResults.PerformLayout()
        Me.gbSnmpWalkValues.ResumeLayout(False)
        Me.gbSnmpWalkValues.PerformLayout()
        Me.tpSNMPCollectedData.ResumeLayout(False)
        Me.tpPrinterInfo.ResumeLayout(False)
        Me.scPrinterDetails.Panel1.ResumeLayout(False)
        Me.scPrinterDetails.Panel2.ResumeLayout(False)
        Me.scPrinterDetails.ResumeLayout(False)
        Me.gbPrinterStatuses.ResumeLayout(False)
        Me.gbPrinterStatuses.PerformLayout()
        Me.tpInterfaceData.ResumeLayout(False)
        Me.tcInterfaceDataTabs.ResumeLayout(False)
        Me.tpInterfaceGraphSummary.ResumeLayout(False)
        Me.gbInterfaceSummaryProgress.ResumeLayout(False)
        Me.gbInterfaceSummaryProgress.PerformLayout()
        Me.gbInterfaceSummaryZoom.ResumeLayout(False)
        CType(Me.tbarInterfaceSummaryZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInterfaceSummaryParameters.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        Me.tpInterfaceGraphBreakdown.ResumeLayout(False)
        Me.gbInterfaceBreakdownParameters.ResumeLayout(False)
        Me.pInterfaceParameters.ResumeLayout(False)
        Me.pInterfaceParameters.PerformLayout()
        CType(Me.pbInterfaceBreakdownBookmark, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInterfaceBreakdownZoom.ResumeLayout(False)
        CType(Me.tbarInterfaceBreakdownZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpInterfaceSampledData.ResumeLayout(False)
        Me.tpInterfaceSampledDataHistorical.ResumeLayout(False)
        Me.tpInterfaceHCSampledData.ResumeLayout(False)
        Me.tpInterfaceHCSampledDataHistorical.ResumeLayout(False)
        Me.tpStorageDetails.ResumeLayout(False)
        Me.scStorageDetails.Panel1.ResumeLayout(False)
        Me.scStorageDetails.Panel2.ResumeLayout(False)
        Me.scStorageDetails.ResumeLayout(False)
        Me.scStorageDetailGraphs.Panel1.ResumeLayout(False)
        Me.scStorageDetailGraphs.Panel2.ResumeLayout(False)
        Me.scStorageDetailGraphs.ResumeLayout(False)
        Me.scStorageDetailsBottom.Panel1.ResumeLayout(False)
        Me.scStorageDetailsBottom.Panel2.ResumeLayout(False)
        Me.scStorageDetailsBottom.ResumeLayout(False)
        Me.pStorageDeviceDetails.ResumeLayout(False)
        Me.TabPageCustomData.ResumeLayout(False)
        Me.TabPageCustomData.PerformLayout()
        Me.TabControlCustomDataDisplay.ResumeLayout(False)
        Me.TabPageCustomDataCurrent.ResumeLayout(False)
        Me.TabPageCustomHistoricalDataGraph.ResumeLayout(False)
        Me.GroupBoxCustonDataParameters.ResumeLayout(False)
        Me.Panel47.ResumeLayout(False)
        Me.Panel47.PerformLayout()
        Me.TabPageTickets.ResumeLayout(False)
        Me.TabPageMonitors.ResumeLayout(False)
        Me.mnuBeginButton.ResumeLayout(False)
        Me.barCommon.ResumeLayout(False)
        Me.mnuSnmpTree.ResumeLayout(False)
        Me.TabPageHistoricalData.ResumeLayout(False)
        Me.TabPageHistoricalData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
