Partial Class frmOutput
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutput))
        '
        'Panel115
        '
        Me.Panel115.Controls.Add(Me.nudProbeEventsShowLast)
        Me.Panel115.Controls.Add(Me.Label111)
        Me.Panel115.Controls.Add(Me.btnProbeEventsRefresh)
        Me.Panel115.Controls.Add(Me.chkProbeEventsFilterDateRange)
        Me.Panel115.Controls.Add(Me.dtpProbeEventsDateTo)
        Me.Panel115.Controls.Add(Me.dtpProbeEventsDateFrom)
        Me.Panel115.Controls.Add(Me.Label112)
        Me.Panel115.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel115.Location = New System.Drawing.Point(0, 574)
        Me.Panel115.Name = "Panel115"
        Me.Panel115.Size = New System.Drawing.Size(1061, 33)
        Me.Panel115.TabIndex = 7
        '
        'nudProbeEventsShowLast
        '
        Me.nudProbeEventsShowLast.Location = New System.Drawing.Point(550, 6)
        Me.nudProbeEventsShowLast.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudProbeEventsShowLast.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudProbeEventsShowLast.Name = "nudProbeEventsShowLast"
        Me.nudProbeEventsShowLast.Size = New System.Drawing.Size(69, 21)
        Me.nudProbeEventsShowLast.TabIndex = 5
        Me.nudProbeEventsShowLast.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudProbeEventsShowLast.Value = New Decimal(New Integer() {400, 0, 0, 0})
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(484, 9)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(60, 13)
        Me.Label111.TabIndex = 4
        Me.Label111.Text = "Show Last:"
        '
        'btnProbeEventsRefresh
        '
        Me.btnProbeEventsRefresh.Location = New System.Drawing.Point(642, 5)
        Me.btnProbeEventsRefresh.Name = "btnProbeEventsRefresh"
        Me.btnProbeEventsRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnProbeEventsRefresh.TabIndex = 6
        Me.btnProbeEventsRefresh.Text = "Refresh"
        Me.btnProbeEventsRefresh.UseVisualStyleBackColor = True
        '
        'chkProbeEventsFilterDateRange
        '
        Me.chkProbeEventsFilterDateRange.AutoSize = True
        Me.chkProbeEventsFilterDateRange.Location = New System.Drawing.Point(9, 8)
        Me.chkProbeEventsFilterDateRange.Name = "chkProbeEventsFilterDateRange"
        Me.chkProbeEventsFilterDateRange.Size = New System.Drawing.Size(114, 17)
        Me.chkProbeEventsFilterDateRange.TabIndex = 0
        Me.chkProbeEventsFilterDateRange.Text = "Filter Date Range:"
        Me.chkProbeEventsFilterDateRange.UseVisualStyleBackColor = True
        '
        'dtpProbeEventsDateTo
        '
        Me.dtpProbeEventsDateTo.CustomFormat = "MM/dd/yyyy hh:mm:tt"
        Me.dtpProbeEventsDateTo.Enabled = False
        Me.dtpProbeEventsDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpProbeEventsDateTo.Location = New System.Drawing.Point(321, 6)
        Me.dtpProbeEventsDateTo.Name = "dtpProbeEventsDateTo"
        Me.dtpProbeEventsDateTo.ShowUpDown = True
        Me.dtpProbeEventsDateTo.Size = New System.Drawing.Size(146, 21)
        Me.dtpProbeEventsDateTo.TabIndex = 3
        '
        'dtpProbeEventsDateFrom
        '
        Me.dtpProbeEventsDateFrom.CustomFormat = "MM/dd/yyyy hh:mm:tt"
        Me.dtpProbeEventsDateFrom.Enabled = False
        Me.dtpProbeEventsDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpProbeEventsDateFrom.Location = New System.Drawing.Point(129, 6)
        Me.dtpProbeEventsDateFrom.Name = "dtpProbeEventsDateFrom"
        Me.dtpProbeEventsDateFrom.ShowUpDown = True
        Me.dtpProbeEventsDateFrom.Size = New System.Drawing.Size(146, 21)
        Me.dtpProbeEventsDateFrom.TabIndex = 1
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(281, 9)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(34, 13)
        Me.Label112.TabIndex = 2
        Me.Label112.Text = " - to -"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(0, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(1061, 24)
        Me.Label28.TabIndex = 5
        Me.Label28.Text = "Probe Events"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabSyslogEvents
        '
        Me.tabSyslogEvents.Controls.Add(Me.lstSyslogTraps)
        Me.tabSyslogEvents.Controls.Add(Me.Label29)
        Me.tabSyslogEvents.Location = New System.Drawing.Point(4, 22)
        Me.tabSyslogEvents.Name = "tabSyslogEvents"
        Me.tabSyslogEvents.Size = New System.Drawing.Size(1061, 607)
        Me.tabSyslogEvents.TabIndex = 5
        Me.tabSyslogEvents.Text = "Syslog Events"
        Me.tabSyslogEvents.UseVisualStyleBackColor = True
        '
        'lstSyslogTraps
        '
        Me.lstSyslogTraps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader76, Me.ColumnHeader77, Me.ColumnHeader78, Me.ColumnHeader79, Me.ColumnHeader80, Me.ColumnHeader81, Me.ColumnHeader36, Me.ColumnHeader38, Me.ColumnHeader43})
        Me.lstSyslogTraps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSyslogTraps.FullRowSelect = True
        Me.lstSyslogTraps.GridLines = True
        Me.lstSyslogTraps.Location = New System.Drawing.Point(0, 24)
        Me.lstSyslogTraps.Name = "lstSyslogTraps"
        Me.lstSyslogTraps.Size = New System.Drawing.Size(1061, 583)
        Me.lstSyslogTraps.TabIndex = 3
        Me.lstSyslogTraps.UseCompatibleStateImageBehavior = False
        Me.lstSyslogTraps.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader76
        '
        Me.ColumnHeader76.Text = "Name"
        '
        'ColumnHeader77
        '
        Me.ColumnHeader77.Text = "IPAddress"
        '
        'ColumnHeader78
        '
        Me.ColumnHeader78.Text = "Facility"
        '
        'ColumnHeader79
        '
        Me.ColumnHeader79.Text = "Severity"
        '
        'ColumnHeader80
        '
        Me.ColumnHeader80.Text = "Comparison"
        '
        'ColumnHeader81
        '
        Me.ColumnHeader81.Text = "Result"
        '
        'ColumnHeader36
        '
        Me.ColumnHeader36.Text = "Alert Name"
        '
        'ColumnHeader38
        '
        Me.ColumnHeader38.Text = "Alert Message"
        Me.ColumnHeader38.Width = 115
        '
        'ColumnHeader43
        '
        Me.ColumnHeader43.Text = "Evaluation Order"
        Me.ColumnHeader43.Width = 114
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.SystemColors.Control
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(0, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(1061, 24)
        Me.Label29.TabIndex = 2
        Me.Label29.Text = "Syslog Event Monitors"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabLogSyslog
        '
        Me.tabLogSyslog.Controls.Add(Me.llvSyslogLog)
        Me.tabLogSyslog.Controls.Add(Me.Splitter36)
        Me.tabLogSyslog.Controls.Add(Me.txtSyslogLogEvtDescription)
        Me.tabLogSyslog.Location = New System.Drawing.Point(4, 22)
        Me.tabLogSyslog.Name = "tabLogSyslog"
        Me.tabLogSyslog.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLogSyslog.Size = New System.Drawing.Size(1061, 607)
        Me.tabLogSyslog.TabIndex = 6
        Me.tabLogSyslog.Text = "Syslog Logs"
        Me.tabLogSyslog.UseVisualStyleBackColor = True
        '
        'Splitter36
        '
        Me.Splitter36.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter36.Location = New System.Drawing.Point(3, 555)
        Me.Splitter36.Name = "Splitter36"
        Me.Splitter36.Size = New System.Drawing.Size(1055, 3)
        Me.Splitter36.TabIndex = 4
        Me.Splitter36.TabStop = False
        '
        'txtSyslogLogEvtDescription
        '
        Me.txtSyslogLogEvtDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtSyslogLogEvtDescription.Location = New System.Drawing.Point(3, 558)
        Me.txtSyslogLogEvtDescription.Multiline = True
        Me.txtSyslogLogEvtDescription.Name = "txtSyslogLogEvtDescription"
        Me.txtSyslogLogEvtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSyslogLogEvtDescription.Size = New System.Drawing.Size(1055, 46)
        Me.txtSyslogLogEvtDescription.TabIndex = 5
        '
        'tabTFTP
        '
        Me.tabTFTP.Controls.Add(Me.Panel36)
        Me.tabTFTP.Controls.Add(Me.Panel38)
        Me.tabTFTP.Location = New System.Drawing.Point(4, 22)
        Me.tabTFTP.Name = "tabTFTP"
        Me.tabTFTP.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTFTP.Size = New System.Drawing.Size(1061, 607)
        Me.tabTFTP.TabIndex = 7
        Me.tabTFTP.Text = "TFTP Server"
        Me.tabTFTP.UseVisualStyleBackColor = True
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.Panel32)
        Me.Panel36.Controls.Add(Me.Splitter25)
        Me.Panel36.Controls.Add(Me.Panel31)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel36.Location = New System.Drawing.Point(3, 3)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel36.Size = New System.Drawing.Size(1055, 577)
        Me.Panel36.TabIndex = 3
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.lstEvvalinTFTP)
        Me.Panel32.Controls.Add(Me.Label22)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel32.Location = New System.Drawing.Point(406, 2)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel32.Size = New System.Drawing.Size(647, 573)
        Me.Panel32.TabIndex = 1
        '
        'lstEvvalinTFTP
        '
        Me.lstEvvalinTFTP.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader88, Me.ColumnHeader89, Me.ColumnHeader90})
        Me.lstEvvalinTFTP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstEvvalinTFTP.FullRowSelect = True
        Me.lstEvvalinTFTP.HideSelection = False
        Me.lstEvvalinTFTP.Location = New System.Drawing.Point(2, 26)
        Me.lstEvvalinTFTP.MultiSelect = False
        Me.lstEvvalinTFTP.Name = "lstEvvalinTFTP"
        Me.lstEvvalinTFTP.Size = New System.Drawing.Size(643, 545)
        Me.lstEvvalinTFTP.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstEvvalinTFTP.TabIndex = 1
        Me.lstEvvalinTFTP.TabStop = False
        Me.lstEvvalinTFTP.UseCompatibleStateImageBehavior = False
        Me.lstEvvalinTFTP.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader88
        '
        Me.ColumnHeader88.Text = "Name"
        '
        'ColumnHeader89
        '
        Me.ColumnHeader89.Text = "Size"
        '
        'ColumnHeader90
        '
        Me.ColumnHeader90.Text = "Last Modified"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(2, 2)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(643, 24)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Files Available on the ElnoLin"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Splitter25
        '
        Me.Splitter25.Location = New System.Drawing.Point(403, 2)
        Me.Splitter25.Name = "Splitter25"
        Me.Splitter25.Size = New System.Drawing.Size(3, 573)
        Me.Splitter25.TabIndex = 2
        Me.Splitter25.TabStop = False
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.lstLocalTFTP)
        Me.Panel31.Controls.Add(Me.Label21)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel31.Location = New System.Drawing.Point(2, 2)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel31.Size = New System.Drawing.Size(401, 573)
        Me.Panel31.TabIndex = 0
        '
        'lstLocalTFTP
        '
        Me.lstLocalTFTP.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader84, Me.ColumnHeader85, Me.ColumnHeader91})
        Me.lstLocalTFTP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLocalTFTP.FullRowSelect = True
        Me.lstLocalTFTP.HideSelection = False
        Me.lstLocalTFTP.Location = New System.Drawing.Point(2, 26)
        Me.lstLocalTFTP.MultiSelect = False
        Me.lstLocalTFTP.Name = "lstLocalTFTP"
        Me.lstLocalTFTP.Size = New System.Drawing.Size(397, 545)
        Me.lstLocalTFTP.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstLocalTFTP.TabIndex = 1
        Me.lstLocalTFTP.TabStop = False
        Me.lstLocalTFTP.UseCompatibleStateImageBehavior = False
        Me.lstLocalTFTP.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader84
        '
        Me.ColumnHeader84.Text = "Name"
        '
        'ColumnHeader85
        '
        Me.ColumnHeader85.Text = "Size"
        '
        'ColumnHeader91
        '
        Me.ColumnHeader91.Text = "Last Modified"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(2, 2)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(397, 24)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "TFTP Server on Remote"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.btnSendFile)
        Me.Panel38.Controls.Add(Me.lblSpacer03)
        Me.Panel38.Controls.Add(Me.cbxTFTPSend)
        Me.Panel38.Controls.Add(Me.Label27)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel38.Location = New System.Drawing.Point(3, 580)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel38.Size = New System.Drawing.Size(1055, 24)
        Me.Panel38.TabIndex = 4
        '
        'btnSendFile
        '
        Me.btnSendFile.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnSendFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSendFile.Location = New System.Drawing.Point(326, 2)
        Me.btnSendFile.Name = "btnSendFile"
        Me.btnSendFile.Size = New System.Drawing.Size(75, 20)
        Me.btnSendFile.TabIndex = 1
        Me.btnSendFile.Text = "Send"
        '
        'lblSpacer03
        '
        Me.lblSpacer03.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSpacer03.Location = New System.Drawing.Point(321, 2)
        Me.lblSpacer03.Name = "lblSpacer03"
        Me.lblSpacer03.Size = New System.Drawing.Size(5, 20)
        Me.lblSpacer03.TabIndex = 4
        '
        'cbxTFTPSend
        '
        Me.cbxTFTPSend.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxTFTPSend.Location = New System.Drawing.Point(130, 2)
        Me.cbxTFTPSend.Name = "cbxTFTPSend"
        Me.cbxTFTPSend.Size = New System.Drawing.Size(191, 21)
        Me.cbxTFTPSend.TabIndex = 0
        '
        'Label27
        '
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label27.Location = New System.Drawing.Point(2, 2)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(128, 20)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "Send Selected File To:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabShadow
        '
        Me.tabShadow.Controls.Add(Me.pnlSellShadowProtect)
        Me.tabShadow.Controls.Add(Me.TabControl1)
        Me.tabShadow.ImageIndex = 41
        Me.tabShadow.Location = New System.Drawing.Point(4, 22)
        Me.tabShadow.Name = "tabShadow"
        Me.tabShadow.Size = New System.Drawing.Size(1069, 651)
        Me.tabShadow.TabIndex = 27
        Me.tabShadow.Text = "SelroVo"
        Me.tabShadow.UseVisualStyleBackColor = True
        '
        'pnlSellShadowProtect
        '
        Me.pnlSellShadowProtect.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSellShadowProtect.Controls.Add(Me.Label93)
        Me.pnlSellShadowProtect.Controls.Add(Me.Button1)
        Me.pnlSellShadowProtect.Controls.Add(Me.Label92)
        Me.pnlSellShadowProtect.Controls.Add(Me.Label91)
        Me.pnlSellShadowProtect.Location = New System.Drawing.Point(151, 59)
        Me.pnlSellShadowProtect.Name = "pnlSellShadowProtect"
        Me.pnlSellShadowProtect.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlSellShadowProtect.Size = New System.Drawing.Size(307, 206)
        Me.pnlSellShadowProtect.TabIndex = 1
        Me.pnlSellShadowProtect.Visible = False
        '
        'Label93
        '
        Me.Label93.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label93.Location = New System.Drawing.Point(5, 170)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(293, 27)
        Me.Label93.TabIndex = 3
        Me.Label93.Text = "Once installed you will have to remote in and activate it with your license key w" &
    "ithin 30days."
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(85, 140)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(142, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Install SelroVo"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label92
        '
        Me.Label92.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label92.Location = New System.Drawing.Point(5, 34)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(293, 104)
        Me.Label92.TabIndex = 1
        Me.Label92.Text = resources.GetString("Label92.Text")
        '
        'Label91
        '
        Me.Label91.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label91.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.Location = New System.Drawing.Point(5, 5)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(293, 29)
        Me.Label91.TabIndex = 0
        Me.Label91.Text = "SelroVo not detected"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabJobs)
        Me.TabControl1.Controls.Add(Me.tabHistory)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ImageList = Me.SPImgs
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1069, 651)
        Me.TabControl1.TabIndex = 0
        '
        'tabJobs
        '
        Me.tabJobs.Controls.Add(Me.TabControl2)
        Me.tabJobs.Controls.Add(Me.lstSPJobs)
        Me.tabJobs.Controls.Add(Me.ToolBar2)
        Me.tabJobs.ImageIndex = 1
        Me.tabJobs.Location = New System.Drawing.Point(4, 23)
        Me.tabJobs.Name = "tabJobs"
        Me.tabJobs.Size = New System.Drawing.Size(1061, 624)
        Me.tabJobs.TabIndex = 0
        Me.tabJobs.Text = "Backup Jobs"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.tabSPBAsic)
        Me.TabControl2.Controls.Add(Me.tabSPDetails)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 147)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(1061, 477)
        Me.TabControl2.TabIndex = 3
        '
        'tabSPBAsic
        '
        Me.tabSPBAsic.Controls.Add(Me.Panel65)
        Me.tabSPBAsic.Location = New System.Drawing.Point(4, 22)
        Me.tabSPBAsic.Name = "tabSPBAsic"
        Me.tabSPBAsic.Size = New System.Drawing.Size(1053, 451)
        Me.tabSPBAsic.TabIndex = 0
        Me.tabSPBAsic.Text = "Basic Properties"
        '
        'Panel65
        '
        Me.Panel65.AutoScroll = True
        Me.Panel65.BackColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel65.Controls.Add(Me.Label58)
        Me.Panel65.Controls.Add(Me.Panel70)
        Me.Panel65.Controls.Add(Me.Label57)
        Me.Panel65.Controls.Add(Me.Panel68)
        Me.Panel65.Controls.Add(Me.Label56)
        Me.Panel65.Controls.Add(Me.pnlMain)
        Me.Panel65.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel65.Location = New System.Drawing.Point(0, 0)
        Me.Panel65.Name = "Panel65"
        Me.Panel65.Padding = New System.Windows.Forms.Padding(15)
        Me.Panel65.Size = New System.Drawing.Size(1053, 451)
        Me.Panel65.TabIndex = 2
        '
        'Label58
        '
        Me.Label58.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label58.Location = New System.Drawing.Point(15, 456)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(1006, 23)
        Me.Label58.TabIndex = 5
        '
        'Panel70
        '
        Me.Panel70.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Panel70.Controls.Add(Me.pnlTotalTime)
        Me.Panel70.Controls.Add(Me.Panel79)
        Me.Panel70.Controls.Add(Me.Panel78)
        Me.Panel70.Controls.Add(Me.Label72)
        Me.Panel70.Controls.Add(Me.Panel71)
        Me.Panel70.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel70.Location = New System.Drawing.Point(15, 344)
        Me.Panel70.Name = "Panel70"
        Me.Panel70.Size = New System.Drawing.Size(1006, 112)
        Me.Panel70.TabIndex = 4
        '
        'pnlTotalTime
        '
        Me.pnlTotalTime.Controls.Add(Me.lblTotalTime)
        Me.pnlTotalTime.Controls.Add(Me.Label70)
        Me.pnlTotalTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTotalTime.Location = New System.Drawing.Point(0, 81)
        Me.pnlTotalTime.Name = "pnlTotalTime"
        Me.pnlTotalTime.Padding = New System.Windows.Forms.Padding(15, 2, 0, 2)
        Me.pnlTotalTime.Size = New System.Drawing.Size(1006, 24)
        Me.pnlTotalTime.TabIndex = 9
        '
        'lblTotalTime
        '
        Me.lblTotalTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalTime.Location = New System.Drawing.Point(104, 2)
        Me.lblTotalTime.Name = "lblTotalTime"
        Me.lblTotalTime.Size = New System.Drawing.Size(902, 20)
        Me.lblTotalTime.TabIndex = 3
        Me.lblTotalTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label70
        '
        Me.Label70.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label70.ImageIndex = 16
        Me.Label70.ImageList = Me.SPImgs
        Me.Label70.Location = New System.Drawing.Point(15, 2)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(89, 20)
        Me.Label70.TabIndex = 1
        Me.Label70.Text = "Total Time:"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SPImgs
        '
        Me.SPImgs.ImageStream = CType(resources.GetObject("SPImgs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.SPImgs.TransparentColor = System.Drawing.Color.Transparent
        Me.SPImgs.Images.SetKeyName(0, "")
        Me.SPImgs.Images.SetKeyName(1, "")
        Me.SPImgs.Images.SetKeyName(2, "")
        Me.SPImgs.Images.SetKeyName(3, "")
        Me.SPImgs.Images.SetKeyName(4, "")
        Me.SPImgs.Images.SetKeyName(5, "")
        Me.SPImgs.Images.SetKeyName(6, "")
        Me.SPImgs.Images.SetKeyName(7, "")
        Me.SPImgs.Images.SetKeyName(8, "")
        Me.SPImgs.Images.SetKeyName(9, "")
        Me.SPImgs.Images.SetKeyName(10, "")
        Me.SPImgs.Images.SetKeyName(11, "")
        Me.SPImgs.Images.SetKeyName(12, "")
        Me.SPImgs.Images.SetKeyName(13, "")
        Me.SPImgs.Images.SetKeyName(14, "")
        Me.SPImgs.Images.SetKeyName(15, "")
        Me.SPImgs.Images.SetKeyName(16, "")
        Me.SPImgs.Images.SetKeyName(17, "")
        Me.SPImgs.Images.SetKeyName(18, "")
        '
        'Panel79
        '
        Me.Panel79.Controls.Add(Me.lblTaskStatus)
        Me.Panel79.Controls.Add(Me.Label69)
        Me.Panel79.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel79.Location = New System.Drawing.Point(0, 57)
        Me.Panel79.Name = "Panel79"
        Me.Panel79.Padding = New System.Windows.Forms.Padding(15, 2, 0, 2)
        Me.Panel79.Size = New System.Drawing.Size(1006, 24)
        Me.Panel79.TabIndex = 8
        '
        'lblTaskStatus
        '
        Me.lblTaskStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTaskStatus.Location = New System.Drawing.Point(111, 2)
        Me.lblTaskStatus.Name = "lblTaskStatus"
        Me.lblTaskStatus.Size = New System.Drawing.Size(895, 20)
        Me.lblTaskStatus.TabIndex = 3
        Me.lblTaskStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label69
        '
        Me.Label69.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label69.ImageIndex = 17
        Me.Label69.ImageList = Me.SPImgs
        Me.Label69.Location = New System.Drawing.Point(15, 2)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(96, 20)
        Me.Label69.TabIndex = 1
        Me.Label69.Text = "Task Status:"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel78
        '
        Me.Panel78.Controls.Add(Me.lblTaskDetails)
        Me.Panel78.Controls.Add(Me.Label68)
        Me.Panel78.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel78.Location = New System.Drawing.Point(0, 33)
        Me.Panel78.Name = "Panel78"
        Me.Panel78.Padding = New System.Windows.Forms.Padding(15, 2, 0, 2)
        Me.Panel78.Size = New System.Drawing.Size(1006, 24)
        Me.Panel78.TabIndex = 7
        '
        'lblTaskDetails
        '
        Me.lblTaskDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTaskDetails.Location = New System.Drawing.Point(114, 2)
        Me.lblTaskDetails.Name = "lblTaskDetails"
        Me.lblTaskDetails.Size = New System.Drawing.Size(892, 20)
        Me.lblTaskDetails.TabIndex = 2
        Me.lblTaskDetails.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label68
        '
        Me.Label68.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label68.ImageIndex = 18
        Me.Label68.ImageList = Me.SPImgs
        Me.Label68.Location = New System.Drawing.Point(15, 2)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(99, 20)
        Me.Label68.TabIndex = 1
        Me.Label68.Text = "Task Details:"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label72
        '
        Me.Label72.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label72.Location = New System.Drawing.Point(0, 23)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(1006, 10)
        Me.Label72.TabIndex = 10
        '
        'Panel71
        '
        Me.Panel71.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Panel71.Controls.Add(Me.Label60)
        Me.Panel71.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel71.Location = New System.Drawing.Point(0, 0)
        Me.Panel71.Name = "Panel71"
        Me.Panel71.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.Panel71.Size = New System.Drawing.Size(1006, 23)
        Me.Panel71.TabIndex = 0
        '
        'Label60
        '
        Me.Label60.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(79, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.Label60.Location = New System.Drawing.Point(15, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(220, 23)
        Me.Label60.TabIndex = 1
        Me.Label60.Text = "Job Status"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label57
        '
        Me.Label57.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label57.Location = New System.Drawing.Point(15, 320)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(1006, 24)
        Me.Label57.TabIndex = 3
        '
        'Panel68
        '
        Me.Panel68.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Panel68.Controls.Add(Me.lblInc2)
        Me.Panel68.Controls.Add(Me.lblInc1)
        Me.Panel68.Controls.Add(Me.lblBase2)
        Me.Panel68.Controls.Add(Me.lblBase1)
        Me.Panel68.Controls.Add(Me.Label73)
        Me.Panel68.Controls.Add(Me.Panel69)
        Me.Panel68.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel68.Location = New System.Drawing.Point(15, 200)
        Me.Panel68.Name = "Panel68"
        Me.Panel68.Size = New System.Drawing.Size(1006, 120)
        Me.Panel68.TabIndex = 2
        '
        'lblInc2
        '
        Me.lblInc2.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInc2.Location = New System.Drawing.Point(0, 87)
        Me.lblInc2.Name = "lblInc2"
        Me.lblInc2.Size = New System.Drawing.Size(1006, 23)
        Me.lblInc2.TabIndex = 5
        Me.lblInc2.Text = "           Trigger every week on Sun at 6:00:00 AM."
        '
        'lblInc1
        '
        Me.lblInc1.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInc1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInc1.Location = New System.Drawing.Point(0, 74)
        Me.lblInc1.Name = "lblInc1"
        Me.lblInc1.Size = New System.Drawing.Size(1006, 13)
        Me.lblInc1.TabIndex = 4
        Me.lblInc1.Text = "    Perform incremental backup"
        '
        'lblBase2
        '
        Me.lblBase2.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBase2.Location = New System.Drawing.Point(0, 48)
        Me.lblBase2.Name = "lblBase2"
        Me.lblBase2.Size = New System.Drawing.Size(1006, 26)
        Me.lblBase2.TabIndex = 2
        Me.lblBase2.Text = "           Trigger every week on Sun at 6:00:00 AM."
        '
        'lblBase1
        '
        Me.lblBase1.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBase1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBase1.Location = New System.Drawing.Point(0, 35)
        Me.lblBase1.Name = "lblBase1"
        Me.lblBase1.Size = New System.Drawing.Size(1006, 13)
        Me.lblBase1.TabIndex = 1
        Me.lblBase1.Text = "    Perform baseline backup"
        '
        'Label73
        '
        Me.Label73.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label73.Location = New System.Drawing.Point(0, 25)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(1006, 10)
        Me.Label73.TabIndex = 3
        '
        'Panel69
        '
        Me.Panel69.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Panel69.Controls.Add(Me.Label59)
        Me.Panel69.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel69.Location = New System.Drawing.Point(0, 0)
        Me.Panel69.Name = "Panel69"
        Me.Panel69.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.Panel69.Size = New System.Drawing.Size(1006, 25)
        Me.Panel69.TabIndex = 0
        '
        'Label59
        '
        Me.Label59.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(79, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.Label59.Location = New System.Drawing.Point(15, 0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(220, 25)
        Me.Label59.TabIndex = 0
        Me.Label59.Text = "Schedule"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label56
        '
        Me.Label56.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label56.Location = New System.Drawing.Point(15, 185)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(1006, 15)
        Me.Label56.TabIndex = 1
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.White
        Me.pnlMain.Controls.Add(Me.PnlOptions)
        Me.pnlMain.Controls.Add(Me.Panel77)
        Me.pnlMain.Controls.Add(Me.Panel76)
        Me.pnlMain.Controls.Add(Me.Panel75)
        Me.pnlMain.Controls.Add(Me.Panel74)
        Me.pnlMain.Controls.Add(Me.Panel73)
        Me.pnlMain.Controls.Add(Me.Panel72)
        Me.pnlMain.Controls.Add(Me.Label71)
        Me.pnlMain.Controls.Add(Me.Panel67)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMain.Location = New System.Drawing.Point(15, 15)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1006, 170)
        Me.pnlMain.TabIndex = 0
        '
        'PnlOptions
        '
        Me.PnlOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlOptions.Location = New System.Drawing.Point(0, 156)
        Me.PnlOptions.Name = "PnlOptions"
        Me.PnlOptions.Size = New System.Drawing.Size(1006, 14)
        Me.PnlOptions.TabIndex = 7
        '
        'Panel77
        '
        Me.Panel77.Controls.Add(Me.lblOptions)
        Me.Panel77.Controls.Add(Me.Label67)
        Me.Panel77.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel77.Location = New System.Drawing.Point(0, 135)
        Me.Panel77.Name = "Panel77"
        Me.Panel77.Padding = New System.Windows.Forms.Padding(15, 2, 0, 2)
        Me.Panel77.Size = New System.Drawing.Size(1006, 21)
        Me.Panel77.TabIndex = 6
        '
        'lblOptions
        '
        Me.lblOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOptions.Location = New System.Drawing.Point(83, 2)
        Me.lblOptions.Name = "lblOptions"
        Me.lblOptions.Size = New System.Drawing.Size(923, 17)
        Me.lblOptions.TabIndex = 3
        Me.lblOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label67
        '
        Me.Label67.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label67.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label67.ImageIndex = 7
        Me.Label67.ImageList = Me.SPImgs
        Me.Label67.Location = New System.Drawing.Point(15, 2)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(68, 17)
        Me.Label67.TabIndex = 1
        Me.Label67.Text = "Options:"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel76
        '
        Me.Panel76.Controls.Add(Me.lblEncrypt)
        Me.Panel76.Controls.Add(Me.Label66)
        Me.Panel76.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel76.Location = New System.Drawing.Point(0, 114)
        Me.Panel76.Name = "Panel76"
        Me.Panel76.Padding = New System.Windows.Forms.Padding(15, 2, 0, 2)
        Me.Panel76.Size = New System.Drawing.Size(1006, 21)
        Me.Panel76.TabIndex = 5
        '
        'lblEncrypt
        '
        Me.lblEncrypt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEncrypt.Location = New System.Drawing.Point(101, 2)
        Me.lblEncrypt.Name = "lblEncrypt"
        Me.lblEncrypt.Size = New System.Drawing.Size(905, 17)
        Me.lblEncrypt.TabIndex = 3
        Me.lblEncrypt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label66
        '
        Me.Label66.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label66.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label66.ImageIndex = 4
        Me.Label66.ImageList = Me.SPImgs
        Me.Label66.Location = New System.Drawing.Point(15, 2)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(86, 17)
        Me.Label66.TabIndex = 1
        Me.Label66.Text = "Encryption:"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel75
        '
        Me.Panel75.Controls.Add(Me.lblCompression)
        Me.Panel75.Controls.Add(Me.Label65)
        Me.Panel75.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel75.Location = New System.Drawing.Point(0, 93)
        Me.Panel75.Name = "Panel75"
        Me.Panel75.Padding = New System.Windows.Forms.Padding(15, 2, 0, 2)
        Me.Panel75.Size = New System.Drawing.Size(1006, 21)
        Me.Panel75.TabIndex = 4
        '
        'lblCompression
        '
        Me.lblCompression.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCompression.Location = New System.Drawing.Point(114, 2)
        Me.lblCompression.Name = "lblCompression"
        Me.lblCompression.Size = New System.Drawing.Size(892, 17)
        Me.lblCompression.TabIndex = 3
        Me.lblCompression.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label65
        '
        Me.Label65.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label65.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label65.ImageIndex = 15
        Me.Label65.ImageList = Me.SPImgs
        Me.Label65.Location = New System.Drawing.Point(15, 2)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(99, 17)
        Me.Label65.TabIndex = 1
        Me.Label65.Text = "Compression:"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel74
        '
        Me.Panel74.Controls.Add(Me.lblImage)
        Me.Panel74.Controls.Add(Me.Label64)
        Me.Panel74.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel74.Location = New System.Drawing.Point(0, 72)
        Me.Panel74.Name = "Panel74"
        Me.Panel74.Padding = New System.Windows.Forms.Padding(15, 2, 0, 2)
        Me.Panel74.Size = New System.Drawing.Size(1006, 21)
        Me.Panel74.TabIndex = 3
        '
        'lblImage
        '
        Me.lblImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblImage.Location = New System.Drawing.Point(115, 2)
        Me.lblImage.Name = "lblImage"
        Me.lblImage.Size = New System.Drawing.Size(891, 17)
        Me.lblImage.TabIndex = 3
        Me.lblImage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label64
        '
        Me.Label64.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label64.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label64.ImageIndex = 2
        Me.Label64.ImageList = Me.SPImgs
        Me.Label64.Location = New System.Drawing.Point(15, 2)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(100, 17)
        Me.Label64.TabIndex = 1
        Me.Label64.Text = "Image Name:"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel73
        '
        Me.Panel73.Controls.Add(Me.lblDest)
        Me.Panel73.Controls.Add(Me.Label63)
        Me.Panel73.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel73.Location = New System.Drawing.Point(0, 51)
        Me.Panel73.Name = "Panel73"
        Me.Panel73.Padding = New System.Windows.Forms.Padding(15, 2, 0, 2)
        Me.Panel73.Size = New System.Drawing.Size(1006, 21)
        Me.Panel73.TabIndex = 2
        '
        'lblDest
        '
        Me.lblDest.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDest.Location = New System.Drawing.Point(146, 2)
        Me.lblDest.Name = "lblDest"
        Me.lblDest.Size = New System.Drawing.Size(860, 17)
        Me.lblDest.TabIndex = 3
        Me.lblDest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label63
        '
        Me.Label63.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label63.ImageIndex = 14
        Me.Label63.ImageList = Me.SPImgs
        Me.Label63.Location = New System.Drawing.Point(15, 2)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(131, 17)
        Me.Label63.TabIndex = 1
        Me.Label63.Text = "Destination Image:"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel72
        '
        Me.Panel72.Controls.Add(Me.lblSource)
        Me.Panel72.Controls.Add(Me.Label62)
        Me.Panel72.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel72.Location = New System.Drawing.Point(0, 30)
        Me.Panel72.Name = "Panel72"
        Me.Panel72.Padding = New System.Windows.Forms.Padding(15, 2, 0, 2)
        Me.Panel72.Size = New System.Drawing.Size(1006, 21)
        Me.Panel72.TabIndex = 1
        '
        'lblSource
        '
        Me.lblSource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSource.Location = New System.Drawing.Point(126, 2)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(880, 17)
        Me.lblSource.TabIndex = 3
        Me.lblSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label62
        '
        Me.Label62.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label62.ImageIndex = 6
        Me.Label62.ImageList = Me.SPImgs
        Me.Label62.Location = New System.Drawing.Point(15, 2)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(111, 17)
        Me.Label62.TabIndex = 1
        Me.Label62.Text = "Source Volume:"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label71
        '
        Me.Label71.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label71.Location = New System.Drawing.Point(0, 25)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(1006, 5)
        Me.Label71.TabIndex = 8
        '
        'Panel67
        '
        Me.Panel67.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.Panel67.Controls.Add(Me.Label61)
        Me.Panel67.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel67.Location = New System.Drawing.Point(0, 0)
        Me.Panel67.Name = "Panel67"
        Me.Panel67.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.Panel67.Size = New System.Drawing.Size(1006, 25)
        Me.Panel67.TabIndex = 0
        '
        'Label61
        '
        Me.Label61.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.White
        Me.Label61.Location = New System.Drawing.Point(15, 0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(173, 25)
        Me.Label61.TabIndex = 0
        Me.Label61.Text = "Scheduled Backup Job"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabSPDetails
        '
        Me.tabSPDetails.Controls.Add(Me.lstJobDetails)
        Me.tabSPDetails.Controls.Add(Me.Panel66)
        Me.tabSPDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabSPDetails.Name = "tabSPDetails"
        Me.tabSPDetails.Size = New System.Drawing.Size(1053, 433)
        Me.tabSPDetails.TabIndex = 1
        Me.tabSPDetails.Text = "Details"
        '
        'lstJobDetails
        '
        Me.lstJobDetails.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader106, Me.ColumnHeader107, Me.ColumnHeader108, Me.ColumnHeader109})
        Me.lstJobDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstJobDetails.FullRowSelect = True
        Me.lstJobDetails.GridLines = True
        Me.lstJobDetails.Location = New System.Drawing.Point(0, 73)
        Me.lstJobDetails.Name = "lstJobDetails"
        Me.lstJobDetails.Size = New System.Drawing.Size(1053, 360)
        Me.lstJobDetails.SmallImageList = Me.SPImgs
        Me.lstJobDetails.TabIndex = 4
        Me.lstJobDetails.UseCompatibleStateImageBehavior = False
        Me.lstJobDetails.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader106
        '
        Me.ColumnHeader106.Text = "Timing"
        '
        'ColumnHeader107
        '
        Me.ColumnHeader107.Text = "Module"
        '
        'ColumnHeader108
        '
        Me.ColumnHeader108.Text = "Code"
        '
        'ColumnHeader109
        '
        Me.ColumnHeader109.Text = "Message"
        '
        'Panel66
        '
        Me.Panel66.Controls.Add(Me.Panel80)
        Me.Panel66.Controls.Add(Me.Panel81)
        Me.Panel66.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel66.Location = New System.Drawing.Point(0, 0)
        Me.Panel66.Name = "Panel66"
        Me.Panel66.Padding = New System.Windows.Forms.Padding(15, 15, 0, 0)
        Me.Panel66.Size = New System.Drawing.Size(1053, 73)
        Me.Panel66.TabIndex = 0
        '
        'Panel80
        '
        Me.Panel80.Controls.Add(Me.lbldDest)
        Me.Panel80.Controls.Add(Me.Label75)
        Me.Panel80.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel80.Location = New System.Drawing.Point(15, 36)
        Me.Panel80.Name = "Panel80"
        Me.Panel80.Padding = New System.Windows.Forms.Padding(15, 2, 0, 2)
        Me.Panel80.Size = New System.Drawing.Size(1038, 21)
        Me.Panel80.TabIndex = 4
        '
        'lbldDest
        '
        Me.lbldDest.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbldDest.Location = New System.Drawing.Point(94, 2)
        Me.lbldDest.Name = "lbldDest"
        Me.lbldDest.Size = New System.Drawing.Size(944, 17)
        Me.lbldDest.TabIndex = 3
        Me.lbldDest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label75
        '
        Me.Label75.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub
End Class
