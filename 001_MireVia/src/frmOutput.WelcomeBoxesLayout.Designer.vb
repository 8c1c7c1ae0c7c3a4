Imports EvvaLin.mySQL
Imports System.Management
Imports System.Net.NetworkInformation
Imports EvvaLin.Classes
Imports EvvaLinCommon.Enums.Thread
Imports System.Environment

Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

#Region "Windows Controls"


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()


        Me.Panel41.Controls.Add(Me.Label126)
        Me.Panel41.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel41.Location = New System.Drawing.Point(3, 52)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel41.Size = New System.Drawing.Size(240, 18)
        Me.Panel41.TabIndex = 5
        '
        'txtMaintStartTime
        '
        Me.txtMaintStartTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMaintStartTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMaintStartTime.Location = New System.Drawing.Point(100, 2)
        Me.txtMaintStartTime.Name = "txtMaintStartTime"
        Me.txtMaintStartTime.ReadOnly = True
        Me.txtMaintStartTime.Size = New System.Drawing.Size(138, 13)
        Me.txtMaintStartTime.TabIndex = 3
        Me.txtMaintStartTime.TabStop = False
        Me.txtMaintStartTime.Text = "fdfsf"
        '
        'Label126
        '
        Me.Label126.ContextMenu = DAgentMnu
        Me.Label126.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label126.Location = New System.Drawing.Point(2, 2)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(98, 14)
        Me.Label126.TabIndex = 2
        Me.Label126.Tag = ""
        Me.Label126.Text = "Start Time"
        Me.Label126.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.txtMaintMode)
        Me.Panel43.Controls.Add(Me.Label127)
        Me.Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel43.Location = New System.Drawing.Point(3, 34)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel43.Size = New System.Drawing.Size(240, 18)
        Me.Panel43.TabIndex = 1
        '
        'txtMaintMode
        '
        Me.txtMaintMode.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMaintMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMaintMode.Location = New System.Drawing.Point(100, 2)
        Me.txtMaintMode.Name = "txtMaintMode"
        Me.txtMaintMode.ReadOnly = True
        Me.txtMaintMode.Size = New System.Drawing.Size(138, 13)
        Me.txtMaintMode.TabIndex = 1
        Me.txtMaintMode.TabStop = False
        '
        'Label127
        '
        Me.Label127.ContextMenu = DAgentMnu
        Me.Label127.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label127.Location = New System.Drawing.Point(2, 2)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(98, 14)
        Me.Label127.TabIndex = 0
        Me.Label127.Tag = ""
        Me.Label127.Text = "Mode"
        Me.Label127.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel63
        '
        Me.Panel63.Controls.Add(Me.txtMaintStatus)
        Me.Panel63.Controls.Add(Me.Label129)
        Me.Panel63.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel63.Location = New System.Drawing.Point(3, 16)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel63.Size = New System.Drawing.Size(240, 18)
        Me.Panel63.TabIndex = 8
        '
        'txtMaintStatus
        '
        Me.txtMaintStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMaintStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMaintStatus.Location = New System.Drawing.Point(100, 2)
        Me.txtMaintStatus.Name = "txtMaintStatus"
        Me.txtMaintStatus.ReadOnly = True
        Me.txtMaintStatus.Size = New System.Drawing.Size(138, 13)
        Me.txtMaintStatus.TabIndex = 3
        Me.txtMaintStatus.TabStop = False
        '
        'Label129
        '
        Me.Label129.ContextMenu = DAgentMnu
        Me.Label129.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label129.Location = New System.Drawing.Point(2, 2)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(98, 14)
        Me.Label129.TabIndex = 1
        Me.Label129.Tag = ""
        Me.Label129.Text = "Status"
        Me.Label129.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label147
        '
        Me.Label147.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label147.Location = New System.Drawing.Point(2, 483)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(246, 7)
        Me.Label147.TabIndex = 35
        '
        'boxServiceInfo
        '
        Me.boxServiceInfo.Controls.Add(Me.Panel8)
        Me.boxServiceInfo.Controls.Add(Me.pnlServiceVersion)
        Me.boxServiceInfo.Controls.Add(Me.Panel95)
        Me.boxServiceInfo.Controls.Add(Me.pnlLastContact)
        Me.boxServiceInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.boxServiceInfo.Location = New System.Drawing.Point(2, 390)
        Me.boxServiceInfo.Name = "boxServiceInfo"
        Me.boxServiceInfo.Size = New System.Drawing.Size(246, 93)
        Me.boxServiceInfo.TabIndex = 27
        Me.boxServiceInfo.TabStop = False
        Me.boxServiceInfo.Text = "Service Info"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txtWindowsUpdate)
        Me.Panel8.Controls.Add(Me.Label4)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(3, 69)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel8.Size = New System.Drawing.Size(240, 18)
        Me.Panel8.TabIndex = 16
        '
        'txtWindowsUpdate
        '
        Me.txtWindowsUpdate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtWindowsUpdate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWindowsUpdate.Location = New System.Drawing.Point(100, 2)
        Me.txtWindowsUpdate.Name = "txtWindowsUpdate"
        Me.txtWindowsUpdate.ReadOnly = True
        Me.txtWindowsUpdate.Size = New System.Drawing.Size(138, 13)
        Me.txtWindowsUpdate.TabIndex = 3
        Me.txtWindowsUpdate.TabStop = False
        '
        'Label4
        '
        Me.Label4.ContextMenu = DAgentMnu
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(2, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 14)
        Me.Label4.TabIndex = 2
        Me.Label4.Tag = "computers|computers.WindowsUpdate|DATE_ADD(Now(),INTERVAL -1 DAY)||Computers.Nam" &
    "e||4"
        Me.Label4.Text = "Windows Update"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlServiceVersion
        '
        Me.pnlServiceVersion.Controls.Add(Me.txtServiceVersion)
        Me.pnlServiceVersion.Controls.Add(Me.lblServiceVersion)
        Me.pnlServiceVersion.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlServiceVersion.Location = New System.Drawing.Point(3, 51)
        Me.pnlServiceVersion.Name = "pnlServiceVersion"
        Me.pnlServiceVersion.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlServiceVersion.Size = New System.Drawing.Size(240, 18)
        Me.pnlServiceVersion.TabIndex = 6
        '
        'txtServiceVersion
        '
        Me.txtServiceVersion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtServiceVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtServiceVersion.Location = New System.Drawing.Point(100, 2)
        Me.txtServiceVersion.Name = "txtServiceVersion"
        Me.txtServiceVersion.ReadOnly = True
        Me.txtServiceVersion.Size = New System.Drawing.Size(138, 13)
        Me.txtServiceVersion.TabIndex = 1
        Me.txtServiceVersion.TabStop = False
        '
        'lblServiceVersion
        '
        Me.lblServiceVersion.ContextMenu = DAgentMnu
        Me.lblServiceVersion.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblServiceVersion.Location = New System.Drawing.Point(2, 2)
        Me.lblServiceVersion.Name = "lblServiceVersion"
        Me.lblServiceVersion.Size = New System.Drawing.Size(98, 14)
        Me.lblServiceVersion.TabIndex = 5
        Me.lblServiceVersion.Tag = "computers|ServiceVersion|%RVF%||Computers.Name|txtServiceVersion|1"
        Me.lblServiceVersion.Text = "Agent Version"
        Me.lblServiceVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel95
        '
        Me.Panel95.Controls.Add(Me.LastHeartbeatTextBox)
        Me.Panel95.Controls.Add(Me.Label152)
        Me.Panel95.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel95.Location = New System.Drawing.Point(3, 34)
        Me.Panel95.Name = "Panel95"
        Me.Panel95.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel95.Size = New System.Drawing.Size(240, 17)
        Me.Panel95.TabIndex = 24
        '
        'LastHeartbeatTextBox
        '
        Me.LastHeartbeatTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LastHeartbeatTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LastHeartbeatTextBox.Location = New System.Drawing.Point(100, 2)
        Me.LastHeartbeatTextBox.Name = "LastHeartbeatTextBox"
        Me.LastHeartbeatTextBox.ReadOnly = True
        Me.LastHeartbeatTextBox.Size = New System.Drawing.Size(138, 13)
        Me.LastHeartbeatTextBox.TabIndex = 3
        Me.LastHeartbeatTextBox.TabStop = False
        '
        'Label152
        '
        Me.Label152.ContextMenu = DAgentMnu
        Me.Label152.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label152.Location = New System.Drawing.Point(2, 2)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(98, 13)
        Me.Label152.TabIndex = 2
        Me.Label152.Tag = "computers|Domain|%RVF%||Computers.Name|txtDomain|1"
        Me.Label152.Text = "Last Heartbeat"
        Me.Label152.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlLastContact
        '
        Me.pnlLastContact.Controls.Add(Me.txtLastContact)
        Me.pnlLastContact.Controls.Add(Me.lblLastContact)
        Me.pnlLastContact.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLastContact.Location = New System.Drawing.Point(3, 16)
        Me.pnlLastContact.Name = "pnlLastContact"
        Me.pnlLastContact.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlLastContact.Size = New System.Drawing.Size(240, 18)
        Me.pnlLastContact.TabIndex = 5
        '
        'txtLastContact
        '
        Me.txtLastContact.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLastContact.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLastContact.Location = New System.Drawing.Point(100, 2)
        Me.txtLastContact.Name = "txtLastContact"
        Me.txtLastContact.ReadOnly = True
        Me.txtLastContact.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLastContact.Size = New System.Drawing.Size(138, 13)
        Me.txtLastContact.TabIndex = 0
        Me.txtLastContact.TabStop = False
        '
        'lblLastContact
        '
        Me.lblLastContact.ContextMenu = DAgentMnu
        Me.lblLastContact.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLastContact.Location = New System.Drawing.Point(2, 2)
        Me.lblLastContact.Name = "lblLastContact"
        Me.lblLastContact.Size = New System.Drawing.Size(98, 14)
        Me.lblLastContact.TabIndex = 4
        Me.lblLastContact.Tag = "computers|LastContact|DATE_ADD(Now(),INTERVAL -10 MINUTE)||Computers.Name|txtLast" &
    "Contact|4"
        Me.lblLastContact.Text = "Last Contact"
        Me.lblLastContact.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label146
        '
        Me.Label146.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label146.Location = New System.Drawing.Point(2, 380)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(246, 10)
        Me.Label146.TabIndex = 34
        '
        'boxIPs
        '
        Me.boxIPs.Controls.Add(Me.Panel17)
        Me.boxIPs.Controls.Add(Me.Panel24)
        Me.boxIPs.Controls.Add(Me.Panel23)
        Me.boxIPs.Controls.Add(Me.Panel94)
        Me.boxIPs.Controls.Add(Me.pnlIPs_txts)
        Me.boxIPs.Controls.Add(Me.pnlIPs_lbls)
        Me.boxIPs.Dock = System.Windows.Forms.DockStyle.Top
        Me.boxIPs.Location = New System.Drawing.Point(2, 257)
        Me.boxIPs.Name = "boxIPs"
        Me.boxIPs.Size = New System.Drawing.Size(246, 123)
        Me.boxIPs.TabIndex = 5
        Me.boxIPs.TabStop = False
        Me.boxIPs.Text = "Network"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.txtBandwidth)
        Me.Panel17.Controls.Add(Me.Label90)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(3, 101)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel17.Size = New System.Drawing.Size(240, 17)
        Me.Panel17.TabIndex = 21
        '
        'txtBandwidth
        '
        Me.txtBandwidth.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBandwidth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBandwidth.Location = New System.Drawing.Point(100, 2)
        Me.txtBandwidth.Name = "txtBandwidth"
        Me.txtBandwidth.ReadOnly = True
        Me.txtBandwidth.Size = New System.Drawing.Size(138, 13)
        Me.txtBandwidth.TabIndex = 3
        Me.txtBandwidth.TabStop = False
        '
        'Label90
        '
        Me.Label90.ContextMenu = DAgentMnu
        Me.Label90.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label90.Location = New System.Drawing.Point(2, 2)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(98, 13)
        Me.Label90.TabIndex = 2
        Me.Label90.Tag = "computers|Domain|%RVF%||Computers.Name|txtDomain|1"
        Me.Label90.Text = "Speed to Server"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.txtDataIN)
        Me.Panel24.Controls.Add(Me.Label14)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(3, 84)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel24.Size = New System.Drawing.Size(240, 17)
        Me.Panel24.TabIndex = 20
        '
        'txtDataIN
        '
        Me.txtDataIN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDataIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDataIN.Location = New System.Drawing.Point(100, 2)
        Me.txtDataIN.Name = "txtDataIN"
        Me.txtDataIN.ReadOnly = True
        Me.txtDataIN.Size = New System.Drawing.Size(138, 13)
        Me.txtDataIN.TabIndex = 3
        Me.txtDataIN.TabStop = False
        '
        'Label14
        '
        Me.Label14.ContextMenu = DAgentMnu
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.Location = New System.Drawing.Point(2, 2)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(98, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Tag = "computers|Domain|%RVF%||Computers.Name|txtDomain|1"
        Me.Label14.Text = "Data Received"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txtDataOut)
        Me.Panel23.Controls.Add(Me.Label13)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(3, 67)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel23.Size = New System.Drawing.Size(240, 17)
        Me.Panel23.TabIndex = 19
        '
        'txtDataOut
        '
        Me.txtDataOut.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDataOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDataOut.Location = New System.Drawing.Point(100, 2)
        Me.txtDataOut.Name = "txtDataOut"
        Me.txtDataOut.ReadOnly = True
        Me.txtDataOut.Size = New System.Drawing.Size(138, 13)
        Me.txtDataOut.TabIndex = 3
        Me.txtDataOut.TabStop = False
        '
        'Label13
        '
        Me.Label13.ContextMenu = DAgentMnu
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label13.Location = New System.Drawing.Point(2, 2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 13)
        Me.Label13.TabIndex = 2
        Me.Label13.Tag = "computers|Domain|%RVF%||Computers.Name|txtDomain|1"
        Me.Label13.Text = "Data Sent"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel94
        '
        Me.Panel94.Controls.Add(Me.txtMAC)
        Me.Panel94.Controls.Add(Me.Label151)
        Me.Panel94.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel94.Location = New System.Drawing.Point(3, 50)
        Me.Panel94.Name = "Panel94"
        Me.Panel94.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel94.Size = New System.Drawing.Size(240, 17)
        Me.Panel94.TabIndex = 22
        '
        'txtMAC
        '
        Me.txtMAC.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMAC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMAC.Location = New System.Drawing.Point(100, 2)
        Me.txtMAC.Name = "txtMAC"
        Me.txtMAC.ReadOnly = True
        Me.txtMAC.Size = New System.Drawing.Size(138, 13)
        Me.txtMAC.TabIndex = 3
        Me.txtMAC.TabStop = False
        '
        'Label151
        '
        Me.Label151.ContextMenu = DAgentMnu
        Me.Label151.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label151.Location = New System.Drawing.Point(2, 2)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(98, 13)
        Me.Label151.TabIndex = 2
        Me.Label151.Tag = ""
        Me.Label151.Text = "MAC Address"
        Me.Label151.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlIPs_txts
        '
        Me.pnlIPs_txts.Controls.Add(Me.txtRouterAddress)
        Me.pnlIPs_txts.Controls.Add(Me.lblRouterAddress)
        Me.pnlIPs_txts.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIPs_txts.Location = New System.Drawing.Point(3, 33)
        Me.pnlIPs_txts.Name = "pnlIPs_txts"
        Me.pnlIPs_txts.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlIPs_txts.Size = New System.Drawing.Size(240, 17)
        Me.pnlIPs_txts.TabIndex = 1
        '
        'txtRouterAddress
        '
        Me.txtRouterAddress.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRouterAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRouterAddress.Location = New System.Drawing.Point(100, 2)
        Me.txtRouterAddress.Name = "txtRouterAddress"
        Me.txtRouterAddress.ReadOnly = True
        Me.txtRouterAddress.Size = New System.Drawing.Size(138, 13)
        Me.txtRouterAddress.TabIndex = 0
        Me.txtRouterAddress.TabStop = False
        Me.txtRouterAddress.Text = "255.255.255.255"
        '
        'lblRouterAddress
        '
        Me.lblRouterAddress.ContextMenu = DAgentMnu
        Me.lblRouterAddress.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblRouterAddress.Location = New System.Drawing.Point(2, 2)
        Me.lblRouterAddress.Name = "lblRouterAddress"
        Me.lblRouterAddress.Size = New System.Drawing.Size(98, 13)
        Me.lblRouterAddress.TabIndex = 4
        Me.lblRouterAddress.Tag = "computers|RouterAddress|%RVF%||Computers.Name|txtRouterAddress|1"
        Me.lblRouterAddress.Text = "Router Address"
        Me.lblRouterAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlIPs_lbls
        '
        Me.pnlIPs_lbls.Controls.Add(Me.txtLocalAddress)
        Me.pnlIPs_lbls.Controls.Add(Me.lblLocalAddress)
        Me.pnlIPs_lbls.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIPs_lbls.Location = New System.Drawing.Point(3, 16)
        Me.pnlIPs_lbls.Name = "pnlIPs_lbls"
        Me.pnlIPs_lbls.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlIPs_lbls.Size = New System.Drawing.Size(240, 17)
        Me.pnlIPs_lbls.TabIndex = 0
        '
        'txtLocalAddress
        '
        Me.txtLocalAddress.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLocalAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLocalAddress.Location = New System.Drawing.Point(100, 2)
        Me.txtLocalAddress.Name = "txtLocalAddress"
        Me.txtLocalAddress.ReadOnly = True
        Me.txtLocalAddress.Size = New System.Drawing.Size(138, 13)
        Me.txtLocalAddress.TabIndex = 0
        Me.txtLocalAddress.TabStop = False
        Me.txtLocalAddress.Text = "255.255.255.255"
        '
        'lblLocalAddress
        '
        Me.lblLocalAddress.ContextMenu = DAgentMnu
        Me.lblLocalAddress.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLocalAddress.Location = New System.Drawing.Point(2, 2)
        Me.lblLocalAddress.Name = "lblLocalAddress"
        Me.lblLocalAddress.Size = New System.Drawing.Size(98, 13)
        Me.lblLocalAddress.TabIndex = 4
        Me.lblLocalAddress.Tag = "computers|LocalAddress|%RVF%||Computers.Name|txtLocalAddress|1"
        Me.lblLocalAddress.Text = "Local Address"
        Me.lblLocalAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label145
        '
        Me.Label145.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label145.Location = New System.Drawing.Point(2, 254)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(246, 3)
        Me.Label145.TabIndex = 33
        '
        'Label140
        '
        Me.Label140.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label140.Location = New System.Drawing.Point(2, 251)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(246, 3)
        Me.Label140.TabIndex = 30
        '
        'boxLogin
        '
        Me.boxLogin.BackColor = System.Drawing.Color.Gray
        Me.boxLogin.Controls.Add(Me.Panel26)
        Me.boxLogin.Controls.Add(Me.pnlStartup)
        Me.boxLogin.Controls.Add(Me.Panel22)
        Me.boxLogin.Controls.Add(Me.Panel97)
        Me.boxLogin.Controls.Add(Me.Panel20)
        Me.boxLogin.Controls.Add(Me.pnlUser)
        Me.boxLogin.Controls.Add(Me.pnlDomain)
        Me.boxLogin.Controls.Add(Me.pnlName)
        Me.boxLogin.Dock = System.Windows.Forms.DockStyle.Top
        Me.boxLogin.Location = New System.Drawing.Point(2, 80)
        Me.boxLogin.Name = "boxLogin"
        Me.boxLogin.Size = New System.Drawing.Size(246, 171)
        Me.boxLogin.TabIndex = 14
        Me.boxLogin.TabStop = False
        Me.boxLogin.Text = "PC Login Info"
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.txtTempFiles)
        Me.Panel26.Controls.Add(Me.Label16)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(3, 149)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel26.Size = New System.Drawing.Size(240, 18)
        Me.Panel26.TabIndex = 17
        '
        'txtTempFiles
        '
        Me.txtTempFiles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTempFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTempFiles.Location = New System.Drawing.Point(100, 2)
        Me.txtTempFiles.Name = "txtTempFiles"
        Me.txtTempFiles.ReadOnly = True
        Me.txtTempFiles.Size = New System.Drawing.Size(138, 13)
        Me.txtTempFiles.TabIndex = 3
        Me.txtTempFiles.TabStop = False
        '
        'Label16
        '
        Me.Label16.ContextMenu = DAgentMnu
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(2, 2)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(98, 14)
        Me.Label16.TabIndex = 2
        Me.Label16.Tag = "computers|Domain|%RVF%||Computers.Name|txtDomain|1"
        Me.Label16.Text = "Temp Files"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlStartup
        '
        Me.pnlStartup.Controls.Add(Me.txtLastStartup)
        Me.pnlStartup.Controls.Add(Me.Label134)
        Me.pnlStartup.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStartup.Location = New System.Drawing.Point(3, 131)
        Me.pnlStartup.Name = "pnlStartup"
        Me.pnlStartup.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlStartup.Size = New System.Drawing.Size(240, 18)
        Me.pnlStartup.TabIndex = 18
        '
        'txtLastStartup
        '
        Me.txtLastStartup.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLastStartup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLastStartup.Location = New System.Drawing.Point(100, 2)
        Me.txtLastStartup.Name = "txtLastStartup"
        Me.txtLastStartup.ReadOnly = True
        Me.txtLastStartup.Size = New System.Drawing.Size(138, 13)
        Me.txtLastStartup.TabIndex = 3
        Me.txtLastStartup.TabStop = False
        '
        'Label134
        '
        Me.Label134.ContextMenu = DAgentMnu
        Me.Label134.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label134.Location = New System.Drawing.Point(2, 2)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(98, 14)
        Me.Label134.TabIndex = 2
        Me.Label134.Tag = "computers|Domain|%RVF%||Computers.Name|txtDomain|1"
        Me.Label134.Text = "Last Startup"
        Me.Label134.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.txtUptime)
        Me.Panel22.Controls.Add(Me.Label12)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(3, 113)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel22.Size = New System.Drawing.Size(240, 18)
        Me.Panel22.TabIndex = 16
        '
        'txtUptime
        '
        Me.txtUptime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtUptime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUptime.Location = New System.Drawing.Point(100, 2)
        Me.txtUptime.Name = "txtUptime"
        Me.txtUptime.ReadOnly = True
        Me.txtUptime.Size = New System.Drawing.Size(138, 13)
        Me.txtUptime.TabIndex = 3
        Me.txtUptime.TabStop = False
        '
        'Label12
        '
        Me.Label12.ContextMenu = DAgentMnu
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Location = New System.Drawing.Point(2, 2)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(98, 14)
        Me.Label12.TabIndex = 2
        Me.Label12.Tag = "computers|Domain|%RVF%||Computers.Name|txtDomain|1"
        Me.Label12.Text = "Uptime"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel97
        '
        Me.Panel97.Controls.Add(Me.txtLastLogin)
        Me.Panel97.Controls.Add(Me.Label95)
        Me.Panel97.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel97.Location = New System.Drawing.Point(3, 95)
        Me.Panel97.Name = "Panel97"
        Me.Panel97.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel97.Size = New System.Drawing.Size(240, 18)
        Me.Panel97.TabIndex = 16
        '
        'txtLastLogin
        '
        Me.txtLastLogin.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLastLogin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLastLogin.Location = New System.Drawing.Point(100, 2)
        Me.txtLastLogin.Name = "txtLastLogin"
        Me.txtLastLogin.ReadOnly = True
        Me.txtLastLogin.Size = New System.Drawing.Size(138, 13)
        Me.txtLastLogin.TabIndex = 3
        Me.txtLastLogin.TabStop = False
        '
        'Label95
        '
        Me.Label95.ContextMenu = DAgentMnu
        Me.Label95.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label95.Location = New System.Drawing.Point(2, 2)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(98, 14)
        Me.Label95.TabIndex = 2
        Me.Label95.Tag = "computers|Domain|%RVF%||Computers.Name|txtDomain|1"
        Me.Label95.Text = "Last login"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.txtUserIdle)
        Me.Panel20.Controls.Add(Me.Label137)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(3, 77)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel20.Size = New System.Drawing.Size(240, 18)
        Me.Panel20.TabIndex = 19
        '
        'txtUserIdle
        '
        Me.txtUserIdle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtUserIdle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUserIdle.Location = New System.Drawing.Point(100, 2)
        Me.txtUserIdle.Name = "txtUserIdle"
        Me.txtUserIdle.ReadOnly = True
        Me.txtUserIdle.Size = New System.Drawing.Size(138, 13)
        Me.txtUserIdle.TabIndex = 3
        Me.txtUserIdle.TabStop = False
        '
        'Label137
        '
        Me.Label137.ContextMenu = DAgentMnu
        Me.Label137.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label137.Location = New System.Drawing.Point(2, 2)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(98, 14)
        Me.Label137.TabIndex = 2
        Me.Label137.Tag = ""
        Me.Label137.Text = "User Idle Time"
        Me.Label137.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlUser
        '
        Me.pnlUser.Controls.Add(Me.cbxUserName)
        Me.pnlUser.Controls.Add(Me.cbxSSNo)
        Me.pnlUser.Controls.Add(Me.lblUserName)
        Me.pnlUser.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUser.Location = New System.Drawing.Point(3, 52)
        Me.pnlUser.Name = "pnlUser"
        Me.pnlUser.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlUser.Size = New System.Drawing.Size(240, 25)
        Me.pnlUser.TabIndex = 15
        '
        'cbxUserName
        '
        Me.cbxUserName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxUserName.IntegralHeight = False
        Me.cbxUserName.ItemHeight = 13
        Me.cbxUserName.Location = New System.Drawing.Point(100, 2)
        Me.cbxUserName.Name = "cbxUserName"
        Me.cbxUserName.Size = New System.Drawing.Size(95, 21)
        Me.cbxUserName.TabIndex = 4
        '
        'cbxSSNo
        '
        Me.cbxSSNo.DisplayMember = "0"
        Me.cbxSSNo.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbxSSNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSSNo.IntegralHeight = False
        Me.cbxSSNo.ItemHeight = 13
        Me.cbxSSNo.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.cbxSSNo.Location = New System.Drawing.Point(195, 2)
        Me.cbxSSNo.Name = "cbxSSNo"
        Me.cbxSSNo.Size = New System.Drawing.Size(43, 21)
        Me.cbxSSNo.TabIndex = 5
        '
        'lblUserName
        '
        Me.lblUserName.ContextMenu = DAgentMnu
        Me.lblUserName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblUserName.Location = New System.Drawing.Point(2, 2)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(98, 21)
        Me.lblUserName.TabIndex = 4
        Me.lblUserName.Tag = "computers|Username|||Computers.Name||1"
        Me.lblUserName.Text = "User"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlDomain
        '
        Me.pnlDomain.Controls.Add(Me.txtDomain)
        Me.pnlDomain.Controls.Add(Me.lblDomain)
        Me.pnlDomain.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDomain.Location = New System.Drawing.Point(3, 34)
        Me.pnlDomain.Name = "pnlDomain"
        Me.pnlDomain.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlDomain.Size = New System.Drawing.Size(240, 18)
        Me.pnlDomain.TabIndex = 15
        '
        'txtDomain
        '
        Me.txtDomain.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDomain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDomain.Location = New System.Drawing.Point(100, 2)
        Me.txtDomain.Name = "txtDomain"
        Me.txtDomain.ReadOnly = True
        Me.txtDomain.Size = New System.Drawing.Size(138, 13)
        Me.txtDomain.TabIndex = 3
        Me.txtDomain.TabStop = False
        '
        'lblDomain
        '
        Me.lblDomain.ContextMenu = DAgentMnu
        Me.lblDomain.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDomain.Location = New System.Drawing.Point(2, 2)
        Me.lblDomain.Name = "lblDomain"
        Me.lblDomain.Size = New System.Drawing.Size(98, 14)
        Me.lblDomain.TabIndex = 2
        Me.lblDomain.Tag = "computers|Domain|%RVF%||Computers.Name|txtDomain|1"
        Me.lblDomain.Text = "Domain"
        Me.lblDomain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlName
        '
        Me.pnlName.Controls.Add(Me.txtName)
        Me.pnlName.Controls.Add(Me.lblName)
        Me.pnlName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlName.Location = New System.Drawing.Point(3, 16)
        Me.pnlName.Name = "pnlName"
        Me.pnlName.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlName.Size = New System.Drawing.Size(240, 18)
        Me.pnlName.TabIndex = 15
        '
        'txtName
        '
        Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(100, 2)
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(138, 13)
        Me.txtName.TabIndex = 1
        Me.txtName.TabStop = False
        '
        'lblName
        '
        Me.lblName.ContextMenu = DAgentMnu
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblName.Location = New System.Drawing.Point(2, 2)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(98, 14)
        Me.lblName.TabIndex = 0
        Me.lblName.Tag = "computers|Name|%RVF%||Computers.Name|txtName|1"
        Me.lblName.Text = "Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label144
        '
        Me.Label144.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label144.Location = New System.Drawing.Point(2, 77)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(246, 3)
        Me.Label144.TabIndex = 32
        '
        'Label143
        '
        Me.Label143.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label143.Location = New System.Drawing.Point(2, 74)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(246, 3)
        Me.Label143.TabIndex = 31
        '
        'boxVirusScanner
        '
        Me.boxVirusScanner.Controls.Add(Me.Panel113)
        Me.boxVirusScanner.Controls.Add(Me.pnlVirusScanner)
        Me.boxVirusScanner.Controls.Add(Me.IND_VirusScanner)
        Me.boxVirusScanner.Dock = System.Windows.Forms.DockStyle.Top
        Me.boxVirusScanner.Location = New System.Drawing.Point(2, 2)
        Me.boxVirusScanner.Name = "boxVirusScanner"
        Me.boxVirusScanner.Size = New System.Drawing.Size(246, 72)
        Me.boxVirusScanner.TabIndex = 28
        Me.boxVirusScanner.TabStop = False
        Me.boxVirusScanner.Text = "Virus Scanner"
        '
        'Panel113
        '
        Me.Panel113.Controls.Add(Me.txtVirusScannerDate)
        Me.Panel113.Controls.Add(Me.lblVirusScannerDate)
        Me.Panel113.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel113.Location = New System.Drawing.Point(3, 52)
        Me.Panel113.Name = "Panel113"
        Me.Panel113.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel113.Size = New System.Drawing.Size(240, 18)
        Me.Panel113.TabIndex = 5
        '
        'txtVirusScannerDate
        '
        Me.txtVirusScannerDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtVirusScannerDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVirusScannerDate.Location = New System.Drawing.Point(100, 2)
        Me.txtVirusScannerDate.Name = "txtVirusScannerDate"
        Me.txtVirusScannerDate.ReadOnly = True
        Me.txtVirusScannerDate.Size = New System.Drawing.Size(138, 13)
        Me.txtVirusScannerDate.TabIndex = 3
        Me.txtVirusScannerDate.TabStop = False
        '
        'lblVirusScannerDate
        '
        Me.lblVirusScannerDate.ContextMenu = DAgentMnu
        Me.lblVirusScannerDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblVirusScannerDate.Location = New System.Drawing.Point(2, 2)
        Me.lblVirusScannerDate.Name = "lblVirusScannerDate"
        Me.lblVirusScannerDate.Size = New System.Drawing.Size(98, 14)
        Me.lblVirusScannerDate.TabIndex = 2
        Me.lblVirusScannerDate.Tag = "computers|STR_TO_DATE(Computers.VirusDefs,'%Y%m%d')|DATE_ADD(Now(),INTERVAL -7 D" &
    "AY)|LENGTH(Computers.VirusDefs) >7 |Computers.Name||1"
        Me.lblVirusScannerDate.Text = "Definition Date"
        Me.lblVirusScannerDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlVirusScanner
        '
        Me.pnlVirusScanner.Controls.Add(Me.txtVirusScanner)
        Me.pnlVirusScanner.Controls.Add(Me.lblVirusScanner)
        Me.pnlVirusScanner.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVirusScanner.Location = New System.Drawing.Point(3, 34)
        Me.pnlVirusScanner.Name = "pnlVirusScanner"
        Me.pnlVirusScanner.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlVirusScanner.Size = New System.Drawing.Size(240, 18)
        Me.pnlVirusScanner.TabIndex = 1
        '
        'txtVirusScanner
        '
        Me.txtVirusScanner.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtVirusScanner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVirusScanner.Location = New System.Drawing.Point(100, 2)
        Me.txtVirusScanner.Name = "txtVirusScanner"
        Me.txtVirusScanner.ReadOnly = True
        Me.txtVirusScanner.Size = New System.Drawing.Size(138, 13)
        Me.txtVirusScanner.TabIndex = 1
        Me.txtVirusScanner.TabStop = False
        '
        'lblVirusScanner
        '
        Me.lblVirusScanner.ContextMenu = DAgentMnu
        Me.lblVirusScanner.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblVirusScanner.Location = New System.Drawing.Point(2, 2)
        Me.lblVirusScanner.Name = "lblVirusScanner"
        Me.lblVirusScanner.Size = New System.Drawing.Size(98, 14)
        Me.lblVirusScanner.TabIndex = 0
        Me.lblVirusScanner.Tag = "computers|VirusScanner|0||Computers.Name|txtVirusScanner|1"
        Me.lblVirusScanner.Text = "Virus Scanner"
        Me.lblVirusScanner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter42
        '
        Me.Splitter42.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter42.Location = New System.Drawing.Point(766, 0)
        Me.Splitter42.Name = "Splitter42"
        Me.Splitter42.Size = New System.Drawing.Size(3, 633)
        Me.Splitter42.TabIndex = 21
        Me.Splitter42.TabStop = False
        '
        'pnlWelcome_Right
        '
        Me.pnlWelcome_Right.Controls.Add(Me.gbxAlerts)
        Me.pnlWelcome_Right.Controls.Add(Me.Label149)
        Me.pnlWelcome_Right.Controls.Add(Me.boxOS)
        Me.pnlWelcome_Right.Controls.Add(Me.Label148)
        Me.pnlWelcome_Right.Controls.Add(Me.boxFlags)
        Me.pnlWelcome_Right.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlWelcome_Right.Location = New System.Drawing.Point(769, 0)
        Me.pnlWelcome_Right.MinimumSize = New System.Drawing.Size(300, 0)
        Me.pnlWelcome_Right.Name = "pnlWelcome_Right"
        Me.pnlWelcome_Right.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlWelcome_Right.Size = New System.Drawing.Size(300, 633)
        Me.pnlWelcome_Right.TabIndex = 17
        '
        'gbxAlerts
        '
        Me.gbxAlerts.Controls.Add(Me.pnlAlerts)
        Me.gbxAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxAlerts.Location = New System.Drawing.Point(2, 330)
        Me.gbxAlerts.Name = "gbxAlerts"
        Me.gbxAlerts.Size = New System.Drawing.Size(296, 301)
        Me.gbxAlerts.TabIndex = 16
        Me.gbxAlerts.TabStop = False
        Me.gbxAlerts.Text = "Alerts"
        '
        'pnlAlerts
        '
        Me.pnlAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAlerts.Location = New System.Drawing.Point(3, 16)
        Me.pnlAlerts.Name = "pnlAlerts"
        Me.pnlAlerts.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlAlerts.Size = New System.Drawing.Size(290, 282)
        Me.pnlAlerts.TabIndex = 0
        '
        'Label149
        '
        Me.Label149.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label149.Location = New System.Drawing.Point(2, 327)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(296, 3)
        Me.Label149.TabIndex = 32
        '
        'boxOS
        '
        Me.boxOS.BackColor = System.Drawing.Color.Gray
        Me.boxOS.Controls.Add(Me.Panel107)
        Me.boxOS.Dock = System.Windows.Forms.DockStyle.Top
        Me.boxOS.Location = New System.Drawing.Point(2, 97)
        Me.boxOS.Name = "boxOS"
        Me.boxOS.Size = New System.Drawing.Size(296, 230)
        Me.boxOS.TabIndex = 27
        Me.boxOS.TabStop = False
        Me.boxOS.Text = "Os/Bios"
        '
        'Panel107
        '
        Me.Panel107.AutoScroll = True
        Me.Panel107.Controls.Add(Me.pnpPowerProfile)
        Me.Panel107.Controls.Add(Me.pnlVistaScore)
        Me.Panel107.Controls.Add(Me.Panel105)
        Me.Panel107.Controls.Add(Me.Panel100)
        Me.Panel107.Controls.Add(Me.Panel99)
        Me.Panel107.Controls.Add(Me.Panel96)
        Me.Panel107.Controls.Add(Me.Panel102)
        Me.Panel107.Controls.Add(Me.Panel103)
        Me.Panel107.Controls.Add(Me.Panel106)
        Me.Panel107.Controls.Add(Me.Panel104)
        Me.Panel107.Controls.Add(Me.Panel101)
        Me.Panel107.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel107.Location = New System.Drawing.Point(3, 16)
        Me.Panel107.Name = "Panel107"
        Me.Panel107.Size = New System.Drawing.Size(290, 211)
        Me.Panel107.TabIndex = 9
        '
        'pnpPowerProfile
        '
        Me.pnpPowerProfile.Controls.Add(Me.cbxPowerProfile)
        Me.pnpPowerProfile.Controls.Add(Me.Label142)
        Me.pnpPowerProfile.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnpPowerProfile.Location = New System.Drawing.Point(0, 178)
        Me.pnpPowerProfile.Name = "pnpPowerProfile"
        Me.pnpPowerProfile.Padding = New System.Windows.Forms.Padding(2)
        Me.pnpPowerProfile.Size = New System.Drawing.Size(290, 28)
        Me.pnpPowerProfile.TabIndex = 10
        '
        'cbxPowerProfile
        '
        Me.cbxPowerProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPowerProfile.FormattingEnabled = True
        Me.cbxPowerProfile.Location = New System.Drawing.Point(100, 2)
        Me.cbxPowerProfile.Name = "cbxPowerProfile"
        Me.cbxPowerProfile.Size = New System.Drawing.Size(188, 21)
        Me.cbxPowerProfile.TabIndex = 3
        '
        'Label142
        '
        Me.Label142.ContextMenu = DAgentMnu
        Me.Label142.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label142.Location = New System.Drawing.Point(2, 2)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(98, 24)
        Me.Label142.TabIndex = 2
        Me.Label142.Tag = ""
        Me.Label142.Text = "Power Profile"
        Me.Label142.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlVistaScore
        '
        Me.pnlVistaScore.Controls.Add(Me.txtVistaScore)
        Me.pnlVistaScore.Controls.Add(Me.Label141)
        Me.pnlVistaScore.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVistaScore.Location = New System.Drawing.Point(0, 161)
        Me.pnlVistaScore.Name = "pnlVistaScore"
        Me.pnlVistaScore.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlVistaScore.Size = New System.Drawing.Size(290, 17)
        Me.pnlVistaScore.TabIndex = 9
        '
        'txtVistaScore
        '
        Me.txtVistaScore.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtVistaScore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVistaScore.Location = New System.Drawing.Point(100, 2)
        Me.txtVistaScore.Name = "txtVistaScore"
        Me.txtVistaScore.ReadOnly = True
        Me.txtVistaScore.Size = New System.Drawing.Size(188, 13)
        Me.txtVistaScore.TabIndex = 3
        Me.txtVistaScore.TabStop = False
        '
        'Label141
        '
        Me.Label141.ContextMenu = DAgentMnu
        Me.Label141.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label141.Location = New System.Drawing.Point(2, 2)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(98, 13)
        Me.Label141.TabIndex = 2
        Me.Label141.Tag = ""
        Me.Label141.Text = "Performance Score"
        Me.Label141.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel105
        '
        Me.Panel105.Controls.Add(Me.txtTimeZone)
        Me.Panel105.Controls.Add(Me.lblTimeZone)
        Me.Panel105.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel105.Location = New System.Drawing.Point(0, 144)
        Me.Panel105.Name = "Panel105"
        Me.Panel105.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel105.Size = New System.Drawing.Size(290, 17)
        Me.Panel105.TabIndex = 7
        '
        'txtTimeZone
        '
        Me.txtTimeZone.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTimeZone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTimeZone.Location = New System.Drawing.Point(100, 2)
        Me.txtTimeZone.Name = "txtTimeZone"
        Me.txtTimeZone.ReadOnly = True
        Me.txtTimeZone.Size = New System.Drawing.Size(188, 13)
        Me.txtTimeZone.TabIndex = 3
        Me.txtTimeZone.TabStop = False
        '
        'lblTimeZone
        '
        Me.lblTimeZone.ContextMenu = DAgentMnu
        Me.lblTimeZone.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTimeZone.Location = New System.Drawing.Point(2, 2)
        Me.lblTimeZone.Name = "lblTimeZone"
        Me.lblTimeZone.Size = New System.Drawing.Size(98, 13)
        Me.lblTimeZone.TabIndex = 2
        Me.lblTimeZone.Tag = "computers|TimeZone|%RVF%||Computers.Name|txtOS|1"
        Me.lblTimeZone.Text = "TimeZone"
        Me.lblTimeZone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel100
        '
        Me.Panel100.Controls.Add(Me.txtWinDir)
        Me.Panel100.Controls.Add(Me.lblWinDir)
        Me.Panel100.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel100.Location = New System.Drawing.Point(0, 127)
        Me.Panel100.Name = "Panel100"
        Me.Panel100.Padding = New System.Windows.Forms.Padding(2)
    End Sub
#End Region

End Class
