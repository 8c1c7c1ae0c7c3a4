Partial Class frmNetDevice
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Label56.Text = "Object ID"
        Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel29.Controls.Add(txtSysContact)
        Panel29.Controls.Add(Label59)
        Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Panel29.Location = New System.Drawing.Point(5, 56)
        Panel29.Name = "Panel29"
        Panel29.Padding = New System.Windows.Forms.Padding(2)
        Panel29.Size = New System.Drawing.Size(523, 17)
        Panel29.TabIndex = 27
        txtSysContact.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtSysContact.Dock = System.Windows.Forms.DockStyle.Fill
        txtSysContact.Location = New System.Drawing.Point(92, 2)
        txtSysContact.Name = "txtSysContact"
        txtSysContact.ReadOnly = True
        txtSysContact.Size = New System.Drawing.Size(429, 14)
        txtSysContact.TabIndex = 3
        txtSysContact.TabStop = False
        Label59.Dock = System.Windows.Forms.DockStyle.Left
        Label59.Location = New System.Drawing.Point(2, 2)
        Label59.Name = "Label59"
        Label59.Size = New System.Drawing.Size(90, 13)
        Label59.TabIndex = 4
        Label59.Tag = ""
        Label59.Text = "Contact"
        Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel19.Controls.Add(txtSysDescription)
        Panel19.Controls.Add(Label55)
        Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Panel19.Location = New System.Drawing.Point(5, 39)
        Panel19.Name = "Panel19"
        Panel19.Padding = New System.Windows.Forms.Padding(2)
        Panel19.Size = New System.Drawing.Size(523, 17)
        Panel19.TabIndex = 24
        txtSysDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtSysDescription.Dock = System.Windows.Forms.DockStyle.Fill
        txtSysDescription.Location = New System.Drawing.Point(92, 2)
        txtSysDescription.Name = "txtSysDescription"
        txtSysDescription.ReadOnly = True
        txtSysDescription.Size = New System.Drawing.Size(429, 14)
        txtSysDescription.TabIndex = 2
        txtSysDescription.TabStop = False
        Label55.Dock = System.Windows.Forms.DockStyle.Left
        Label55.Location = New System.Drawing.Point(2, 2)
        Label55.Name = "Label55"
        Label55.Size = New System.Drawing.Size(90, 13)
        Label55.TabIndex = 4
        Label55.Tag = ""
        Label55.Text = "Description"
        Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel28.Controls.Add(txtSysLocation)
        Panel28.Controls.Add(Label58)
        Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Panel28.Location = New System.Drawing.Point(5, 22)
        Panel28.Name = "Panel28"
        Panel28.Padding = New System.Windows.Forms.Padding(2)
        Panel28.Size = New System.Drawing.Size(523, 17)
        Panel28.TabIndex = 26
        txtSysLocation.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtSysLocation.Dock = System.Windows.Forms.DockStyle.Fill
        txtSysLocation.Location = New System.Drawing.Point(92, 2)
        txtSysLocation.Name = "txtSysLocation"
        txtSysLocation.ReadOnly = True
        txtSysLocation.Size = New System.Drawing.Size(429, 14)
        txtSysLocation.TabIndex = 1
        txtSysLocation.TabStop = False
        Label58.Dock = System.Windows.Forms.DockStyle.Left
        Label58.Location = New System.Drawing.Point(2, 2)
        Label58.Name = "Label58"
        Label58.Size = New System.Drawing.Size(90, 13)
        Label58.TabIndex = 4
        Label58.Tag = ""
        Label58.Text = "Location"
        Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel30.Controls.Add(txtSysName)
        Panel30.Controls.Add(Label60)
        Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Panel30.Location = New System.Drawing.Point(5, 5)
        Panel30.Name = "Panel30"
        Panel30.Padding = New System.Windows.Forms.Padding(2)
        Panel30.Size = New System.Drawing.Size(523, 17)
        Panel30.TabIndex = 28
        txtSysName.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtSysName.Dock = System.Windows.Forms.DockStyle.Fill
        txtSysName.Location = New System.Drawing.Point(92, 2)
        txtSysName.Name = "txtSysName"
        txtSysName.ReadOnly = True
        txtSysName.Size = New System.Drawing.Size(429, 14)
        txtSysName.TabIndex = 0
        txtSysName.TabStop = False
        Label60.Dock = System.Windows.Forms.DockStyle.Left
        Label60.Location = New System.Drawing.Point(2, 2)
        Label60.Name = "Label60"
        Label60.Size = New System.Drawing.Size(90, 13)
        Label60.TabIndex = 4
        Label60.Tag = ""
        Label60.Text = "SNMP Name"
        Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        lblSystemInfoSpacer.Dock = System.Windows.Forms.DockStyle.Top
        lblSystemInfoSpacer.Location = New System.Drawing.Point(0, 378)
        lblSystemInfoSpacer.Name = "lblSystemInfoSpacer"
        lblSystemInfoSpacer.Size = New System.Drawing.Size(539, 13)
        lblSystemInfoSpacer.TabIndex = 38
        gbMainIdentify.Controls.Add(Panel5)
        gbMainIdentify.Dock = System.Windows.Forms.DockStyle.Top
        gbMainIdentify.FlatStyle = System.Windows.Forms.FlatStyle.System
        gbMainIdentify.Location = New System.Drawing.Point(0, 189)
        gbMainIdentify.Name = "gbMainIdentify"
        gbMainIdentify.Size = New System.Drawing.Size(539, 189)
        gbMainIdentify.TabIndex = 1
        gbMainIdentify.TabStop = False
        gbMainIdentify.Text = "Identity"
        Panel5.Controls.Add(Panel25)
        Panel5.Controls.Add(Panel15)
        Panel5.Controls.Add(Panel44)
        Panel5.Controls.Add(Panel45)
        Panel5.Controls.Add(Panel22)
        Panel5.Controls.Add(Panel53)
        Panel5.Controls.Add(Panel11)
        Panel5.Controls.Add(pnlIPs_lbls)
        Panel5.Controls.Add(Panel52)
        Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Panel5.Location = New System.Drawing.Point(3, 17)
        Panel5.Name = "Panel5"
        Panel5.Padding = New System.Windows.Forms.Padding(5)
        Panel5.Size = New System.Drawing.Size(533, 169)
        Panel5.TabIndex = 0
        Panel25.Controls.Add(TextBoxModel)
        Panel25.Controls.Add(Label73)
        Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Panel25.Location = New System.Drawing.Point(5, 140)
        Panel25.Name = "Panel25"
        Panel25.Padding = New System.Windows.Forms.Padding(2)
        Panel25.Size = New System.Drawing.Size(523, 17)
        Panel25.TabIndex = 28
        TextBoxModel.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBoxModel.Dock = System.Windows.Forms.DockStyle.Fill
        TextBoxModel.Location = New System.Drawing.Point(92, 2)
        TextBoxModel.Name = "TextBoxModel"
        TextBoxModel.ReadOnly = True
        TextBoxModel.Size = New System.Drawing.Size(429, 14)
        TextBoxModel.TabIndex = 7
        TextBoxModel.TabStop = False
        Label73.Dock = System.Windows.Forms.DockStyle.Left
        Label73.Location = New System.Drawing.Point(2, 2)
        Label73.Name = "Label73"
        Label73.Size = New System.Drawing.Size(90, 13)
        Label73.TabIndex = 4
        Label73.Tag = ""
        Label73.Text = "Model"
        Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel15.Controls.Add(txtProbe)
        Panel15.Controls.Add(Label17)
        Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Panel15.Location = New System.Drawing.Point(5, 123)
        Panel15.Name = "Panel15"
        Panel15.Padding = New System.Windows.Forms.Padding(2)
        Panel15.Size = New System.Drawing.Size(523, 17)
        Panel15.TabIndex = 27
        txtProbe.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtProbe.Dock = System.Windows.Forms.DockStyle.Fill
        txtProbe.Location = New System.Drawing.Point(92, 2)
        txtProbe.Name = "txtProbe"
        txtProbe.ReadOnly = True
        txtProbe.Size = New System.Drawing.Size(429, 14)
        txtProbe.TabIndex = 7
        txtProbe.TabStop = False
        Label17.Dock = System.Windows.Forms.DockStyle.Left
        Label17.Location = New System.Drawing.Point(2, 2)
        Label17.Name = "Label17"
        Label17.Size = New System.Drawing.Size(90, 13)
        Label17.TabIndex = 4
        Label17.Tag = "computers|LocationtID|||Computers.Name||1"
        Label17.Text = "Probe"
        Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel44.Controls.Add(txtLocation)
        Panel44.Controls.Add(Label37)
        Panel44.Dock = System.Windows.Forms.DockStyle.Top
        Panel44.Location = New System.Drawing.Point(5, 106)
        Panel44.Name = "Panel44"
        Panel44.Padding = New System.Windows.Forms.Padding(2)
        Panel44.Size = New System.Drawing.Size(523, 17)
        Panel44.TabIndex = 26
        txtLocation.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtLocation.Dock = System.Windows.Forms.DockStyle.Fill
        txtLocation.Location = New System.Drawing.Point(92, 2)
        txtLocation.Name = "txtLocation"
        txtLocation.ReadOnly = True
        txtLocation.Size = New System.Drawing.Size(429, 14)
        txtLocation.TabIndex = 6
        txtLocation.TabStop = False
        Label37.Dock = System.Windows.Forms.DockStyle.Left
        Label37.Location = New System.Drawing.Point(2, 2)
        Label37.Name = "Label37"
        Label37.Size = New System.Drawing.Size(90, 13)
        Label37.TabIndex = 4
        Label37.Tag = "computers|LocationtID|||Computers.Name||1"
        Label37.Text = "Location"
        Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel45.Controls.Add(txtClient)
        Panel45.Controls.Add(Label38)
        Panel45.Dock = System.Windows.Forms.DockStyle.Top
        Panel45.Location = New System.Drawing.Point(5, 90)
        Panel45.Name = "Panel45"
        Panel45.Padding = New System.Windows.Forms.Padding(2)
        Panel45.Size = New System.Drawing.Size(523, 16)
        Panel45.TabIndex = 25
        txtClient.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtClient.Dock = System.Windows.Forms.DockStyle.Fill
        txtClient.Location = New System.Drawing.Point(92, 2)
        txtClient.Name = "txtClient"
        txtClient.ReadOnly = True
        txtClient.Size = New System.Drawing.Size(429, 14)
        txtClient.TabIndex = 5
        txtClient.TabStop = False
        Label38.Dock = System.Windows.Forms.DockStyle.Left
        Label38.Location = New System.Drawing.Point(2, 2)
        Label38.Name = "Label38"
        Label38.Size = New System.Drawing.Size(90, 12)
        Label38.TabIndex = 2
        Label38.Tag = "computers|ClientID|||Computers.Name||1"
        Label38.Text = "Client"
        Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel22.Controls.Add(txtMACCompany)
        Panel22.Controls.Add(Label20)
        Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Panel22.Location = New System.Drawing.Point(5, 73)
        Panel22.Name = "Panel22"
        Panel22.Padding = New System.Windows.Forms.Padding(2)
        Panel22.Size = New System.Drawing.Size(523, 17)
        Panel22.TabIndex = 24
        txtMACCompany.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtMACCompany.Dock = System.Windows.Forms.DockStyle.Fill
        txtMACCompany.Location = New System.Drawing.Point(92, 2)
        txtMACCompany.Name = "txtMACCompany"
        txtMACCompany.ReadOnly = True
        txtMACCompany.Size = New System.Drawing.Size(429, 14)
        txtMACCompany.TabIndex = 4
        txtMACCompany.TabStop = False
        Label20.BackColor = System.Drawing.Color.Gray
        Label20.Dock = System.Windows.Forms.DockStyle.Left
        Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label20.Location = New System.Drawing.Point(2, 2)
        Label20.Name = "Label20"
        Label20.Size = New System.Drawing.Size(90, 13)
        Label20.TabIndex = 4
        Label20.Tag = "computers|RouterAddress|%RVF%||Computers.Name|txtRouterAddress|1"
        Label20.Text = "Manufacturer"
        Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel53.Controls.Add(txtOS)
        Panel53.Controls.Add(Label42)
        Panel53.Dock = System.Windows.Forms.DockStyle.Top
        Panel53.Location = New System.Drawing.Point(5, 56)
        Panel53.Name = "Panel53"
        Panel53.Padding = New System.Windows.Forms.Padding(2)
        Panel53.Size = New System.Drawing.Size(523, 17)
        Panel53.TabIndex = 20
        txtOS.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtOS.Dock = System.Windows.Forms.DockStyle.Fill
        txtOS.Location = New System.Drawing.Point(92, 2)
        txtOS.Name = "txtOS"
        txtOS.ReadOnly = True
        txtOS.Size = New System.Drawing.Size(429, 14)
        txtOS.TabIndex = 3
        txtOS.TabStop = False
        Label42.Dock = System.Windows.Forms.DockStyle.Left
        Label42.Location = New System.Drawing.Point(2, 2)
        Label42.Name = "Label42"
        Label42.Size = New System.Drawing.Size(90, 13)
        Label42.TabIndex = 4
        Label42.Tag = "computers|RouterAddress|%RVF%||Computers.Name|txtRouterAddress|1"
        Label42.Text = "OS"
        Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel11.Controls.Add(txtMAC)
        Panel11.Controls.Add(Label11)
        Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Panel11.Location = New System.Drawing.Point(5, 39)
        Panel11.Name = "Panel11"
        Panel11.Padding = New System.Windows.Forms.Padding(2)
        Panel11.Size = New System.Drawing.Size(523, 17)
        Panel11.TabIndex = 21
        txtMAC.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtMAC.Dock = System.Windows.Forms.DockStyle.Fill
        txtMAC.Location = New System.Drawing.Point(92, 2)
        txtMAC.Name = "txtMAC"
        txtMAC.ReadOnly = True
        txtMAC.Size = New System.Drawing.Size(429, 14)
        txtMAC.TabIndex = 2
        txtMAC.TabStop = False
        Label11.Dock = System.Windows.Forms.DockStyle.Left
        Label11.Location = New System.Drawing.Point(2, 2)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(90, 13)
        Label11.TabIndex = 2
        Label11.Tag = "computers|Domain|%RVF%||Computers.Name|txtDomain|1"
        Label11.Text = "MAC"
        Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        pnlIPs_lbls.Controls.Add(txtLocalAddress)
        pnlIPs_lbls.Controls.Add(lblLocalAddress)
        pnlIPs_lbls.Dock = System.Windows.Forms.DockStyle.Top
        pnlIPs_lbls.Location = New System.Drawing.Point(5, 22)
        pnlIPs_lbls.Name = "pnlIPs_lbls"
        pnlIPs_lbls.Padding = New System.Windows.Forms.Padding(2)
        pnlIPs_lbls.Size = New System.Drawing.Size(523, 17)
        pnlIPs_lbls.TabIndex = 0
        txtLocalAddress.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtLocalAddress.Dock = System.Windows.Forms.DockStyle.Fill
        txtLocalAddress.Location = New System.Drawing.Point(92, 2)
        txtLocalAddress.Name = "txtLocalAddress"
        txtLocalAddress.ReadOnly = True
        txtLocalAddress.Size = New System.Drawing.Size(429, 14)
        txtLocalAddress.TabIndex = 1
        txtLocalAddress.TabStop = False
        txtLocalAddress.Text = " 255.255.255.255"
        lblLocalAddress.Dock = System.Windows.Forms.DockStyle.Left
        lblLocalAddress.Location = New System.Drawing.Point(2, 2)
        lblLocalAddress.Name = "lblLocalAddress"
        lblLocalAddress.Size = New System.Drawing.Size(90, 13)
        lblLocalAddress.TabIndex = 4
        lblLocalAddress.Tag = "computers|RouterAddress|%RVF%||Computers.Name|txtRouterAddress|1"
        lblLocalAddress.Text = "Local Address"
        lblLocalAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel52.Controls.Add(txtNETBIOS)
        Panel52.Controls.Add(Label41)
        Panel52.Dock = System.Windows.Forms.DockStyle.Top
        Panel52.Location = New System.Drawing.Point(5, 5)
        Panel52.Name = "Panel52"
        Panel52.Padding = New System.Windows.Forms.Padding(2)
        Panel52.Size = New System.Drawing.Size(523, 17)
        Panel52.TabIndex = 23
        Panel52.Visible = False
        txtNETBIOS.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtNETBIOS.Dock = System.Windows.Forms.DockStyle.Fill
        txtNETBIOS.Location = New System.Drawing.Point(92, 2)
        txtNETBIOS.Name = "txtNETBIOS"
        txtNETBIOS.ReadOnly = True
        txtNETBIOS.Size = New System.Drawing.Size(429, 14)
        txtNETBIOS.TabIndex = 0
        txtNETBIOS.TabStop = False
        Label41.Dock = System.Windows.Forms.DockStyle.Left
        Label41.Location = New System.Drawing.Point(2, 2)
        Label41.Name = "Label41"
        Label41.Size = New System.Drawing.Size(90, 13)
        Label41.TabIndex = 4
        Label41.Tag = "computers|LocalAddress|%RVF%||Computers.Name|txtLocalAddress|1"
        Label41.Text = "Netbios Name"
        Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label2.Dock = System.Windows.Forms.DockStyle.Top
        Label2.Location = New System.Drawing.Point(0, 176)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(539, 13)
        Label2.TabIndex = 36
        gbMainIdentification.Controls.Add(Panel3)
        gbMainIdentification.Dock = System.Windows.Forms.DockStyle.Top
        gbMainIdentification.FlatStyle = System.Windows.Forms.FlatStyle.System
        gbMainIdentification.Location = New System.Drawing.Point(0, 0)
        gbMainIdentification.Name = "gbMainIdentification"
        gbMainIdentification.Size = New System.Drawing.Size(539, 176)
        gbMainIdentification.TabIndex = 0
        gbMainIdentification.TabStop = False
        gbMainIdentification.Text = "Identification"
        Panel3.Controls.Add(Panel42)
        Panel3.Controls.Add(Panel82)
        Panel3.Controls.Add(Panel43)
        Panel3.Controls.Add(Panel10)
        Panel3.Controls.Add(Panel16)
        Panel3.Controls.Add(Panel12)
        Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Panel3.Location = New System.Drawing.Point(3, 17)
        Panel3.Name = "Panel3"
        Panel3.Padding = New System.Windows.Forms.Padding(5)
        Panel3.Size = New System.Drawing.Size(533, 156)
        Panel3.TabIndex = 23
        Panel42.Controls.Add(ComboBoxAccessPassword)
        Panel42.Controls.Add(Label31)
        Panel42.Dock = System.Windows.Forms.DockStyle.Top
        Panel42.Location = New System.Drawing.Point(5, 122)
        Panel42.Name = "Panel42"
        Panel42.Padding = New System.Windows.Forms.Padding(2)
        Panel42.Size = New System.Drawing.Size(523, 24)
        Panel42.TabIndex = 5
        ComboBoxAccessPassword.Dock = System.Windows.Forms.DockStyle.Fill
        ComboBoxAccessPassword.Location = New System.Drawing.Point(93, 2)
        ComboBoxAccessPassword.Name = "ComboBoxAccessPassword"
        ComboBoxAccessPassword.Size = New System.Drawing.Size(428, 21)
        ComboBoxAccessPassword.TabIndex = 5
        Label31.Dock = System.Windows.Forms.DockStyle.Left
        Label31.Location = New System.Drawing.Point(2, 2)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(91, 20)
        Label31.TabIndex = 4
        Label31.Tag = ""
        Label31.Text = "Access Password"
        Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel82.Controls.Add(dtpAssetDate)
        Panel82.Controls.Add(Label78)
        Panel82.Dock = System.Windows.Forms.DockStyle.Top
        Panel82.Location = New System.Drawing.Point(5, 98)
        Panel82.Name = "Panel82"
        Panel82.Padding = New System.Windows.Forms.Padding(2)
        Panel82.Size = New System.Drawing.Size(523, 24)
        Panel82.TabIndex = 3
        dtpAssetDate.CustomFormat = "ddd dd/MM/yyyy"
        dtpAssetDate.Dock = System.Windows.Forms.DockStyle.Fill
        dtpAssetDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        dtpAssetDate.Location = New System.Drawing.Point(93, 2)
        dtpAssetDate.Name = "dtpAssetDate"
        dtpAssetDate.Size = New System.Drawing.Size(428, 21)
        dtpAssetDate.TabIndex = 3
        Label78.Dock = System.Windows.Forms.DockStyle.Left
        Label78.Location = New System.Drawing.Point(2, 2)
        Label78.Name = "Label78"
        Label78.Size = New System.Drawing.Size(91, 20)
        Label78.TabIndex = 4
        Label78.Tag = "computers|AssetTag|||Computers.Name|txtAssetTag|1"
        Label78.Text = "Asset Date"
        Label78.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel43.Controls.Add(txtSNMPCommSet)
        Panel43.Controls.Add(Label74)
        Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Panel43.Location = New System.Drawing.Point(5, 74)
        Panel43.Name = "Panel43"
        Panel43.Padding = New System.Windows.Forms.Padding(2)
        Panel43.Size = New System.Drawing.Size(523, 24)
        Panel43.TabIndex = 4
        txtSNMPCommSet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtSNMPCommSet.Dock = System.Windows.Forms.DockStyle.Fill
        txtSNMPCommSet.Location = New System.Drawing.Point(92, 2)
        txtSNMPCommSet.Name = "txtSNMPCommSet"
        txtSNMPCommSet.Size = New System.Drawing.Size(429, 21)
        txtSNMPCommSet.TabIndex = 2
        Label74.Dock = System.Windows.Forms.DockStyle.Left
        Label74.Location = New System.Drawing.Point(2, 2)
        Label74.Name = "Label74"
        Label74.Size = New System.Drawing.Size(90, 20)
        Label74.TabIndex = 4
        Label74.Tag = ""
        Label74.Text = "Community (set)"
        Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel10.Controls.Add(txtSNMPComm)
        Panel10.Controls.Add(Label10)
        Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Panel10.Location = New System.Drawing.Point(5, 50)
        Panel10.Name = "Panel10"
        Panel10.Padding = New System.Windows.Forms.Padding(2)
        Panel10.Size = New System.Drawing.Size(523, 24)
        Panel10.TabIndex = 2
        txtSNMPComm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtSNMPComm.Dock = System.Windows.Forms.DockStyle.Fill
        txtSNMPComm.Location = New System.Drawing.Point(92, 2)
        txtSNMPComm.Name = "txtSNMPComm"
        txtSNMPComm.Size = New System.Drawing.Size(429, 21)
        txtSNMPComm.TabIndex = 2
        Label10.Dock = System.Windows.Forms.DockStyle.Left
        Label10.Location = New System.Drawing.Point(2, 2)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(90, 20)
        Label10.TabIndex = 4
        Label10.Tag = ""
        Label10.Text = "Community (get)"
        Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel16.Controls.Add(cbxType)
        Panel16.Controls.Add(Label18)
        Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Panel16.Location = New System.Drawing.Point(5, 27)
        Panel16.Name = "Panel16"
        Panel16.Size = New System.Drawing.Size(523, 23)
        Panel16.TabIndex = 1
        cbxType.Dock = System.Windows.Forms.DockStyle.Fill
        cbxType.Items.AddRange(New Object() {"Network Device", "Terminal", "Printer", "Computer", "NAS Disk", "VoIP Device", "Camera\Scanner", "Router", "Firewall", "Bridge", "Network Switch", "Wi-Fi Access Point", "Multimedia Device", "Home Automation", "Programmable Logic Controller", "UPS"})
        cbxType.Location = New System.Drawing.Point(93, 0)
        cbxType.Name = "cbxType"
        cbxType.Size = New System.Drawing.Size(430, 21)
        cbxType.TabIndex = 1
        Label18.Dock = System.Windows.Forms.DockStyle.Left
        Label18.Location = New System.Drawing.Point(0, 0)
        Label18.Name = "Label18"
        Label18.Size = New System.Drawing.Size(93, 23)
        Label18.TabIndex = 0
        Label18.Text = "Type"
        Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel12.Controls.Add(txtName)
        Panel12.Controls.Add(Label12)
        Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Panel12.Location = New System.Drawing.Point(5, 5)
        Panel12.Name = "Panel12"
        Panel12.Size = New System.Drawing.Size(523, 22)
        Panel12.TabIndex = 0
        txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtName.Dock = System.Windows.Forms.DockStyle.Fill
        txtName.Location = New System.Drawing.Point(92, 0)
        txtName.Name = "txtName"
        txtName.Size = New System.Drawing.Size(431, 21)
        txtName.TabIndex = 0
        Label12.Dock = System.Windows.Forms.DockStyle.Left
        Label12.Location = New System.Drawing.Point(0, 0)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(92, 22)
        Label12.TabIndex = 4
        Label12.Tag = "computers|AssetTag|||Computers.Name|txtAssetTag|1"
        Label12.Text = "Name"
        Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        pMainTabRightSide.AutoScroll = True
        pMainTabRightSide.Controls.Add(gbMainAdditionalAlertMessage)
        pMainTabRightSide.Controls.Add(Label32)
        pMainTabRightSide.Controls.Add(AlertTemplateSelector)
        pMainTabRightSide.Controls.Add(Label9)
        pMainTabRightSide.Controls.Add(gbMainSnmpV3Settings)
        pMainTabRightSide.Controls.Add(Label1)
        pMainTabRightSide.Controls.Add(gbMainCollectionTemplate)
        pMainTabRightSide.Controls.Add(Label6)
        pMainTabRightSide.Controls.Add(gbMainLastContact)
        pMainTabRightSide.Controls.Add(Label67)
        pMainTabRightSide.Controls.Add(gbMainNetwork)
        pMainTabRightSide.Controls.Add(Label5)
        pMainTabRightSide.Controls.Add(gbMainStatus)
        pMainTabRightSide.Dock = System.Windows.Forms.DockStyle.Fill
        pMainTabRightSide.Location = New System.Drawing.Point(0, 0)
        pMainTabRightSide.Name = "pMainTabRightSide"
        pMainTabRightSide.Size = New System.Drawing.Size(558, 753)
        pMainTabRightSide.TabIndex = 0
        gbMainAdditionalAlertMessage.Controls.Add(txtAlertMessage)
        gbMainAdditionalAlertMessage.Controls.Add(Label40)
        gbMainAdditionalAlertMessage.Controls.Add(lblAlertMessage)
        gbMainAdditionalAlertMessage.Dock = System.Windows.Forms.DockStyle.Fill
        gbMainAdditionalAlertMessage.FlatStyle = System.Windows.Forms.FlatStyle.System
        gbMainAdditionalAlertMessage.Location = New System.Drawing.Point(0, 578)
        gbMainAdditionalAlertMessage.Name = "gbMainAdditionalAlertMessage"
        gbMainAdditionalAlertMessage.Size = New System.Drawing.Size(558, 175)
        gbMainAdditionalAlertMessage.TabIndex = 9
        gbMainAdditionalAlertMessage.TabStop = False
        gbMainAdditionalAlertMessage.Text = "Additional Alert Message"
        txtAlertMessage.BackColor = System.Drawing.SystemColors.Info
        txtAlertMessage.Dock = System.Windows.Forms.DockStyle.Fill
        txtAlertMessage.Location = New System.Drawing.Point(3, 37)
        txtAlertMessage.Multiline = True
        txtAlertMessage.Name = "txtAlertMessage"
        txtAlertMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        txtAlertMessage.Size = New System.Drawing.Size(552, 117)
        txtAlertMessage.TabIndex = 23
        Label40.Dock = System.Windows.Forms.DockStyle.Bottom
        Label40.Location = New System.Drawing.Point(3, 154)
        Label40.Name = "Label40"
        Label40.Size = New System.Drawing.Size(552, 18)
        Label40.TabIndex = 24
        Label40.Text = "These are default settings for all monitors created for this device."
        Label40.TextAlign = System.Drawing.ContentAlignment.TopCenter
        lblAlertMessage.Dock = System.Windows.Forms.DockStyle.Top
        lblAlertMessage.Location = New System.Drawing.Point(3, 17)
        lblAlertMessage.Name = "lblAlertMessage"
        lblAlertMessage.Size = New System.Drawing.Size(552, 20)
        lblAlertMessage.TabIndex = 22
        lblAlertMessage.Text = "Alert Message"
        lblAlertMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label32.Dock = System.Windows.Forms.DockStyle.Top
        Label32.Location = New System.Drawing.Point(0, 565)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(558, 13)
        Label32.TabIndex = 40
        AlertTemplateSelector.AlertTemplateID = 0
        AlertTemplateSelector.AlignComment = System.Drawing.ContentAlignment.TopRight
        AlertTemplateSelector.Dock = System.Windows.Forms.DockStyle.Top
        AlertTemplateSelector.Location = New System.Drawing.Point(0, 460)
        AlertTemplateSelector.Name = "AlertTemplateSelector"
        AlertTemplateSelector.Size = New System.Drawing.Size(558, 105)
        AlertTemplateSelector.TabIndex = 8
        Label9.Dock = System.Windows.Forms.DockStyle.Top
        Label9.Location = New System.Drawing.Point(0, 447)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(558, 13)
        Label9.TabIndex = 39
        gbMainSnmpV3Settings.Controls.Add(cbxSnmpVersions)
        gbMainSnmpV3Settings.Controls.Add(Label75)
        gbMainSnmpV3Settings.Controls.Add(chkSnmpV3ShowPasswords)
        gbMainSnmpV3Settings.Controls.Add(cbxSnmpV3EncMethod)
        gbMainSnmpV3Settings.Controls.Add(cbxSnmpV3AuthMethod)
        gbMainSnmpV3Settings.Controls.Add(Label99)
        gbMainSnmpV3Settings.Controls.Add(Label100)
        gbMainSnmpV3Settings.Controls.Add(txtSnmpV3EncPassword)
        gbMainSnmpV3Settings.Controls.Add(txtSnmpV3AuthPassword)
        gbMainSnmpV3Settings.Controls.Add(Label98)
        gbMainSnmpV3Settings.Controls.Add(txtSnmpV3Username)
        gbMainSnmpV3Settings.Controls.Add(Label97)
        gbMainSnmpV3Settings.Controls.Add(Label94)
        gbMainSnmpV3Settings.Dock = System.Windows.Forms.DockStyle.Top
        gbMainSnmpV3Settings.FlatStyle = System.Windows.Forms.FlatStyle.System
        gbMainSnmpV3Settings.Location = New System.Drawing.Point(0, 355)
        gbMainSnmpV3Settings.MinimumSize = New System.Drawing.Size(380, 92)
        gbMainSnmpV3Settings.Name = "gbMainSnmpV3Settings"
        gbMainSnmpV3Settings.Size = New System.Drawing.Size(558, 92)
        gbMainSnmpV3Settings.TabIndex = 11
        gbMainSnmpV3Settings.TabStop = False
        gbMainSnmpV3Settings.Text = "SNMP Settings"
        cbxSnmpVersions.FormattingEnabled = True
        cbxSnmpVersions.Items.AddRange(New Object() {"V1", "V2c", "V3"})
        cbxSnmpVersions.Location = New System.Drawing.Point(13, 36)
        cbxSnmpVersions.Name = "cbxSnmpVersions"
        cbxSnmpVersions.Size = New System.Drawing.Size(67, 21)
        cbxSnmpVersions.TabIndex = 19
        Label75.AutoSize = True
        Label75.Location = New System.Drawing.Point(10, 20)
        Label75.Name = "Label75"
        Label75.Size = New System.Drawing.Size(72, 13)
        Label75.TabIndex = 18
        Label75.Text = "SNMP Version"
        chkSnmpV3ShowPasswords.AutoSize = True
        chkSnmpV3ShowPasswords.Location = New System.Drawing.Point(435, 13)
        chkSnmpV3ShowPasswords.Name = "chkSnmpV3ShowPasswords"
        chkSnmpV3ShowPasswords.Size = New System.Drawing.Size(113, 17)
        chkSnmpV3ShowPasswords.TabIndex = 1
        chkSnmpV3ShowPasswords.Text = "Reveal Passwords"
        ttFormTips.SetToolTip(chkSnmpV3ShowPasswords, "Show/Hide Passwords")
        chkSnmpV3ShowPasswords.UseVisualStyleBackColor = False
        cbxSnmpV3EncMethod.Items.AddRange(New Object() {"DES", "AES", "3DES"})
        cbxSnmpV3EncMethod.Location = New System.Drawing.Point(479, 65)
        cbxSnmpV3EncMethod.Name = "cbxSnmpV3EncMethod"
        cbxSnmpV3EncMethod.Size = New System.Drawing.Size(69, 21)
        cbxSnmpV3EncMethod.TabIndex = 5
        cbxSnmpV3AuthMethod.DisplayMember = "1"
        cbxSnmpV3AuthMethod.Items.AddRange(New Object() {"MD5", "SHA"})
        cbxSnmpV3AuthMethod.Location = New System.Drawing.Point(479, 36)
        cbxSnmpV3AuthMethod.Name = "cbxSnmpV3AuthMethod"
        cbxSnmpV3AuthMethod.Size = New System.Drawing.Size(69, 21)
        cbxSnmpV3AuthMethod.TabIndex = 3
        Label99.AutoSize = True
        Label99.Location = New System.Drawing.Point(410, 68)
        Label99.Name = "Label99"
        Label99.Size = New System.Drawing.Size(63, 13)
        Label99.TabIndex = 17
        Label99.Text = "Enc Method"
        Label99.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label100.AutoSize = True
        Label100.Location = New System.Drawing.Point(404, 41)
        Label100.Name = "Label100"
        Label100.Size = New System.Drawing.Size(69, 13)
        Label100.TabIndex = 16
        Label100.Text = "Auth Method"
        Label100.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        txtSnmpV3EncPassword.Location = New System.Drawing.Point(231, 67)
        txtSnmpV3EncPassword.Name = "txtSnmpV3EncPassword"
        txtSnmpV3EncPassword.Size = New System.Drawing.Size(121, 21)
        txtSnmpV3EncPassword.TabIndex = 4
        txtSnmpV3EncPassword.UseSystemPasswordChar = True
        txtSnmpV3AuthPassword.Location = New System.Drawing.Point(231, 42)
        txtSnmpV3AuthPassword.Name = "txtSnmpV3AuthPassword"
        txtSnmpV3AuthPassword.Size = New System.Drawing.Size(121, 21)
        txtSnmpV3AuthPassword.TabIndex = 2
        txtSnmpV3AuthPassword.UseSystemPasswordChar = True
        Label98.AutoSize = True
        Label98.Location = New System.Drawing.Point(146, 68)
        Label98.Name = "Label98"
        Label98.Size = New System.Drawing.Size(73, 13)
        Label98.TabIndex = 14
        Label98.Text = "Enc Password"
        Label98.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        txtSnmpV3Username.Location = New System.Drawing.Point(231, 17)
        txtSnmpV3Username.Name = "txtSnmpV3Username"
        txtSnmpV3Username.Size = New System.Drawing.Size(121, 21)
        txtSnmpV3Username.TabIndex = 0
        Label97.AutoSize = True
        Label97.Location = New System.Drawing.Point(146, 44)
        Label97.Name = "Label97"
        Label97.Size = New System.Drawing.Size(79, 13)
        Label97.TabIndex = 14
        Label97.Text = "Auth Password"
        Label97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label94.AutoSize = True
        Label94.Location = New System.Drawing.Point(146, 20)
        Label94.Name = "Label94"
        Label94.Size = New System.Drawing.Size(55, 13)
        Label94.TabIndex = 14
        Label94.Text = "Username"
        Label94.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label1.Dock = System.Windows.Forms.DockStyle.Top
        Label1.Location = New System.Drawing.Point(0, 342)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(558, 13)
        Label1.TabIndex = 35
        gbMainCollectionTemplate.Controls.Add(Panel41)
        gbMainCollectionTemplate.Dock = System.Windows.Forms.DockStyle.Top
        gbMainCollectionTemplate.Location = New System.Drawing.Point(0, 294)
        gbMainCollectionTemplate.Name = "gbMainCollectionTemplate"
        gbMainCollectionTemplate.Size = New System.Drawing.Size(558, 48)
        gbMainCollectionTemplate.TabIndex = 10
        gbMainCollectionTemplate.TabStop = False
        gbMainCollectionTemplate.Text = "Custom Collection Template"
        Panel41.Controls.Add(cbxCollectionTemplate)
        Panel41.Controls.Add(Label72)
        Panel41.Dock = System.Windows.Forms.DockStyle.Top
        Panel41.Location = New System.Drawing.Point(3, 17)
        Panel41.Name = "Panel41"
        Panel41.Padding = New System.Windows.Forms.Padding(2)
        Panel41.Size = New System.Drawing.Size(552, 22)
        Panel41.TabIndex = 6
        cbxCollectionTemplate.DisplayMember = "TemplateName"
        cbxCollectionTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        cbxCollectionTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbxCollectionTemplate.Location = New System.Drawing.Point(92, 2)
        cbxCollectionTemplate.Name = "cbxCollectionTemplate"
        cbxCollectionTemplate.Size = New System.Drawing.Size(458, 21)
        cbxCollectionTemplate.TabIndex = 6
        cbxCollectionTemplate.ValueMember = "Id"
        Label72.Dock = System.Windows.Forms.DockStyle.Left
        Label72.Location = New System.Drawing.Point(2, 2)
        Label72.Name = "Label72"
        Label72.Size = New System.Drawing.Size(90, 18)
        Label72.TabIndex = 4
        Label72.Tag = ""
        Label72.Text = "Template"
        Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label6.Dock = System.Windows.Forms.DockStyle.Top
        Label6.Location = New System.Drawing.Point(0, 281)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(558, 13)
        Label6.TabIndex = 37
        gbMainLastContact.Controls.Add(Panel14)
        gbMainLastContact.Dock = System.Windows.Forms.DockStyle.Top
        gbMainLastContact.FlatStyle = System.Windows.Forms.FlatStyle.System
        gbMainLastContact.Location = New System.Drawing.Point(0, 218)
        gbMainLastContact.Name = "gbMainLastContact"
        gbMainLastContact.Size = New System.Drawing.Size(558, 63)
        gbMainLastContact.TabIndex = 7
        gbMainLastContact.TabStop = False
        Panel14.Controls.Add(Panel34)
        Panel14.Controls.Add(Panel33)
        Panel14.Dock = System.Windows.Forms.DockStyle.Fill
        Panel14.Location = New System.Drawing.Point(3, 17)
        Panel14.Name = "Panel14"
        Panel14.Padding = New System.Windows.Forms.Padding(5)
        Panel14.Size = New System.Drawing.Size(552, 43)
        Panel14.TabIndex = 0
        Panel34.Controls.Add(txtLastContact)
        Panel34.Controls.Add(Label24)
        Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Panel34.Location = New System.Drawing.Point(5, 21)
        Panel34.Name = "Panel34"
        Panel34.Padding = New System.Windows.Forms.Padding(2)
        Panel34.Size = New System.Drawing.Size(542, 16)
        Panel34.TabIndex = 5
        txtLastContact.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtLastContact.Dock = System.Windows.Forms.DockStyle.Fill
        txtLastContact.Location = New System.Drawing.Point(92, 2)
        txtLastContact.Name = "txtLastContact"
        txtLastContact.ReadOnly = True
        txtLastContact.ScrollBars = System.Windows.Forms.ScrollBars.Both
        txtLastContact.Size = New System.Drawing.Size(448, 14)
        txtLastContact.TabIndex = 0
        txtLastContact.TabStop = False
        txtLastContact.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label24.Dock = System.Windows.Forms.DockStyle.Left
        Label24.Location = New System.Drawing.Point(2, 2)
        Label24.Name = "Label24"
        Label24.Size = New System.Drawing.Size(90, 12)
        Label24.TabIndex = 4
        Label24.Tag = "computers|LastContact|DATE_ADD(Now(),INTERVAL -10 MINUTE)||Computers.Name|txtLastContact|4"
        Label24.Text = "Last Contact"
        Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Panel33.Controls.Add(txtLastInventory)
        Panel33.Controls.Add(Label23)
        Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Panel33.Location = New System.Drawing.Point(5, 5)
        Panel33.Name = "Panel33"
        Panel33.Padding = New System.Windows.Forms.Padding(2)
        Panel33.Size = New System.Drawing.Size(542, 16)
        Panel33.TabIndex = 6
        txtLastInventory.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtLastInventory.Dock = System.Windows.Forms.DockStyle.Fill
        txtLastInventory.Location = New System.Drawing.Point(92, 2)
        txtLastInventory.Name = "txtLastInventory"
        txtLastInventory.ReadOnly = True
        txtLastInventory.Size = New System.Drawing.Size(448, 14)
        txtLastInventory.TabIndex = 1
        txtLastInventory.TabStop = False
        txtLastInventory.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label23.Dock = System.Windows.Forms.DockStyle.Left
        Label23.Location = New System.Drawing.Point(2, 2)
        Label23.Name = "Label23"
        Label23.Size = New System.Drawing.Size(90, 12)
        Label23.TabIndex = 5
    End Sub
End Class
