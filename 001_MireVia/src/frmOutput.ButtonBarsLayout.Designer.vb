Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart10()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutput))
        Me.tabTelnet.Location = New System.Drawing.Point(4, 40)
        Me.tabTelnet.Name = "tabTelnet"
        Me.tabTelnet.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTelnet.Size = New System.Drawing.Size(1069, 633)
        Me.tabTelnet.TabIndex = 31
        Me.tabTelnet.Text = "Virtual Telnet/SSH"
        Me.tabTelnet.UseVisualStyleBackColor = True
        '
        'Panel46
        '
        Me.Panel46.AutoScroll = True
        Me.Panel46.AutoScrollMinSize = New System.Drawing.Size(800, 100)
        Me.Panel46.Controls.Add(Me.ucTelnet)
        Me.Panel46.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel46.Location = New System.Drawing.Point(3, 3)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(1063, 627)
        Me.Panel46.TabIndex = 3
        '
        'tabSelfProbing
        '
        Me.tabSelfProbing.Controls.Add(Me.lvSNMPCollectedData)
        Me.tabSelfProbing.Controls.Add(Me.gbMainSnmpV3Settings)
        Me.tabSelfProbing.Location = New System.Drawing.Point(4, 40)
        Me.tabSelfProbing.Name = "tabSelfProbing"
        Me.tabSelfProbing.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSelfProbing.Size = New System.Drawing.Size(1069, 633)
        Me.tabSelfProbing.TabIndex = 32
        Me.tabSelfProbing.Text = "Self Collection"
        Me.tabSelfProbing.UseVisualStyleBackColor = True
        '
        'lvSNMPCollectedData
        '
        Me.lvSNMPCollectedData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvchSNMPDataOIDKey, Me.lvchSNMPDataOIDName, Me.lvchSNMPDataCollectedValue, Me.lvchSNMPDataValueAverage, Me.lvchSNMPDataValueCount, Me.lvchSNMPDataValueMin, Me.lvchSNMPDataValueMax, Me.lvchSNMPDataValueLast, Me.lvchSNMPDataInterpretAs, Me.lvchSNMPDataLastUpdate})
        Me.lvSNMPCollectedData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvSNMPCollectedData.FullRowSelect = True
        Me.lvSNMPCollectedData.GridLines = True
        Me.lvSNMPCollectedData.HideSelection = False
        Me.lvSNMPCollectedData.Location = New System.Drawing.Point(3, 148)
        Me.lvSNMPCollectedData.Name = "lvSNMPCollectedData"
        Me.lvSNMPCollectedData.Size = New System.Drawing.Size(1063, 482)
        Me.lvSNMPCollectedData.TabIndex = 13
        Me.lvSNMPCollectedData.UseCompatibleStateImageBehavior = False
        Me.lvSNMPCollectedData.View = System.Windows.Forms.View.Details
        '
        'lvchSNMPDataOIDKey
        '
        Me.lvchSNMPDataOIDKey.Text = "Object ID"
        '
        'lvchSNMPDataOIDName
        '
        Me.lvchSNMPDataOIDName.Text = "Object Name"
        '
        'lvchSNMPDataCollectedValue
        '
        Me.lvchSNMPDataCollectedValue.Text = "Value"
        '
        'lvchSNMPDataValueAverage
        '
        Me.lvchSNMPDataValueAverage.Text = "Average"
        '
        'lvchSNMPDataValueCount
        '
        Me.lvchSNMPDataValueCount.Text = "Count"
        '
        'lvchSNMPDataValueMin
        '
        Me.lvchSNMPDataValueMin.Text = "Minimum"
        '
        'lvchSNMPDataValueMax
        '
        Me.lvchSNMPDataValueMax.Text = "Maximum"
        '
        'lvchSNMPDataValueLast
        '
        Me.lvchSNMPDataValueLast.Text = "Last Value"
        '
        'lvchSNMPDataInterpretAs
        '
        Me.lvchSNMPDataInterpretAs.Text = "Value Type"
        '
        'lvchSNMPDataLastUpdate
        '
        Me.lvchSNMPDataLastUpdate.Text = "Last Update"
        '
        'gbMainSnmpV3Settings
        '
        Me.gbMainSnmpV3Settings.Controls.Add(Me.btnSelfProbeSave)
        Me.gbMainSnmpV3Settings.Controls.Add(Me.comboBoxSelfProbeCollectionTemplate)
        Me.gbMainSnmpV3Settings.Controls.Add(Me.Label118)
        Me.gbMainSnmpV3Settings.Controls.Add(Me.textBoxSelfProbingV1ComunityName)
        Me.gbMainSnmpV3Settings.Controls.Add(Me.Label117)
        Me.gbMainSnmpV3Settings.Controls.Add(Me.cbSelfProbeSnmpVersion)
        Me.gbMainSnmpV3Settings.Controls.Add(Me.Label116)
        Me.gbMainSnmpV3Settings.Controls.Add(Me.cbSelfProbeUseLocationSettings)
        Me.gbMainSnmpV3Settings.Controls.Add(Me.gbSelfProbingSnmpV3)
        Me.gbMainSnmpV3Settings.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbMainSnmpV3Settings.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbMainSnmpV3Settings.Location = New System.Drawing.Point(3, 3)
        Me.gbMainSnmpV3Settings.MinimumSize = New System.Drawing.Size(380, 92)
        Me.gbMainSnmpV3Settings.Name = "gbMainSnmpV3Settings"
        Me.gbMainSnmpV3Settings.Size = New System.Drawing.Size(1063, 145)
        Me.gbMainSnmpV3Settings.TabIndex = 12
        Me.gbMainSnmpV3Settings.TabStop = False
        Me.gbMainSnmpV3Settings.Text = "SNMP Settings"
        '
        'btnSelfProbeSave
        '
        Me.btnSelfProbeSave.Location = New System.Drawing.Point(593, 110)
        Me.btnSelfProbeSave.Name = "btnSelfProbeSave"
        Me.btnSelfProbeSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSelfProbeSave.TabIndex = 34
        Me.btnSelfProbeSave.Text = "Save"
        Me.btnSelfProbeSave.UseVisualStyleBackColor = True
        '
        'comboBoxSelfProbeCollectionTemplate
        '
        Me.comboBoxSelfProbeCollectionTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxSelfProbeCollectionTemplate.Location = New System.Drawing.Point(163, 112)
        Me.comboBoxSelfProbeCollectionTemplate.Name = "comboBoxSelfProbeCollectionTemplate"
        Me.comboBoxSelfProbeCollectionTemplate.Size = New System.Drawing.Size(354, 21)
        Me.comboBoxSelfProbeCollectionTemplate.TabIndex = 32
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(51, 115)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(104, 13)
        Me.Label118.TabIndex = 33
        Me.Label118.Text = "Collection Template:"
        Me.Label118.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'textBoxSelfProbingV1ComunityName
        '
        Me.textBoxSelfProbingV1ComunityName.Location = New System.Drawing.Point(163, 85)
        Me.textBoxSelfProbingV1ComunityName.Name = "textBoxSelfProbingV1ComunityName"
        Me.textBoxSelfProbingV1ComunityName.Size = New System.Drawing.Size(121, 21)
        Me.textBoxSelfProbingV1ComunityName.TabIndex = 30
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(6, 88)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(151, 13)
        Me.Label117.TabIndex = 31
        Me.Label117.Text = "Version 1/2 Community Name:"
        Me.Label117.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbSelfProbeSnmpVersion
        '
        Me.cbSelfProbeSnmpVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSelfProbeSnmpVersion.Items.AddRange(New Object() {"V1", "V2c", "V3"})
        Me.cbSelfProbeSnmpVersion.Location = New System.Drawing.Point(163, 54)
        Me.cbSelfProbeSnmpVersion.Name = "cbSelfProbeSnmpVersion"
        Me.cbSelfProbeSnmpVersion.Size = New System.Drawing.Size(91, 21)
        Me.cbSelfProbeSnmpVersion.TabIndex = 28
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(81, 60)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(76, 13)
        Me.Label116.TabIndex = 29
        Me.Label116.Text = "SNMP Version:"
        Me.Label116.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbSelfProbeUseLocationSettings
        '
        Me.cbSelfProbeUseLocationSettings.AutoSize = True
        Me.cbSelfProbeUseLocationSettings.Location = New System.Drawing.Point(6, 20)
        Me.cbSelfProbeUseLocationSettings.Name = "cbSelfProbeUseLocationSettings"
        Me.cbSelfProbeUseLocationSettings.Size = New System.Drawing.Size(129, 17)
        Me.cbSelfProbeUseLocationSettings.TabIndex = 20
        Me.cbSelfProbeUseLocationSettings.Text = "Use Location Settings"
        Me.cbSelfProbeUseLocationSettings.UseVisualStyleBackColor = False
        '
        'gbSelfProbingSnmpV3
        '
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.checkBoxSelfProbeRevealPassword)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.comboBoxSelfProbeEncrMethod)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.comboBoxSelfProbeAuthMethod)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.Label121)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.Label122)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.TextBoxSelfProbeV3EncPassword)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.TextBoxSelfProbeV3AuthPassword)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.Label123)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.TextBoxSelfProbeV3UserName)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.Label124)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.Label125)
        Me.gbSelfProbingSnmpV3.Location = New System.Drawing.Point(290, 14)
        Me.gbSelfProbingSnmpV3.Name = "gbSelfProbingSnmpV3"
        Me.gbSelfProbingSnmpV3.Size = New System.Drawing.Size(377, 92)
        Me.gbSelfProbingSnmpV3.TabIndex = 13
        Me.gbSelfProbingSnmpV3.TabStop = False
        Me.gbSelfProbingSnmpV3.Text = "Snmp V3 Settings"
        '
        'checkBoxSelfProbeRevealPassword
        '
        Me.checkBoxSelfProbeRevealPassword.AutoSize = True
        Me.checkBoxSelfProbeRevealPassword.Location = New System.Drawing.Point(256, 16)
        Me.checkBoxSelfProbeRevealPassword.Name = "checkBoxSelfProbeRevealPassword"
        Me.checkBoxSelfProbeRevealPassword.Size = New System.Drawing.Size(113, 17)
        Me.checkBoxSelfProbeRevealPassword.TabIndex = 19
        Me.checkBoxSelfProbeRevealPassword.Text = "Reveal Passwords"
        Me.checkBoxSelfProbeRevealPassword.UseVisualStyleBackColor = False
        '
        'comboBoxSelfProbeEncrMethod
        '
        Me.comboBoxSelfProbeEncrMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxSelfProbeEncrMethod.Items.AddRange(New Object() {"", "DES", "AES", "3DES"})
        Me.comboBoxSelfProbeEncrMethod.Location = New System.Drawing.Point(303, 60)
        Me.comboBoxSelfProbeEncrMethod.Name = "comboBoxSelfProbeEncrMethod"
        Me.comboBoxSelfProbeEncrMethod.Size = New System.Drawing.Size(69, 21)
        Me.comboBoxSelfProbeEncrMethod.TabIndex = 23
        '
        'comboBoxSelfProbeAuthMethod
        '
        Me.comboBoxSelfProbeAuthMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxSelfProbeAuthMethod.Items.AddRange(New Object() {"", "MD5", "SHA"})
        Me.comboBoxSelfProbeAuthMethod.Location = New System.Drawing.Point(303, 37)
        Me.comboBoxSelfProbeAuthMethod.Name = "comboBoxSelfProbeAuthMethod"
        Me.comboBoxSelfProbeAuthMethod.Size = New System.Drawing.Size(69, 21)
        Me.comboBoxSelfProbeAuthMethod.TabIndex = 21
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(254, 63)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(43, 13)
        Me.Label121.TabIndex = 28
        Me.Label121.Text = "Method"
        Me.Label121.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(254, 40)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(43, 13)
        Me.Label122.TabIndex = 27
        Me.Label122.Text = "Method"
        Me.Label122.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxSelfProbeV3EncPassword
        '
        Me.TextBoxSelfProbeV3EncPassword.Location = New System.Drawing.Point(106, 60)
        Me.TextBoxSelfProbeV3EncPassword.Name = "TextBoxSelfProbeV3EncPassword"
        Me.TextBoxSelfProbeV3EncPassword.Size = New System.Drawing.Size(121, 21)
        Me.TextBoxSelfProbeV3EncPassword.TabIndex = 22
        Me.TextBoxSelfProbeV3EncPassword.UseSystemPasswordChar = True
        '
        'TextBoxSelfProbeV3AuthPassword
        '
        Me.TextBoxSelfProbeV3AuthPassword.Location = New System.Drawing.Point(106, 37)
        Me.TextBoxSelfProbeV3AuthPassword.Name = "TextBoxSelfProbeV3AuthPassword"
        Me.TextBoxSelfProbeV3AuthPassword.Size = New System.Drawing.Size(121, 21)
        Me.TextBoxSelfProbeV3AuthPassword.TabIndex = 20
        Me.TextBoxSelfProbeV3AuthPassword.UseSystemPasswordChar = True
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(6, 63)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(73, 13)
        Me.Label123.TabIndex = 26
        Me.Label123.Text = "Enc Password"
        Me.Label123.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxSelfProbeV3UserName
        '
        Me.TextBoxSelfProbeV3UserName.Location = New System.Drawing.Point(106, 14)
        Me.TextBoxSelfProbeV3UserName.Name = "TextBoxSelfProbeV3UserName"
        Me.TextBoxSelfProbeV3UserName.Size = New System.Drawing.Size(121, 21)
        Me.TextBoxSelfProbeV3UserName.TabIndex = 18
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(6, 40)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(79, 13)
        Me.Label124.TabIndex = 24
        Me.Label124.Text = "Auth Password"
        Me.Label124.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(6, 17)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(55, 13)
        Me.Label125.TabIndex = 25
        Me.Label125.Text = "Username"
        Me.Label125.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RoleDefTabPage
        '
        Me.RoleDefTabPage.Location = New System.Drawing.Point(4, 40)
        Me.RoleDefTabPage.Name = "RoleDefTabPage"
        Me.RoleDefTabPage.Size = New System.Drawing.Size(1069, 633)
        Me.RoleDefTabPage.TabIndex = 33
        Me.RoleDefTabPage.Text = "Detected Roles"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = -1
        Me.MenuItem1.Text = "Create Monitor for this Value"
        '
        'colReq_Type
        '
        Me.colReq_Type.Text = "Type"
        Me.colReq_Type.Width = 77
        '
        'colReq_Date
        '
        Me.colReq_Date.Text = "Date"
        '
        'colReq_Message
        '
        Me.colReq_Message.Text = "Message"
        '
        'colReq_Data
        '
        Me.colReq_Data.Text = "Data"
        '
        'btnShowHistory
        '
        Me.btnShowHistory.BackColor = System.Drawing.Color.Transparent
        Me.btnShowHistory.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnShowHistory.FlatAppearance.BorderSize = 0
        Me.btnShowHistory.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnShowHistory.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Highlight
        Me.btnShowHistory.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnShowHistory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShowHistory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowHistory.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.hlpMireVia.SetHelpString(Me.btnShowHistory, "")
        Me.btnShowHistory.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowHistory.ImageIndex = 0
        Me.btnShowHistory.Location = New System.Drawing.Point(311, 0)
        Me.btnShowHistory.Name = "btnShowHistory"
        Me.hlpMireVia.SetShowHelp(Me.btnShowHistory, False)
        Me.btnShowHistory.Size = New System.Drawing.Size(95, 23)
        Me.btnShowHistory.TabIndex = 4
        Me.btnShowHistory.TabStop = False
        Me.btnShowHistory.Tag = "Show History:95"
        Me.btnShowHistory.Text = "Show History"
        Me.btnShowHistory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnShowHistory.UseVisualStyleBackColor = False
        '
        'imgButtons
        '
        Me.imgButtons.ImageStream = CType(resources.GetObject("imgButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtons.TransparentColor = System.Drawing.Color.Transparent
        Me.imgButtons.Images.SetKeyName(0, "History")
        Me.imgButtons.Images.SetKeyName(1, "Refresh")
        Me.imgButtons.Images.SetKeyName(2, "")
        Me.imgButtons.Images.SetKeyName(3, "EvvaLin")
        Me.imgButtons.Images.SetKeyName(4, "")
        Me.imgButtons.Images.SetKeyName(5, "")
        Me.imgButtons.Images.SetKeyName(6, "EvvaLinAppNU16.ico")
        Me.imgButtons.Images.SetKeyName(7, "Redirector")
        '
        'barStatus
        '
        Me.barStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barStatus.Location = New System.Drawing.Point(0, 700)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.Size = New System.Drawing.Size(1077, 16)
        Me.barStatus.TabIndex = 1
        '
        'barCommon
        '
        Me.barCommon.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.barCommon.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.barCommon.Controls.Add(Me.splitBar_EvvaLin)
        Me.barCommon.Controls.Add(Me.btnEvvalin)
        Me.barCommon.Controls.Add(Me.splitBar_Redirectors)
        Me.barCommon.Controls.Add(Me.btnRedirectors)
        Me.barCommon.Controls.Add(Me.splitBar_Browsers)
        Me.barCommon.Controls.Add(Me.btnBrowsers)
        Me.barCommon.Controls.Add(Me.splitBar_Network)
        Me.barCommon.Controls.Add(Me.btnNetwork)
        Me.barCommon.Controls.Add(Me.splitBar_Inventory)
        Me.barCommon.Controls.Add(Me.btnInventory)
        Me.barCommon.Controls.Add(Me.splitBar_History)
        Me.barCommon.Controls.Add(Me.btnShowHistory)
        Me.barCommon.Controls.Add(Me.splitBar_Dock)
        Me.barCommon.Controls.Add(Me.btnDockWindow)
        Me.barCommon.Controls.Add(Me.splitBar_LabVNC)
        Me.barCommon.Controls.Add(Me.btnLabVnc)
        Me.barCommon.Controls.Add(Me.splitBar_FastTalk)
        Me.barCommon.Controls.Add(Me.btnFasTalk)
        Me.barCommon.Controls.Add(Me.splitBar_Refresh)
        Me.barCommon.Controls.Add(Me.btnRefresh)
        Me.barCommon.Controls.Add(Me.splitBar_Begin)
        Me.barCommon.Controls.Add(Me.btnBegin)
        Me.barCommon.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barCommon.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.barCommon.Location = New System.Drawing.Point(0, 677)
        Me.barCommon.Name = "barCommon"
        Me.barCommon.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.barCommon.Size = New System.Drawing.Size(1077, 23)
        Me.barCommon.TabIndex = 0
        Me.barCommon.Visible = False
        '
        'splitBar_EvvaLin
        '
        Me.splitBar_EvvaLin.Location = New System.Drawing.Point(841, 0)
        Me.splitBar_EvvaLin.Name = "splitBar_EvvaLin"
        Me.splitBar_EvvaLin.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_EvvaLin.TabIndex = 21
        Me.splitBar_EvvaLin.TabStop = False
        '
        'btnEvvalin
        '
        Me.btnEvvalin.BackColor = System.Drawing.Color.Transparent
        Me.btnEvvalin.CausesValidation = False
        Me.btnEvvalin.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnEvvalin.FlatAppearance.BorderSize = 0
        Me.btnEvvalin.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEvvalin.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Highlight
        Me.btnEvvalin.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnEvvalin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEvvalin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEvvalin.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEvvalin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEvvalin.ImageIndex = 21
        Me.btnEvvalin.Location = New System.Drawing.Point(756, 0)
        Me.btnEvvalin.Name = "btnEvvalin"
        Me.btnEvvalin.Size = New System.Drawing.Size(85, 23)
        Me.btnEvvalin.TabIndex = 9
        Me.btnEvvalin.TabStop = False
        Me.btnEvvalin.Tag = "EvvaLin:80"
        Me.btnEvvalin.Text = "EvvaLin"
        Me.btnEvvalin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEvvalin.UseVisualStyleBackColor = False
        '
        'splitBar_Redirectors
        '
        Me.splitBar_Redirectors.Location = New System.Drawing.Point(751, 0)
        Me.splitBar_Redirectors.Name = "splitBar_Redirectors"
        Me.splitBar_Redirectors.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_Redirectors.TabIndex = 18
        Me.splitBar_Redirectors.TabStop = False
        '
        'btnRedirectors
        '
        Me.btnRedirectors.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnRedirectors.CausesValidation = False
        Me.btnRedirectors.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnRedirectors.FlatAppearance.BorderSize = 0
        Me.btnRedirectors.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnRedirectors.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Highlight
        Me.btnRedirectors.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnRedirectors.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRedirectors.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRedirectors.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnRedirectors.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRedirectors.ImageIndex = 16
        Me.btnRedirectors.Location = New System.Drawing.Point(661, 0)
        Me.btnRedirectors.Name = "btnRedirectors"
        Me.btnRedirectors.Size = New System.Drawing.Size(90, 23)
        Me.btnRedirectors.TabIndex = 8
        Me.btnRedirectors.TabStop = False
        Me.btnRedirectors.Tag = "Redirectors:90"
        Me.btnRedirectors.Text = "Redirectors"
        Me.btnRedirectors.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRedirectors.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRedirectors.UseVisualStyleBackColor = False
        '
        'splitBar_Browsers
        '
        Me.splitBar_Browsers.Location = New System.Drawing.Point(656, 0)
        Me.splitBar_Browsers.Name = "splitBar_Browsers"
        Me.splitBar_Browsers.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_Browsers.TabIndex = 14
        Me.splitBar_Browsers.TabStop = False
        '
        'btnBrowsers
        '
        Me.btnBrowsers.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnBrowsers.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnBrowsers.FlatAppearance.BorderSize = 0
        Me.btnBrowsers.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnBrowsers.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Highlight
        Me.btnBrowsers.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnBrowsers.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowsers.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnBrowsers.Image = CType(resources.GetObject("btnBrowsers.Image"), System.Drawing.Image)
        Me.btnBrowsers.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowsers.Location = New System.Drawing.Point(576, 0)
        Me.btnBrowsers.Name = "btnBrowsers"
        Me.btnBrowsers.Size = New System.Drawing.Size(80, 23)
        Me.btnBrowsers.TabIndex = 7
        Me.btnBrowsers.TabStop = False
        Me.btnBrowsers.Tag = "Browsers:80"
        Me.btnBrowsers.Text = "Browsers"
        Me.btnBrowsers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrowsers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBrowsers.UseVisualStyleBackColor = False
        '
        'splitBar_Network
        '
        Me.splitBar_Network.Location = New System.Drawing.Point(571, 0)
        Me.splitBar_Network.Name = "splitBar_Network"
        Me.splitBar_Network.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_Network.TabIndex = 16
        Me.splitBar_Network.TabStop = False
        '
        'btnNetwork
        '
        Me.btnNetwork.BackColor = System.Drawing.Color.Transparent
        Me.btnNetwork.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnNetwork.FlatAppearance.BorderSize = 0
        Me.btnNetwork.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnNetwork.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Highlight
        Me.btnNetwork.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnNetwork.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNetwork.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNetwork.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnNetwork.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNetwork.ImageIndex = 12
        Me.btnNetwork.Location = New System.Drawing.Point(496, 0)
        Me.btnNetwork.Name = "btnNetwork"
        Me.btnNetwork.Size = New System.Drawing.Size(75, 23)
        Me.btnNetwork.TabIndex = 6
        Me.btnNetwork.TabStop = False
        Me.btnNetwork.Tag = "Network:75"
        Me.btnNetwork.Text = "Network"
        Me.btnNetwork.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNetwork.UseVisualStyleBackColor = False
        '
        'splitBar_Inventory
        '
        Me.splitBar_Inventory.Location = New System.Drawing.Point(491, 0)
        Me.splitBar_Inventory.Name = "splitBar_Inventory"
        Me.splitBar_Inventory.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_Inventory.TabIndex = 8
        Me.splitBar_Inventory.TabStop = False
        '
        'btnInventory
        '
        Me.btnInventory.BackColor = System.Drawing.Color.Transparent
        Me.btnInventory.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnInventory.FlatAppearance.BorderSize = 0
        Me.btnInventory.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnInventory.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Highlight
        Me.btnInventory.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnInventory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInventory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInventory.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnInventory.Image = CType(resources.GetObject("btnInventory.Image"), System.Drawing.Image)
        Me.btnInventory.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInventory.Location = New System.Drawing.Point(411, 0)
        Me.btnInventory.Name = "btnInventory"
        Me.btnInventory.Size = New System.Drawing.Size(80, 23)
        Me.btnInventory.TabIndex = 5
        Me.btnInventory.TabStop = False
        Me.btnInventory.Tag = "Inventory:80"
        Me.btnInventory.Text = "Inventory"
        Me.btnInventory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnInventory.UseVisualStyleBackColor = False
        '
        'splitBar_History
        '
        Me.splitBar_History.Location = New System.Drawing.Point(406, 0)
        Me.splitBar_History.Name = "splitBar_History"
        Me.splitBar_History.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_History.TabIndex = 2
        Me.splitBar_History.TabStop = False
        '
        'splitBar_Dock
        '
        Me.splitBar_Dock.Dock = System.Windows.Forms.DockStyle.Right
        Me.splitBar_Dock.Location = New System.Drawing.Point(1048, 0)
        Me.splitBar_Dock.Name = "splitBar_Dock"
        Me.splitBar_Dock.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_Dock.TabIndex = 12
        Me.splitBar_Dock.TabStop = False
        Me.splitBar_Dock.Visible = False
        '
        'btnDockWindow
        '
        Me.btnDockWindow.BackColor = System.Drawing.Color.Transparent
        Me.btnDockWindow.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDockWindow.FlatAppearance.BorderSize = 0
        Me.btnDockWindow.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Highlight
        Me.btnDockWindow.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnDockWindow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDockWindow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDockWindow.ForeColor = System.Drawing.Color.White
        Me.btnDockWindow.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDockWindow.ImageIndex = 4
        Me.btnDockWindow.ImageList = Me.imgButtons
        Me.btnDockWindow.Location = New System.Drawing.Point(1053, 0)
        Me.btnDockWindow.Name = "btnDockWindow"
        Me.btnDockWindow.Size = New System.Drawing.Size(23, 23)
        Me.btnDockWindow.TabIndex = 11
        Me.btnDockWindow.TabStop = False
        Me.btnDockWindow.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDockWindow.UseVisualStyleBackColor = False
        Me.btnDockWindow.Visible = False
        '
        'splitBar_LabVNC
        '
        Me.splitBar_LabVNC.Location = New System.Drawing.Point(306, 0)
        Me.splitBar_LabVNC.Name = "splitBar_LabVNC"
        Me.splitBar_LabVNC.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_LabVNC.TabIndex = 20
        Me.splitBar_LabVNC.TabStop = False
        '
        'btnLabVnc
        '
        Me.btnLabVnc.BackColor = System.Drawing.Color.Transparent
        Me.btnLabVnc.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnLabVnc.FlatAppearance.BorderSize = 0
        Me.btnLabVnc.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnLabVnc.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Highlight
        Me.btnLabVnc.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnLabVnc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLabVnc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLabVnc.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnLabVnc.Image = CType(resources.GetObject("btnLabVnc.Image"), System.Drawing.Image)
        Me.btnLabVnc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLabVnc.Location = New System.Drawing.Point(226, 0)
        Me.btnLabVnc.Name = "btnLabVnc"
        Me.btnLabVnc.Size = New System.Drawing.Size(80, 23)
        Me.btnLabVnc.TabIndex = 3
        Me.btnLabVnc.TabStop = False
        Me.btnLabVnc.Tag = "LabVNC:55"
        Me.btnLabVnc.Text = " LabVNC"
        Me.btnLabVnc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLabVnc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnLabVnc.UseVisualStyleBackColor = False
        '
        'splitBar_FastTalk
        '
        Me.splitBar_FastTalk.Location = New System.Drawing.Point(221, 0)
        Me.splitBar_FastTalk.Name = "splitBar_FastTalk"
        Me.splitBar_FastTalk.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_FastTalk.TabIndex = 3
        Me.splitBar_FastTalk.TabStop = False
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
        'splitBar_Refresh
        '
        Me.splitBar_Refresh.Location = New System.Drawing.Point(136, 0)
        Me.splitBar_Refresh.Name = "splitBar_Refresh"
        Me.splitBar_Refresh.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_Refresh.TabIndex = 6
        Me.splitBar_Refresh.TabStop = False
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.Color.Transparent
        Me.btnRefresh.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnRefresh.FlatAppearance.BorderSize = 0
        Me.btnRefresh.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnRefresh.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Highlight
        Me.btnRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.ImageIndex = 1
        Me.btnRefresh.Location = New System.Drawing.Point(66, 0)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(70, 23)
        Me.btnRefresh.TabIndex = 1
        Me.btnRefresh.TabStop = False
        Me.btnRefresh.Tag = "Refresh:70"
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'splitBar_Begin
        '
        Me.splitBar_Begin.Location = New System.Drawing.Point(61, 0)
        Me.splitBar_Begin.Name = "splitBar_Begin"
        Me.splitBar_Begin.Size = New System.Drawing.Size(5, 23)
        Me.splitBar_Begin.TabIndex = 10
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
        'imgFastTalk
        '
        Me.imgFastTalk.ImageStream = CType(resources.GetObject("imgFastTalk.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgFastTalk.TransparentColor = System.Drawing.Color.Transparent
        Me.imgFastTalk.Images.SetKeyName(0, "")
        Me.imgFastTalk.Images.SetKeyName(1, "")
        Me.imgFastTalk.Images.SetKeyName(2, "")
        Me.imgFastTalk.Images.SetKeyName(3, "")
        '
        'txtOldPass
        '
        Me.txtOldPass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOldPass.Location = New System.Drawing.Point(85, 5)
        Me.txtOldPass.Name = "txtOldPass"
        Me.txtOldPass.ReadOnly = True
        Me.txtOldPass.Size = New System.Drawing.Size(218, 20)
        Me.txtOldPass.TabIndex = 3
        '
        'lblOldPass
        '
        Me.lblOldPass.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblOldPass.Location = New System.Drawing.Point(5, 5)
        Me.lblOldPass.Name = "lblOldPass"
        Me.lblOldPass.Size = New System.Drawing.Size(80, 21)
        Me.lblOldPass.TabIndex = 6
        Me.lblOldPass.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPassword
        '
        Me.txtPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPassword.Location = New System.Drawing.Point(85, 5)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.ReadOnly = True
        Me.txtPassword.Size = New System.Drawing.Size(218, 20)
        Me.txtPassword.TabIndex = 2
        '
        'lblPassword
        '
        Me.lblPassword.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPassword.Location = New System.Drawing.Point(5, 5)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(80, 21)
        Me.lblPassword.TabIndex = 5
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox1
        '
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Location = New System.Drawing.Point(85, 5)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(208, 20)
        Me.TextBox1.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(5, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 21)
        Me.Label1.TabIndex = 6
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(5, 36)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel2.Size = New System.Drawing.Size(298, 31)
        Me.Panel2.TabIndex = 6
        '
        'TextBox2
        '
        Me.TextBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox2.Location = New System.Drawing.Point(85, 5)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(208, 20)
        Me.TextBox2.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(5, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 21)
        Me.Label2.TabIndex = 5
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlPassword
        '
        Me.pnlPassword.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPassword.Location = New System.Drawing.Point(5, 5)
        Me.pnlPassword.Name = "pnlPassword"
        Me.pnlPassword.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlPassword.Size = New System.Drawing.Size(298, 31)
        Me.pnlPassword.TabIndex = 0
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'tmrStatus
        '
        Me.tmrStatus.Interval = 1000
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {"V1", "V2c", "V3"})
        Me.ComboBox1.Location = New System.Drawing.Point(163, 112)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(354, 21)
        Me.ComboBox1.TabIndex = 32
        '
        'imgListMaintMode
        '
        Me.imgListMaintMode.ImageStream = CType(resources.GetObject("imgListMaintMode.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListMaintMode.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListMaintMode.Images.SetKeyName(0, "GlossyRed.png")
        Me.imgListMaintMode.Images.SetKeyName(1, "GlossyYellow.png")
        Me.imgListMaintMode.Images.SetKeyName(2, "GlossyGreen.png")
        '
        'ltChat
        '
        Me.ltChat.ComputerID = 0
        Me.ltChat.ConsoleID = 0
        Me.ltChat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ltChat.ForceChatWindow = False
        Me.ltChat.Location = New System.Drawing.Point(0, 0)
        Me.ltChat.Name = "ltChat"
        Me.ltChat.ShowHistory = False
        Me.ltChat.ShowTimeStamps = False
        Me.ltChat.Size = New System.Drawing.Size(501, 327)
        Me.ltChat.TabIndex = 0
        Me.ltChat.TicketID = 0
        '
        'LtGCPU
        '
        Me.LtGCPU.Alarm = 20
        Me.LtGCPU.AlarmAction = LTGauge.AlertActions.PlaySound
        Me.LtGCPU.AlarmEnabled = False
        Me.LtGCPU.AlarmString = Nothing
        Me.LtGCPU.BorderColor = System.Drawing.Color.Gray
        Me.LtGCPU.DataViewID = 0
        Me.LtGCPU.DataXSQL = Nothing
        Me.LtGCPU.DataYSQL = Nothing
        Me.LtGCPU.Differental = False
        Me.LtGCPU.Dock = System.Windows.Forms.DockStyle.Right
        Me.LtGCPU.FixedMax = False
        Me.LtGCPU.Footer = ""
        Me.LtGCPU.Location = New System.Drawing.Point(15, 2)
        Me.LtGCPU.MaxX = CType(2, Long)
        Me.LtGCPU.MaxY = CType(2, Long)
        Me.LtGCPU.Mode = LTGauge.Modes.Wide
        Me.LtGCPU.Name = "LtGCPU"
        Me.LtGCPU.ScaleDivisor = 1
        Me.LtGCPU.ScaleIndicator = ""
        Me.LtGCPU.SensorAlarmColor = System.Drawing.Color.Empty
        Me.LtGCPU.SensorXColor = System.Drawing.Color.Empty
        Me.LtGCPU.SensorYColor = System.Drawing.Color.Empty
        Me.LtGCPU.ShowAlarm = True
        Me.LtGCPU.Size = New System.Drawing.Size(150, 75)
        Me.LtGCPU.TabIndex = 20
        Me.LtGCPU.Title = ""
        Me.LtGCPU.Type = LTGauge.Types.Bar
        Me.LtGCPU.UpdateInterval = 300000
        Me.LtGCPU.XFieldPos = 0
        Me.LtGCPU.XMaxFieldPos = 1
        Me.LtGCPU.XValue = CType(1, Long)
        Me.LtGCPU.YFieldPos = 0
        Me.LtGCPU.YMaxFieldPos = 1
        Me.LtGCPU.YValue = CType(1, Long)
        '
        'ltgMemory
        '
        Me.ltgMemory.Alarm = 20
        Me.ltgMemory.AlarmAction = LTGauge.AlertActions.PlaySound
        Me.ltgMemory.AlarmEnabled = False
        Me.ltgMemory.AlarmString = Nothing
        Me.ltgMemory.BorderColor = System.Drawing.Color.Gray
        Me.ltgMemory.DataViewID = 0
        Me.ltgMemory.DataXSQL = Nothing
        Me.ltgMemory.DataYSQL = Nothing
        Me.ltgMemory.Differental = False
        Me.ltgMemory.Dock = System.Windows.Forms.DockStyle.Right
        Me.ltgMemory.FixedMax = False
        Me.ltgMemory.Footer = ""
        Me.ltgMemory.Location = New System.Drawing.Point(175, 2)
        Me.ltgMemory.MaxX = CType(2, Long)
        Me.ltgMemory.MaxY = CType(2, Long)
        Me.ltgMemory.Mode = LTGauge.Modes.Wide
        Me.ltgMemory.Name = "ltgMemory"
        Me.ltgMemory.ScaleDivisor = 1
        Me.ltgMemory.ScaleIndicator = ""
        Me.ltgMemory.SensorAlarmColor = System.Drawing.Color.Empty
        Me.ltgMemory.SensorXColor = System.Drawing.Color.Empty
        Me.ltgMemory.SensorYColor = System.Drawing.Color.Empty
        Me.ltgMemory.ShowAlarm = True
        Me.ltgMemory.Size = New System.Drawing.Size(150, 75)
        Me.ltgMemory.TabIndex = 19
        Me.ltgMemory.Title = ""
        Me.ltgMemory.Type = LTGauge.Types.Bar
        Me.ltgMemory.UpdateInterval = 300000
        Me.ltgMemory.XFieldPos = 0
        Me.ltgMemory.XMaxFieldPos = 1
        Me.ltgMemory.XValue = CType(1, Long)
        Me.ltgMemory.YFieldPos = 0
        Me.ltgMemory.YMaxFieldPos = 1
        Me.ltgMemory.YValue = CType(1, Long)
        '
        'ltgBandwidth
        '
        Me.ltgBandwidth.Alarm = 20
        Me.ltgBandwidth.AlarmAction = LTGauge.AlertActions.PlaySound
        Me.ltgBandwidth.AlarmEnabled = False
        Me.ltgBandwidth.AlarmString = Nothing
        Me.ltgBandwidth.BorderColor = System.Drawing.Color.Gray
        Me.ltgBandwidth.DataViewID = 0
        Me.ltgBandwidth.DataXSQL = Nothing
        Me.ltgBandwidth.DataYSQL = Nothing
        Me.ltgBandwidth.Differental = False
        Me.ltgBandwidth.Dock = System.Windows.Forms.DockStyle.Right
        Me.ltgBandwidth.FixedMax = False
        Me.ltgBandwidth.Footer = ""
        Me.ltgBandwidth.Location = New System.Drawing.Point(335, 2)
        Me.ltgBandwidth.MaxX = CType(2, Long)
        Me.ltgBandwidth.MaxY = CType(2, Long)
        Me.ltgBandwidth.Mode = LTGauge.Modes.Wide
        Me.ltgBandwidth.Name = "ltgBandwidth"
        Me.ltgBandwidth.ScaleDivisor = 1
        Me.ltgBandwidth.ScaleIndicator = ""
        Me.ltgBandwidth.SensorAlarmColor = System.Drawing.Color.Empty
        Me.ltgBandwidth.SensorXColor = System.Drawing.Color.Empty
        Me.ltgBandwidth.SensorYColor = System.Drawing.Color.Empty
        Me.ltgBandwidth.ShowAlarm = True
        Me.ltgBandwidth.Size = New System.Drawing.Size(150, 75)
        Me.ltgBandwidth.TabIndex = 18
        Me.ltgBandwidth.Title = ""
        Me.ltgBandwidth.Type = LTGauge.Types.Bar
        Me.ltgBandwidth.UpdateInterval = 300000
        Me.ltgBandwidth.XFieldPos = 0
        Me.ltgBandwidth.XMaxFieldPos = 1
        Me.ltgBandwidth.XValue = CType(1, Long)
        Me.ltgBandwidth.YFieldPos = 0
        Me.ltgBandwidth.YMaxFieldPos = 1
        Me.ltgBandwidth.YValue = CType(1, Long)
        '
        'barMemory
        '
        Me.barMemory.Caption = "MEM USAGE"
        Me.barMemory.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barMemory.FillColor = System.Drawing.Color.RoyalBlue
        Me.barMemory.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barMemory.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.barMemory.HatchColor = System.Drawing.Color.Black
        Me.barMemory.HatchStyle = System.Drawing.Drawing2D.HatchStyle.Shingle
        Me.barMemory.Location = New System.Drawing.Point(0, 4)
        Me.barMemory.Mode = LT_Meter.Modes.Horizontal
        Me.barMemory.Name = "barMemory"
        Me.barMemory.Size = New System.Drawing.Size(509, 24)
        Me.barMemory.TabIndex = 15
        Me.barMemory.TabStop = False
        Me.barMemory.Total = 100.0R
        Me.barMemory.Value = 20.0R
        '
        'barMeter
        '
        Me.barMeter.Caption = "CPU USAGE"
        Me.barMeter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barMeter.FillColor = System.Drawing.Color.LimeGreen
        Me.barMeter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barMeter.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.barMeter.HatchColor = System.Drawing.Color.Black
        Me.barMeter.HatchStyle = System.Drawing.Drawing2D.HatchStyle.SmallGrid
        Me.barMeter.Location = New System.Drawing.Point(0, 28)
        Me.barMeter.Mode = LT_Meter.Modes.Horizontal
        Me.barMeter.Name = "barMeter"
        Me.barMeter.Size = New System.Drawing.Size(509, 24)
        Me.barMeter.TabIndex = 15
        Me.barMeter.TabStop = False
        Me.barMeter.Total = 100.0R
        Me.barMeter.Value = 20.0R
        '
        'IND_VirusScanner
        '
        Me.IND_VirusScanner.BackColor = System.Drawing.SystemColors.ControlDark
        Me.IND_VirusScanner.Dock = System.Windows.Forms.DockStyle.Top
        Me.IND_VirusScanner.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IND_VirusScanner.Hatch = System.Drawing.Drawing2D.HatchStyle.LightDownwardDiagonal
        Me.IND_VirusScanner.isInstalled = False
        Me.IND_VirusScanner.isON = False
        Me.IND_VirusScanner.Location = New System.Drawing.Point(3, 16)
        Me.IND_VirusScanner.Name = "IND_VirusScanner"
        Me.IND_VirusScanner.offColor = System.Drawing.Color.Red
        Me.IND_VirusScanner.onColor = System.Drawing.Color.LimeGreen
        Me.IND_VirusScanner.Size = New System.Drawing.Size(240, 18)
        Me.IND_VirusScanner.TabIndex = 4
        '
        'pProbeConfigLeftSide
        '
        Me.pProbeConfigLeftSide.AutoScroll = True
        Me.pProbeConfigLeftSide.AutoScrollMinSize = New System.Drawing.Size(300, 495)
        Me.pProbeConfigLeftSide.Controls.Add(Me.gbxNetProbeComments)
        Me.pProbeConfigLeftSide.Controls.Add(Me.Label102)
        Me.pProbeConfigLeftSide.Controls.Add(Me.gbxNetProbeRemotePushSettings)
        Me.pProbeConfigLeftSide.Controls.Add(Me.Label101)
        Me.pProbeConfigLeftSide.Controls.Add(Me.gbxNetProbeIdentification2)
        Me.pProbeConfigLeftSide.Controls.Add(Me.gbxNetProbeIdentification)
        Me.pProbeConfigLeftSide.Controls.Add(Me.Label120)
        Me.pProbeConfigLeftSide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pProbeConfigLeftSide.Location = New System.Drawing.Point(0, 0)
        Me.pProbeConfigLeftSide.Name = "pProbeConfigLeftSide"
        Me.pProbeConfigLeftSide.Padding = New System.Windows.Forms.Padding(3)
        Me.pProbeConfigLeftSide.Size = New System.Drawing.Size(508, 601)
        Me.pProbeConfigLeftSide.TabIndex = 0
        '
        'gbxNetProbeComments
        '
        Me.gbxNetProbeComments.Controls.Add(Me.Panel39)
        Me.gbxNetProbeComments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxNetProbeComments.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxNetProbeComments.Location = New System.Drawing.Point(3, 356)
        Me.gbxNetProbeComments.Name = "gbxNetProbeComments"
        Me.gbxNetProbeComments.Size = New System.Drawing.Size(502, 229)
        Me.gbxNetProbeComments.TabIndex = 3
        Me.gbxNetProbeComments.TabStop = False
        Me.gbxNetProbeComments.Text = "Comments and Info"
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.pnlExtraProbeData)
        Me.Panel39.Controls.Add(Me.txtProbeComments)
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel39.Location = New System.Drawing.Point(3, 17)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel39.Size = New System.Drawing.Size(496, 209)
        Me.Panel39.TabIndex = 20
        '
        'pnlExtraProbeData
        '
        Me.pnlExtraProbeData.AutoScroll = True
        Me.pnlExtraProbeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExtraProbeData.Location = New System.Drawing.Point(2, 48)
    End Sub

End Class
