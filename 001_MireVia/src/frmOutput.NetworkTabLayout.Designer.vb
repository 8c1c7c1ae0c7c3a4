Partial Class frmOutput
	Inherits System.Windows.Forms.Form

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponentPart7()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutput))
		boxSystem.Controls.Add(Me.lblSystemDrive)
		boxSystem.Controls.Add(Me.lblModel)
		boxSystem.Controls.Add(Me.lblFileSystem)
		boxSystem.Controls.Add(Me.lblFreeGB)
		boxSystem.Controls.Add(Me.lblCapacityGB)
		boxSystem.Controls.Add(Me.lblType)
		boxSystem.Controls.Add(Me.keyUsedSpace)
		boxSystem.Dock = System.Windows.Forms.DockStyle.Right
		boxSystem.FlatStyle = System.Windows.Forms.FlatStyle.System
		boxSystem.Location = New System.Drawing.Point(810, 0)
		boxSystem.Name = "boxSystem"
		boxSystem.Size = New System.Drawing.Size(259, 402)
		boxSystem.TabIndex = 1
		boxSystem.TabStop = False
		lblUsedGB.Location = New System.Drawing.Point(99, 144)
		lblUsedGB.Name = "lblUsedGB"
		lblUsedGB.Size = New System.Drawing.Size(95, 11)
		lblUsedGB.TabIndex = 9
		lblUsedGB.TextAlign = System.Drawing.ContentAlignment.TopRight
		lblSystemDrive.Location = New System.Drawing.Point(6, 17)
		lblSystemDrive.Name = "lblSystemDrive"
		lblSystemDrive.Size = New System.Drawing.Size(122, 15)
		lblSystemDrive.TabIndex = 6
		lblSystemDrive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		lblModel.Location = New System.Drawing.Point(55, 38)
		lblModel.Name = "lblModel"
		lblModel.Size = New System.Drawing.Size(196, 15)
		lblModel.TabIndex = 7
		lblModel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		lblFileSystem.BackColor = System.Drawing.Color.Gray
		lblFileSystem.Location = New System.Drawing.Point(197, 17)
		lblFileSystem.Name = "lblFileSystem"
		lblFileSystem.Size = New System.Drawing.Size(54, 15)
		lblFileSystem.TabIndex = 7
		lblFileSystem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		lblFreeGB.Location = New System.Drawing.Point(99, 160)
		lblFreeGB.Name = "lblFreeGB"
		lblFreeGB.Size = New System.Drawing.Size(95, 11)
		lblFreeGB.TabIndex = 9
		lblFreeGB.TextAlign = System.Drawing.ContentAlignment.TopRight
		lblCapacityGB.Location = New System.Drawing.Point(137, 17)
		lblCapacityGB.Name = "lblCapacityGB"
		lblCapacityGB.Size = New System.Drawing.Size(57, 15)
		lblCapacityGB.TabIndex = 9
		lblCapacityGB.TextAlign = System.Drawing.ContentAlignment.TopRight
		lblType.Location = New System.Drawing.Point(6, 38)
		lblType.Name = "lblType"
		lblType.Size = New System.Drawing.Size(46, 15)
		lblType.TabIndex = 8
		lblType.Text = "Model"
		lblType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Splitter31.Dock = System.Windows.Forms.DockStyle.Bottom
		Splitter31.Location = New System.Drawing.Point(0, 405)
		Splitter31.Name = "Splitter31"
		Splitter31.Size = New System.Drawing.Size(1069, 5)
		Splitter31.TabIndex = 5
		Splitter31.TabStop = False
		pnlDriveInfo.AutoScroll = True
		pnlDriveInfo.Controls.Add(Me.boxDefragDisplay)
		pnlDriveInfo.Controls.Add(Me.Splitter10)
		pnlDriveInfo.Controls.Add(Me.lstSmart)
		pnlDriveInfo.Dock = System.Windows.Forms.DockStyle.Bottom
		pnlDriveInfo.Location = New System.Drawing.Point(0, 410)
		pnlDriveInfo.Name = "pnlDriveInfo"
		pnlDriveInfo.Size = New System.Drawing.Size(1069, 240)
		pnlDriveInfo.TabIndex = 3
		boxDefragDisplay.BackColor = System.Drawing.SystemColors.Control
		boxDefragDisplay.ContextMenu = Me.DAgentMnu
		boxDefragDisplay.Controls.Add(Me.pbDefragDisplay)
		boxDefragDisplay.Dock = System.Windows.Forms.DockStyle.Fill
		boxDefragDisplay.Location = New System.Drawing.Point(467, 0)
		boxDefragDisplay.Name = "boxDefragDisplay"
		boxDefragDisplay.Size = New System.Drawing.Size(602, 240)
		boxDefragDisplay.TabIndex = 2
		boxDefragDisplay.TabStop = False
		boxDefragDisplay.Tag = "v_defragmentation||||Computers.Name||1"
		boxDefragDisplay.Text = "Defragmentation"
		pbDefragDisplay.BackColor = System.Drawing.Color.Gray
		pbDefragDisplay.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		pbDefragDisplay.Dock = System.Windows.Forms.DockStyle.Fill
		pbDefragDisplay.Location = New System.Drawing.Point(3, 17)
		pbDefragDisplay.Name = "pbDefragDisplay"
		pbDefragDisplay.Size = New System.Drawing.Size(596, 220)
		pbDefragDisplay.TabIndex = 2
		pbDefragDisplay.TabStop = False
		Splitter10.Location = New System.Drawing.Point(462, 0)
		Splitter10.Name = "Splitter10"
		Splitter10.Size = New System.Drawing.Size(5, 240)
		Splitter10.TabIndex = 1
		Splitter10.TabStop = False
		lstSmart.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_AttrName, Me.col_Value, Me.col_Worst, Me.col_Threshold, Me.col_RawValue, Me.col_Description})
		lstSmart.Dock = System.Windows.Forms.DockStyle.Left
		lstSmart.Location = New System.Drawing.Point(0, 0)
		lstSmart.Name = "lstSmart"
		lstSmart.Size = New System.Drawing.Size(462, 240)
		lstSmart.TabIndex = 0
		lstSmart.TabStop = False
		lstSmart.UseCompatibleStateImageBehavior = False
		lstSmart.View = System.Windows.Forms.View.Details
		col_AttrName.Text = "Name"
		col_AttrName.Width = 77
		col_Value.Text = "Value"
		col_Value.Width = 45
		col_Worst.Text = "Worst"
		col_Worst.Width = 46
		col_Threshold.Text = "Threshold"
		col_Threshold.Width = 62
		col_RawValue.Text = "Data"
		col_Description.Text = "Description"
		col_Description.Width = 431
		Splitter2.Dock = System.Windows.Forms.DockStyle.Top
		Splitter2.Location = New System.Drawing.Point(0, 0)
		Splitter2.Name = "Splitter2"
		Splitter2.Size = New System.Drawing.Size(1069, 3)
		Splitter2.TabIndex = 2
		Splitter2.TabStop = False
		Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
		Splitter1.Location = New System.Drawing.Point(0, 650)
		Splitter1.Name = "Splitter1"
		Splitter1.Size = New System.Drawing.Size(1069, 1)
		Splitter1.TabIndex = 1
		Splitter1.TabStop = False
		tabNetwork.AutoScroll = True
		tabNetwork.BackColor = System.Drawing.Color.Gray
		tabNetwork.Controls.Add(Me.Splitter11)
		tabNetwork.Controls.Add(Me.pnlDNS)
		tabNetwork.Controls.Add(Me.pnlNic)
		tabNetwork.ImageIndex = 63
		tabNetwork.Location = New System.Drawing.Point(4, 22)
		tabNetwork.Name = "tabNetwork"
		tabNetwork.Size = New System.Drawing.Size(1069, 651)
		tabNetwork.TabIndex = 4
		tabNetwork.Tag = "Network"
		tabNetwork.Text = "Network"
		tabNetwork.ToolTipText = "Network Information"
		tabNetwork.UseVisualStyleBackColor = True
		tabNetwork.Visible = False
		Splitter11.Dock = System.Windows.Forms.DockStyle.Bottom
		Splitter11.Location = New System.Drawing.Point(0, 495)
		Splitter11.Name = "Splitter11"
		Splitter11.Size = New System.Drawing.Size(1069, 3)
		Splitter11.TabIndex = 10
		Splitter11.TabStop = False
		pnlDNS.BackColor = System.Drawing.Color.Gray
		pnlDNS.Controls.Add(Me.boxLAN)
		pnlDNS.Controls.Add(Me.Splitter16)
		pnlDNS.Controls.Add(Me.boxLocalShares)
		pnlDNS.Controls.Add(Me.Splitter13)
		pnlDNS.Controls.Add(Me.boxNicIPs)
		pnlDNS.Controls.Add(Me.Splitter15)
		pnlDNS.Controls.Add(Me.boxPorts)
		pnlDNS.Dock = System.Windows.Forms.DockStyle.Fill
		pnlDNS.Location = New System.Drawing.Point(0, 0)
		pnlDNS.Name = "pnlDNS"
		pnlDNS.Padding = New System.Windows.Forms.Padding(5)
		pnlDNS.Size = New System.Drawing.Size(1069, 498)
		pnlDNS.TabIndex = 9
		boxLAN.BackColor = System.Drawing.Color.Gray
		boxLAN.Controls.Add(Me.pnlBrowseList)
		boxLAN.Controls.Add(Me.Panel7)
		boxLAN.Dock = System.Windows.Forms.DockStyle.Fill
		boxLAN.FlatStyle = System.Windows.Forms.FlatStyle.System
		boxLAN.Location = New System.Drawing.Point(5, 5)
		boxLAN.Name = "boxLAN"
		boxLAN.Size = New System.Drawing.Size(647, 488)
		boxLAN.TabIndex = 13
		boxLAN.TabStop = False
		boxLAN.Text = "LAN Info"
		pnlBrowseList.Controls.Add(Me.treeBrowseList)
		pnlBrowseList.Dock = System.Windows.Forms.DockStyle.Fill
		pnlBrowseList.Location = New System.Drawing.Point(3, 48)
		pnlBrowseList.Name = "pnlBrowseList"
		pnlBrowseList.Padding = New System.Windows.Forms.Padding(5)
		pnlBrowseList.Size = New System.Drawing.Size(641, 437)
		pnlBrowseList.TabIndex = 5
		treeBrowseList.Dock = System.Windows.Forms.DockStyle.Fill
		treeBrowseList.ImageIndex = 12
		treeBrowseList.ImageList = imgListMenu
		treeBrowseList.Location = New System.Drawing.Point(5, 5)
		treeBrowseList.Name = "treeBrowseList"
		Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Network Neighborhood", 12, 12)
		TreeNode5.ImageIndex = 12
		TreeNode5.Name = ""
		TreeNode5.SelectedImageIndex = 12
		TreeNode5.Text = "Network Neighborhood"
		treeBrowseList.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode5})
		treeBrowseList.SelectedImageIndex = 0
		treeBrowseList.Size = New System.Drawing.Size(631, 427)
		treeBrowseList.TabIndex = 0
		treeBrowseList.TabStop = False
		imgListMenu.ImageStream = CType(resources.GetObject("imgListMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
		imgListMenu.TransparentColor = System.Drawing.Color.Transparent
		imgListMenu.Images.SetKeyName(0, "")
		imgListMenu.Images.SetKeyName(1, "")
		imgListMenu.Images.SetKeyName(2, "")
		imgListMenu.Images.SetKeyName(3, "NETcomputer.png")
		imgListMenu.Images.SetKeyName(4, "")
		imgListMenu.Images.SetKeyName(5, "")
		imgListMenu.Images.SetKeyName(6, "")
		imgListMenu.Images.SetKeyName(7, "")
		imgListMenu.Images.SetKeyName(8, "")
		imgListMenu.Images.SetKeyName(9, "")
		imgListMenu.Images.SetKeyName(10, "")
		imgListMenu.Images.SetKeyName(11, "")
		imgListMenu.Images.SetKeyName(12, "NETWORK.png")
		imgListMenu.Images.SetKeyName(13, "NETcomputer.png")
		imgListMenu.Images.SetKeyName(14, "NETnas.png")
		imgListMenu.Images.SetKeyName(15, "NETprinter.png")
		imgListMenu.Images.SetKeyName(16, "Redirector.ico")
		imgListMenu.Images.SetKeyName(17, "")
		imgListMenu.Images.SetKeyName(18, "")
		imgListMenu.Images.SetKeyName(19, "folder.png")
		imgListMenu.Images.SetKeyName(20, "")
		imgListMenu.Images.SetKeyName(21, "computer.png")
		Panel7.Controls.Add(Me.txtHostDomain)
		Panel7.Dock = System.Windows.Forms.DockStyle.Top
		Panel7.Location = New System.Drawing.Point(3, 17)
		Panel7.Name = "Panel7"
		Panel7.Padding = New System.Windows.Forms.Padding(5)
		Panel7.Size = New System.Drawing.Size(641, 31)
		Panel7.TabIndex = 4
		txtHostDomain.Dock = System.Windows.Forms.DockStyle.Fill
		txtHostDomain.Location = New System.Drawing.Point(5, 5)
		txtHostDomain.Name = "txtHostDomain"
		txtHostDomain.ReadOnly = True
		txtHostDomain.Size = New System.Drawing.Size(631, 21)
		txtHostDomain.TabIndex = 1
		Splitter16.Dock = System.Windows.Forms.DockStyle.Right
		Splitter16.Location = New System.Drawing.Point(652, 5)
		Splitter16.Name = "Splitter16"
		Splitter16.Size = New System.Drawing.Size(3, 488)
		Splitter16.TabIndex = 20
		Splitter16.TabStop = False
		boxLocalShares.Controls.Add(Me.pnlShares)
		boxLocalShares.Dock = System.Windows.Forms.DockStyle.Right
		boxLocalShares.FlatStyle = System.Windows.Forms.FlatStyle.System
		boxLocalShares.Location = New System.Drawing.Point(655, 5)
		boxLocalShares.Name = "boxLocalShares"
		boxLocalShares.Size = New System.Drawing.Size(117, 488)
		boxLocalShares.TabIndex = 19
		boxLocalShares.TabStop = False
		boxLocalShares.Text = "Local Shares"
		pnlShares.Controls.Add(Me.lstShares)
		pnlShares.Dock = System.Windows.Forms.DockStyle.Fill
		pnlShares.Location = New System.Drawing.Point(3, 17)
		pnlShares.Name = "pnlShares"
		pnlShares.Padding = New System.Windows.Forms.Padding(5)
		pnlShares.Size = New System.Drawing.Size(111, 468)
		pnlShares.TabIndex = 1
		lstShares.Dock = System.Windows.Forms.DockStyle.Fill
		lstShares.IntegralHeight = False
		lstShares.Location = New System.Drawing.Point(5, 5)
		lstShares.Name = "lstShares"
		lstShares.Size = New System.Drawing.Size(101, 458)
		lstShares.Sorted = True
		lstShares.TabIndex = 0
		lstShares.TabStop = False
		lstShares.Tag = "computers"
		Splitter13.Dock = System.Windows.Forms.DockStyle.Right
		Splitter13.Location = New System.Drawing.Point(772, 5)
		Splitter13.Name = "Splitter13"
		Splitter13.Size = New System.Drawing.Size(3, 488)
		Splitter13.TabIndex = 17
		Splitter13.TabStop = False
		boxNicIPs.ContextMenu = Me.DAgentMnu
		boxNicIPs.Controls.Add(Me.pnl_NicIps)
		boxNicIPs.Dock = System.Windows.Forms.DockStyle.Right
		boxNicIPs.FlatStyle = System.Windows.Forms.FlatStyle.System
		boxNicIPs.Location = New System.Drawing.Point(775, 5)
		boxNicIPs.Name = "boxNicIPs"
		boxNicIPs.Size = New System.Drawing.Size(154, 488)
		boxNicIPs.TabIndex = 16
		boxNicIPs.TabStop = False
		boxNicIPs.Tag = "v_networkadapters|IPAddress|||Computers.Name||1"
		boxNicIPs.Text = "IP Addresses"
		pnl_NicIps.Controls.Add(Me.lstNicIps)
		pnl_NicIps.Controls.Add(Me.Splitter12)
		pnl_NicIps.Controls.Add(Me.lblGateways)
		pnl_NicIps.Controls.Add(Me.lstNicGateways)
		pnl_NicIps.Controls.Add(Me.Splitter14)
		pnl_NicIps.Controls.Add(Me.lblDNS)
		pnl_NicIps.Controls.Add(Me.lstDNS)
		pnl_NicIps.Controls.Add(Me.Label135)
		pnl_NicIps.Controls.Add(Me.txtManagementIP)
		pnl_NicIps.Controls.Add(Me.Label136)
		pnl_NicIps.Controls.Add(Me.txtManagementPort)
		pnl_NicIps.Controls.Add(Me.Button2)
		pnl_NicIps.Dock = System.Windows.Forms.DockStyle.Fill
		pnl_NicIps.Location = New System.Drawing.Point(3, 17)
		pnl_NicIps.Name = "pnl_NicIps"
		pnl_NicIps.Padding = New System.Windows.Forms.Padding(5)
		pnl_NicIps.Size = New System.Drawing.Size(148, 468)
		pnl_NicIps.TabIndex = 0
		lstNicIps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_NicIps, Me.col_NicSubnet})
		lstNicIps.Dock = System.Windows.Forms.DockStyle.Fill
		lstNicIps.FullRowSelect = True
		lstNicIps.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
		lstNicIps.Location = New System.Drawing.Point(5, 5)
		lstNicIps.Name = "lstNicIps"
		lstNicIps.Size = New System.Drawing.Size(138, 235)
		lstNicIps.TabIndex = 1
		lstNicIps.TabStop = False
		lstNicIps.UseCompatibleStateImageBehavior = False
		lstNicIps.View = System.Windows.Forms.View.Details
		col_NicIps.Text = "IP Address"
		col_NicIps.Width = 100
		col_NicSubnet.Text = "Subnet Mask"
		col_NicSubnet.Width = 100
		Splitter12.Dock = System.Windows.Forms.DockStyle.Bottom
		Splitter12.Location = New System.Drawing.Point(5, 240)
		Splitter12.Name = "Splitter12"
		Splitter12.Size = New System.Drawing.Size(138, 3)
		Splitter12.TabIndex = 9
		Splitter12.TabStop = False
		lblGateways.ContextMenu = Me.DAgentMnu
		lblGateways.Dock = System.Windows.Forms.DockStyle.Bottom
		lblGateways.Location = New System.Drawing.Point(5, 243)
		lblGateways.Name = "lblGateways"
		lblGateways.Size = New System.Drawing.Size(138, 21)
		lblGateways.TabIndex = 3
		lblGateways.Tag = "v_networkadapters|Gateway|||Computers.Name||1"
		lblGateways.Text = "Gateways"
		lblGateways.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		lstNicGateways.Dock = System.Windows.Forms.DockStyle.Bottom
		lstNicGateways.IntegralHeight = False
		lstNicGateways.Location = New System.Drawing.Point(5, 264)
		lstNicGateways.Name = "lstNicGateways"
		lstNicGateways.Size = New System.Drawing.Size(138, 18)
		lstNicGateways.TabIndex = 4
		lstNicGateways.TabStop = False
		Splitter14.Dock = System.Windows.Forms.DockStyle.Bottom
		Splitter14.Location = New System.Drawing.Point(5, 282)
		Splitter14.Name = "Splitter14"
		Splitter14.Size = New System.Drawing.Size(138, 3)
		Splitter14.TabIndex = 2
		Splitter14.TabStop = False
		lblDNS.Dock = System.Windows.Forms.DockStyle.Bottom
		lblDNS.Location = New System.Drawing.Point(5, 285)
		lblDNS.Name = "lblDNS"
		lblDNS.Size = New System.Drawing.Size(138, 21)
		lblDNS.TabIndex = 4
		lblDNS.Text = "Domain Name Servers"
		lblDNS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		lstDNS.Dock = System.Windows.Forms.DockStyle.Bottom
		lstDNS.IntegralHeight = False
		lstDNS.Location = New System.Drawing.Point(5, 306)
		lstDNS.Name = "lstDNS"
		lstDNS.Size = New System.Drawing.Size(138, 50)
		lstDNS.TabIndex = 8
		lstDNS.TabStop = False
		Label135.ContextMenu = Me.DAgentMnu
		Label135.Dock = System.Windows.Forms.DockStyle.Bottom
		Label135.Location = New System.Drawing.Point(5, 356)
		Label135.Name = "Label135"
		Label135.Size = New System.Drawing.Size(138, 21)
		Label135.TabIndex = 10
		Label135.Tag = "v_networkadapters|Gateway|||Computers.Name||1"
		Label135.Text = "Management IP"
		Label135.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		txtManagementIP.Dock = System.Windows.Forms.DockStyle.Bottom
		txtManagementIP.Location = New System.Drawing.Point(5, 377)
		txtManagementIP.Name = "txtManagementIP"
		txtManagementIP.Size = New System.Drawing.Size(138, 21)
		txtManagementIP.TabIndex = 11
		Label136.ContextMenu = Me.DAgentMnu
		Label136.Dock = System.Windows.Forms.DockStyle.Bottom
		Label136.Location = New System.Drawing.Point(5, 398)
		Label136.Name = "Label136"
		Label136.Size = New System.Drawing.Size(138, 21)
		Label136.TabIndex = 12
		Label136.Tag = "v_networkadapters|Gateway|||Computers.Name||1"
		Label136.Text = "Management Port"
		Label136.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		txtManagementPort.Dock = System.Windows.Forms.DockStyle.Bottom
		txtManagementPort.Location = New System.Drawing.Point(5, 419)
		txtManagementPort.Name = "txtManagementPort"
		txtManagementPort.Size = New System.Drawing.Size(138, 21)
		txtManagementPort.TabIndex = 13
		Button2.Dock = System.Windows.Forms.DockStyle.Bottom
		Button2.Location = New System.Drawing.Point(5, 440)
		Button2.Name = "Button2"
		Button2.Size = New System.Drawing.Size(138, 23)
		Button2.TabIndex = 14
		Button2.Text = "Save Management"
		Button2.UseVisualStyleBackColor = True
		Splitter15.Dock = System.Windows.Forms.DockStyle.Right
		Splitter15.Location = New System.Drawing.Point(929, 5)
		Splitter15.Name = "Splitter15"
		Splitter15.Size = New System.Drawing.Size(3, 488)
		Splitter15.TabIndex = 18
		Splitter15.TabStop = False
		boxPorts.BackColor = System.Drawing.Color.Gray
		boxPorts.Controls.Add(Me.pnlPorts)
		boxPorts.Dock = System.Windows.Forms.DockStyle.Right
		boxPorts.FlatStyle = System.Windows.Forms.FlatStyle.System
		boxPorts.Location = New System.Drawing.Point(932, 5)
		boxPorts.Name = "boxPorts"
		boxPorts.Size = New System.Drawing.Size(132, 488)
		boxPorts.TabIndex = 14
		boxPorts.TabStop = False
		boxPorts.Text = "Open Ports"
		pnlPorts.Controls.Add(Me.lstPorts)
		pnlPorts.Dock = System.Windows.Forms.DockStyle.Fill
		pnlPorts.Location = New System.Drawing.Point(3, 17)
		pnlPorts.Name = "pnlPorts"
		pnlPorts.Padding = New System.Windows.Forms.Padding(5)
		pnlPorts.Size = New System.Drawing.Size(126, 468)
		pnlPorts.TabIndex = 0
		lstPorts.Dock = System.Windows.Forms.DockStyle.Fill
		lstPorts.IntegralHeight = False
		lstPorts.Location = New System.Drawing.Point(5, 5)
		lstPorts.Name = "lstPorts"
		lstPorts.Size = New System.Drawing.Size(116, 458)
		lstPorts.TabIndex = 0
		lstPorts.TabStop = False
		lstPorts.Tag = "computers"
		pnlNic.Controls.Add(Me.boxNIC)
		pnlNic.Dock = System.Windows.Forms.DockStyle.Bottom
		pnlNic.Location = New System.Drawing.Point(0, 498)
		pnlNic.Name = "pnlNic"
		pnlNic.Padding = New System.Windows.Forms.Padding(5)
		pnlNic.Size = New System.Drawing.Size(1069, 153)
		pnlNic.TabIndex = 7
		boxNIC.ContextMenu = Me.DAgentMnu
		boxNIC.Controls.Add(Me.lstNic)
		boxNIC.Dock = System.Windows.Forms.DockStyle.Fill
		boxNIC.FlatStyle = System.Windows.Forms.FlatStyle.System
		boxNIC.Location = New System.Drawing.Point(5, 5)
		boxNIC.Name = "boxNIC"
		boxNIC.Size = New System.Drawing.Size(1059, 143)
		boxNIC.TabIndex = 1
		boxNIC.TabStop = False
		boxNIC.Tag = "v_networkadapters||||Computers.Name||1"
		boxNIC.Text = "Network Interface"
		lstNic.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colNic_Type, Me.colNic_Model, Me.colNic_MacAdd, Me.colNic_DriveDate, Me.colNic_DriverVersion, Me.colNic_Manufacturer, Me.colNic_PCIVendor})
		lstNic.Dock = System.Windows.Forms.DockStyle.Fill
		lstNic.FullRowSelect = True
		lstNic.Location = New System.Drawing.Point(3, 17)
		lstNic.Name = "lstNic"
		lstNic.Size = New System.Drawing.Size(1053, 123)
		lstNic.SmallImageList = Me.imgHardware
		lstNic.TabIndex = 0
		lstNic.TabStop = False
		lstNic.UseCompatibleStateImageBehavior = False
		lstNic.View = System.Windows.Forms.View.Details
		colNic_Type.Text = "Type"
		colNic_Model.Text = "Model"
		colNic_MacAdd.Text = "MAC Address"
		colNic_MacAdd.Width = 78
		colNic_DriveDate.Text = "Driver Date"
		colNic_DriverVersion.Text = "DriverVersion"
		colNic_Manufacturer.Text = "Manufacturer"
		colNic_PCIVendor.Text = "PCI Vendor String"
		tabPrinters.BackColor = System.Drawing.Color.Gray
		tabPrinters.Controls.Add(Me.lstPrinters)
		tabPrinters.Controls.Add(Me.pnlPrinterAttribs)
		tabPrinters.Controls.Add(Me.CheckBox2)
		tabPrinters.ImageIndex = 9
		tabPrinters.Location = New System.Drawing.Point(4, 22)
		tabPrinters.Name = "tabPrinters"
		tabPrinters.Size = New System.Drawing.Size(1069, 651)
		tabPrinters.TabIndex = 14
		tabPrinters.Tag = "Printers"
		tabPrinters.Text = "Printers"
		tabPrinters.ToolTipText = "Installed Printers"
		tabPrinters.UseVisualStyleBackColor = True
		lstPrinters.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPrinters_Name, Me.colPrinters_PortName, Me.colPrinters_Resolution, Me.colPrinters_PaperTypes})
		lstPrinters.Dock = System.Windows.Forms.DockStyle.Fill
		lstPrinters.FullRowSelect = True
		lstPrinters.Location = New System.Drawing.Point(0, 0)
		lstPrinters.Name = "lstPrinters"
		lstPrinters.Size = New System.Drawing.Size(1069, 546)
		lstPrinters.SmallImageList = Me.imgHardware
		lstPrinters.TabIndex = 0
		lstPrinters.TabStop = False
		lstPrinters.UseCompatibleStateImageBehavior = False
		lstPrinters.View = System.Windows.Forms.View.Details
		colPrinters_Name.Text = "Name"
		colPrinters_Name.Width = 102
		colPrinters_PortName.Text = "Port Name"
		colPrinters_PortName.Width = 114
		colPrinters_Resolution.Text = "Resolution"
		colPrinters_PaperTypes.Text = "Paper Types"
		colPrinters_PaperTypes.Width = 93
		pnlPrinterAttribs.Controls.Add(Me.chkOther)
		pnlPrinterAttribs.Controls.Add(Me.chkDuplex)
		pnlPrinterAttribs.Controls.Add(Me.chkCopies)
		pnlPrinterAttribs.Controls.Add(Me.chkCollation)
		pnlPrinterAttribs.Controls.Add(Me.chkStapling)
		pnlPrinterAttribs.Controls.Add(Me.chkTransparency)
		pnlPrinterAttribs.Controls.Add(Me.chkPunch)
		pnlPrinterAttribs.Controls.Add(Me.chkCover)
		pnlPrinterAttribs.Controls.Add(Me.chkBind)
		pnlPrinterAttribs.Controls.Add(Me.chkBlack_and_White)
		pnlPrinterAttribs.Controls.Add(Me.chkOne_Sided)
		pnlPrinterAttribs.Controls.Add(Me.chkTwo_Sided_Long)
		pnlPrinterAttribs.Controls.Add(Me.chkTwo_Sided_Short)
		pnlPrinterAttribs.Controls.Add(Me.chkColor)
		pnlPrinterAttribs.Controls.Add(Me.chkReverse_Portrait)
		pnlPrinterAttribs.Controls.Add(Me.chkReverse_Landscape)
		pnlPrinterAttribs.Controls.Add(Me.chkPortrait)
		pnlPrinterAttribs.Controls.Add(Me.chkLandscape)
		pnlPrinterAttribs.Controls.Add(Me.chkQuality_High)
		pnlPrinterAttribs.Controls.Add(Me.chkQuality_Low)
		pnlPrinterAttribs.Controls.Add(Me.chkQuality_Normal)
		pnlPrinterAttribs.Dock = System.Windows.Forms.DockStyle.Bottom
		pnlPrinterAttribs.Location = New System.Drawing.Point(0, 546)
		pnlPrinterAttribs.Name = "pnlPrinterAttribs"
		pnlPrinterAttribs.Padding = New System.Windows.Forms.Padding(5)
		pnlPrinterAttribs.Size = New System.Drawing.Size(1069, 105)
		pnlPrinterAttribs.TabIndex = 2
		chkOther.Enabled = False
		chkOther.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkOther.Location = New System.Drawing.Point(8, 10)
		chkOther.Name = "chkOther"
		chkOther.Size = New System.Drawing.Size(56, 24)
		chkOther.TabIndex = 16
		chkOther.TabStop = False
		chkOther.Tag = "1"
		chkOther.Text = "Other"
		chkDuplex.Enabled = False
		chkDuplex.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkDuplex.Location = New System.Drawing.Point(64, 10)
		chkDuplex.Name = "chkDuplex"
		chkDuplex.Size = New System.Drawing.Size(71, 24)
		chkDuplex.TabIndex = 17
		chkDuplex.TabStop = False
		chkDuplex.Tag = "3"
		chkDuplex.Text = "Duplex"
		chkCopies.Enabled = False
		chkCopies.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkCopies.Location = New System.Drawing.Point(64, 31)
		chkCopies.Name = "chkCopies"
		chkCopies.Size = New System.Drawing.Size(71, 24)
		chkCopies.TabIndex = 15
		chkCopies.TabStop = False
		chkCopies.Tag = "4"
		chkCopies.Text = "Copies"
		chkCollation.Enabled = False
		chkCollation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkCollation.Location = New System.Drawing.Point(64, 52)
		chkCollation.Name = "chkCollation"
		chkCollation.Size = New System.Drawing.Size(71, 24)
		chkCollation.TabIndex = 13
		chkCollation.TabStop = False
		chkCollation.Tag = "5"
		chkCollation.Text = "Collation"
		chkStapling.Enabled = False
		chkStapling.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkStapling.Location = New System.Drawing.Point(64, 73)
		chkStapling.Name = "chkStapling"
		chkStapling.Size = New System.Drawing.Size(71, 24)
		chkStapling.TabIndex = 14
		chkStapling.TabStop = False
		chkStapling.Tag = "6"
		chkStapling.Text = "Stapling"
		chkTransparency.Enabled = False
		chkTransparency.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkTransparency.Location = New System.Drawing.Point(136, 10)
		chkTransparency.Name = "chkTransparency"
		chkTransparency.Size = New System.Drawing.Size(92, 24)
		chkTransparency.TabIndex = 21
		chkTransparency.TabStop = False
		chkTransparency.Tag = "7"
		chkTransparency.Text = "Transparency"
		chkPunch.Enabled = False
		chkPunch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkPunch.Location = New System.Drawing.Point(136, 31)
		chkPunch.Name = "chkPunch"
		chkPunch.Size = New System.Drawing.Size(92, 24)
		chkPunch.TabIndex = 22
		chkPunch.TabStop = False
		chkPunch.Tag = "8"
		chkPunch.Text = "Punch"
		chkCover.Enabled = False
		chkCover.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkCover.Location = New System.Drawing.Point(136, 52)
		chkCover.Name = "chkCover"
		chkCover.Size = New System.Drawing.Size(92, 24)
		chkCover.TabIndex = 20
		chkCover.TabStop = False
		chkCover.Tag = "9"
		chkCover.Text = "Cover"
		chkBind.Enabled = False
		chkBind.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkBind.Location = New System.Drawing.Point(136, 73)
		chkBind.Name = "chkBind"
		chkBind.Size = New System.Drawing.Size(92, 24)
		chkBind.TabIndex = 18
		chkBind.TabStop = False
		chkBind.Tag = "10"
		chkBind.Text = "Bind"
		chkBlack_and_White.Enabled = False
		chkBlack_and_White.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkBlack_and_White.Location = New System.Drawing.Point(232, 10)
		chkBlack_and_White.Name = "chkBlack_and_White"
		chkBlack_and_White.Size = New System.Drawing.Size(107, 24)
		chkBlack_and_White.TabIndex = 19
		chkBlack_and_White.TabStop = False
		chkBlack_and_White.Tag = "11"
		chkBlack_and_White.Text = "Black and White"
		chkOne_Sided.Enabled = False
		chkOne_Sided.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkOne_Sided.Location = New System.Drawing.Point(232, 31)
		chkOne_Sided.Name = "chkOne_Sided"
		chkOne_Sided.Size = New System.Drawing.Size(107, 24)
		chkOne_Sided.TabIndex = 12
		chkOne_Sided.TabStop = False
		chkOne_Sided.Tag = "12"
		chkOne_Sided.Text = "One Sided"
		chkTwo_Sided_Long.Enabled = False
		chkTwo_Sided_Long.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkTwo_Sided_Long.Location = New System.Drawing.Point(232, 52)
		chkTwo_Sided_Long.Name = "chkTwo_Sided_Long"
		chkTwo_Sided_Long.Size = New System.Drawing.Size(107, 24)
		chkTwo_Sided_Long.TabIndex = 5
		chkTwo_Sided_Long.TabStop = False
		chkTwo_Sided_Long.Tag = "13"
		chkTwo_Sided_Long.Text = "Two Sided Long"
		chkTwo_Sided_Short.Enabled = False
		chkTwo_Sided_Short.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkTwo_Sided_Short.Location = New System.Drawing.Point(232, 73)
		chkTwo_Sided_Short.Name = "chkTwo_Sided_Short"
		chkTwo_Sided_Short.Size = New System.Drawing.Size(107, 24)
		chkTwo_Sided_Short.TabIndex = 6
		chkTwo_Sided_Short.TabStop = False
		chkTwo_Sided_Short.Tag = "14"
		chkTwo_Sided_Short.Text = "Two Sided Short"
		chkColor.Enabled = False
		chkColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkColor.Location = New System.Drawing.Point(7, 31)
		chkColor.Name = "chkColor"
		chkColor.Size = New System.Drawing.Size(56, 24)
		chkColor.TabIndex = 4
		chkColor.TabStop = False
		chkColor.Tag = "2"
		chkColor.Text = "Color"
		chkReverse_Portrait.Enabled = False
		chkReverse_Portrait.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkReverse_Portrait.Location = New System.Drawing.Point(344, 52)
		chkReverse_Portrait.Name = "chkReverse_Portrait"
		chkReverse_Portrait.Size = New System.Drawing.Size(125, 24)
		chkReverse_Portrait.TabIndex = 2
		chkReverse_Portrait.TabStop = False
		chkReverse_Portrait.Tag = "17"
		chkReverse_Portrait.Text = "Reverse Portrait"
		chkReverse_Landscape.Enabled = False
		chkReverse_Landscape.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkReverse_Landscape.Location = New System.Drawing.Point(344, 73)
		chkReverse_Landscape.Name = "chkReverse_Landscape"
		chkReverse_Landscape.Size = New System.Drawing.Size(125, 24)
		chkReverse_Landscape.TabIndex = 3
		chkReverse_Landscape.TabStop = False
		chkReverse_Landscape.Tag = "18"
		chkReverse_Landscape.Text = "Reverse Landscape"
		chkPortrait.Enabled = False
		chkPortrait.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkPortrait.Location = New System.Drawing.Point(344, 10)
		chkPortrait.Name = "chkPortrait"
		chkPortrait.Size = New System.Drawing.Size(125, 24)
		chkPortrait.TabIndex = 10
		chkPortrait.TabStop = False
		chkPortrait.Tag = "15"
		chkPortrait.Text = "Portrait"
		chkLandscape.Enabled = False
		chkLandscape.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkLandscape.Location = New System.Drawing.Point(344, 31)
		chkLandscape.Name = "chkLandscape"
		chkLandscape.Size = New System.Drawing.Size(125, 24)
		chkLandscape.TabIndex = 11
		chkLandscape.TabStop = False
		chkLandscape.Tag = "16"
		chkLandscape.Text = "Landscape"
		chkQuality_High.Enabled = False
		chkQuality_High.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkQuality_High.Location = New System.Drawing.Point(472, 10)
		chkQuality_High.Name = "chkQuality_High"
		chkQuality_High.Size = New System.Drawing.Size(104, 24)
		chkQuality_High.TabIndex = 9
		chkQuality_High.TabStop = False
		chkQuality_High.Tag = "19"
		chkQuality_High.Text = "Quality High"
		chkQuality_Low.Enabled = False
		chkQuality_Low.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkQuality_Low.Location = New System.Drawing.Point(472, 52)
		chkQuality_Low.Name = "chkQuality_Low"
		chkQuality_Low.Size = New System.Drawing.Size(104, 24)
		chkQuality_Low.TabIndex = 7
		chkQuality_Low.TabStop = False
		chkQuality_Low.Tag = "21"
		chkQuality_Low.Text = "Quality Low"
		chkQuality_Normal.Enabled = False
		chkQuality_Normal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		chkQuality_Normal.Location = New System.Drawing.Point(472, 31)
		chkQuality_Normal.Name = "chkQuality_Normal"
		chkQuality_Normal.Size = New System.Drawing.Size(104, 24)
		chkQuality_Normal.TabIndex = 8
		chkQuality_Normal.TabStop = False
		chkQuality_Normal.Tag = "20"
		chkQuality_Normal.Text = "Quality Normal"
		CheckBox2.Location = New System.Drawing.Point(165, 872)
		CheckBox2.Name = "CheckBox2"
		CheckBox2.Size = New System.Drawing.Size(104, 24)
		CheckBox2.TabIndex = 1
		CheckBox2.Text = "CheckBox1"
		tabProcesses.BackColor = System.Drawing.Color.Gray
		tabProcesses.Controls.Add(Me.lstProcesses)
		tabProcesses.Controls.Add(Me.Splitter17)
		tabProcesses.Controls.Add(Me.lstProcessDetails)
		tabProcesses.Location = New System.Drawing.Point(4, 22)
		tabProcesses.Name = "tabProcesses"
		tabProcesses.Size = New System.Drawing.Size(1069, 651)
		tabProcesses.TabIndex = 7
		tabProcesses.Tag = "Processes"
		tabProcesses.Text = "Processes"
		tabProcesses.ToolTipText = "A List of Running Processes"
		tabProcesses.UseVisualStyleBackColor = True
		tabProcesses.Visible = False
		lstProcesses.AutoArrange = False
		lstProcesses.CheckBoxes = True
		lstProcesses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colProcID, Me.colPriority, Me.colCreationDate, Me.colCPUTime, Me.colMemSize, Me.colProcPath, Me.colProcessCount, Me.colInfo})
		lstProcesses.Dock = System.Windows.Forms.DockStyle.Fill
		lstProcesses.FullRowSelect = True
		lstProcesses.Location = New System.Drawing.Point(0, 0)
		lstProcesses.Name = "lstProcesses"
		lstProcesses.Size = New System.Drawing.Size(1069, 531)
		lstProcesses.TabIndex = 0
		lstProcesses.Tag = "processes"
		lstProcesses.UseCompatibleStateImageBehavior = False
		lstProcesses.View = System.Windows.Forms.View.Details
		colName.Text = "Name"
		colName.Width = 132
		colProcID.Text = "Process ID"
		colProcID.Width = 66
		colPriority.Text = "Priority"
		colPriority.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		colCreationDate.Text = "Creation Date"
		colCreationDate.Width = 123
		colCPUTime.Text = "CPU Percent"
		colMemSize.Text = "Memory Usage"
		colProcPath.Text = "Process Path"
		colProcPath.Width = 100
		colProcessCount.Text = "PCs with Process"
		colProcessCount.Width = 98
		colInfo.Text = "Info"
		Splitter17.Dock = System.Windows.Forms.DockStyle.Bottom
		Splitter17.Location = New System.Drawing.Point(0, 531)
		Splitter17.Name = "Splitter17"
		Splitter17.Size = New System.Drawing.Size(1069, 3)
		Splitter17.TabIndex = 2
		Splitter17.TabStop = False
		lstProcessDetails.Dock = System.Windows.Forms.DockStyle.Bottom
		lstProcessDetails.Location = New System.Drawing.Point(0, 534)
		lstProcessDetails.Name = "lstProcessDetails"
		lstProcessDetails.Size = New System.Drawing.Size(1069, 117)
		lstProcessDetails.TabIndex = 1
		lstProcessDetails.TabStop = False
		lstProcessDetails.UseCompatibleStateImageBehavior = False
		lstProcessDetails.View = System.Windows.Forms.View.List
		tabSoftware.BackColor = System.Drawing.Color.Gray
		tabSoftware.Controls.Add(Me.lstSoftware)
		tabSoftware.ImageIndex = 32
		tabSoftware.Location = New System.Drawing.Point(4, 22)
		tabSoftware.Name = "tabSoftware"
		tabSoftware.Size = New System.Drawing.Size(1069, 651)
		tabSoftware.TabIndex = 8
		tabSoftware.Tag = "Software"
		tabSoftware.Text = "Software"
		tabSoftware.ToolTipText = "All Loaded Software"
		tabSoftware.UseVisualStyleBackColor = True
		tabSoftware.Visible = False
		tabServices.BackColor = System.Drawing.Color.Gray
		tabServices.Controls.Add(Me.TabControl4)
		tabServices.ImageIndex = 30
		tabServices.Location = New System.Drawing.Point(4, 22)
		tabServices.Name = "tabServices"
		tabServices.Size = New System.Drawing.Size(1069, 651)
		tabServices.TabIndex = 19
		tabServices.Tag = "Services"
		tabServices.Text = "Services"
		tabServices.ToolTipText = "Services"
		tabServices.UseVisualStyleBackColor = True
		TabControl4.Controls.Add(Me.TabPage1)
		TabControl4.Controls.Add(Me.TabPage2)
		TabControl4.Dock = System.Windows.Forms.DockStyle.Fill
		TabControl4.Location = New System.Drawing.Point(0, 0)
		TabControl4.Name = "TabControl4"
		TabControl4.SelectedIndex = 0
		TabControl4.Size = New System.Drawing.Size(1069, 651)
		TabControl4.TabIndex = 1
		TabPage1.Controls.Add(Me.lstServices)
		TabPage1.Location = New System.Drawing.Point(4, 22)
		TabPage1.Name = "TabPage1"
		TabPage1.Padding = New System.Windows.Forms.Padding(3)
		TabPage1.Size = New System.Drawing.Size(1061, 625)
		TabPage1.TabIndex = 0
		TabPage1.Text = "Services"
		TabPage1.UseVisualStyleBackColor = True
		lstServices.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colService_Name, Me.colService_Display, Me.colService_State, Me.colService_Startup, Me.ColumnHeader151, Me.ColumnHeader152, Me.ColumnHeader153, Me.colService_RunLevels})
		lstServices.Dock = System.Windows.Forms.DockStyle.Fill
		lstServices.FullRowSelect = True
		lstServices.Location = New System.Drawing.Point(3, 3)
		lstServices.Name = "lstServices"
		lstServices.Size = New System.Drawing.Size(1055, 619)
		lstServices.SmallImageList = Me.imgHardware
		lstServices.TabIndex = 0
		lstServices.UseCompatibleStateImageBehavior = False
		lstServices.View = System.Windows.Forms.View.Details
		colService_Name.Text = "Name"
		colService_Display.Text = "Description"
		colService_State.Text = "State"
		colService_Startup.Text = "Startup"
		ColumnHeader151.Text = "Service Type"
		ColumnHeader152.Text = "Service Account"
		ColumnHeader153.Text = "File Path"
		colService_RunLevels.Text = "Run Levels"
		TabPage2.Controls.Add(Me.lstDrivers)
		TabPage2.Location = New System.Drawing.Point(4, 22)
		TabPage2.Name = "TabPage2"
		TabPage2.Padding = New System.Windows.Forms.Padding(3)
		TabPage2.Size = New System.Drawing.Size(1061, 607)
		TabPage2.TabIndex = 1
		TabPage2.Text = "Kernel Drivers"
		TabPage2.UseVisualStyleBackColor = True
		lstDrivers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader154, Me.ColumnHeader155, Me.ColumnHeader156, Me.ColumnHeader157, Me.ColumnHeader158, Me.ColumnHeader160})
		lstDrivers.Dock = System.Windows.Forms.DockStyle.Fill
		lstDrivers.FullRowSelect = True
		lstDrivers.Location = New System.Drawing.Point(3, 3)
		lstDrivers.Name = "lstDrivers"
		lstDrivers.Size = New System.Drawing.Size(1055, 601)
		lstDrivers.SmallImageList = Me.imgHardware
		lstDrivers.TabIndex = 1
		lstDrivers.UseCompatibleStateImageBehavior = False
		lstDrivers.View = System.Windows.Forms.View.Details
		ColumnHeader154.Text = "Name"
		ColumnHeader155.Text = "Description"
		ColumnHeader156.Text = "State"
		ColumnHeader157.Text = "Startup"
		ColumnHeader158.Text = "Driver Type"
		ColumnHeader158.Width = 92
		ColumnHeader160.Text = "File Path"
		tabCMD.BackColor = System.Drawing.Color.Gray
		tabCMD.Controls.Add(Me.txtOutput)
		tabCMD.Controls.Add(Me.txtCurrentDirectory)
		tabCMD.Controls.Add(Me.txtInput)
		tabCMD.ImageIndex = 39
	End Sub

End Class
