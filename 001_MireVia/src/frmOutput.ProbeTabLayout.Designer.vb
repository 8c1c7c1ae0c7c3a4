Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "


    'Component Part 4
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutput))
        Me.Panel100.Size = New System.Drawing.Size(290, 17)
        Me.Panel100.TabIndex = 3
        Me.txtWinDir.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtWinDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWinDir.Location = New System.Drawing.Point(100, 2)
        Me.txtWinDir.Name = "txtWinDir"
        Me.txtWinDir.ReadOnly = True
        Me.txtWinDir.Size = New System.Drawing.Size(188, 13)
        Me.txtWinDir.TabIndex = 7
        Me.txtWinDir.TabStop = False
        Me.lblWinDir.ContextMenu = Me.DAgentMnu
        Me.lblWinDir.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblWinDir.Location = New System.Drawing.Point(2, 2)
        Me.lblWinDir.Name = "lblWinDir"
        Me.lblWinDir.Size = New System.Drawing.Size(98, 13)
        Me.lblWinDir.TabIndex = 6
        Me.lblWinDir.Tag = "computers|WinDir|%RVF%||Computers.Name|txtWinDir|1"
        Me.lblWinDir.Text = "Win Dir"
        Me.lblWinDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel99.Controls.Add(Me.txtVersion)
        Me.Panel99.Controls.Add(Me.lblVersion)
        Me.Panel99.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel99.Location = New System.Drawing.Point(0, 110)
        Me.Panel99.Name = "Panel99"
        Me.Panel99.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel99.Size = New System.Drawing.Size(290, 17)
        Me.Panel99.TabIndex = 2
        Me.txtVersion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVersion.Location = New System.Drawing.Point(100, 2)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.ReadOnly = True
        Me.txtVersion.Size = New System.Drawing.Size(188, 13)
        Me.txtVersion.TabIndex = 9
        Me.txtVersion.TabStop = False
        Me.lblVersion.ContextMenu = Me.DAgentMnu
        Me.lblVersion.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblVersion.Location = New System.Drawing.Point(2, 2)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(98, 13)
        Me.lblVersion.TabIndex = 8
        Me.lblVersion.Tag = "computers|Version|%RVF%||Computers.Name|txtVersion|1"
        Me.lblVersion.Text = "OS Version"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel96.Controls.Add(Me.txtOS)
        Me.Panel96.Controls.Add(Me.lblOS)
        Me.Panel96.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel96.Location = New System.Drawing.Point(0, 93)
        Me.Panel96.Name = "Panel96"
        Me.Panel96.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel96.Size = New System.Drawing.Size(290, 17)
        Me.Panel96.TabIndex = 6
        Me.txtOS.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOS.Location = New System.Drawing.Point(100, 2)
        Me.txtOS.Name = "txtOS"
        Me.txtOS.ReadOnly = True
        Me.txtOS.Size = New System.Drawing.Size(188, 13)
        Me.txtOS.TabIndex = 5
        Me.txtOS.TabStop = False
        Me.lblOS.ContextMenu = Me.DAgentMnu
        Me.lblOS.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblOS.Location = New System.Drawing.Point(2, 2)
        Me.lblOS.Name = "lblOS"
        Me.lblOS.Size = New System.Drawing.Size(98, 13)
        Me.lblOS.TabIndex = 4
        Me.lblOS.Tag = "computers|OS|%RVF%||Computers.Name|txtOS|1"
        Me.lblOS.Text = "OS"
        Me.lblOS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel102.Controls.Add(Me.txtBiosVer)
        Me.Panel102.Controls.Add(Me.btnLookup)
        Me.Panel102.Controls.Add(Me.lblBoisVer)
        Me.Panel102.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel102.Location = New System.Drawing.Point(0, 68)
        Me.Panel102.Name = "Panel102"
        Me.Panel102.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel102.Size = New System.Drawing.Size(290, 25)
        Me.Panel102.TabIndex = 5
        Me.txtBiosVer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBiosVer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBiosVer.Location = New System.Drawing.Point(100, 2)
        Me.txtBiosVer.Multiline = True
        Me.txtBiosVer.Name = "txtBiosVer"
        Me.txtBiosVer.ReadOnly = True
        Me.txtBiosVer.Size = New System.Drawing.Size(131, 21)
        Me.txtBiosVer.TabIndex = 13
        Me.txtBiosVer.TabStop = False
        Me.btnLookup.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnLookup.Location = New System.Drawing.Point(231, 2)
        Me.btnLookup.Name = "btnLookup"
        Me.btnLookup.Size = New System.Drawing.Size(57, 21)
        Me.btnLookup.TabIndex = 0
        Me.btnLookup.Text = "LookUp"
        Me.btnLookup.UseVisualStyleBackColor = True
        Me.btnLookup.Visible = False
        Me.lblBoisVer.ContextMenu = Me.DAgentMnu
        Me.lblBoisVer.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblBoisVer.Location = New System.Drawing.Point(2, 2)
        Me.lblBoisVer.Name = "lblBoisVer"
        Me.lblBoisVer.Size = New System.Drawing.Size(98, 21)
        Me.lblBoisVer.TabIndex = 12
        Me.lblBoisVer.Tag = "computers|BiosVer|%RVF%||Computers.Name|txtBiosVer|1"
        Me.lblBoisVer.Text = "Serial No."
        Me.lblBoisVer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel103.Controls.Add(Me.txtBiosMFG)
        Me.Panel103.Controls.Add(Me.lblBiosMFG)
        Me.Panel103.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel103.Location = New System.Drawing.Point(0, 51)
        Me.Panel103.Name = "Panel103"
        Me.Panel103.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel103.Size = New System.Drawing.Size(290, 17)
        Me.Panel103.TabIndex = 3
        Me.txtBiosMFG.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBiosMFG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBiosMFG.Location = New System.Drawing.Point(100, 2)
        Me.txtBiosMFG.Name = "txtBiosMFG"
        Me.txtBiosMFG.ReadOnly = True
        Me.txtBiosMFG.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBiosMFG.Size = New System.Drawing.Size(188, 13)
        Me.txtBiosMFG.TabIndex = 15
        Me.txtBiosMFG.TabStop = False
        Me.lblBiosMFG.ContextMenu = Me.DAgentMnu
        Me.lblBiosMFG.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblBiosMFG.Location = New System.Drawing.Point(2, 2)
        Me.lblBiosMFG.Name = "lblBiosMFG"
        Me.lblBiosMFG.Size = New System.Drawing.Size(98, 13)
        Me.lblBiosMFG.TabIndex = 14
        Me.lblBiosMFG.Tag = "computers|BIOSMFG|%RVF%||Computers.Name|txtBiosMFG|1"
        Me.lblBiosMFG.Text = "Manufacturer"
        Me.lblBiosMFG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel106.Controls.Add(Me.txtPCDate)
        Me.Panel106.Controls.Add(Me.lblPCDate)
        Me.Panel106.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel106.Location = New System.Drawing.Point(0, 34)
        Me.Panel106.Name = "Panel106"
        Me.Panel106.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel106.Size = New System.Drawing.Size(290, 17)
        Me.Panel106.TabIndex = 8
        Me.txtPCDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPCDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPCDate.Location = New System.Drawing.Point(100, 2)
        Me.txtPCDate.Name = "txtPCDate"
        Me.txtPCDate.ReadOnly = True
        Me.txtPCDate.Size = New System.Drawing.Size(188, 13)
        Me.txtPCDate.TabIndex = 1
        Me.txtPCDate.TabStop = False
        Me.lblPCDate.ContextMenu = Me.DAgentMnu
        Me.lblPCDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPCDate.Location = New System.Drawing.Point(2, 2)
        Me.lblPCDate.Name = "lblPCDate"
        Me.lblPCDate.Size = New System.Drawing.Size(98, 13)
        Me.lblPCDate.TabIndex = 0
        Me.lblPCDate.Tag = "computers|PCDate|%RVF%||Computers.Name|txtPCDate|1"
        Me.lblPCDate.Text = "PC Date"
        Me.lblPCDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel104.Controls.Add(Me.txtBiosFlash)
        Me.Panel104.Controls.Add(Me.lblBiosFlash)
        Me.Panel104.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel104.Location = New System.Drawing.Point(0, 17)
        Me.Panel104.Name = "Panel104"
        Me.Panel104.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel104.Size = New System.Drawing.Size(290, 17)
        Me.Panel104.TabIndex = 3
        Me.txtBiosFlash.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBiosFlash.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBiosFlash.Location = New System.Drawing.Point(100, 2)
        Me.txtBiosFlash.Name = "txtBiosFlash"
        Me.txtBiosFlash.ReadOnly = True
        Me.txtBiosFlash.Size = New System.Drawing.Size(188, 13)
        Me.txtBiosFlash.TabIndex = 17
        Me.txtBiosFlash.TabStop = False
        Me.lblBiosFlash.ContextMenu = Me.DAgentMnu
        Me.lblBiosFlash.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblBiosFlash.Location = New System.Drawing.Point(2, 2)
        Me.lblBiosFlash.Name = "lblBiosFlash"
        Me.lblBiosFlash.Size = New System.Drawing.Size(98, 13)
        Me.lblBiosFlash.TabIndex = 16
        Me.lblBiosFlash.Tag = "computers|BIOSFlash|%RVF%||Computers.Name|txtBiosFlash|1"
        Me.lblBiosFlash.Text = "Bios Flash"
        Me.lblBiosFlash.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel101.Controls.Add(Me.txtBiosName)
        Me.Panel101.Controls.Add(Me.lblBiosName)
        Me.Panel101.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel101.Location = New System.Drawing.Point(0, 0)
        Me.Panel101.Name = "Panel101"
        Me.Panel101.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel101.Size = New System.Drawing.Size(290, 17)
        Me.Panel101.TabIndex = 4
        Me.txtBiosName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBiosName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBiosName.Location = New System.Drawing.Point(100, 2)
        Me.txtBiosName.Name = "txtBiosName"
        Me.txtBiosName.ReadOnly = True
        Me.txtBiosName.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBiosName.Size = New System.Drawing.Size(188, 13)
        Me.txtBiosName.TabIndex = 11
        Me.txtBiosName.TabStop = False
        Me.lblBiosName.ContextMenu = Me.DAgentMnu
        Me.lblBiosName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblBiosName.Location = New System.Drawing.Point(2, 2)
        Me.lblBiosName.Name = "lblBiosName"
        Me.lblBiosName.Size = New System.Drawing.Size(98, 13)
        Me.lblBiosName.TabIndex = 10
        Me.lblBiosName.Tag = "computers|BiosName|%RVF%||Computers.Name|txtBiosName|1"
        Me.lblBiosName.Text = "Main Board"
        Me.lblBiosName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label148.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label148.Location = New System.Drawing.Point(2, 94)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(296, 3)
        Me.Label148.TabIndex = 31
        Me.boxFlags.BackColor = System.Drawing.Color.Gray
        Me.boxFlags.Controls.Add(Me.chkTunnels)
        Me.boxFlags.Controls.Add(Me.chkTunnelVPN)
        Me.boxFlags.Controls.Add(Me.chkMaster)
        Me.boxFlags.Controls.Add(Me.chkHPiLO)
        Me.boxFlags.Controls.Add(Me.chkVirtualHost)
        Me.boxFlags.Controls.Add(Me.chkLocalSystem)
        Me.boxFlags.Controls.Add(Me.chkProcessFilter)
        Me.boxFlags.Controls.Add(Me.chkLockedDown)
        Me.boxFlags.Controls.Add(Me.chkVirtualMachine)
        Me.boxFlags.Controls.Add(Me.chkProbe)
        Me.boxFlags.Controls.Add(Me.chkReboot)
        Me.boxFlags.Controls.Add(Me.chkFastTalk)
        Me.boxFlags.Dock = System.Windows.Forms.DockStyle.Top
        Me.boxFlags.ForeColor = System.Drawing.Color.Black
        Me.boxFlags.Location = New System.Drawing.Point(2, 2)
        Me.boxFlags.Name = "boxFlags"
        Me.boxFlags.Size = New System.Drawing.Size(296, 92)
        Me.boxFlags.TabIndex = 9
        Me.boxFlags.TabStop = False
        Me.boxFlags.Text = "Agent Flags"
        Me.chkTunnels.BackColor = System.Drawing.Color.Gray
        Me.chkTunnels.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkTunnels.Location = New System.Drawing.Point(196, 37)
        Me.chkTunnels.Name = "chkTunnels"
        Me.chkTunnels.Size = New System.Drawing.Size(89, 18)
        Me.chkTunnels.TabIndex = 9
        Me.chkTunnels.Tag = ""
        Me.chkTunnels.Text = "Tunnels Avail"
        Me.chkTunnels.UseVisualStyleBackColor = False
        Me.chkTunnelVPN.BackColor = System.Drawing.Color.Gray
        Me.chkTunnelVPN.Enabled = False
        Me.chkTunnelVPN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkTunnelVPN.Location = New System.Drawing.Point(196, 69)
        Me.chkTunnelVPN.Name = "chkTunnelVPN"
        Me.chkTunnelVPN.Size = New System.Drawing.Size(86, 18)
        Me.chkTunnelVPN.TabIndex = 8
        Me.chkTunnelVPN.Tag = ""
        Me.chkTunnelVPN.Text = "Intel® AMT"
        Me.chkTunnelVPN.UseVisualStyleBackColor = False
        Me.chkMaster.ForeColor = System.Drawing.Color.White
        Me.chkMaster.Location = New System.Drawing.Point(196, 15)
        Me.chkMaster.Name = "chkMaster"
        Me.chkMaster.Size = New System.Drawing.Size(63, 19)
        Me.chkMaster.TabIndex = 3
        Me.chkMaster.TabStop = False
        Me.chkMaster.Text = "Master"
        Me.chkMaster.ThreeState = True
        Me.chkHPiLO.BackColor = System.Drawing.Color.Gray
        Me.chkHPiLO.Enabled = False
        Me.chkHPiLO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkHPiLO.Location = New System.Drawing.Point(196, 53)
        Me.chkHPiLO.Name = "chkHPiLO"
        Me.chkHPiLO.Size = New System.Drawing.Size(82, 18)
        Me.chkHPiLO.TabIndex = 2
        Me.chkHPiLO.Tag = ""
        Me.chkHPiLO.Text = "HP® iLO"
        Me.chkHPiLO.UseVisualStyleBackColor = False
        Me.chkVirtualHost.BackColor = System.Drawing.Color.Gray
        Me.chkVirtualHost.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkVirtualHost.Location = New System.Drawing.Point(105, 37)
        Me.chkVirtualHost.Name = "chkVirtualHost"
        Me.chkVirtualHost.Size = New System.Drawing.Size(93, 18)
        Me.chkVirtualHost.TabIndex = 6
        Me.chkVirtualHost.Tag = ""
        Me.chkVirtualHost.Text = "Virtual Host"
        Me.chkVirtualHost.UseVisualStyleBackColor = False
        Me.chkLocalSystem.BackColor = System.Drawing.Color.Gray
        Me.chkLocalSystem.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLocalSystem.Location = New System.Drawing.Point(105, 15)
        Me.chkLocalSystem.Name = "chkLocalSystem"
        Me.chkLocalSystem.Size = New System.Drawing.Size(87, 18)
        Me.chkLocalSystem.TabIndex = 4
        Me.chkLocalSystem.TabStop = False
        Me.chkLocalSystem.Tag = ""
        Me.chkLocalSystem.Text = "LocalSystem"
        Me.chkLocalSystem.UseVisualStyleBackColor = False
        Me.chkProcessFilter.BackColor = System.Drawing.Color.Gray
        Me.chkProcessFilter.Enabled = False
        Me.chkProcessFilter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkProcessFilter.Location = New System.Drawing.Point(105, 69)
        Me.chkProcessFilter.Name = "chkProcessFilter"
        Me.chkProcessFilter.Size = New System.Drawing.Size(87, 18)
        Me.chkProcessFilter.TabIndex = 2
        Me.chkProcessFilter.TabStop = False
        Me.chkProcessFilter.Tag = ""
        Me.chkProcessFilter.Text = "Intel® vPro™"
        Me.chkProcessFilter.UseVisualStyleBackColor = False
        Me.chkLockedDown.BackColor = System.Drawing.Color.Gray
        Me.chkLockedDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkLockedDown.Location = New System.Drawing.Point(105, 53)
        Me.chkLockedDown.Name = "chkLockedDown"
        Me.chkLockedDown.Size = New System.Drawing.Size(93, 18)
        Me.chkLockedDown.TabIndex = 2
        Me.chkLockedDown.Tag = ""
        Me.chkLockedDown.Text = "Locked Down"
        Me.chkLockedDown.UseVisualStyleBackColor = False
        Me.chkVirtualMachine.BackColor = System.Drawing.Color.Gray
        Me.chkVirtualMachine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkVirtualMachine.Location = New System.Drawing.Point(6, 37)
        Me.chkVirtualMachine.Name = "chkVirtualMachine"
        Me.chkVirtualMachine.Size = New System.Drawing.Size(99, 18)
        Me.chkVirtualMachine.TabIndex = 7
        Me.chkVirtualMachine.Tag = ""
        Me.chkVirtualMachine.Text = "Virtual Machine"
        Me.chkVirtualMachine.UseVisualStyleBackColor = False
        Me.chkProbe.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkProbe.ForeColor = System.Drawing.Color.Black
        Me.chkProbe.Location = New System.Drawing.Point(6, 17)
        Me.chkProbe.Name = "chkProbe"
        Me.chkProbe.Size = New System.Drawing.Size(102, 14)
        Me.chkProbe.TabIndex = 5
        Me.chkProbe.TabStop = False
        Me.chkProbe.Text = "Network Probe"
        Me.chkProbe.ThreeState = True
        Me.chkReboot.BackColor = System.Drawing.Color.Gray
        Me.chkReboot.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkReboot.Location = New System.Drawing.Point(6, 53)
        Me.chkReboot.Name = "chkReboot"
        Me.chkReboot.Size = New System.Drawing.Size(100, 18)
        Me.chkReboot.TabIndex = 2
        Me.chkReboot.TabStop = False
        Me.chkReboot.Tag = ""
        Me.chkReboot.Text = "Reboot Needed"
        Me.chkReboot.UseVisualStyleBackColor = False
        Me.chkFastTalk.BackColor = System.Drawing.Color.Gray
        Me.chkFastTalk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkFastTalk.Location = New System.Drawing.Point(6, 69)
        Me.chkFastTalk.Name = "chkFastTalk"
        Me.chkFastTalk.Size = New System.Drawing.Size(94, 18)
        Me.chkFastTalk.TabIndex = 1
        Me.chkFastTalk.TabStop = False
        Me.chkFastTalk.Tag = ""
        Me.chkFastTalk.Text = "FasTalk"
        Me.chkFastTalk.UseVisualStyleBackColor = False
        Me.tabInfo.BackColor = System.Drawing.SystemColors.Control
        Me.tabInfo.Controls.Add(Me.pnlExtraData)
        Me.tabInfo.Controls.Add(Me.Splitter19)
        Me.tabInfo.Controls.Add(Me.Panel21)
        Me.tabInfo.Location = New System.Drawing.Point(4, 22)
        Me.tabInfo.Name = "tabInfo"
        Me.tabInfo.Size = New System.Drawing.Size(1069, 651)
        Me.tabInfo.TabIndex = 20
        Me.tabInfo.Text = "Info"
        Me.pnlExtraData.BackColor = System.Drawing.SystemColors.Control
        Me.pnlExtraData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExtraData.Location = New System.Drawing.Point(0, 0)
        Me.pnlExtraData.Name = "pnlExtraData"
        Me.pnlExtraData.Size = New System.Drawing.Size(1069, 509)
        Me.pnlExtraData.TabIndex = 25
        Me.Splitter19.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter19.Location = New System.Drawing.Point(0, 509)
        Me.Splitter19.Name = "Splitter19"
        Me.Splitter19.Size = New System.Drawing.Size(1069, 3)
        Me.Splitter19.TabIndex = 24
        Me.Splitter19.TabStop = False
        Me.Panel21.BackColor = System.Drawing.SystemColors.Control
        Me.Panel21.Controls.Add(Me.boxComments)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel21.Location = New System.Drawing.Point(0, 512)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel21.Size = New System.Drawing.Size(1069, 139)
        Me.Panel21.TabIndex = 23
        Me.boxComments.BackColor = System.Drawing.SystemColors.Control
        Me.boxComments.ContextMenu = Me.DAgentMnu
        Me.boxComments.Controls.Add(Me.pnlComments)
        Me.boxComments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxComments.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxComments.Location = New System.Drawing.Point(5, 5)
        Me.boxComments.Name = "boxComments"
        Me.boxComments.Size = New System.Drawing.Size(1059, 129)
        Me.boxComments.TabIndex = 22
        Me.boxComments.TabStop = False
        Me.boxComments.Text = "Comments"
        Me.pnlComments.Controls.Add(Me.txtComment)
        Me.pnlComments.Controls.Add(Me.pnlCommentSave)
        Me.pnlComments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlComments.Location = New System.Drawing.Point(3, 17)
        Me.pnlComments.Name = "pnlComments"
        Me.pnlComments.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlComments.Size = New System.Drawing.Size(1053, 109)
        Me.pnlComments.TabIndex = 20
        Me.txtComment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComment.Location = New System.Drawing.Point(5, 5)
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(1043, 74)
        Me.txtComment.TabIndex = 0
        Me.pnlCommentSave.Controls.Add(Me.btnSaveComment)
        Me.pnlCommentSave.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCommentSave.Location = New System.Drawing.Point(5, 79)
        Me.pnlCommentSave.Name = "pnlCommentSave"
        Me.pnlCommentSave.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlCommentSave.Size = New System.Drawing.Size(1043, 25)
        Me.pnlCommentSave.TabIndex = 1
        Me.btnSaveComment.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSaveComment.Location = New System.Drawing.Point(941, 2)
        Me.btnSaveComment.Name = "btnSaveComment"
        Me.btnSaveComment.Size = New System.Drawing.Size(100, 21)
        Me.btnSaveComment.TabIndex = 0
        Me.btnSaveComment.Text = "Save Comment"
        Me.btnSaveComment.UseVisualStyleBackColor = True
        Me.tabProbe.BackColor = System.Drawing.Color.Gray
        Me.tabProbe.Controls.Add(Me.tcProbePages)
        Me.tabProbe.ImageIndex = 78
        Me.tabProbe.Location = New System.Drawing.Point(4, 40)
        Me.tabProbe.Name = "tabProbe"
        Me.tabProbe.Size = New System.Drawing.Size(1069, 633)
        Me.tabProbe.TabIndex = 23
        Me.tabProbe.Text = "Network Probe"
        Me.tabProbe.UseVisualStyleBackColor = True
        Me.tcProbePages.Controls.Add(Me.tabProbeGeneral)
        Me.tcProbePages.Controls.Add(Me.tabProbeCommands)
        Me.tcProbePages.Controls.Add(Me.tabSNMPTraps)
        Me.tcProbePages.Controls.Add(Me.tabSNMPTrapsReceived)
        Me.tcProbePages.Controls.Add(Me.tabProbeEvents)
        Me.tcProbePages.Controls.Add(Me.tabSyslogEvents)
        Me.tcProbePages.Controls.Add(Me.tabLogSyslog)
        Me.tcProbePages.Controls.Add(Me.tabTFTP)
        Me.tcProbePages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcProbePages.Location = New System.Drawing.Point(0, 0)
        Me.tcProbePages.Name = "tcProbePages"
        Me.tcProbePages.SelectedIndex = 0
        Me.tcProbePages.Size = New System.Drawing.Size(1069, 633)
        Me.tcProbePages.TabIndex = 1
        Me.tabProbeGeneral.BackColor = System.Drawing.Color.Gray
        Me.tabProbeGeneral.Controls.Add(Me.scNetworkProbe)
        Me.tabProbeGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabProbeGeneral.Name = "tabProbeGeneral"
        Me.tabProbeGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabProbeGeneral.Size = New System.Drawing.Size(1061, 607)
        Me.tabProbeGeneral.TabIndex = 0
        Me.tabProbeGeneral.Text = "General"
        Me.scNetworkProbe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scNetworkProbe.Location = New System.Drawing.Point(3, 3)
        Me.scNetworkProbe.Name = "scNetworkProbe"
        Me.scNetworkProbe.Panel1.Controls.Add(Me.pProbeConfigLeftSide)
        Me.scNetworkProbe.Panel2.Controls.Add(Me.pProbeConfigRightSide)
        Me.scNetworkProbe.Panel2.Controls.Add(Me.Panel42)
        Me.scNetworkProbe.Panel2.Controls.Add(Me.Panel59)
        Me.scNetworkProbe.Panel2.Controls.Add(Me.Panel60)
        Me.scNetworkProbe.Size = New System.Drawing.Size(1055, 601)
        Me.scNetworkProbe.SplitterDistance = 508
        Me.scNetworkProbe.SplitterWidth = 6
        Me.scNetworkProbe.TabIndex = 1
        Me.Panel42.BackColor = System.Drawing.Color.Silver
        Me.Panel42.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel42.Location = New System.Drawing.Point(0, 570)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(541, 3)
        Me.Panel42.TabIndex = 40
        Me.Panel59.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel59.Location = New System.Drawing.Point(0, 573)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(541, 3)
        Me.Panel59.TabIndex = 41
        Me.Panel60.Controls.Add(Me.ButtonProbeAdvancedFeatures)
        Me.Panel60.Controls.Add(Me.btnReinventoryDevices)
        Me.Panel60.Controls.Add(Me.btnRescan)
        Me.Panel60.Controls.Add(Me.btnSaveProbe)
        Me.Panel60.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel60.Location = New System.Drawing.Point(0, 576)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Padding = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.Panel60.Size = New System.Drawing.Size(541, 25)
        Me.Panel60.TabIndex = 10
        Me.ButtonProbeAdvancedFeatures.Dock = System.Windows.Forms.DockStyle.Left
        Me.ButtonProbeAdvancedFeatures.Location = New System.Drawing.Point(4, 2)
        Me.ButtonProbeAdvancedFeatures.Name = "ButtonProbeAdvancedFeatures"
        Me.ButtonProbeAdvancedFeatures.Size = New System.Drawing.Size(122, 21)
        Me.ButtonProbeAdvancedFeatures.TabIndex = 13
        Me.ButtonProbeAdvancedFeatures.Text = "Advanced..."
        Me.ButtonProbeAdvancedFeatures.UseVisualStyleBackColor = True
        Me.btnReinventoryDevices.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnReinventoryDevices.Location = New System.Drawing.Point(231, 2)
        Me.btnReinventoryDevices.Name = "btnReinventoryDevices"
        Me.btnReinventoryDevices.Size = New System.Drawing.Size(122, 21)
        Me.btnReinventoryDevices.TabIndex = 10
        Me.btnReinventoryDevices.Text = "Re-Detect Devices"
        Me.btnReinventoryDevices.UseVisualStyleBackColor = True
        Me.btnRescan.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnRescan.Location = New System.Drawing.Point(353, 2)
        Me.btnRescan.Name = "btnRescan"
        Me.btnRescan.Size = New System.Drawing.Size(109, 21)
        Me.btnRescan.TabIndex = 11
        Me.btnRescan.Text = "Rescan Network"
        Me.btnRescan.UseVisualStyleBackColor = True
        Me.btnSaveProbe.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSaveProbe.Location = New System.Drawing.Point(462, 2)
        Me.btnSaveProbe.Name = "btnSaveProbe"
        Me.btnSaveProbe.Size = New System.Drawing.Size(75, 21)
        Me.btnSaveProbe.TabIndex = 12
        Me.btnSaveProbe.Text = "Save"
        Me.btnSaveProbe.UseVisualStyleBackColor = True
        Me.tabProbeCommands.Controls.Add(Me.lstProbeCommands)
        Me.tabProbeCommands.Controls.Add(Me.Splitter9)
        Me.tabProbeCommands.Controls.Add(Me.txtProbeCommandDesc)
        Me.tabProbeCommands.Controls.Add(Me.Label113)
        Me.tabProbeCommands.Location = New System.Drawing.Point(4, 22)
        Me.tabProbeCommands.Name = "tabProbeCommands"
        Me.tabProbeCommands.Size = New System.Drawing.Size(1061, 607)
        Me.tabProbeCommands.TabIndex = 3
        Me.tabProbeCommands.Text = "Probe Commands"
        Me.tabProbeCommands.UseVisualStyleBackColor = True
        Me.lstProbeCommands.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader164, Me.ColumnHeader165, Me.ColumnHeader168, Me.ColumnHeader166, Me.ColumnHeader167, Me.ColumnHeader170})
        Me.lstProbeCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProbeCommands.FullRowSelect = True
        Me.lstProbeCommands.Location = New System.Drawing.Point(0, 24)
        Me.lstProbeCommands.Name = "lstProbeCommands"
        Me.lstProbeCommands.Size = New System.Drawing.Size(1061, 498)
        Me.lstProbeCommands.SmallImageList = Me.imgHardware
        Me.lstProbeCommands.TabIndex = 7
        Me.lstProbeCommands.UseCompatibleStateImageBehavior = False
        Me.lstProbeCommands.View = System.Windows.Forms.View.Details
        Me.ColumnHeader164.Text = "Command"
        Me.ColumnHeader164.Width = 81
        Me.ColumnHeader165.Text = "Status"
        Me.ColumnHeader168.Text = "Parameters"
        Me.ColumnHeader168.Width = 150
        Me.ColumnHeader166.Text = "Output"
        Me.ColumnHeader166.Width = 84
        Me.ColumnHeader167.Text = "Date Updated"
        Me.ColumnHeader167.Width = 126
        Me.ColumnHeader170.Text = "FasTalk"
        Me.ColumnHeader170.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.imgHardware.ImageStream = CType(resources.GetObject("imgHardware.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgHardware.TransparentColor = System.Drawing.Color.Transparent
        Me.imgHardware.Images.SetKeyName(0, "")
        Me.imgHardware.Images.SetKeyName(1, "")
        Me.imgHardware.Images.SetKeyName(2, "")
        Me.imgHardware.Images.SetKeyName(3, "")
        Me.imgHardware.Images.SetKeyName(4, "")
        Me.imgHardware.Images.SetKeyName(5, "")
        Me.imgHardware.Images.SetKeyName(6, "")
        Me.imgHardware.Images.SetKeyName(7, "")
        Me.imgHardware.Images.SetKeyName(8, "")
        Me.imgHardware.Images.SetKeyName(9, "printer.png")
        Me.imgHardware.Images.SetKeyName(10, "")
        Me.imgHardware.Images.SetKeyName(11, "")
        Me.imgHardware.Images.SetKeyName(12, "NETnas.png")
        Me.imgHardware.Images.SetKeyName(13, "drive.png")
        Me.imgHardware.Images.SetKeyName(14, "driveCD.png")
        Me.imgHardware.Images.SetKeyName(15, "")
        Me.imgHardware.Images.SetKeyName(16, "")
        Me.imgHardware.Images.SetKeyName(17, "")
        Me.imgHardware.Images.SetKeyName(18, "")
        Me.imgHardware.Images.SetKeyName(19, "")
        Me.imgHardware.Images.SetKeyName(20, "")
        Me.imgHardware.Images.SetKeyName(21, "")
        Me.imgHardware.Images.SetKeyName(22, "")
        Me.imgHardware.Images.SetKeyName(23, "")
        Me.imgHardware.Images.SetKeyName(24, "")
        Me.imgHardware.Images.SetKeyName(25, "driveAB.png")
        Me.imgHardware.Images.SetKeyName(26, "driveMissing.png")
        Me.imgHardware.Images.SetKeyName(27, "folder.png")
        Me.imgHardware.Images.SetKeyName(28, "")
        Me.imgHardware.Images.SetKeyName(29, "")
        Me.imgHardware.Images.SetKeyName(30, "")
        Me.imgHardware.Images.SetKeyName(31, "")
        Me.imgHardware.Images.SetKeyName(32, "software2.ico")
        Me.imgHardware.Images.SetKeyName(33, "")
        Me.imgHardware.Images.SetKeyName(34, "CommandSuccess.png")
        Me.imgHardware.Images.SetKeyName(35, "CommandFail.png")
        Me.imgHardware.Images.SetKeyName(36, "CommandExecuting.png")
        Me.imgHardware.Images.SetKeyName(37, "Command.png")
        Me.imgHardware.Images.SetKeyName(38, "")
        Me.imgHardware.Images.SetKeyName(39, "CommandPrompt.png")
        Me.imgHardware.Images.SetKeyName(40, "RemoteBackup.png")
        Me.imgHardware.Images.SetKeyName(41, "")
        Me.imgHardware.Images.SetKeyName(42, "EvvaLinAppNU16.ico")
        Me.imgHardware.Images.SetKeyName(43, "LT-gloss-icon---32x32.ico")
        Me.imgHardware.Images.SetKeyName(44, "Ntbackup.ico")
        Me.imgHardware.Images.SetKeyName(45, "scripts.png")
        Me.imgHardware.Images.SetKeyName(46, "Tool.png")
        Me.imgHardware.Images.SetKeyName(47, "puzzle_32.png")
        Me.imgHardware.Images.SetKeyName(48, "info.ICO")
        Me.imgHardware.Images.SetKeyName(49, "history.ICO")
        Me.imgHardware.Images.SetKeyName(50, "task-manager_16.png")
        Me.imgHardware.Images.SetKeyName(51, "Templates.png")
        Me.imgHardware.Images.SetKeyName(52, "Schedule.png")
        Me.imgHardware.Images.SetKeyName(53, "Monitor.ico")
        Me.imgHardware.Images.SetKeyName(54, "Contact_ALT.png")
        Me.imgHardware.Images.SetKeyName(55, "Contacts.png")
        Me.imgHardware.Images.SetKeyName(56, "lo2.ico")
        Me.imgHardware.Images.SetKeyName(57, "Eye_DatabaseAgent.ico")
        Me.imgHardware.Images.SetKeyName(58, "key.ico")
        Me.imgHardware.Images.SetKeyName(59, "DataViewItem1.png")
        Me.imgHardware.Images.SetKeyName(60, "DataviewItem2.png")
        Me.imgHardware.Images.SetKeyName(61, "groups.png")
        Me.imgHardware.Images.SetKeyName(62, "groups.ico")
        Me.imgHardware.Images.SetKeyName(63, "NETWORK.png")
        Me.imgHardware.Images.SetKeyName(64, "script.png")
        Me.imgHardware.Images.SetKeyName(65, "Tickets.png")
        Me.imgHardware.Images.SetKeyName(66, "task_completed_32.png")
        Me.imgHardware.Images.SetKeyName(67, "Tickets_Complete.png")
        Me.imgHardware.Images.SetKeyName(68, "Tickets_New.png")
        Me.imgHardware.Images.SetKeyName(69, "Tickets_Open.png")
        Me.imgHardware.Images.SetKeyName(70, "Tickets_Stalled.png")
        Me.imgHardware.Images.SetKeyName(71, "")
        Me.imgHardware.Images.SetKeyName(72, "")
        Me.imgHardware.Images.SetKeyName(73, "Message.png")
        Me.imgHardware.Images.SetKeyName(74, "")
        Me.imgHardware.Images.SetKeyName(75, "")
        Me.imgHardware.Images.SetKeyName(76, "")
        Me.imgHardware.Images.SetKeyName(77, "")
        Me.imgHardware.Images.SetKeyName(78, "SNMP16new.png")
        Me.imgHardware.Images.SetKeyName(79, "telnet.png")
        Me.imgHardware.Images.SetKeyName(80, "Doyenz.png")
        Me.Splitter9.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter9.Location = New System.Drawing.Point(0, 522)
        Me.Splitter9.Name = "Splitter9"
        Me.Splitter9.Size = New System.Drawing.Size(1061, 3)
        Me.Splitter9.TabIndex = 9
        Me.Splitter9.TabStop = False
        Me.txtProbeCommandDesc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtProbeCommandDesc.Location = New System.Drawing.Point(0, 525)
        Me.txtProbeCommandDesc.Multiline = True
        Me.txtProbeCommandDesc.Name = "txtProbeCommandDesc"
        Me.txtProbeCommandDesc.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtProbeCommandDesc.Size = New System.Drawing.Size(1061, 82)
        Me.txtProbeCommandDesc.TabIndex = 8
        Me.Label113.BackColor = System.Drawing.SystemColors.Control
        Me.Label113.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label113.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.Location = New System.Drawing.Point(0, 0)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(1061, 24)
        Me.Label113.TabIndex = 10
        Me.Label113.Text = "Probe Commands"
        Me.Label113.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tabSNMPTraps.Controls.Add(Me.lstSNMPTraps)
        Me.tabSNMPTraps.Controls.Add(Me.Label30)
        Me.tabSNMPTraps.Location = New System.Drawing.Point(4, 22)
        Me.tabSNMPTraps.Name = "tabSNMPTraps"
        Me.tabSNMPTraps.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSNMPTraps.Size = New System.Drawing.Size(1061, 607)
        Me.tabSNMPTraps.TabIndex = 1
        Me.tabSNMPTraps.Text = "SNMP Traps"
        Me.tabSNMPTraps.UseVisualStyleBackColor = True
        Me.lstSNMPTraps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader82, Me.ColumnHeader83, Me.ColumnHeader92, Me.ColumnHeader86, Me.ColumnHeader87, Me.ColumnHeader159, Me.ColumnHeader161, Me.ColumnHeader162, Me.ColumnHeader163, Me.ColumnHeader169, Me.ColumnHeader177, Me.ColumnHeaderSnmpTrapEvaluationOrder})
        Me.lstSNMPTraps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSNMPTraps.FullRowSelect = True
        Me.lstSNMPTraps.GridLines = True
        Me.lstSNMPTraps.Location = New System.Drawing.Point(3, 27)
        Me.lstSNMPTraps.Name = "lstSNMPTraps"
        Me.lstSNMPTraps.Size = New System.Drawing.Size(1055, 577)
        Me.lstSNMPTraps.TabIndex = 3
        Me.lstSNMPTraps.UseCompatibleStateImageBehavior = False
        Me.lstSNMPTraps.View = System.Windows.Forms.View.Details
        Me.ColumnHeader82.Text = "Name"
        Me.ColumnHeader83.Text = "IPAddress"
        Me.ColumnHeader92.Text = "Object ID"
        Me.ColumnHeader86.Text = "Comparison"
        Me.ColumnHeader87.Text = "Result"
        Me.ColumnHeader159.Text = "Generic Comparison"
        Me.ColumnHeader161.Text = "Generic Result"
        Me.ColumnHeader162.Text = "Specific Comparison"
        Me.ColumnHeader163.Text = "Specific Result"
        Me.ColumnHeader169.Text = "Alert Name"
        Me.ColumnHeader177.Text = "Alert Message"
        Me.ColumnHeader177.Width = 90
        Me.ColumnHeaderSnmpTrapEvaluationOrder.Text = "Evaluation Order"
        Me.ColumnHeaderSnmpTrapEvaluationOrder.Width = 117
        Me.Label30.BackColor = System.Drawing.SystemColors.Control
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(3, 3)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(1055, 24)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "Simple Network Management Protocol Traps"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tabSNMPTrapsReceived.Controls.Add(Me.lstSNMPTrapsReceived)
        Me.tabSNMPTrapsReceived.Controls.Add(Me.Label109)
        Me.tabSNMPTrapsReceived.Controls.Add(Me.Panel114)
        Me.tabSNMPTrapsReceived.Location = New System.Drawing.Point(4, 22)
        Me.tabSNMPTrapsReceived.Name = "tabSNMPTrapsReceived"
        Me.tabSNMPTrapsReceived.Size = New System.Drawing.Size(1061, 607)
        Me.tabSNMPTrapsReceived.TabIndex = 2
        Me.tabSNMPTrapsReceived.Text = "SNMP Traps Received"
        Me.tabSNMPTrapsReceived.UseVisualStyleBackColor = True
        Me.lstSNMPTrapsReceived.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader175, Me.ColumnHeader171, Me.ColumnHeader172, Me.ColumnHeader173, Me.ColumnHeader174, Me.ColumnHeader176})
        Me.lstSNMPTrapsReceived.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSNMPTrapsReceived.FullRowSelect = True
        Me.lstSNMPTrapsReceived.GridLines = True
        Me.lstSNMPTrapsReceived.Location = New System.Drawing.Point(0, 24)
        Me.lstSNMPTrapsReceived.Name = "lstSNMPTrapsReceived"
        Me.lstSNMPTrapsReceived.Size = New System.Drawing.Size(1061, 550)
        Me.lstSNMPTrapsReceived.TabIndex = 18
        Me.lstSNMPTrapsReceived.UseCompatibleStateImageBehavior = False
        Me.lstSNMPTrapsReceived.View = System.Windows.Forms.View.Details
        Me.ColumnHeader175.Text = "IP Address"
        Me.ColumnHeader175.Width = 91
        Me.ColumnHeader171.Text = "OID"
        Me.ColumnHeader171.Width = 186
        Me.ColumnHeader172.Text = "Trap OID"
        Me.ColumnHeader172.Width = 200
        Me.ColumnHeader173.Text = "Trap Value"
        Me.ColumnHeader173.Width = 216
        Me.ColumnHeader174.Text = "Record Time"
        Me.ColumnHeader174.Width = 138
        Me.ColumnHeader176.Text = "SNMP Version"
        Me.ColumnHeader176.Width = 81
        Me.Label109.BackColor = System.Drawing.SystemColors.Control
        Me.Label109.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label109.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.Location = New System.Drawing.Point(0, 0)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(1061, 24)
        Me.Label109.TabIndex = 20
        Me.Label109.Text = "Probe Received Simple Network Management Protocol Traps"
        Me.Label109.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Panel114.Controls.Add(Me.nudSNMPTrapsReceivedShowLast)
        Me.Panel114.Controls.Add(Me.Label110)
        Me.Panel114.Controls.Add(Me.btnSNMPTrapsReceivedRefresh)
        Me.Panel114.Controls.Add(Me.chkSNMPTrapsReceivedFilterDateRange)
        Me.Panel114.Controls.Add(Me.dtpSNMPTrapsReceivedDateTo)
        Me.Panel114.Controls.Add(Me.dtpSNMPTrapsReceivedDateFrom)
        Me.Panel114.Controls.Add(Me.Label108)
        Me.Panel114.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel114.Location = New System.Drawing.Point(0, 574)
        Me.Panel114.Name = "Panel114"
        Me.Panel114.Size = New System.Drawing.Size(1061, 33)
        Me.Panel114.TabIndex = 19
        Me.nudSNMPTrapsReceivedShowLast.Location = New System.Drawing.Point(550, 6)
        Me.nudSNMPTrapsReceivedShowLast.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudSNMPTrapsReceivedShowLast.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSNMPTrapsReceivedShowLast.Name = "nudSNMPTrapsReceivedShowLast"
        Me.nudSNMPTrapsReceivedShowLast.Size = New System.Drawing.Size(69, 21)
        Me.nudSNMPTrapsReceivedShowLast.TabIndex = 5
        Me.nudSNMPTrapsReceivedShowLast.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSNMPTrapsReceivedShowLast.Value = New Decimal(New Integer() {400, 0, 0, 0})
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(484, 9)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(60, 13)
        Me.Label110.TabIndex = 4
        Me.Label110.Text = "Show Last:"
        Me.btnSNMPTrapsReceivedRefresh.Location = New System.Drawing.Point(642, 5)
        Me.btnSNMPTrapsReceivedRefresh.Name = "btnSNMPTrapsReceivedRefresh"
        Me.btnSNMPTrapsReceivedRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnSNMPTrapsReceivedRefresh.TabIndex = 6
        Me.btnSNMPTrapsReceivedRefresh.Text = "Refresh"
        Me.btnSNMPTrapsReceivedRefresh.UseVisualStyleBackColor = True
        Me.chkSNMPTrapsReceivedFilterDateRange.AutoSize = True
        Me.chkSNMPTrapsReceivedFilterDateRange.Location = New System.Drawing.Point(9, 8)
        Me.chkSNMPTrapsReceivedFilterDateRange.Name = "chkSNMPTrapsReceivedFilterDateRange"
        Me.chkSNMPTrapsReceivedFilterDateRange.Size = New System.Drawing.Size(114, 17)
        Me.chkSNMPTrapsReceivedFilterDateRange.TabIndex = 0
        Me.chkSNMPTrapsReceivedFilterDateRange.Text = "Filter Date Range:"
        Me.chkSNMPTrapsReceivedFilterDateRange.UseVisualStyleBackColor = True
        Me.dtpSNMPTrapsReceivedDateTo.CustomFormat = "MM/dd/yyyy hh:mm:tt"
        Me.dtpSNMPTrapsReceivedDateTo.Enabled = False
        Me.dtpSNMPTrapsReceivedDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSNMPTrapsReceivedDateTo.Location = New System.Drawing.Point(321, 6)
        Me.dtpSNMPTrapsReceivedDateTo.Name = "dtpSNMPTrapsReceivedDateTo"
        Me.dtpSNMPTrapsReceivedDateTo.ShowUpDown = True
        Me.dtpSNMPTrapsReceivedDateTo.Size = New System.Drawing.Size(146, 21)
        Me.dtpSNMPTrapsReceivedDateTo.TabIndex = 3
        Me.dtpSNMPTrapsReceivedDateFrom.CustomFormat = "MM/dd/yyyy hh:mm:tt"
        Me.dtpSNMPTrapsReceivedDateFrom.Enabled = False
        Me.dtpSNMPTrapsReceivedDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSNMPTrapsReceivedDateFrom.Location = New System.Drawing.Point(129, 6)
        Me.dtpSNMPTrapsReceivedDateFrom.Name = "dtpSNMPTrapsReceivedDateFrom"
        Me.dtpSNMPTrapsReceivedDateFrom.ShowUpDown = True
        Me.dtpSNMPTrapsReceivedDateFrom.Size = New System.Drawing.Size(146, 21)
        Me.dtpSNMPTrapsReceivedDateFrom.TabIndex = 1
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(281, 9)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(34, 13)
        Me.Label108.TabIndex = 2
        Me.Label108.Text = " - to -"
        Me.tabProbeEvents.Controls.Add(Me.lstProbeEvents)
        Me.tabProbeEvents.Controls.Add(Me.Panel115)
        Me.tabProbeEvents.Controls.Add(Me.Label28)
        Me.tabProbeEvents.Location = New System.Drawing.Point(4, 22)
        Me.tabProbeEvents.Name = "tabProbeEvents"
        Me.tabProbeEvents.Size = New System.Drawing.Size(1061, 607)
        Me.tabProbeEvents.TabIndex = 4
        Me.tabProbeEvents.Text = "Probe Events"
        Me.tabProbeEvents.UseVisualStyleBackColor = True
        Me.lstProbeEvents.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvchEventLevelColor, Me.lvchEventLevel, Me.lvchEventMessage, Me.lvchEventTime})
        Me.lstProbeEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProbeEvents.FullRowSelect = True
        Me.lstProbeEvents.GridLines = True
        Me.lstProbeEvents.Location = New System.Drawing.Point(0, 24)
        Me.lstProbeEvents.Name = "lstProbeEvents"
        Me.lstProbeEvents.Size = New System.Drawing.Size(1061, 550)
        Me.lstProbeEvents.TabIndex = 6
        Me.lstProbeEvents.UseCompatibleStateImageBehavior = False
        Me.lstProbeEvents.View = System.Windows.Forms.View.Details
        Me.lvchEventLevelColor.Text = ""
        Me.lvchEventLevelColor.Width = 18
        Me.lvchEventLevel.Text = "Level"
        Me.lvchEventLevel.Width = 71
        Me.lvchEventMessage.Text = "Message"
        Me.lvchEventMessage.Width = 400
        Me.lvchEventTime.Text = "Time"
        Me.lvchEventTime.Width = 139
    End Sub

#End Region

End Class
