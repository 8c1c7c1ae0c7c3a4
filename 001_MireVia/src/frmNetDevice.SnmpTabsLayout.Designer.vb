Partial Public Class frmNetDevice
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNetDevice))
        '
        'Label23
        '
        Label23.Tag = "computers|ServiceVersion|%RVF%||Computers.Name|txtServiceVersion|1"
        Label23.Text = "Last Inventory"
        Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label67
        '
        Label67.Dock = System.Windows.Forms.DockStyle.Top
        Label67.Location = New System.Drawing.Point(0, 205)
        Label67.Name = "Label67"
        Label67.Size = New System.Drawing.Size(558, 13)
        Label67.TabIndex = 38
        '
        'gbMainNetwork
        '
        gbMainNetwork.Controls.Add(Panel6)
        gbMainNetwork.Dock = System.Windows.Forms.DockStyle.Top
        gbMainNetwork.FlatStyle = System.Windows.Forms.FlatStyle.System
        gbMainNetwork.Location = New System.Drawing.Point(0, 90)
        gbMainNetwork.Name = "gbMainNetwork"
        gbMainNetwork.Size = New System.Drawing.Size(558, 115)
        gbMainNetwork.TabIndex = 6
        gbMainNetwork.TabStop = False
        gbMainNetwork.Text = "Network"
        '
        'Panel6
        '
        Panel6.Controls.Add(Panel8)
        Panel6.Controls.Add(Panel13)
        Panel6.Controls.Add(Panel24)
        Panel6.Controls.Add(Panel23)
        Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Panel6.Location = New System.Drawing.Point(3, 17)
        Panel6.Name = "Panel6"
        Panel6.Padding = New System.Windows.Forms.Padding(5)
        Panel6.Size = New System.Drawing.Size(552, 95)
        Panel6.TabIndex = 0
        '
        'Panel8
        '
        Panel8.Controls.Add(Panel18)
        Panel8.Controls.Add(Panel17)
        Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Panel8.Location = New System.Drawing.Point(5, 56)
        Panel8.Name = "Panel8"
        Panel8.Size = New System.Drawing.Size(542, 38)
        Panel8.TabIndex = 29
        '
        'Panel18
        '
        Panel18.Controls.Add(chkSync)
        Panel18.Controls.Add(Panel9)
        Panel18.Dock = System.Windows.Forms.DockStyle.Fill
        Panel18.Location = New System.Drawing.Point(121, 0)
        Panel18.Name = "Panel18"
        Panel18.Size = New System.Drawing.Size(421, 38)
        Panel18.TabIndex = 6
        '
        'chkSync
        '
        chkSync.Dock = System.Windows.Forms.DockStyle.Top
        chkSync.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkSync.Location = New System.Drawing.Point(0, 21)
        chkSync.Name = "chkSync"
        chkSync.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        chkSync.Size = New System.Drawing.Size(421, 18)
        chkSync.TabIndex = 6
        chkSync.Text = "External Sync Flag"
        '
        'Panel9
        '
        Panel9.Controls.Add(cbxMonitorInterface)
        Panel9.Controls.Add(Label8)
        Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Panel9.Location = New System.Drawing.Point(0, 0)
        Panel9.Name = "Panel9"
        Panel9.Size = New System.Drawing.Size(421, 21)
        Panel9.TabIndex = 5
        '
        'cbxMonitorInterface
        '
        cbxMonitorInterface.Dock = System.Windows.Forms.DockStyle.Fill
        cbxMonitorInterface.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", ""})
        cbxMonitorInterface.Location = New System.Drawing.Point(102, 0)
        cbxMonitorInterface.Name = "cbxMonitorInterface"
        cbxMonitorInterface.Size = New System.Drawing.Size(319, 21)
        cbxMonitorInterface.TabIndex = 5
        '
        'Label8
        '
        Label8.Dock = System.Windows.Forms.DockStyle.Left
        Label8.Location = New System.Drawing.Point(0, 0)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(102, 21)
        Label8.TabIndex = 0
        Label8.Text = "Monitor Interface"
        Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel17
        '
        Panel17.Controls.Add(chkDynamic)
        Panel17.Controls.Add(chkSNMP)
        Panel17.Dock = System.Windows.Forms.DockStyle.Left
        Panel17.Location = New System.Drawing.Point(0, 0)
        Panel17.Name = "Panel17"
        Panel17.Size = New System.Drawing.Size(121, 38)
        Panel17.TabIndex = 0
        '
        'chkDynamic
        '
        chkDynamic.Dock = System.Windows.Forms.DockStyle.Top
        chkDynamic.Enabled = False
        chkDynamic.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        chkDynamic.Location = New System.Drawing.Point(0, 18)
        chkDynamic.Name = "chkDynamic"
        chkDynamic.Size = New System.Drawing.Size(121, 18)
        chkDynamic.TabIndex = 4
        chkDynamic.Text = "Dynamic IP"
        chkDynamic.Visible = False
        '
        'chkSNMP
        '
        chkSNMP.Dock = System.Windows.Forms.DockStyle.Top
        chkSNMP.Enabled = False
        chkSNMP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        chkSNMP.Location = New System.Drawing.Point(0, 0)
        chkSNMP.Name = "chkSNMP"
        chkSNMP.Size = New System.Drawing.Size(121, 18)
        chkSNMP.TabIndex = 3
        chkSNMP.Text = "SNMP Support"
        chkSNMP.Visible = False
        '
        'Panel13
        '
        Panel13.Controls.Add(txtInterfaces)
        Panel13.Controls.Add(Label15)
        Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Panel13.Location = New System.Drawing.Point(5, 39)
        Panel13.Name = "Panel13"
        Panel13.Padding = New System.Windows.Forms.Padding(2)
        Panel13.Size = New System.Drawing.Size(542, 17)
        Panel13.TabIndex = 22
        '
        'txtInterfaces
        '
        txtInterfaces.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtInterfaces.Dock = System.Windows.Forms.DockStyle.Fill
        txtInterfaces.Location = New System.Drawing.Point(92, 2)
        txtInterfaces.Name = "txtInterfaces"
        txtInterfaces.ReadOnly = True
        txtInterfaces.Size = New System.Drawing.Size(448, 14)
        txtInterfaces.TabIndex = 2
        txtInterfaces.TabStop = False
        '
        'Label15
        '
        Label15.Dock = System.Windows.Forms.DockStyle.Left
        Label15.Location = New System.Drawing.Point(2, 2)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(90, 13)
        Label15.TabIndex = 2
        Label15.Tag = "computers|Domain|%RVF%||Computers.Name|txtDomain|1"
        Label15.Text = "Interfaces"
        Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel24
        '
        Panel24.Controls.Add(txtDataIN)
        Panel24.Controls.Add(Label14)
        Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Panel24.Location = New System.Drawing.Point(5, 22)
        Panel24.Name = "Panel24"
        Panel24.Padding = New System.Windows.Forms.Padding(2)
        Panel24.Size = New System.Drawing.Size(542, 17)
        Panel24.TabIndex = 20
        '
        'txtDataIN
        '
        txtDataIN.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtDataIN.Dock = System.Windows.Forms.DockStyle.Fill
        txtDataIN.Location = New System.Drawing.Point(92, 2)
        txtDataIN.Name = "txtDataIN"
        txtDataIN.ReadOnly = True
        txtDataIN.Size = New System.Drawing.Size(448, 14)
        txtDataIN.TabIndex = 1
        txtDataIN.TabStop = False
        '
        'Label14
        '
        Label14.Dock = System.Windows.Forms.DockStyle.Left
        Label14.Location = New System.Drawing.Point(2, 2)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(90, 13)
        Label14.TabIndex = 2
        Label14.Tag = "computers|Domain|%RVF%||Computers.Name|txtDomain|1"
        Label14.Text = "Data Received"
        Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel23
        '
        Panel23.Controls.Add(txtDataOut)
        Panel23.Controls.Add(Label13)
        Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Panel23.Location = New System.Drawing.Point(5, 5)
        Panel23.Name = "Panel23"
        Panel23.Padding = New System.Windows.Forms.Padding(2)
        Panel23.Size = New System.Drawing.Size(542, 17)
        Panel23.TabIndex = 19
        '
        'txtDataOut
        '
        txtDataOut.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtDataOut.Dock = System.Windows.Forms.DockStyle.Fill
        txtDataOut.Location = New System.Drawing.Point(92, 2)
        txtDataOut.Name = "txtDataOut"
        txtDataOut.ReadOnly = True
        txtDataOut.Size = New System.Drawing.Size(448, 14)
        txtDataOut.TabIndex = 0
        txtDataOut.TabStop = False
        '
        'Label13
        '
        Label13.Dock = System.Windows.Forms.DockStyle.Left
        Label13.Location = New System.Drawing.Point(2, 2)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(90, 13)
        Label13.TabIndex = 2
        Label13.Tag = "computers|Domain|%RVF%||Computers.Name|txtDomain|1"
        Label13.Text = "Data Sent"
        Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Label5.Dock = System.Windows.Forms.DockStyle.Top
        Label5.Location = New System.Drawing.Point(0, 77)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(558, 13)
        Label5.TabIndex = 36
        '
        'gbMainStatus
        '
        gbMainStatus.Controls.Add(Panel7)
        gbMainStatus.Dock = System.Windows.Forms.DockStyle.Top
        gbMainStatus.FlatStyle = System.Windows.Forms.FlatStyle.System
        gbMainStatus.Location = New System.Drawing.Point(0, 0)
        gbMainStatus.Name = "gbMainStatus"
        gbMainStatus.Size = New System.Drawing.Size(558, 77)
        gbMainStatus.TabIndex = 5
        gbMainStatus.TabStop = False
        '
        'Panel7
        '
        Panel7.Controls.Add(Panel1)
        Panel7.Controls.Add(pnlIPs_txts)
        Panel7.Controls.Add(Panel35)
        Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Panel7.Location = New System.Drawing.Point(3, 17)
        Panel7.Name = "Panel7"
        Panel7.Padding = New System.Windows.Forms.Padding(5)
        Panel7.Size = New System.Drawing.Size(552, 57)
        Panel7.TabIndex = 0
        '
        'Panel1
        '
        Panel1.Controls.Add(chkSendAlert)
        Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Panel1.Location = New System.Drawing.Point(5, 39)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(542, 16)
        Panel1.TabIndex = 24
        '
        'chkSendAlert
        '
        chkSendAlert.Dock = System.Windows.Forms.DockStyle.Right
        chkSendAlert.Location = New System.Drawing.Point(353, 0)
        chkSendAlert.Name = "chkSendAlert"
        chkSendAlert.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        chkSendAlert.Size = New System.Drawing.Size(189, 16)
        chkSendAlert.TabIndex = 2
        chkSendAlert.Text = "Send Alert when Unit is Down"
        '
        'pnlIPs_txts
        '
        pnlIPs_txts.Controls.Add(txtUpTime)
        pnlIPs_txts.Controls.Add(lblRouterAddress)
        pnlIPs_txts.Dock = System.Windows.Forms.DockStyle.Top
        pnlIPs_txts.Location = New System.Drawing.Point(5, 22)
        pnlIPs_txts.Name = "pnlIPs_txts"
        pnlIPs_txts.Padding = New System.Windows.Forms.Padding(2)
        pnlIPs_txts.Size = New System.Drawing.Size(542, 17)
        pnlIPs_txts.TabIndex = 22
        '
        'txtUpTime
        '
        txtUpTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtUpTime.Dock = System.Windows.Forms.DockStyle.Fill
        txtUpTime.Location = New System.Drawing.Point(92, 2)
        txtUpTime.Name = "txtUpTime"
        txtUpTime.ReadOnly = True
        txtUpTime.Size = New System.Drawing.Size(448, 14)
        txtUpTime.TabIndex = 1
        txtUpTime.TabStop = False
        '
        'lblRouterAddress
        '
        lblRouterAddress.Dock = System.Windows.Forms.DockStyle.Left
        lblRouterAddress.Location = New System.Drawing.Point(2, 2)
        lblRouterAddress.Name = "lblRouterAddress"
        lblRouterAddress.Size = New System.Drawing.Size(90, 13)
        lblRouterAddress.TabIndex = 4
        lblRouterAddress.Tag = "computers|LocalAddress|%RVF%||Computers.Name|txtLocalAddress|1"
        lblRouterAddress.Text = "Uptime"
        lblRouterAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel35
        '
        Panel35.Controls.Add(txtStatus)
        Panel35.Controls.Add(Label25)
        Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Panel35.Location = New System.Drawing.Point(5, 5)
        Panel35.Name = "Panel35"
        Panel35.Padding = New System.Windows.Forms.Padding(2)
        Panel35.Size = New System.Drawing.Size(542, 17)
        Panel35.TabIndex = 23
        '
        'txtStatus
        '
        txtStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtStatus.Dock = System.Windows.Forms.DockStyle.Fill
        txtStatus.Location = New System.Drawing.Point(92, 2)
        txtStatus.Name = "txtStatus"
        txtStatus.ReadOnly = True
        txtStatus.Size = New System.Drawing.Size(448, 14)
        txtStatus.TabIndex = 0
        txtStatus.TabStop = False
        '
        'Label25
        '
        Label25.Dock = System.Windows.Forms.DockStyle.Left
        Label25.Location = New System.Drawing.Point(2, 2)
        Label25.Name = "Label25"
        Label25.Size = New System.Drawing.Size(90, 13)
        Label25.TabIndex = 0
        Label25.Tag = "computers|Name|%RVF%||Computers.Name|txtName|1"
        Label25.Text = "Status"
        Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel31
        '
        Panel31.BackColor = System.Drawing.Color.Silver
        Panel31.Dock = System.Windows.Forms.DockStyle.Bottom
        Panel31.Location = New System.Drawing.Point(0, 753)
        Panel31.Name = "Panel31"
        Panel31.Size = New System.Drawing.Size(558, 3)
        Panel31.TabIndex = 39
        '
        'Panel32
        '
        Panel32.Dock = System.Windows.Forms.DockStyle.Bottom
        Panel32.Location = New System.Drawing.Point(0, 756)
        Panel32.Name = "Panel32"
        Panel32.Size = New System.Drawing.Size(558, 3)
        Panel32.TabIndex = 40
        '
        'Panel21
        '
        Panel21.Controls.Add(btnPush)
        Panel21.Controls.Add(Label21)
        Panel21.Controls.Add(btnOK)
        Panel21.Controls.Add(Label19)
        Panel21.Controls.Add(btnRefresh)
        Panel21.Controls.Add(Button1)
        Panel21.Dock = System.Windows.Forms.DockStyle.Bottom
        Panel21.Location = New System.Drawing.Point(0, 759)
        Panel21.Name = "Panel21"
        Panel21.Size = New System.Drawing.Size(558, 21)
        Panel21.TabIndex = 1
        '
        'btnPush
        '
        btnPush.Dock = System.Windows.Forms.DockStyle.Left
        btnPush.FlatStyle = System.Windows.Forms.FlatStyle.System
        btnPush.ForeColor = System.Drawing.SystemColors.ControlLight
        btnPush.Location = New System.Drawing.Point(80, 0)
        btnPush.Name = "btnPush"
        btnPush.Size = New System.Drawing.Size(75, 21)
        btnPush.TabIndex = 1
        btnPush.Text = "Install"
        btnPush.Visible = False
        '
        'Label21
        '
        Label21.Dock = System.Windows.Forms.DockStyle.Left
        Label21.Location = New System.Drawing.Point(75, 0)
        Label21.Name = "Label21"
        Label21.Size = New System.Drawing.Size(5, 21)
        Label21.TabIndex = 39
        '
        'btnOK
        '
        btnOK.Dock = System.Windows.Forms.DockStyle.Right
        btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        btnOK.Location = New System.Drawing.Point(403, 0)
        btnOK.Name = "btnOK"
        btnOK.Size = New System.Drawing.Size(75, 21)
        btnOK.TabIndex = 2
        btnOK.Text = "Save"
        '
        'Label19
        '
        Label19.Dock = System.Windows.Forms.DockStyle.Right
        Label19.Location = New System.Drawing.Point(478, 0)
        Label19.Name = "Label19"
        Label19.Size = New System.Drawing.Size(5, 21)
        Label19.TabIndex = 3
        '
        'btnRefresh
        '
        btnRefresh.Dock = System.Windows.Forms.DockStyle.Right
        btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.System
        btnRefresh.Location = New System.Drawing.Point(483, 0)
        btnRefresh.Name = "btnRefresh"
        btnRefresh.Size = New System.Drawing.Size(75, 21)
        btnRefresh.TabIndex = 3
        btnRefresh.Text = "Refresh"
        '
        'Button1
        '
        Button1.Dock = System.Windows.Forms.DockStyle.Left
        Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Button1.ForeColor = System.Drawing.SystemColors.ControlLight
        Button1.Location = New System.Drawing.Point(0, 0)
        Button1.Name = "Button1"
        Button1.Size = New System.Drawing.Size(75, 21)
        Button1.TabIndex = 0
        Button1.Text = "Wake Up"
        '
        'tpPortsMonitors
        '
        tpPortsMonitors.Controls.Add(Panel46)
        tpPortsMonitors.Location = New System.Drawing.Point(4, 22)
        tpPortsMonitors.Name = "tpPortsMonitors"
        tpPortsMonitors.Size = New System.Drawing.Size(1109, 786)
        tpPortsMonitors.TabIndex = 2
        tpPortsMonitors.Text = "Ports"
        '
        'Panel46
        '
        Panel46.Controls.Add(lstPorts)
        Panel46.Controls.Add(Label39)
        Panel46.Dock = System.Windows.Forms.DockStyle.Fill
        Panel46.Location = New System.Drawing.Point(0, 0)
        Panel46.Name = "Panel46"
        Panel46.Size = New System.Drawing.Size(1109, 786)
        Panel46.TabIndex = 11
        '
        'lstPorts
        '
        lstPorts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {ColumnHeader91, ColumnHeader90, ColumnHeader92})
        lstPorts.ContextMenu = mnuConnect
        lstPorts.Dock = System.Windows.Forms.DockStyle.Fill
        lstPorts.FullRowSelect = True
        lstPorts.Location = New System.Drawing.Point(0, 16)
        lstPorts.Name = "lstPorts"
        lstPorts.Size = New System.Drawing.Size(1109, 770)
        lstPorts.TabIndex = 1
        lstPorts.UseCompatibleStateImageBehavior = False
        lstPorts.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader91
        '
        ColumnHeader91.Text = "Port"
        '
        'ColumnHeader90
        '
        ColumnHeader90.Text = "Name"
        '
        'ColumnHeader92
        '
        ColumnHeader92.Text = "Returned Data"
        ColumnHeader92.Width = 91
        '
        'Label39
        '
        Label39.Dock = System.Windows.Forms.DockStyle.Top
        Label39.Location = New System.Drawing.Point(0, 0)
        Label39.Name = "Label39"
        Label39.Size = New System.Drawing.Size(1109, 16)
        Label39.TabIndex = 0
        Label39.Text = "Open and Listening TCP Ports"
        Label39.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tpSnmpExplorer
        '
        tpSnmpExplorer.Controls.Add(scSMNPExplorerContainer)
        tpSnmpExplorer.Location = New System.Drawing.Point(4, 22)
        tpSnmpExplorer.Name = "tpSnmpExplorer"
        tpSnmpExplorer.Padding = New System.Windows.Forms.Padding(3)
        tpSnmpExplorer.Size = New System.Drawing.Size(1109, 786)
        tpSnmpExplorer.TabIndex = 5
        tpSnmpExplorer.Text = "SNMP Explorer"
        tpSnmpExplorer.UseVisualStyleBackColor = True
        '
        'scSMNPExplorerContainer
        '
        scSMNPExplorerContainer.Dock = System.Windows.Forms.DockStyle.Fill
        scSMNPExplorerContainer.Location = New System.Drawing.Point(3, 3)
        scSMNPExplorerContainer.Name = "scSMNPExplorerContainer"
        '
        'scSMNPExplorerContainer.Panel1
        '
        scSMNPExplorerContainer.Panel1.Controls.Add(gbSnmpExplorerDisplayOptions)
        scSMNPExplorerContainer.Panel1.Controls.Add(pnlSnmpWalkResultCount)
        scSMNPExplorerContainer.Panel1.Controls.Add(gbSnmpWalkResults)
        '
        'scSMNPExplorerContainer.Panel2
        '
        scSMNPExplorerContainer.Panel2.Controls.Add(gbMibFileResults)
        scSMNPExplorerContainer.Panel2.Controls.Add(gbSnmpWalkValues)
        scSMNPExplorerContainer.Size = New System.Drawing.Size(1103, 780)
        scSMNPExplorerContainer.SplitterDistance = 596
        scSMNPExplorerContainer.TabIndex = 0
        '
        'gbSnmpExplorerDisplayOptions
        '
        gbSnmpExplorerDisplayOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        gbSnmpExplorerDisplayOptions.Controls.Add(chkSnmpWalkSeparateListResults)
        gbSnmpExplorerDisplayOptions.Controls.Add(chkSnmpWalkResultsSince)
        gbSnmpExplorerDisplayOptions.Controls.Add(rbSnmpWalkViewStyleList)
        gbSnmpExplorerDisplayOptions.Controls.Add(btnSnmpWalk)
        gbSnmpExplorerDisplayOptions.Controls.Add(btnSnmpWalkRefresh)
        gbSnmpExplorerDisplayOptions.Controls.Add(dtpSnmpWalkFromDate)
        gbSnmpExplorerDisplayOptions.Controls.Add(rbSnmpWalkViewStyleTree)
        gbSnmpExplorerDisplayOptions.Controls.Add(Label44)
        gbSnmpExplorerDisplayOptions.Location = New System.Drawing.Point(3, 702)
        gbSnmpExplorerDisplayOptions.Name = "gbSnmpExplorerDisplayOptions"
        gbSnmpExplorerDisplayOptions.Size = New System.Drawing.Size(590, 75)
        gbSnmpExplorerDisplayOptions.TabIndex = 2
        gbSnmpExplorerDisplayOptions.TabStop = False
        gbSnmpExplorerDisplayOptions.Text = "Display Options"
        '
        'chkSnmpWalkSeparateListResults
        '
        chkSnmpWalkSeparateListResults.AutoSize = True
        chkSnmpWalkSeparateListResults.Location = New System.Drawing.Point(171, 21)
        chkSnmpWalkSeparateListResults.Name = "chkSnmpWalkSeparateListResults"
        chkSnmpWalkSeparateListResults.Size = New System.Drawing.Size(145, 17)
        chkSnmpWalkSeparateListResults.TabIndex = 3
        chkSnmpWalkSeparateListResults.Text = "Separate Missing Results"
        chkSnmpWalkSeparateListResults.UseVisualStyleBackColor = True
        '
        'chkSnmpWalkResultsSince
        '
        chkSnmpWalkResultsSince.AutoSize = True
        chkSnmpWalkResultsSince.Location = New System.Drawing.Point(11, 50)
        chkSnmpWalkResultsSince.Name = "chkSnmpWalkResultsSince"
        chkSnmpWalkResultsSince.Size = New System.Drawing.Size(93, 17)
        chkSnmpWalkResultsSince.TabIndex = 4
        chkSnmpWalkResultsSince.Text = "Results Since:"
        chkSnmpWalkResultsSince.UseVisualStyleBackColor = True
        '
        'rbSnmpWalkViewStyleList
        '
        rbSnmpWalkViewStyleList.AutoSize = True
        rbSnmpWalkViewStyleList.Checked = True
        rbSnmpWalkViewStyleList.Location = New System.Drawing.Point(62, 20)
        rbSnmpWalkViewStyleList.Name = "rbSnmpWalkViewStyleList"
        rbSnmpWalkViewStyleList.Size = New System.Drawing.Size(41, 17)
        rbSnmpWalkViewStyleList.TabIndex = 1
        rbSnmpWalkViewStyleList.TabStop = True
        rbSnmpWalkViewStyleList.Text = "List"
        rbSnmpWalkViewStyleList.UseVisualStyleBackColor = True
        '
        'btnSnmpWalk
        '
        btnSnmpWalk.Location = New System.Drawing.Point(322, 46)
        btnSnmpWalk.Name = "btnSnmpWalk"
        btnSnmpWalk.Size = New System.Drawing.Size(84, 23)
        btnSnmpWalk.TabIndex = 7
        btnSnmpWalk.Text = "Walk"
        btnSnmpWalk.UseVisualStyleBackColor = True
        '
        'btnSnmpWalkRefresh
        '
        btnSnmpWalkRefresh.Location = New System.Drawing.Point(232, 46)
        btnSnmpWalkRefresh.Name = "btnSnmpWalkRefresh"
        btnSnmpWalkRefresh.Size = New System.Drawing.Size(84, 23)
        btnSnmpWalkRefresh.TabIndex = 6
        btnSnmpWalkRefresh.Text = "Refresh"
        btnSnmpWalkRefresh.UseVisualStyleBackColor = True
        '
        'dtpSnmpWalkFromDate
        '
        dtpSnmpWalkFromDate.CustomFormat = ""
        dtpSnmpWalkFromDate.Enabled = False
        dtpSnmpWalkFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        dtpSnmpWalkFromDate.Location = New System.Drawing.Point(110, 48)
        dtpSnmpWalkFromDate.Name = "dtpSnmpWalkFromDate"
        dtpSnmpWalkFromDate.Size = New System.Drawing.Size(98, 21)
        dtpSnmpWalkFromDate.TabIndex = 5
        '
        'rbSnmpWalkViewStyleTree
        '
        rbSnmpWalkViewStyleTree.AutoSize = True
        rbSnmpWalkViewStyleTree.Location = New System.Drawing.Point(109, 20)
        rbSnmpWalkViewStyleTree.Name = "rbSnmpWalkViewStyleTree"
        rbSnmpWalkViewStyleTree.Size = New System.Drawing.Size(47, 17)
        rbSnmpWalkViewStyleTree.TabIndex = 2
        rbSnmpWalkViewStyleTree.Text = "Tree"
        rbSnmpWalkViewStyleTree.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Label44.AutoSize = True
        Label44.Location = New System.Drawing.Point(8, 22)
        Label44.Name = "Label44"
        Label44.Size = New System.Drawing.Size(48, 13)
        Label44.TabIndex = 0
        Label44.Text = "View As:"
        '
        'pnlSnmpWalkResultCount
        '
        pnlSnmpWalkResultCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        pnlSnmpWalkResultCount.Controls.Add(lblSnmpWalkResultCount)
        pnlSnmpWalkResultCount.Controls.Add(btnSnmpWalkCollapseAll)
        pnlSnmpWalkResultCount.Controls.Add(btnSnmpWalkExpandAll)
        pnlSnmpWalkResultCount.Controls.Add(Label3)
        pnlSnmpWalkResultCount.Location = New System.Drawing.Point(393, 0)
        pnlSnmpWalkResultCount.Name = "pnlSnmpWalkResultCount"
        pnlSnmpWalkResultCount.Size = New System.Drawing.Size(192, 23)
        pnlSnmpWalkResultCount.TabIndex = 1
        '
        'lblSnmpWalkResultCount
        '
        lblSnmpWalkResultCount.Location = New System.Drawing.Point(83, 4)
        lblSnmpWalkResultCount.Name = "lblSnmpWalkResultCount"
        lblSnmpWalkResultCount.Size = New System.Drawing.Size(54, 13)
        lblSnmpWalkResultCount.TabIndex = 1
        '
        'btnSnmpWalkCollapseAll
        '
        btnSnmpWalkCollapseAll.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnSnmpWalkCollapseAll.Location = New System.Drawing.Point(168, 0)
        btnSnmpWalkCollapseAll.Name = "btnSnmpWalkCollapseAll"
        btnSnmpWalkCollapseAll.Size = New System.Drawing.Size(22, 22)
        btnSnmpWalkCollapseAll.TabIndex = 3
        btnSnmpWalkCollapseAll.Text = "-"
        ttFormTips.SetToolTip(btnSnmpWalkCollapseAll, "Collapse All")
        btnSnmpWalkCollapseAll.UseVisualStyleBackColor = True
        '
        'btnSnmpWalkExpandAll
        '
        btnSnmpWalkExpandAll.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnSnmpWalkExpandAll.Location = New System.Drawing.Point(143, 0)
        btnSnmpWalkExpandAll.Name = "btnSnmpWalkExpandAll"
        btnSnmpWalkExpandAll.Size = New System.Drawing.Size(22, 22)
        btnSnmpWalkExpandAll.TabIndex = 2
        btnSnmpWalkExpandAll.Text = "+"
        ttFormTips.SetToolTip(btnSnmpWalkExpandAll, "Expand All")
        btnSnmpWalkExpandAll.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(4, 4)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(73, 13)
        Label3.TabIndex = 0
        Label3.Text = "Result Count:"
        '
        'gbSnmpWalkResults
        '
        gbSnmpWalkResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        gbSnmpWalkResults.Controls.Add(ProgressBarOidParsing)
        gbSnmpWalkResults.Controls.Add(lblSnmpResultsPlaceHolder)
        gbSnmpWalkResults.Controls.Add(tvMIBWalkTree)
        gbSnmpWalkResults.Location = New System.Drawing.Point(3, 4)
        gbSnmpWalkResults.Name = "gbSnmpWalkResults"
        gbSnmpWalkResults.Size = New System.Drawing.Size(590, 692)
        gbSnmpWalkResults.TabIndex = 0
        gbSnmpWalkResults.TabStop = False
        gbSnmpWalkResults.Text = "SNMP Walk Results "
        '
        'ProgressBarOidParsing
        '
        ProgressBarOidParsing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ProgressBarOidParsing.Location = New System.Drawing.Point(11, 26)
        ProgressBarOidParsing.Name = "ProgressBarOidParsing"
        ProgressBarOidParsing.Size = New System.Drawing.Size(568, 23)
        ProgressBarOidParsing.TabIndex = 2
        ProgressBarOidParsing.Visible = False
        '
        'lblSnmpResultsPlaceHolder
        '
        lblSnmpResultsPlaceHolder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        lblSnmpResultsPlaceHolder.BackColor = System.Drawing.SystemColors.Window
        lblSnmpResultsPlaceHolder.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblSnmpResultsPlaceHolder.ForeColor = System.Drawing.Color.Silver
        lblSnmpResultsPlaceHolder.Location = New System.Drawing.Point(10, 26)
        lblSnmpResultsPlaceHolder.Name = "lblSnmpResultsPlaceHolder"
        lblSnmpResultsPlaceHolder.Size = New System.Drawing.Size(569, 651)
        lblSnmpResultsPlaceHolder.TabIndex = 1
        lblSnmpResultsPlaceHolder.Text = "Click ""Walk"" to get data." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click ""Refresh"" to show previous" &
    "ly retrieved data."
        lblSnmpResultsPlaceHolder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tvMIBWalkTree
        '
        tvMIBWalkTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        tvMIBWalkTree.HideSelection = False
        tvMIBWalkTree.ImageIndex = 8
        tvMIBWalkTree.ImageList = imgButtons
        tvMIBWalkTree.Location = New System.Drawing.Point(6, 20)
        tvMIBWalkTree.Name = "tvMIBWalkTree"
        tvMIBWalkTree.SelectedImageIndex = 0
        tvMIBWalkTree.ShowNodeToolTips = True
        tvMIBWalkTree.Size = New System.Drawing.Size(578, 663)
        tvMIBWalkTree.TabIndex = 0
        '
        'imgButtons
        '
        imgButtons.ImageStream = CType(resources.GetObject("imgButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        imgButtons.TransparentColor = System.Drawing.Color.Transparent
        imgButtons.Images.SetKeyName(0, "History")
        imgButtons.Images.SetKeyName(1, "Refresh")
        imgButtons.Images.SetKeyName(2, "")
        imgButtons.Images.SetKeyName(3, "EvvaLinBl16.ico")
        imgButtons.Images.SetKeyName(4, "")
        imgButtons.Images.SetKeyName(5, "")
        imgButtons.Images.SetKeyName(6, "EvvaLinAppNU16.ico")
        imgButtons.Images.SetKeyName(7, "Redirector")
        imgButtons.Images.SetKeyName(8, "cross.png")
        imgButtons.Images.SetKeyName(9, "tick.png")
        imgButtons.Images.SetKeyName(10, "t-down.png")
        '
        'gbMibFileResults
        '
        gbMibFileResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        gbMibFileResults.Controls.Add(Label43)
        gbMibFileResults.Controls.Add(txtSnmpWalkMibOid)
        gbMibFileResults.Controls.Add(Label33)
        gbMibFileResults.Controls.Add(txtSnmpWalkModule)
        gbMibFileResults.Controls.Add(Label36)
        gbMibFileResults.Controls.Add(rtbSnmpWalkDescription)
        gbMibFileResults.Controls.Add(Label51)
        gbMibFileResults.Controls.Add(Label34)
        gbMibFileResults.Controls.Add(txtSnmpWalkAccessString)
        gbMibFileResults.Controls.Add(txtSnmpWalkName)
        gbMibFileResults.Location = New System.Drawing.Point(3, 144)
        gbMibFileResults.Name = "gbMibFileResults"
        gbMibFileResults.Size = New System.Drawing.Size(497, 633)
        gbMibFileResults.TabIndex = 1
        gbMibFileResults.TabStop = False
        gbMibFileResults.Text = "Found In MIB File"
        '
        'Label43
        '
        Label43.AutoSize = True
        Label43.Location = New System.Drawing.Point(6, 23)
        Label43.Name = "Label43"
        Label43.Size = New System.Drawing.Size(30, 13)
        Label43.TabIndex = 0
        Label43.Text = "OID:"
        '
        'txtSnmpWalkMibOid
        '
        txtSnmpWalkMibOid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        txtSnmpWalkMibOid.BackColor = System.Drawing.SystemColors.Window
        txtSnmpWalkMibOid.Location = New System.Drawing.Point(70, 20)
        txtSnmpWalkMibOid.Name = "txtSnmpWalkMibOid"
        txtSnmpWalkMibOid.ReadOnly = True
        txtSnmpWalkMibOid.Size = New System.Drawing.Size(420, 21)
        txtSnmpWalkMibOid.TabIndex = 0
        '
        'Label33
        '
        Label33.AutoSize = True
        Label33.Location = New System.Drawing.Point(6, 50)
        Label33.Name = "Label33"
        Label33.Size = New System.Drawing.Size(58, 13)
        Label33.TabIndex = 2
        Label33.Text = "Module(s):"
        '
        'txtSnmpWalkModule
        '
        txtSnmpWalkModule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        txtSnmpWalkModule.BackColor = System.Drawing.SystemColors.Window
        txtSnmpWalkModule.Location = New System.Drawing.Point(70, 47)
        txtSnmpWalkModule.Name = "txtSnmpWalkModule"
        txtSnmpWalkModule.ReadOnly = True
        txtSnmpWalkModule.Size = New System.Drawing.Size(420, 21)
        txtSnmpWalkModule.TabIndex = 1
        '
        'Label36
        '
        Label36.AutoSize = True
        Label36.Location = New System.Drawing.Point(6, 132)
        Label36.Name = "Label36"
        Label36.Size = New System.Drawing.Size(64, 13)
        Label36.TabIndex = 6
        Label36.Text = "Description:"
        '
        'rtbSnmpWalkDescription
        '
        rtbSnmpWalkDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        rtbSnmpWalkDescription.BackColor = System.Drawing.SystemColors.Window
        rtbSnmpWalkDescription.Location = New System.Drawing.Point(9, 148)
        rtbSnmpWalkDescription.Name = "rtbSnmpWalkDescription"
        rtbSnmpWalkDescription.ReadOnly = True
        rtbSnmpWalkDescription.Size = New System.Drawing.Size(481, 479)
        rtbSnmpWalkDescription.TabIndex = 4
        rtbSnmpWalkDescription.Text = ""
        '
        'Label51
        '
        Label51.AutoSize = True
        Label51.Location = New System.Drawing.Point(6, 104)
        Label51.Name = "Label51"
        Label51.Size = New System.Drawing.Size(44, 13)
        Label51.TabIndex = 4
        Label51.Text = "Access:"
        '
        'Label34
        '
        Label34.AutoSize = True
        Label34.Location = New System.Drawing.Point(6, 77)
        Label34.Name = "Label34"
        Label34.Size = New System.Drawing.Size(38, 13)
        Label34.TabIndex = 4
        Label34.Text = "Name:"
        '
        'txtSnmpWalkAccessString
        '
        txtSnmpWalkAccessString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        txtSnmpWalkAccessString.BackColor = System.Drawing.SystemColors.Window
        txtSnmpWalkAccessString.Location = New System.Drawing.Point(70, 101)
        txtSnmpWalkAccessString.Name = "txtSnmpWalkAccessString"
        txtSnmpWalkAccessString.ReadOnly = True
        txtSnmpWalkAccessString.Size = New System.Drawing.Size(420, 21)
        txtSnmpWalkAccessString.TabIndex = 3
        '
        'txtSnmpWalkName
        '
        txtSnmpWalkName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        txtSnmpWalkName.BackColor = System.Drawing.SystemColors.Window
        txtSnmpWalkName.Location = New System.Drawing.Point(70, 74)
        txtSnmpWalkName.Name = "txtSnmpWalkName"
        txtSnmpWalkName.ReadOnly = True
        txtSnmpWalkName.Size = New System.Drawing.Size(420, 21)
        txtSnmpWalkName.TabIndex = 2
        '
        'gbSnmpWalkValues
        '
        gbSnmpWalkValues.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        gbSnmpWalkValues.Controls.Add(Label35)
        gbSnmpWalkValues.Controls.Add(txtSnmpWalkUpdateDate)
        gbSnmpWalkValues.Controls.Add(lblName)
        gbSnmpWalkValues.Controls.Add(txtSnmpWalkOid)
        gbSnmpWalkValues.Controls.Add(Label30)
        gbSnmpWalkValues.Controls.Add(txtSnmpWalkValue)
        gbSnmpWalkValues.Controls.Add(Label45)
        gbSnmpWalkValues.Controls.Add(txtSnmpWalkType)
        gbSnmpWalkValues.Location = New System.Drawing.Point(3, 4)
        gbSnmpWalkValues.Name = "gbSnmpWalkValues"
        gbSnmpWalkValues.Size = New System.Drawing.Size(497, 134)
        gbSnmpWalkValues.TabIndex = 0
        gbSnmpWalkValues.TabStop = False
        gbSnmpWalkValues.Text = "Retrieved From Walk"
        '
        'Label35
        '
        Label35.AutoSize = True
        Label35.Location = New System.Drawing.Point(6, 104)
        Label35.Name = "Label35"
        Label35.Size = New System.Drawing.Size(52, 13)
        Label35.TabIndex = 6
        Label35.Text = "Updated:"
        '
        'txtSnmpWalkUpdateDate
        '
        txtSnmpWalkUpdateDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        txtSnmpWalkUpdateDate.BackColor = System.Drawing.SystemColors.Window
        txtSnmpWalkUpdateDate.Location = New System.Drawing.Point(70, 101)
        txtSnmpWalkUpdateDate.Name = "txtSnmpWalkUpdateDate"
        txtSnmpWalkUpdateDate.ReadOnly = True
        txtSnmpWalkUpdateDate.Size = New System.Drawing.Size(420, 21)
        txtSnmpWalkUpdateDate.TabIndex = 3
        '
        'lblName
        '
        lblName.AutoSize = True
        lblName.Location = New System.Drawing.Point(6, 23)
        lblName.Name = "lblName"
        lblName.Size = New System.Drawing.Size(30, 13)
        lblName.TabIndex = 0
        lblName.Text = "OID:"
        '
        'txtSnmpWalkOid
        '
        txtSnmpWalkOid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        txtSnmpWalkOid.BackColor = System.Drawing.SystemColors.Window
        txtSnmpWalkOid.Location = New System.Drawing.Point(70, 20)
        txtSnmpWalkOid.Name = "txtSnmpWalkOid"
        txtSnmpWalkOid.ReadOnly = True
        txtSnmpWalkOid.Size = New System.Drawing.Size(420, 21)
        txtSnmpWalkOid.TabIndex = 0
        '
        'Label30
        '
        Label30.AutoSize = True
        Label30.Location = New System.Drawing.Point(6, 77)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(37, 13)
        Label30.TabIndex = 4
        Label30.Text = "Value:"
        '
        'txtSnmpWalkValue
        '
        txtSnmpWalkValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        txtSnmpWalkValue.BackColor = System.Drawing.SystemColors.Window
        txtSnmpWalkValue.Location = New System.Drawing.Point(70, 74)
        txtSnmpWalkValue.Name = "txtSnmpWalkValue"
        txtSnmpWalkValue.ReadOnly = True
        txtSnmpWalkValue.Size = New System.Drawing.Size(420, 21)
        txtSnmpWalkValue.TabIndex = 2
        '
        'Label45
        '
        Label45.AutoSize = True
        Label45.Location = New System.Drawing.Point(6, 50)
        Label45.Name = "Label45"
        Label45.Size = New System.Drawing.Size(35, 13)
        Label45.TabIndex = 2
        Label45.Text = "Type:"
        '
        'txtSnmpWalkType
        '
        txtSnmpWalkType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        txtSnmpWalkType.BackColor = System.Drawing.SystemColors.Window
        txtSnmpWalkType.Location = New System.Drawing.Point(70, 47)
        txtSnmpWalkType.Name = "txtSnmpWalkType"
        txtSnmpWalkType.ReadOnly = True
        txtSnmpWalkType.Size = New System.Drawing.Size(420, 21)
        txtSnmpWalkType.TabIndex = 1
        '
        'tpSNMPCollectedData
        '
        tpSNMPCollectedData.Controls.Add(lstSNMPCollectedData)
        tpSNMPCollectedData.Controls.Add(Label66)
        tpSNMPCollectedData.Location = New System.Drawing.Point(4, 22)
        tpSNMPCollectedData.Name = "tpSNMPCollectedData"
        tpSNMPCollectedData.Padding = New System.Windows.Forms.Padding(3)
        tpSNMPCollectedData.Size = New System.Drawing.Size(1109, 786)
        tpSNMPCollectedData.TabIndex = 8
        tpSNMPCollectedData.Text = "SNMP Collected"
        tpSNMPCollectedData.UseVisualStyleBackColor = True
        '
        'lstSNMPCollectedData
        '
        lstSNMPCollectedData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {lvchSNMPDataOIDKey, lvchSNMPDataOIDName, lvchSNMPDataCollectedValue, lvchSNMPDataValueAverage, lvchSNMPDataValueCount, lvchSNMPDataValueMin, lvchSNMPDataValueMax, lvchSNMPDataValueLast, lvchSNMPDataInterpretAs, lvchSNMPDataLastUpdate})
        lstSNMPCollectedData.Dock = System.Windows.Forms.DockStyle.Fill
        lstSNMPCollectedData.FullRowSelect = True
        lstSNMPCollectedData.GridLines = True
        lstSNMPCollectedData.HideSelection = False
        lstSNMPCollectedData.Location = New System.Drawing.Point(3, 19)
        lstSNMPCollectedData.Name = "lstSNMPCollectedData"
        lstSNMPCollectedData.Size = New System.Drawing.Size(1103, 764)
        lstSNMPCollectedData.TabIndex = 3
        lstSNMPCollectedData.UseCompatibleStateImageBehavior = False
        lstSNMPCollectedData.View = System.Windows.Forms.View.Details
        '
        'lvchSNMPDataOIDKey
        '
        lvchSNMPDataOIDKey.Text = "Object ID"
        '
        'lvchSNMPDataOIDName
        '
        lvchSNMPDataOIDName.Text = "Object Name"
        '
        'lvchSNMPDataCollectedValue
        '
        lvchSNMPDataCollectedValue.Text = "Value"
        '
        'lvchSNMPDataValueAverage
        '
        lvchSNMPDataValueAverage.Text = "Average"
        '
        'lvchSNMPDataValueCount
        '
        lvchSNMPDataValueCount.Text = "Count"
        '
        'lvchSNMPDataValueMin
        '
        lvchSNMPDataValueMin.Text = "Minimum"
        '
        'lvchSNMPDataValueMax
        '
        lvchSNMPDataValueMax.Text = "Maximum"
        '
        'lvchSNMPDataValueLast
        '
        lvchSNMPDataValueLast.Text = "Last Value"
        '
        'lvchSNMPDataInterpretAs
        '
        lvchSNMPDataInterpretAs.Text = "Value Type"
        '
        'lvchSNMPDataLastUpdate
        '
        lvchSNMPDataLastUpdate.Text = "Last Update"
        '
        'Label66
        '
        Label66.Dock = System.Windows.Forms.DockStyle.Top
        Label66.Location = New System.Drawing.Point(3, 3)
        Label66.Name = "Label66"
        Label66.Size = New System.Drawing.Size(1103, 16)
        Label66.TabIndex = 2
        Label66.Text = "Simple Network Management Protocol Collected Data"
        Label66.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tpPrinterInfo
        '
        tpPrinterInfo.Controls.Add(scPrinterDetails)
        tpPrinterInfo.Location = New System.Drawing.Point(4, 22)
        tpPrinterInfo.Name = "tpPrinterInfo"
        tpPrinterInfo.Size = New System.Drawing.Size(1109, 786)
        tpPrinterInfo.TabIndex = 4
        tpPrinterInfo.Text = "Printer Details"
        tpPrinterInfo.UseVisualStyleBackColor = True
        '
        'scPrinterDetails
        '
        scPrinterDetails.Dock = System.Windows.Forms.DockStyle.Fill
        scPrinterDetails.Location = New System.Drawing.Point(0, 0)
        scPrinterDetails.Name = "scPrinterDetails"
        scPrinterDetails.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scPrinterDetails.Panel1
        '
        scPrinterDetails.Panel1.Controls.Add(gbPrinterStatuses)
        scPrinterDetails.Panel1.Controls.Add(zgPrinterInkLevels)
        '
        'scPrinterDetails.Panel2
        '
        scPrinterDetails.Panel2.Controls.Add(lvPrinterDetails)
        scPrinterDetails.Panel2.Controls.Add(Label16)
        scPrinterDetails.Size = New System.Drawing.Size(1109, 786)
        scPrinterDetails.SplitterDistance = 564
        scPrinterDetails.TabIndex = 0
        '
        'gbPrinterStatuses
        '
        gbPrinterStatuses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        gbPrinterStatuses.Controls.Add(lblPrinterErrorLastUpdate)
        gbPrinterStatuses.Controls.Add(Label29)
        gbPrinterStatuses.Controls.Add(lvPrinterStatuses)
        gbPrinterStatuses.Location = New System.Drawing.Point(906, 3)
        gbPrinterStatuses.Name = "gbPrinterStatuses"
        gbPrinterStatuses.Size = New System.Drawing.Size(198, 558)
        gbPrinterStatuses.TabIndex = 1
        gbPrinterStatuses.TabStop = False
        gbPrinterStatuses.Text = "Printer Status Flags"
        '
        'lblPrinterErrorLastUpdate
        '
        lblPrinterErrorLastUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        lblPrinterErrorLastUpdate.AutoSize = True
        lblPrinterErrorLastUpdate.Location = New System.Drawing.Point(63, 540)
    End Sub
End Class
