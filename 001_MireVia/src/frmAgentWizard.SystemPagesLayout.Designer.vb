Imports EvvaLin.Data
Imports IxbeDor

Partial Public Class frmAgentWizard
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Me.pnlEvent2.TabIndex = 45
        '
        'cbxEvtType
        '
        Me.cbxEvtType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxEvtType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxEvtType.Items.AddRange(New Object() {"Error", "Warning", "Information", "Security Audit Success", "Security Audit Failure", "ANY"})
        Me.cbxEvtType.Location = New System.Drawing.Point(102, 2)
        Me.cbxEvtType.Name = "cbxEvtType"
        Me.cbxEvtType.Size = New System.Drawing.Size(265, 21)
        Me.cbxEvtType.TabIndex = 42
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label25.Location = New System.Drawing.Point(2, 2)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(100, 21)
        Me.Label25.TabIndex = 39
        Me.Label25.Text = "EventType"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlEvent1
        '
        Me.pnlEvent1.Controls.Add(Me.cbxEvtLogFile)
        Me.pnlEvent1.Controls.Add(Me.Label26)
        Me.pnlEvent1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEvent1.Location = New System.Drawing.Point(50, 25)
        Me.pnlEvent1.Name = "pnlEvent1"
        Me.pnlEvent1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlEvent1.Size = New System.Drawing.Size(369, 25)
        Me.pnlEvent1.TabIndex = 44
        '
        'cbxEvtLogFile
        '
        Me.cbxEvtLogFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxEvtLogFile.Location = New System.Drawing.Point(102, 2)
        Me.cbxEvtLogFile.Name = "cbxEvtLogFile"
        Me.cbxEvtLogFile.Size = New System.Drawing.Size(265, 21)
        Me.cbxEvtLogFile.TabIndex = 43
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label26.Location = New System.Drawing.Point(2, 2)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(100, 21)
        Me.Label26.TabIndex = 38
        Me.Label26.Text = "LogFile"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(10, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(471, 22)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Choose the log event..."
        '
        'pnlEvent_Bottom
        '
        Me.pnlEvent_Bottom.Controls.Add(Me.btnEventBack)
        Me.pnlEvent_Bottom.Controls.Add(Me.Label46)
        Me.pnlEvent_Bottom.Controls.Add(Me.btnEventNext)
        Me.pnlEvent_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlEvent_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlEvent_Bottom.Name = "pnlEvent_Bottom"
        Me.pnlEvent_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlEvent_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlEvent_Bottom.TabIndex = 45
        '
        'btnEventBack
        '
        Me.btnEventBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEventBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnEventBack.Location = New System.Drawing.Point(321, 5)
        Me.btnEventBack.Name = "btnEventBack"
        Me.btnEventBack.Size = New System.Drawing.Size(75, 21)
        Me.btnEventBack.TabIndex = 44
        Me.btnEventBack.Text = "Back"
        '
        'Label46
        '
        Me.Label46.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label46.Location = New System.Drawing.Point(396, 5)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(10, 21)
        Me.Label46.TabIndex = 45
        '
        'btnEventNext
        '
        Me.btnEventNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEventNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnEventNext.Location = New System.Drawing.Point(406, 5)
        Me.btnEventNext.Name = "btnEventNext"
        Me.btnEventNext.Size = New System.Drawing.Size(75, 21)
        Me.btnEventNext.TabIndex = 37
        Me.btnEventNext.Text = "Next"
        '
        'TabSystemInfo
        '
        Me.TabSystemInfo.Controls.Add(Me.pnlSystem_Top)
        Me.TabSystemInfo.Controls.Add(Me.pnlSystem_Bottom)
        Me.TabSystemInfo.Location = New System.Drawing.Point(4, 5)
        Me.TabSystemInfo.Name = "TabSystemInfo"
        Me.TabSystemInfo.Size = New System.Drawing.Size(491, 327)
        Me.TabSystemInfo.TabIndex = 3
        Me.TabSystemInfo.Text = "System"
        Me.TabSystemInfo.UseVisualStyleBackColor = True
        '
        'pnlSystem_Top
        '
        Me.pnlSystem_Top.Controls.Add(Me.pnlSystem_Mid)
        Me.pnlSystem_Top.Controls.Add(Me.Label14)
        Me.pnlSystem_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSystem_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlSystem_Top.Name = "pnlSystem_Top"
        Me.pnlSystem_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSystem_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlSystem_Top.TabIndex = 13
        '
        'pnlSystem_Mid
        '
        Me.pnlSystem_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSystem_Mid.Controls.Add(Me.pnlSystem1)
        Me.pnlSystem_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSystem_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlSystem_Mid.Name = "pnlSystem_Mid"
        Me.pnlSystem_Mid.Padding = New System.Windows.Forms.Padding(100, 50, 100, 25)
        Me.pnlSystem_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlSystem_Mid.TabIndex = 6
        '
        'pnlSystem1
        '
        Me.pnlSystem1.Controls.Add(Me.cbxSystemInfo)
        Me.pnlSystem1.Controls.Add(Me.Label15)
        Me.pnlSystem1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSystem1.Location = New System.Drawing.Point(100, 50)
        Me.pnlSystem1.Name = "pnlSystem1"
        Me.pnlSystem1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSystem1.Size = New System.Drawing.Size(269, 25)
        Me.pnlSystem1.TabIndex = 6
        '
        'cbxSystemInfo
        '
        Me.cbxSystemInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSystemInfo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSystemInfo.Items.AddRange(New Object() {"Drive Free Space", "Drive Fragmentation", "Drive MFT Fragmentation", "Drive Errors in EventLogs", "Drive Smart Failure", "Over 90% Avg CPU Use", "Less Than 10% Memory Free", "Antivirus Software Missing ", "Antivirus Software Out of Date", "Windows Update", "Auto Services Not Running", "NTFRS Errors in EventLogs", "NTBackup Failed", "Veritas Backup Failed", "SQL Server Agent Failures", "Time Synchronization Errors", "NTDS Replication Errors", "Volume Shadow Copy Service Errors", "Hardware Raid Failures", "Microsoft Software Raid Failures", "Chassis Intrusion Alerts", "Unexpected Shutdown", "Exchange Activesync Errors", "Application Crash", "Over Licenses", "Expired ProductKeys", "BlackListed Applications", "Over 1 week without shutdown", "Offline Computer", "Expired Passwords"})
        Me.cbxSystemInfo.Location = New System.Drawing.Point(102, 2)
        Me.cbxSystemInfo.Name = "cbxSystemInfo"
        Me.cbxSystemInfo.Size = New System.Drawing.Size(165, 21)
        Me.cbxSystemInfo.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label15.Location = New System.Drawing.Point(2, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 21)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "System Checks"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(10, 10)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(471, 22)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Choose the Information to Monitor..."
        '
        'pnlSystem_Bottom
        '
        Me.pnlSystem_Bottom.Controls.Add(Me.btnSysBack)
        Me.pnlSystem_Bottom.Controls.Add(Me.Label48)
        Me.pnlSystem_Bottom.Controls.Add(Me.btnSysNext)
        Me.pnlSystem_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSystem_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlSystem_Bottom.Name = "pnlSystem_Bottom"
        Me.pnlSystem_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlSystem_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlSystem_Bottom.TabIndex = 12
        '
        'btnSysBack
        '
        Me.btnSysBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSysBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSysBack.Location = New System.Drawing.Point(321, 5)
        Me.btnSysBack.Name = "btnSysBack"
        Me.btnSysBack.Size = New System.Drawing.Size(75, 21)
        Me.btnSysBack.TabIndex = 11
        Me.btnSysBack.Text = "Back"
        '
        'Label48
        '
        Me.Label48.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label48.Location = New System.Drawing.Point(396, 5)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(10, 21)
        Me.Label48.TabIndex = 12
        '
        'btnSysNext
        '
        Me.btnSysNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSysNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSysNext.Location = New System.Drawing.Point(406, 5)
        Me.btnSysNext.Name = "btnSysNext"
        Me.btnSysNext.Size = New System.Drawing.Size(75, 21)
        Me.btnSysNext.TabIndex = 9
        Me.btnSysNext.Text = "Next"
        '
        'TabPerf
        '
        Me.TabPerf.Controls.Add(Me.pnlPerf_Top)
        Me.TabPerf.Controls.Add(Me.pnlPerf_Bottom)
        Me.TabPerf.Location = New System.Drawing.Point(4, 5)
        Me.TabPerf.Name = "TabPerf"
        Me.TabPerf.Size = New System.Drawing.Size(491, 327)
        Me.TabPerf.TabIndex = 4
        Me.TabPerf.Text = "Perf"
        Me.TabPerf.UseVisualStyleBackColor = True
        '
        'pnlPerf_Top
        '
        Me.pnlPerf_Top.Controls.Add(Me.pnlPerf_Mid)
        Me.pnlPerf_Top.Controls.Add(Me.Label17)
        Me.pnlPerf_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPerf_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlPerf_Top.Name = "pnlPerf_Top"
        Me.pnlPerf_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlPerf_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlPerf_Top.TabIndex = 14
        '
        'pnlPerf_Mid
        '
        Me.pnlPerf_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPerf_Mid.Controls.Add(Me.pnlPerf3)
        Me.pnlPerf_Mid.Controls.Add(Me.pnlPerf2)
        Me.pnlPerf_Mid.Controls.Add(Me.pnlPerf1)
        Me.pnlPerf_Mid.Controls.Add(Me.Label70)
        Me.pnlPerf_Mid.Controls.Add(Me.cbxPerfPresets)
        Me.pnlPerf_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPerf_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlPerf_Mid.Name = "pnlPerf_Mid"
        Me.pnlPerf_Mid.Padding = New System.Windows.Forms.Padding(100, 50, 100, 25)
        Me.pnlPerf_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlPerf_Mid.TabIndex = 11
        '
        'pnlPerf3
        '
        Me.pnlPerf3.Controls.Add(Me.cbxPerfInstance)
        Me.pnlPerf3.Controls.Add(Me.Label20)
        Me.pnlPerf3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPerf3.Location = New System.Drawing.Point(100, 134)
        Me.pnlPerf3.Name = "pnlPerf3"
        Me.pnlPerf3.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPerf3.Size = New System.Drawing.Size(269, 26)
        Me.pnlPerf3.TabIndex = 13
        '
        'cbxPerfInstance
        '
        Me.cbxPerfInstance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPerfInstance.Location = New System.Drawing.Point(132, 2)
        Me.cbxPerfInstance.Name = "cbxPerfInstance"
        Me.cbxPerfInstance.Size = New System.Drawing.Size(135, 21)
        Me.cbxPerfInstance.TabIndex = 10
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label20.Location = New System.Drawing.Point(2, 2)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(130, 22)
        Me.Label20.TabIndex = 7
        Me.Label20.Text = "Instance"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlPerf2
        '
        Me.pnlPerf2.Controls.Add(Me.cbxPerfCounter)
        Me.pnlPerf2.Controls.Add(Me.Label19)
        Me.pnlPerf2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPerf2.Location = New System.Drawing.Point(100, 109)
        Me.pnlPerf2.Name = "pnlPerf2"
        Me.pnlPerf2.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPerf2.Size = New System.Drawing.Size(269, 25)
        Me.pnlPerf2.TabIndex = 12
        '
        'cbxPerfCounter
        '
        Me.cbxPerfCounter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPerfCounter.Location = New System.Drawing.Point(132, 2)
        Me.cbxPerfCounter.Name = "cbxPerfCounter"
        Me.cbxPerfCounter.Size = New System.Drawing.Size(135, 21)
        Me.cbxPerfCounter.TabIndex = 9
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Location = New System.Drawing.Point(2, 2)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(130, 21)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "Performance Counter"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlPerf1
        '
        Me.pnlPerf1.Controls.Add(Me.cbxPerfObject)
        Me.pnlPerf1.Controls.Add(Me.Label18)
        Me.pnlPerf1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPerf1.Location = New System.Drawing.Point(100, 84)
        Me.pnlPerf1.Name = "pnlPerf1"
        Me.pnlPerf1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPerf1.Size = New System.Drawing.Size(269, 25)
        Me.pnlPerf1.TabIndex = 11
        '
        'cbxPerfObject
        '
        Me.cbxPerfObject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPerfObject.Location = New System.Drawing.Point(132, 2)
        Me.cbxPerfObject.Name = "cbxPerfObject"
        Me.cbxPerfObject.Size = New System.Drawing.Size(135, 21)
        Me.cbxPerfObject.TabIndex = 8
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label18.Location = New System.Drawing.Point(2, 2)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(130, 21)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Performance Object"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label70
        '
        Me.Label70.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label70.Location = New System.Drawing.Point(100, 71)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(269, 13)
        Me.Label70.TabIndex = 15
        '
        'cbxPerfPresets
        '
        Me.cbxPerfPresets.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxPerfPresets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPerfPresets.FormattingEnabled = True
        Me.cbxPerfPresets.Items.AddRange(New Object() {"Custom Performance Monitor", "DHCP Active Queue", "Drive Read Queue", "Drive Time", "Drive Write Queue", "Exchange Queue", "IIS ASP Queue", "IIS ASP.net Queue", "Memory Available", "Memory PageSec", "Memory PageUsage", "MSSQL Buffer"})
        Me.cbxPerfPresets.Location = New System.Drawing.Point(100, 50)
        Me.cbxPerfPresets.Name = "cbxPerfPresets"
        Me.cbxPerfPresets.Size = New System.Drawing.Size(269, 21)
        Me.cbxPerfPresets.TabIndex = 14
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(10, 10)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(471, 22)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Choose the Performance Counter to Monitor..."
        '
        'pnlPerf_Bottom
        '
        Me.pnlPerf_Bottom.Controls.Add(Me.btnPerfBack)
        Me.pnlPerf_Bottom.Controls.Add(Me.Label49)
        Me.pnlPerf_Bottom.Controls.Add(Me.btnPerfNext)
        Me.pnlPerf_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPerf_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlPerf_Bottom.Name = "pnlPerf_Bottom"
        Me.pnlPerf_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlPerf_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlPerf_Bottom.TabIndex = 13
        '
        'btnPerfBack
        '
        Me.btnPerfBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPerfBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPerfBack.Location = New System.Drawing.Point(321, 5)
        Me.btnPerfBack.Name = "btnPerfBack"
        Me.btnPerfBack.Size = New System.Drawing.Size(75, 21)
        Me.btnPerfBack.TabIndex = 12
        Me.btnPerfBack.Text = "Back"
        '
        'Label49
        '
        Me.Label49.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label49.Location = New System.Drawing.Point(396, 5)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(10, 21)
        Me.Label49.TabIndex = 13
        '
        'btnPerfNext
        '
        Me.btnPerfNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPerfNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPerfNext.Location = New System.Drawing.Point(406, 5)
        Me.btnPerfNext.Name = "btnPerfNext"
        Me.btnPerfNext.Size = New System.Drawing.Size(75, 21)
        Me.btnPerfNext.TabIndex = 11
        Me.btnPerfNext.Text = "Next"
        '
        'TabServices
        '
        Me.TabServices.Controls.Add(Me.pnlSVC_Top)
        Me.TabServices.Controls.Add(Me.pnlSVC_Bottom)
        Me.TabServices.Location = New System.Drawing.Point(4, 5)
        Me.TabServices.Name = "TabServices"
        Me.TabServices.Size = New System.Drawing.Size(491, 327)
        Me.TabServices.TabIndex = 6
        Me.TabServices.Text = "SVC"
        Me.TabServices.UseVisualStyleBackColor = True
        '
        'pnlSVC_Top
        '
        Me.pnlSVC_Top.Controls.Add(Me.pnlSVC_Mid)
        Me.pnlSVC_Top.Controls.Add(Me.Label21)
        Me.pnlSVC_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSVC_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlSVC_Top.Name = "pnlSVC_Top"
        Me.pnlSVC_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSVC_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlSVC_Top.TabIndex = 14
        '
        'pnlSVC_Mid
        '
        Me.pnlSVC_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSVC_Mid.Controls.Add(Me.pnlSVC3)
        Me.pnlSVC_Mid.Controls.Add(Me.pnlSVC2)
        Me.pnlSVC_Mid.Controls.Add(Me.pnlSVC1)
        Me.pnlSVC_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSVC_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlSVC_Mid.Name = "pnlSVC_Mid"
        Me.pnlSVC_Mid.Padding = New System.Windows.Forms.Padding(100, 50, 100, 25)
        Me.pnlSVC_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlSVC_Mid.TabIndex = 12
        '
        'pnlSVC3
        '
        Me.pnlSVC3.Controls.Add(Me.ChkSrvProcType)
        Me.pnlSVC3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSVC3.Location = New System.Drawing.Point(100, 100)
        Me.pnlSVC3.Name = "pnlSVC3"
        Me.pnlSVC3.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSVC3.Size = New System.Drawing.Size(269, 25)
        Me.pnlSVC3.TabIndex = 14
        '
        'ChkSrvProcType
        '
        Me.ChkSrvProcType.Checked = True
        Me.ChkSrvProcType.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkSrvProcType.Dock = System.Windows.Forms.DockStyle.Right
        Me.ChkSrvProcType.Location = New System.Drawing.Point(90, 2)
        Me.ChkSrvProcType.Name = "ChkSrvProcType"
        Me.ChkSrvProcType.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkSrvProcType.Size = New System.Drawing.Size(177, 21)
        Me.ChkSrvProcType.TabIndex = 9
        Me.ChkSrvProcType.Text = "Alert When Not Running"
        '
        'pnlSVC2
        '
        Me.pnlSVC2.Controls.Add(Me.cbxSrvProcName)
        Me.pnlSVC2.Controls.Add(Me.lblSrvProcName)
        Me.pnlSVC2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSVC2.Location = New System.Drawing.Point(100, 75)
        Me.pnlSVC2.Name = "pnlSVC2"
        Me.pnlSVC2.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSVC2.Size = New System.Drawing.Size(269, 25)
        Me.pnlSVC2.TabIndex = 13
        '
        'cbxSrvProcName
        '
        Me.cbxSrvProcName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSrvProcName.Location = New System.Drawing.Point(82, 2)
        Me.cbxSrvProcName.Name = "cbxSrvProcName"
        Me.cbxSrvProcName.Size = New System.Drawing.Size(185, 21)
        Me.cbxSrvProcName.TabIndex = 8
        '
        'lblSrvProcName
        '
        Me.lblSrvProcName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSrvProcName.Location = New System.Drawing.Point(2, 2)
        Me.lblSrvProcName.Name = "lblSrvProcName"
        Me.lblSrvProcName.Size = New System.Drawing.Size(80, 21)
        Me.lblSrvProcName.TabIndex = 7
        Me.lblSrvProcName.Text = "Name"
        Me.lblSrvProcName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSVC1
        '
        Me.pnlSVC1.Controls.Add(Me.cbxSvcProcess)
        Me.pnlSVC1.Controls.Add(Me.Label22)
        Me.pnlSVC1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSVC1.Location = New System.Drawing.Point(100, 50)
        Me.pnlSVC1.Name = "pnlSVC1"
        Me.pnlSVC1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSVC1.Size = New System.Drawing.Size(269, 25)
        Me.pnlSVC1.TabIndex = 12
        '
        'cbxSvcProcess
        '
        Me.cbxSvcProcess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSvcProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSvcProcess.Items.AddRange(New Object() {"Services", "Processes"})
        Me.cbxSvcProcess.Location = New System.Drawing.Point(82, 2)
        Me.cbxSvcProcess.Name = "cbxSvcProcess"
        Me.cbxSvcProcess.Size = New System.Drawing.Size(185, 21)
        Me.cbxSvcProcess.TabIndex = 6
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label22.Location = New System.Drawing.Point(2, 2)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 21)
        Me.Label22.TabIndex = 11
        Me.Label22.Text = "Type"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(10, 10)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(471, 22)
        Me.Label21.TabIndex = 5
        Me.Label21.Text = "Choose Service or Process to Monitor..."
        '
        'pnlSVC_Bottom
        '
        Me.pnlSVC_Bottom.Controls.Add(Me.btnSvcBack)
        Me.pnlSVC_Bottom.Controls.Add(Me.Label50)
        Me.pnlSVC_Bottom.Controls.Add(Me.btnSvcNext)
        Me.pnlSVC_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSVC_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlSVC_Bottom.Name = "pnlSVC_Bottom"
        Me.pnlSVC_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlSVC_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlSVC_Bottom.TabIndex = 13
        '
        'btnSvcBack
        '
        Me.btnSvcBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSvcBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSvcBack.Location = New System.Drawing.Point(321, 5)
        Me.btnSvcBack.Name = "btnSvcBack"
        Me.btnSvcBack.Size = New System.Drawing.Size(75, 21)
        Me.btnSvcBack.TabIndex = 12
        Me.btnSvcBack.Text = "Back"
        '
        'Label50
        '
        Me.Label50.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label50.Location = New System.Drawing.Point(396, 5)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(10, 21)
        Me.Label50.TabIndex = 13
        '
        'btnSvcNext
        '
        Me.btnSvcNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSvcNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSvcNext.Location = New System.Drawing.Point(406, 5)
        Me.btnSvcNext.Name = "btnSvcNext"
        Me.btnSvcNext.Size = New System.Drawing.Size(75, 21)
        Me.btnSvcNext.TabIndex = 10
        Me.btnSvcNext.Text = "Next"
        '
        'TabFiles
        '
        Me.TabFiles.Controls.Add(Me.pnlFiles_Top)
        Me.TabFiles.Controls.Add(Me.pnlFiles_Bottom)
        Me.TabFiles.Location = New System.Drawing.Point(4, 5)
        Me.TabFiles.Name = "TabFiles"
        Me.TabFiles.Size = New System.Drawing.Size(491, 327)
        Me.TabFiles.TabIndex = 7
        Me.TabFiles.Text = "Files"
        Me.TabFiles.UseVisualStyleBackColor = True
        '
        'pnlFiles_Top
        '
        Me.pnlFiles_Top.Controls.Add(Me.pnlFiles_Mid)
        Me.pnlFiles_Top.Controls.Add(Me.Label23)
        Me.pnlFiles_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFiles_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlFiles_Top.Name = "pnlFiles_Top"
        Me.pnlFiles_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlFiles_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlFiles_Top.TabIndex = 25
        '
        'pnlFiles_Mid
        '
        Me.pnlFiles_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFiles_Mid.Controls.Add(Me.Label12)
        Me.pnlFiles_Mid.Controls.Add(Me.pnlFiles1)
        Me.pnlFiles_Mid.Controls.Add(Me.txtFileDir)
        Me.pnlFiles_Mid.Controls.Add(Me.Label24)
        Me.pnlFiles_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFiles_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlFiles_Mid.Name = "pnlFiles_Mid"
        Me.pnlFiles_Mid.Padding = New System.Windows.Forms.Padding(35, 25, 35, 50)
        Me.pnlFiles_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlFiles_Mid.TabIndex = 24
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label12.Location = New System.Drawing.Point(35, 162)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(399, 25)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "The system will generate an alert if this is True."
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFiles1
        '
        Me.pnlFiles1.Controls.Add(Me.gbxFDSize)
        Me.pnlFiles1.Controls.Add(Me.gbxFileOptions)
        Me.pnlFiles1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFiles1.Location = New System.Drawing.Point(35, 71)
        Me.pnlFiles1.Name = "pnlFiles1"
        Me.pnlFiles1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.pnlFiles1.Size = New System.Drawing.Size(399, 91)
        Me.pnlFiles1.TabIndex = 25
        '
        'gbxFDSize
        '
        Me.gbxFDSize.Controls.Add(Me.pnlgbxFDSize2)
        Me.gbxFDSize.Controls.Add(Me.pnlgbxFDSize1)
        Me.gbxFDSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxFDSize.Location = New System.Drawing.Point(161, 2)
        Me.gbxFDSize.Name = "gbxFDSize"
        Me.gbxFDSize.Size = New System.Drawing.Size(238, 87)
        Me.gbxFDSize.TabIndex = 22
        Me.gbxFDSize.TabStop = False
        Me.gbxFDSize.Visible = False
        '
        'pnlgbxFDSize2
        '
        Me.pnlgbxFDSize2.Controls.Add(Me.txtFileDirSizeL)
        Me.pnlgbxFDSize2.Controls.Add(Me.Label77)
        Me.pnlgbxFDSize2.Controls.Add(Me.lblFileDirSizeL)
        Me.pnlgbxFDSize2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlgbxFDSize2.Location = New System.Drawing.Point(3, 38)
        Me.pnlgbxFDSize2.Name = "pnlgbxFDSize2"
        Me.pnlgbxFDSize2.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.pnlgbxFDSize2.Size = New System.Drawing.Size(232, 22)
        Me.pnlgbxFDSize2.TabIndex = 23
        '
        'txtFileDirSizeL
        '
        Me.txtFileDirSizeL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFileDirSizeL.Location = New System.Drawing.Point(122, 0)
        Me.txtFileDirSizeL.Name = "txtFileDirSizeL"
        Me.txtFileDirSizeL.Size = New System.Drawing.Size(74, 21)
        Me.txtFileDirSizeL.TabIndex = 21
        Me.txtFileDirSizeL.Text = "0"
        Me.txtFileDirSizeL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label77
        '
        Me.Label77.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label77.Location = New System.Drawing.Point(196, 0)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(34, 22)
        Me.Label77.TabIndex = 24
        Me.Label77.Text = "bytes"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblFileDirSizeL
        '
        Me.lblFileDirSizeL.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFileDirSizeL.Location = New System.Drawing.Point(2, 0)
        Me.lblFileDirSizeL.Name = "lblFileDirSizeL"
        Me.lblFileDirSizeL.Size = New System.Drawing.Size(120, 22)
        Me.lblFileDirSizeL.TabIndex = 20
        Me.lblFileDirSizeL.Text = "File Size Less than"
        Me.lblFileDirSizeL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlgbxFDSize1
        '
        Me.pnlgbxFDSize1.Controls.Add(Me.txtFileDirSizeG)
        Me.pnlgbxFDSize1.Controls.Add(Me.Label78)
        Me.pnlgbxFDSize1.Controls.Add(Me.lblFileDirSizeG)
        Me.pnlgbxFDSize1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlgbxFDSize1.Location = New System.Drawing.Point(3, 17)
        Me.pnlgbxFDSize1.Name = "pnlgbxFDSize1"
        Me.pnlgbxFDSize1.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.pnlgbxFDSize1.Size = New System.Drawing.Size(232, 21)
        Me.pnlgbxFDSize1.TabIndex = 22
        '
        'txtFileDirSizeG
        '
        Me.txtFileDirSizeG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFileDirSizeG.Location = New System.Drawing.Point(122, 0)
        Me.txtFileDirSizeG.Name = "txtFileDirSizeG"
        Me.txtFileDirSizeG.Size = New System.Drawing.Size(74, 21)
        Me.txtFileDirSizeG.TabIndex = 17
        Me.txtFileDirSizeG.Text = "0"
        Me.txtFileDirSizeG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label78
        '
        Me.Label78.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label78.Location = New System.Drawing.Point(196, 0)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(34, 21)
        Me.Label78.TabIndex = 26
        Me.Label78.Text = "bytes"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblFileDirSizeG
        '
        Me.lblFileDirSizeG.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFileDirSizeG.Location = New System.Drawing.Point(2, 0)
        Me.lblFileDirSizeG.Name = "lblFileDirSizeG"
        Me.lblFileDirSizeG.Size = New System.Drawing.Size(120, 21)
        Me.lblFileDirSizeG.TabIndex = 15
        Me.lblFileDirSizeG.Text = "File Size Greater than"
        Me.lblFileDirSizeG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbxFileOptions
        '
        Me.gbxFileOptions.Controls.Add(Me.ChkFileSize)
        Me.gbxFileOptions.Controls.Add(Me.chkFileDirExists)
        Me.gbxFileOptions.Controls.Add(Me.chkFileDirectory)
        Me.gbxFileOptions.Dock = System.Windows.Forms.DockStyle.Left
        Me.gbxFileOptions.Location = New System.Drawing.Point(0, 2)
        Me.gbxFileOptions.Name = "gbxFileOptions"
        Me.gbxFileOptions.Size = New System.Drawing.Size(161, 87)
        Me.gbxFileOptions.TabIndex = 24
        Me.gbxFileOptions.TabStop = False
        '
        'ChkFileSize
        '
        Me.ChkFileSize.Dock = System.Windows.Forms.DockStyle.Top
        Me.ChkFileSize.Location = New System.Drawing.Point(3, 59)
        Me.ChkFileSize.Name = "ChkFileSize"
        Me.ChkFileSize.Size = New System.Drawing.Size(155, 21)
        Me.ChkFileSize.TabIndex = 19
        Me.ChkFileSize.Text = "Check File Size"
        '
        'chkFileDirExists
        '
        Me.chkFileDirExists.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkFileDirExists.Location = New System.Drawing.Point(3, 38)
        Me.chkFileDirExists.Name = "chkFileDirExists"
        Me.chkFileDirExists.Size = New System.Drawing.Size(155, 21)
        Me.chkFileDirExists.TabIndex = 16
        Me.chkFileDirExists.Text = "Check if File Exists"
        '
        'chkFileDirectory
        '
        Me.chkFileDirectory.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkFileDirectory.Location = New System.Drawing.Point(3, 17)
        Me.chkFileDirectory.Name = "chkFileDirectory"
        Me.chkFileDirectory.Size = New System.Drawing.Size(155, 21)
        Me.chkFileDirectory.TabIndex = 14
        Me.chkFileDirectory.Text = "Is Directory"
        '
        'txtFileDir
        '
        Me.txtFileDir.ContextMenu = Me.mnuEnvironment
        Me.txtFileDir.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtFileDir.Location = New System.Drawing.Point(35, 50)
        Me.txtFileDir.Name = "txtFileDir"
        Me.txtFileDir.Size = New System.Drawing.Size(399, 21)
        Me.txtFileDir.TabIndex = 12
        '
        'mnuEnvironment
        '
        Me.mnuEnvironment.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem10, Me.MenuItem11, Me.MenuItem12, Me.MenuItem13, Me.MenuItem15, Me.MenuItem16, Me.MenuItem14, Me.MenuItem17, Me.MenuItem18, Me.MenuItem19})
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 0
        Me.MenuItem10.Text = "%ALLUSERSPROFILE%"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 1
        Me.MenuItem11.Text = "%APPDATA%"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 2
        Me.MenuItem12.Text = "%HOMEDRIVE%"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 3
        Me.MenuItem13.Text = "%HOMEPATH%"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 4
        Me.MenuItem15.Text = "%WINDIR%"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 5
        Me.MenuItem16.Text = "%TEMP%"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 6
        Me.MenuItem14.Text = "%SYSTEMDRIVE%"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 7
        Me.MenuItem17.Text = "%SYSTEMROOT%"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 8
        Me.MenuItem18.Text = "%PROGRAMFILES%"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 9
        Me.MenuItem19.Text = "%COMMONPROGRAMFILES%"
        '
        'Label24
        '
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label24.Location = New System.Drawing.Point(35, 25)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(399, 25)
        Me.Label24.TabIndex = 13
        Me.Label24.Text = "Path"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(10, 10)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(471, 22)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Choose File or Directory to Monitor..."
        '
        'pnlFiles_Bottom
        '
        Me.pnlFiles_Bottom.Controls.Add(Me.btnFileBack)
        Me.pnlFiles_Bottom.Controls.Add(Me.Label51)
        Me.pnlFiles_Bottom.Controls.Add(Me.btnFileNext)
        Me.pnlFiles_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFiles_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlFiles_Bottom.Name = "pnlFiles_Bottom"
        Me.pnlFiles_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlFiles_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlFiles_Bottom.TabIndex = 24
        '
        'btnFileBack
        '
        Me.btnFileBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFileBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFileBack.Location = New System.Drawing.Point(321, 5)
        Me.btnFileBack.Name = "btnFileBack"
        Me.btnFileBack.Size = New System.Drawing.Size(75, 21)
        Me.btnFileBack.TabIndex = 18
        Me.btnFileBack.Text = "Back"
        '
        'Label51
        '
        Me.Label51.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label51.Location = New System.Drawing.Point(396, 5)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(10, 21)
        Me.Label51.TabIndex = 19
        '
        'btnFileNext
        '
        Me.btnFileNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFileNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFileNext.Location = New System.Drawing.Point(406, 5)
        Me.btnFileNext.Name = "btnFileNext"
        Me.btnFileNext.Size = New System.Drawing.Size(75, 21)
        Me.btnFileNext.TabIndex = 11
        Me.btnFileNext.Text = "Next"
        '
        'TabHost
        '
        Me.TabHost.Controls.Add(Me.pnlHost_Top)
        Me.TabHost.Controls.Add(Me.pnlHost_Bottom)
        Me.TabHost.Location = New System.Drawing.Point(4, 5)
        Me.TabHost.Name = "TabHost"
        Me.TabHost.Size = New System.Drawing.Size(491, 327)
        Me.TabHost.TabIndex = 9
        Me.TabHost.Text = "Host"
        Me.TabHost.UseVisualStyleBackColor = True
        '
        'pnlHost_Top
        '
        Me.pnlHost_Top.Controls.Add(Me.pnlHost_Mid)
        Me.pnlHost_Top.Controls.Add(Me.Label27)
        Me.pnlHost_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHost_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlHost_Top.Name = "pnlHost_Top"
        Me.pnlHost_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlHost_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlHost_Top.TabIndex = 16
        '
        'pnlHost_Mid
        '
        Me.pnlHost_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHost_Mid.Controls.Add(Me.Label6)
        Me.pnlHost_Mid.Controls.Add(Me.txtNetHost)
        Me.pnlHost_Mid.Controls.Add(Me.Label28)
        Me.pnlHost_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHost_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlHost_Mid.Name = "pnlHost_Mid"
        Me.pnlHost_Mid.Padding = New System.Windows.Forms.Padding(100, 50, 100, 25)
        Me.pnlHost_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlHost_Mid.TabIndex = 15
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Location = New System.Drawing.Point(100, 87)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(269, 45)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "The hostname will be resolved on every check so that dynamic IP addresses are reso" & _
    "lved correctly."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNetHost
        '
        Me.txtNetHost.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtNetHost.FormattingEnabled = True
        Me.txtNetHost.Location = New System.Drawing.Point(100, 66)
        Me.txtNetHost.Name = "txtNetHost"
        Me.txtNetHost.Size = New System.Drawing.Size(269, 21)
        Me.txtNetHost.TabIndex = 15
        '
        'Label28
        '
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label28.Location = New System.Drawing.Point(100, 50)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(269, 16)
        Me.Label28.TabIndex = 8
        Me.Label28.Text = "Hostname or IP Address"
        '
        'Label27
        '
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(10, 10)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(471, 22)
        Me.Label27.TabIndex = 7
        Me.Label27.Text = "Select Host to Check..."
        '
        'pnlHost_Bottom
        '
        Me.pnlHost_Bottom.Controls.Add(Me.btnHostBack)
        Me.pnlHost_Bottom.Controls.Add(Me.Label52)
        Me.pnlHost_Bottom.Controls.Add(Me.btnHostNext)
        Me.pnlHost_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlHost_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlHost_Bottom.Name = "pnlHost_Bottom"
        Me.pnlHost_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlHost_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlHost_Bottom.TabIndex = 15
        '
        'btnHostBack
        '
        Me.btnHostBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnHostBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHostBack.Location = New System.Drawing.Point(321, 5)
        Me.btnHostBack.Name = "btnHostBack"
        Me.btnHostBack.Size = New System.Drawing.Size(75, 21)
        Me.btnHostBack.TabIndex = 13
        Me.btnHostBack.Text = "Back"
        '
        'Label52
        '
        Me.Label52.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label52.Location = New System.Drawing.Point(396, 5)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(10, 21)
        Me.Label52.TabIndex = 14
        '
        'btnHostNext
        '
        Me.btnHostNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnHostNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHostNext.Location = New System.Drawing.Point(406, 5)
        Me.btnHostNext.Name = "btnHostNext"
        Me.btnHostNext.Size = New System.Drawing.Size(75, 21)
        Me.btnHostNext.TabIndex = 12
        Me.btnHostNext.Text = "Next"
        '
        'TabTCPUDP
        '
        Me.TabTCPUDP.Controls.Add(Me.pnlTCP_Top)
        Me.TabTCPUDP.Controls.Add(Me.pnlTCP_Bottom)
        Me.TabTCPUDP.Location = New System.Drawing.Point(4, 5)
        Me.TabTCPUDP.Name = "TabTCPUDP"
        Me.TabTCPUDP.Size = New System.Drawing.Size(491, 327)
        Me.TabTCPUDP.TabIndex = 11
        Me.TabTCPUDP.Text = "TCP/UDP"
        Me.TabTCPUDP.UseVisualStyleBackColor = True
        '
        'pnlTCP_Top
        '
        Me.pnlTCP_Top.Controls.Add(Me.pnlTCP_Mid)
        Me.pnlTCP_Top.Controls.Add(Me.lblTCPTitle)
        Me.pnlTCP_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTCP_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlTCP_Top.Name = "pnlTCP_Top"
        Me.pnlTCP_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlTCP_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlTCP_Top.TabIndex = 19
        '
        'pnlTCP_Mid
        '
        Me.pnlTCP_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTCP_Mid.Controls.Add(Me.txtDataOut)
        Me.pnlTCP_Mid.Controls.Add(Me.Label54)
        Me.pnlTCP_Mid.Controls.Add(Me.pnlTCP1)
        Me.pnlTCP_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTCP_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlTCP_Mid.Name = "pnlTCP_Mid"
        Me.pnlTCP_Mid.Padding = New System.Windows.Forms.Padding(50, 25, 50, 25)
        Me.pnlTCP_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlTCP_Mid.TabIndex = 16
        '
        'txtDataOut
        '
        Me.txtDataOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDataOut.Location = New System.Drawing.Point(50, 55)
        Me.txtDataOut.Multiline = True
        Me.txtDataOut.Name = "txtDataOut"
        Me.txtDataOut.Size = New System.Drawing.Size(369, 172)
        Me.txtDataOut.TabIndex = 13
        '
        'Label54
        '
        Me.Label54.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label54.Location = New System.Drawing.Point(50, 50)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(369, 5)
        Me.Label54.TabIndex = 17
        '
        'pnlTCP1
        '
        Me.pnlTCP1.Controls.Add(Me.cbxPort)
        Me.pnlTCP1.Controls.Add(Me.Label31)
        Me.pnlTCP1.Controls.Add(Me.Label34)
        Me.pnlTCP1.Dock = System.Windows.Forms.DockStyle.Top

    End Sub

End Class
