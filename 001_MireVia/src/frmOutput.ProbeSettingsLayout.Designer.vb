Partial Class frmOutput
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart11()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutput))
        Me.pnlExtraProbeData.Name = "pnlExtraProbeData"
        Me.pnlExtraProbeData.Padding = New System.Windows.Forms.Padding(5, 5, 0, 5)
        Me.pnlExtraProbeData.Size = New System.Drawing.Size(492, 159)
        Me.pnlExtraProbeData.TabIndex = 1
        '
        'txtProbeComments
        '
        Me.txtProbeComments.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtProbeComments.Location = New System.Drawing.Point(2, 2)
        Me.txtProbeComments.Multiline = True
        Me.txtProbeComments.Name = "txtProbeComments"
        Me.txtProbeComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtProbeComments.Size = New System.Drawing.Size(492, 46)
        Me.txtProbeComments.TabIndex = 0
        '
        'Label102
        '
        Me.Label102.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label102.Location = New System.Drawing.Point(3, 343)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(502, 13)
        Me.Label102.TabIndex = 38
        '
        'gbxNetProbeRemotePushSettings
        '
        Me.gbxNetProbeRemotePushSettings.Controls.Add(Me.pnlPasswords)
        Me.gbxNetProbeRemotePushSettings.Controls.Add(Me.Panel51)
        Me.gbxNetProbeRemotePushSettings.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxNetProbeRemotePushSettings.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxNetProbeRemotePushSettings.Location = New System.Drawing.Point(3, 184)
        Me.gbxNetProbeRemotePushSettings.Name = "gbxNetProbeRemotePushSettings"
        Me.gbxNetProbeRemotePushSettings.Size = New System.Drawing.Size(502, 159)
        Me.gbxNetProbeRemotePushSettings.TabIndex = 2
        Me.gbxNetProbeRemotePushSettings.TabStop = False
        Me.gbxNetProbeRemotePushSettings.Text = "Remote Push Settings"
        '
        'pnlPasswords
        '
        Me.pnlPasswords.Controls.Add(Me.lstPasswords)
        Me.pnlPasswords.Controls.Add(Me.pnlPasswordUD)
        Me.pnlPasswords.Controls.Add(Me.lblPasswordList)
        Me.pnlPasswords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPasswords.Location = New System.Drawing.Point(3, 17)
        Me.pnlPasswords.Name = "pnlPasswords"
        Me.pnlPasswords.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPasswords.Size = New System.Drawing.Size(264, 139)
        Me.pnlPasswords.TabIndex = 0
        '
        'lstPasswords
        '
        Me.lstPasswords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPasswords.Location = New System.Drawing.Point(2, 23)
        Me.lstPasswords.Name = "lstPasswords"
        Me.lstPasswords.Size = New System.Drawing.Size(260, 89)
        Me.lstPasswords.TabIndex = 0
        '
        'pnlPasswordUD
        '
        Me.pnlPasswordUD.Controls.Add(Me.btnDown)
        Me.pnlPasswordUD.Controls.Add(Me.lblSpacer02)
        Me.pnlPasswordUD.Controls.Add(Me.btnUp)
        Me.pnlPasswordUD.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPasswordUD.Location = New System.Drawing.Point(2, 112)
        Me.pnlPasswordUD.Name = "pnlPasswordUD"
        Me.pnlPasswordUD.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPasswordUD.Size = New System.Drawing.Size(260, 25)
        Me.pnlPasswordUD.TabIndex = 1
        '
        'btnDown
        '
        Me.btnDown.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDown.Location = New System.Drawing.Point(103, 2)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(75, 21)
        Me.btnDown.TabIndex = 0
        Me.btnDown.Text = "Down"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'lblSpacer02
        '
        Me.lblSpacer02.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSpacer02.Location = New System.Drawing.Point(178, 2)
        Me.lblSpacer02.Name = "lblSpacer02"
        Me.lblSpacer02.Size = New System.Drawing.Size(5, 21)
        Me.lblSpacer02.TabIndex = 1
        '
        'btnUp
        '
        Me.btnUp.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnUp.Location = New System.Drawing.Point(183, 2)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(75, 21)
        Me.btnUp.TabIndex = 1
        Me.btnUp.Text = "Up"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'lblPasswordList
        '
        Me.lblPasswordList.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPasswordList.Location = New System.Drawing.Point(2, 2)
        Me.lblPasswordList.Name = "lblPasswordList"
        Me.lblPasswordList.Size = New System.Drawing.Size(260, 21)
        Me.lblPasswordList.TabIndex = 0
        Me.lblPasswordList.Text = "Passwords to Attempt"
        Me.lblPasswordList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel51
        '
        Me.Panel51.Controls.Add(Me.chkPush)
        Me.Panel51.Controls.Add(Me.pnlPasswordsAD)
        Me.Panel51.Controls.Add(Me.Panel56)
        Me.Panel51.Controls.Add(Me.Label45)
        Me.Panel51.Controls.Add(Me.Panel112)
        Me.Panel51.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel51.Location = New System.Drawing.Point(267, 17)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel51.Size = New System.Drawing.Size(232, 139)
        Me.Panel51.TabIndex = 1
        '
        'chkPush
        '
        Me.chkPush.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPush.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.chkPush.Location = New System.Drawing.Point(2, 97)
        Me.chkPush.Name = "chkPush"
        Me.chkPush.Size = New System.Drawing.Size(228, 17)
        Me.chkPush.TabIndex = 5
        Me.chkPush.Text = "Enable Automatic Network Installation"
        Me.chkPush.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlPasswordsAD
        '
        Me.pnlPasswordsAD.Controls.Add(Me.btnAdd)
        Me.pnlPasswordsAD.Controls.Add(Me.lblSpacer01)
        Me.pnlPasswordsAD.Controls.Add(Me.btnDel)
        Me.pnlPasswordsAD.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPasswordsAD.Location = New System.Drawing.Point(2, 48)
        Me.pnlPasswordsAD.Name = "pnlPasswordsAD"
        Me.pnlPasswordsAD.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPasswordsAD.Size = New System.Drawing.Size(228, 25)
        Me.pnlPasswordsAD.TabIndex = 4
        '
        'btnAdd
        '
        Me.btnAdd.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAdd.Location = New System.Drawing.Point(71, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 21)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lblSpacer01
        '
        Me.lblSpacer01.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSpacer01.Location = New System.Drawing.Point(146, 2)
        Me.lblSpacer01.Name = "lblSpacer01"
        Me.lblSpacer01.Size = New System.Drawing.Size(5, 21)
        Me.lblSpacer01.TabIndex = 1
        '
        'btnDel
        '
        Me.btnDel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDel.Location = New System.Drawing.Point(151, 2)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(75, 21)
        Me.btnDel.TabIndex = 1
        Me.btnDel.Text = "Delete"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'Panel56
        '
        Me.Panel56.Controls.Add(Me.cbxPasswords)
        Me.Panel56.Controls.Add(Me.lblPasswords)
        Me.Panel56.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel56.Location = New System.Drawing.Point(2, 23)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel56.Size = New System.Drawing.Size(228, 25)
        Me.Panel56.TabIndex = 3
        '
        'cbxPasswords
        '
        Me.cbxPasswords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPasswords.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPasswords.Location = New System.Drawing.Point(66, 2)
        Me.cbxPasswords.Name = "cbxPasswords"
        Me.cbxPasswords.Size = New System.Drawing.Size(160, 21)
        Me.cbxPasswords.TabIndex = 10
        '
        'lblPasswords
        '
        Me.lblPasswords.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPasswords.Location = New System.Drawing.Point(2, 2)
        Me.lblPasswords.Name = "lblPasswords"
        Me.lblPasswords.Size = New System.Drawing.Size(64, 21)
        Me.lblPasswords.TabIndex = 0
        Me.lblPasswords.Text = "Passwords"
        Me.lblPasswords.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label45
        '
        Me.Label45.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label45.Location = New System.Drawing.Point(2, 2)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(228, 21)
        Me.Label45.TabIndex = 0
        '
        'Panel112
        '
        Me.Panel112.Controls.Add(Me.btnRePush)
        Me.Panel112.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel112.Location = New System.Drawing.Point(2, 114)
        Me.Panel112.Name = "Panel112"
        Me.Panel112.Padding = New System.Windows.Forms.Padding(0, 0, 20, 0)
        Me.Panel112.Size = New System.Drawing.Size(228, 23)
        Me.Panel112.TabIndex = 6
        '
        'btnRePush
        '
        Me.btnRePush.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnRePush.Location = New System.Drawing.Point(31, 0)
        Me.btnRePush.Name = "btnRePush"
        Me.btnRePush.Size = New System.Drawing.Size(177, 23)
        Me.btnRePush.TabIndex = 0
        Me.btnRePush.Text = "Reattempt Failed Agent Installs"
        Me.btnRePush.UseVisualStyleBackColor = True
        '
        'Label101
        '
        Me.Label101.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label101.Location = New System.Drawing.Point(3, 171)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(502, 13)
        Me.Label101.TabIndex = 37
        '
        'gbxNetProbeIdentification2
        '
        Me.gbxNetProbeIdentification2.Controls.Add(Me.Panel33)
        Me.gbxNetProbeIdentification2.Controls.Add(Me.Panel34)
        Me.gbxNetProbeIdentification2.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxNetProbeIdentification2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxNetProbeIdentification2.Location = New System.Drawing.Point(3, 115)
        Me.gbxNetProbeIdentification2.Name = "gbxNetProbeIdentification2"
        Me.gbxNetProbeIdentification2.Size = New System.Drawing.Size(502, 56)
        Me.gbxNetProbeIdentification2.TabIndex = 1
        Me.gbxNetProbeIdentification2.TabStop = False
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.txtVersionProbe)
        Me.Panel33.Controls.Add(Me.Label23)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(3, 33)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel33.Size = New System.Drawing.Size(496, 16)
        Me.Panel33.TabIndex = 6
        '
        'txtVersionProbe
        '
        Me.txtVersionProbe.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtVersionProbe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVersionProbe.Location = New System.Drawing.Point(92, 2)
        Me.txtVersionProbe.Name = "txtVersionProbe"
        Me.txtVersionProbe.ReadOnly = True
        Me.txtVersionProbe.Size = New System.Drawing.Size(402, 14)
        Me.txtVersionProbe.TabIndex = 6
        Me.txtVersionProbe.TabStop = False
        Me.txtVersionProbe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label23.Location = New System.Drawing.Point(2, 2)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(90, 12)
        Me.Label23.TabIndex = 0
        Me.Label23.Tag = "computers|ServiceVersion|%RVF%||Computers.Name|txtServiceVersion|1"
        Me.Label23.Text = "Service Version"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.txtLastContactProbe)
        Me.Panel34.Controls.Add(Me.Label24)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(3, 17)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel34.Size = New System.Drawing.Size(496, 16)
        Me.Panel34.TabIndex = 5
        '
        'txtLastContactProbe
        '
        Me.txtLastContactProbe.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLastContactProbe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLastContactProbe.Location = New System.Drawing.Point(92, 2)
        Me.txtLastContactProbe.Name = "txtLastContactProbe"
        Me.txtLastContactProbe.ReadOnly = True
        Me.txtLastContactProbe.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLastContactProbe.Size = New System.Drawing.Size(402, 14)
        Me.txtLastContactProbe.TabIndex = 5
        Me.txtLastContactProbe.TabStop = False
        Me.txtLastContactProbe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label24.Location = New System.Drawing.Point(2, 2)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(90, 12)
        Me.Label24.TabIndex = 0
        Me.Label24.Tag = "computers|LastContact|DATE_ADD(Now(),INTERVAL -10 MINUTE)||Computers.Name|txtLast" & _
    "Contact|4"
        Me.Label24.Text = "Last Contact"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbxNetProbeIdentification
        '
        Me.gbxNetProbeIdentification.Controls.Add(Me.Panel52)
        Me.gbxNetProbeIdentification.Controls.Add(Me.Panel53)
        Me.gbxNetProbeIdentification.Controls.Add(Me.Panel44)
        Me.gbxNetProbeIdentification.Controls.Add(Me.Panel45)
        Me.gbxNetProbeIdentification.Controls.Add(Me.Panel35)
        Me.gbxNetProbeIdentification.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxNetProbeIdentification.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxNetProbeIdentification.Location = New System.Drawing.Point(3, 3)
        Me.gbxNetProbeIdentification.Name = "gbxNetProbeIdentification"
        Me.gbxNetProbeIdentification.Size = New System.Drawing.Size(502, 112)
        Me.gbxNetProbeIdentification.TabIndex = 0
        Me.gbxNetProbeIdentification.TabStop = False
        Me.gbxNetProbeIdentification.Text = "Identification"
        '
        'Panel52
        '
        Me.Panel52.Controls.Add(Me.txtRouterProbe)
        Me.Panel52.Controls.Add(Me.Label41)
        Me.Panel52.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel52.Location = New System.Drawing.Point(3, 84)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel52.Size = New System.Drawing.Size(496, 17)
        Me.Panel52.TabIndex = 1
        '
        'txtRouterProbe
        '
        Me.txtRouterProbe.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRouterProbe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRouterProbe.Location = New System.Drawing.Point(92, 2)
        Me.txtRouterProbe.Name = "txtRouterProbe"
        Me.txtRouterProbe.ReadOnly = True
        Me.txtRouterProbe.Size = New System.Drawing.Size(402, 14)
        Me.txtRouterProbe.TabIndex = 4
        Me.txtRouterProbe.TabStop = False
        Me.txtRouterProbe.Text = "255.255.255.255"
        '
        'Label41
        '
        Me.Label41.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label41.Location = New System.Drawing.Point(2, 2)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(90, 13)
        Me.Label41.TabIndex = 0
        Me.Label41.Tag = "computers|RouterAddress|%RVF%||Computers.Name|txtRouterAddress|1"
        Me.Label41.Text = "Router Address"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel53
        '
        Me.Panel53.Controls.Add(Me.txtLocalProbe)
        Me.Panel53.Controls.Add(Me.Label42)
        Me.Panel53.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel53.Location = New System.Drawing.Point(3, 67)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel53.Size = New System.Drawing.Size(496, 17)
        Me.Panel53.TabIndex = 0
        '
        'txtLocalProbe
        '
        Me.txtLocalProbe.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLocalProbe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLocalProbe.Location = New System.Drawing.Point(92, 2)
        Me.txtLocalProbe.Name = "txtLocalProbe"
        Me.txtLocalProbe.ReadOnly = True
        Me.txtLocalProbe.Size = New System.Drawing.Size(402, 14)
        Me.txtLocalProbe.TabIndex = 3
        Me.txtLocalProbe.TabStop = False
        Me.txtLocalProbe.Text = "255.255.255.255"
        '
        'Label42
        '
        Me.Label42.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label42.Location = New System.Drawing.Point(2, 2)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(90, 13)
        Me.Label42.TabIndex = 0
        Me.Label42.Tag = "computers|LocalAddress|%RVF%||Computers.Name|txtLocalAddress|1"
        Me.Label42.Text = "Local Address"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.txtLocationProbe)
        Me.Panel44.Controls.Add(Me.Label37)
        Me.Panel44.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel44.Location = New System.Drawing.Point(3, 50)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel44.Size = New System.Drawing.Size(496, 17)
        Me.Panel44.TabIndex = 18
        '
        'txtLocationProbe
        '
        Me.txtLocationProbe.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLocationProbe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLocationProbe.Location = New System.Drawing.Point(92, 2)
        Me.txtLocationProbe.Name = "txtLocationProbe"
        Me.txtLocationProbe.ReadOnly = True
        Me.txtLocationProbe.Size = New System.Drawing.Size(402, 14)
        Me.txtLocationProbe.TabIndex = 2
        Me.txtLocationProbe.TabStop = False
        '
        'Label37
        '
        Me.Label37.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label37.Location = New System.Drawing.Point(2, 2)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(90, 13)
        Me.Label37.TabIndex = 0
        Me.Label37.Tag = "computers|LocationtID|||Computers.Name||1"
        Me.Label37.Text = "Location"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel45
        '
        Me.Panel45.Controls.Add(Me.txtClientProbe)
        Me.Panel45.Controls.Add(Me.Label38)
        Me.Panel45.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel45.Location = New System.Drawing.Point(3, 34)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel45.Size = New System.Drawing.Size(496, 16)
        Me.Panel45.TabIndex = 17
        '
        'txtClientProbe
        '
        Me.txtClientProbe.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtClientProbe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtClientProbe.Location = New System.Drawing.Point(92, 2)
        Me.txtClientProbe.Name = "txtClientProbe"
        Me.txtClientProbe.ReadOnly = True
        Me.txtClientProbe.Size = New System.Drawing.Size(402, 14)
        Me.txtClientProbe.TabIndex = 1
        Me.txtClientProbe.TabStop = False
        '
        'Label38
        '
        Me.Label38.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label38.Location = New System.Drawing.Point(2, 2)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(90, 12)
        Me.Label38.TabIndex = 0
        Me.Label38.Tag = "computers|ClientID|||Computers.Name||1"
        Me.Label38.Text = "Client"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.txtNameProbe)
        Me.Panel35.Controls.Add(Me.Label25)
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel35.Location = New System.Drawing.Point(3, 17)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel35.Size = New System.Drawing.Size(496, 17)
        Me.Panel35.TabIndex = 0
        '
        'txtNameProbe
        '
        Me.txtNameProbe.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNameProbe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNameProbe.Location = New System.Drawing.Point(92, 2)
        Me.txtNameProbe.Name = "txtNameProbe"
        Me.txtNameProbe.ReadOnly = True
        Me.txtNameProbe.Size = New System.Drawing.Size(402, 14)
        Me.txtNameProbe.TabIndex = 0
        Me.txtNameProbe.TabStop = False
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label25.Location = New System.Drawing.Point(2, 2)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(90, 13)
        Me.Label25.TabIndex = 0
        Me.Label25.Tag = "computers|Name|%RVF%||Computers.Name|txtName|1"
        Me.Label25.Text = "Name"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label120
        '
        Me.Label120.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label120.Location = New System.Drawing.Point(3, 585)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(502, 13)
        Me.Label120.TabIndex = 44
        '
        'pProbeConfigRightSide
        '
        Me.pProbeConfigRightSide.AutoScroll = True
        Me.pProbeConfigRightSide.AutoScrollMinSize = New System.Drawing.Size(386, 365)
        Me.pProbeConfigRightSide.Controls.Add(Me.gbxScanSettings)
        Me.pProbeConfigRightSide.Controls.Add(Me.Label105)
        Me.pProbeConfigRightSide.Controls.Add(Me.gbxNetProbeTFTP)
        Me.pProbeConfigRightSide.Controls.Add(Me.Label119)
        Me.pProbeConfigRightSide.Controls.Add(Me.gbxNetProbeSyslog)
        Me.pProbeConfigRightSide.Controls.Add(Me.Label106)
        Me.pProbeConfigRightSide.Controls.Add(Me.gbxNetProbeSNMPScanner)
        Me.pProbeConfigRightSide.Controls.Add(Me.Label104)
        Me.pProbeConfigRightSide.Controls.Add(Me.GroupBox8)
        Me.pProbeConfigRightSide.Controls.Add(Me.Label107)
        Me.pProbeConfigRightSide.Controls.Add(Me.Label103)
        Me.pProbeConfigRightSide.Controls.Add(Me.ProbeAlertTemplateSelector)
        Me.pProbeConfigRightSide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pProbeConfigRightSide.Location = New System.Drawing.Point(0, 0)
        Me.pProbeConfigRightSide.Name = "pProbeConfigRightSide"
        Me.pProbeConfigRightSide.Padding = New System.Windows.Forms.Padding(3)
        Me.pProbeConfigRightSide.Size = New System.Drawing.Size(541, 570)
        Me.pProbeConfigRightSide.TabIndex = 2
        '
        'gbxScanSettings
        '
        Me.gbxScanSettings.Controls.Add(Me.pScanSettingsBottom)
        Me.gbxScanSettings.Controls.Add(Me.pScanSettingsTop)
        Me.gbxScanSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxScanSettings.Location = New System.Drawing.Point(3, 125)
        Me.gbxScanSettings.MinimumSize = New System.Drawing.Size(300, 200)
        Me.gbxScanSettings.Name = "gbxScanSettings"
        Me.gbxScanSettings.Padding = New System.Windows.Forms.Padding(5)
        Me.gbxScanSettings.Size = New System.Drawing.Size(518, 237)
        Me.gbxScanSettings.TabIndex = 5
        Me.gbxScanSettings.TabStop = False
        Me.gbxScanSettings.Text = "Scan Settings"
        '
        'pScanSettingsBottom
        '
        Me.pScanSettingsBottom.Controls.Add(Me.Panel108)
        Me.pScanSettingsBottom.Controls.Add(Me.Panel109)
        Me.pScanSettingsBottom.Controls.Add(Me.lblSubnetInfo)
        Me.pScanSettingsBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pScanSettingsBottom.Location = New System.Drawing.Point(5, 127)
        Me.pScanSettingsBottom.Name = "pScanSettingsBottom"
        Me.pScanSettingsBottom.Size = New System.Drawing.Size(508, 105)
        Me.pScanSettingsBottom.TabIndex = 3
        '
        'Panel108
        '
        Me.Panel108.Controls.Add(Me.lstSubnets)
        Me.Panel108.Controls.Add(Me.Panel40)
        Me.Panel108.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel108.Location = New System.Drawing.Point(0, 0)
        Me.Panel108.Name = "Panel108"
        Me.Panel108.Size = New System.Drawing.Size(289, 73)
        Me.Panel108.TabIndex = 0
        '
        'lstSubnets
        '
        Me.lstSubnets.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_IPAddress, Me.Count})
        Me.lstSubnets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSubnets.FullRowSelect = True
        Me.lstSubnets.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstSubnets.HideSelection = False
        Me.lstSubnets.Location = New System.Drawing.Point(0, 0)
        Me.lstSubnets.Name = "lstSubnets"
        Me.lstSubnets.Size = New System.Drawing.Size(268, 73)
        Me.lstSubnets.TabIndex = 0
        Me.lstSubnets.UseCompatibleStateImageBehavior = False
        Me.lstSubnets.View = System.Windows.Forms.View.Details
        '
        'col_IPAddress
        '
        Me.col_IPAddress.Text = "IP Address"
        Me.col_IPAddress.Width = 109
        '
        'Count
        '
        Me.Count.Text = "Count"
        Me.Count.Width = 100
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.btnProbeSubnetDown)
        Me.Panel40.Controls.Add(Me.btnProbeSubnetUp)
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel40.Location = New System.Drawing.Point(268, 0)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(21, 73)
        Me.Panel40.TabIndex = 1
        '
        'btnProbeSubnetDown
        '
        Me.btnProbeSubnetDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnProbeSubnetDown.Enabled = False
        Me.btnProbeSubnetDown.Image = CType(resources.GetObject("btnProbeSubnetDown.Image"), System.Drawing.Image)
        Me.btnProbeSubnetDown.Location = New System.Drawing.Point(1, 47)
        Me.btnProbeSubnetDown.Name = "btnProbeSubnetDown"
        Me.btnProbeSubnetDown.Size = New System.Drawing.Size(23, 23)
        Me.btnProbeSubnetDown.TabIndex = 1
        Me.btnProbeSubnetDown.UseVisualStyleBackColor = True
        '
        'btnProbeSubnetUp
        '
        Me.btnProbeSubnetUp.Enabled = False
        Me.btnProbeSubnetUp.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProbeSubnetUp.Image = CType(resources.GetObject("btnProbeSubnetUp.Image"), System.Drawing.Image)
        Me.btnProbeSubnetUp.Location = New System.Drawing.Point(1, 3)
        Me.btnProbeSubnetUp.Name = "btnProbeSubnetUp"
        Me.btnProbeSubnetUp.Size = New System.Drawing.Size(23, 23)
        Me.btnProbeSubnetUp.TabIndex = 0
        Me.btnProbeSubnetUp.UseVisualStyleBackColor = True
        '
        'Panel109
        '
        Me.Panel109.Controls.Add(Me.CheckBoxEnableCollection)
        Me.Panel109.Controls.Add(Me.Panel111)
        Me.Panel109.Controls.Add(Me.Panel110)
        Me.Panel109.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel109.Location = New System.Drawing.Point(289, 0)
        Me.Panel109.Name = "Panel109"
        Me.Panel109.Size = New System.Drawing.Size(219, 73)
        Me.Panel109.TabIndex = 1
        '
        'CheckBoxEnableCollection
        '
        Me.CheckBoxEnableCollection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxEnableCollection.AutoSize = True
        Me.CheckBoxEnableCollection.Location = New System.Drawing.Point(109, 58)
        Me.CheckBoxEnableCollection.Name = "CheckBoxEnableCollection"
        Me.CheckBoxEnableCollection.Size = New System.Drawing.Size(107, 17)
        Me.CheckBoxEnableCollection.TabIndex = 4
        Me.CheckBoxEnableCollection.Text = "Enable Collection"
        Me.CheckBoxEnableCollection.UseVisualStyleBackColor = True
        '
        'Panel111
        '
        Me.Panel111.Controls.Add(Me.btnRemoveIP)
        Me.Panel111.Controls.Add(Me.btnAddIP)
        Me.Panel111.Location = New System.Drawing.Point(0, 25)
        Me.Panel111.Name = "Panel111"
        Me.Panel111.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel111.Size = New System.Drawing.Size(221, 30)
        Me.Panel111.TabIndex = 3
        '
        'btnRemoveIP
        '
        Me.btnRemoveIP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveIP.Enabled = False
        Me.btnRemoveIP.Location = New System.Drawing.Point(69, 7)
        Me.btnRemoveIP.Name = "btnRemoveIP"
        Me.btnRemoveIP.Size = New System.Drawing.Size(75, 21)
        Me.btnRemoveIP.TabIndex = 0
        Me.btnRemoveIP.Text = "Remove"
        Me.btnRemoveIP.UseVisualStyleBackColor = True
        '
        'btnAddIP
        '
        Me.btnAddIP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddIP.Location = New System.Drawing.Point(144, 7)
        Me.btnAddIP.Name = "btnAddIP"
        Me.btnAddIP.Size = New System.Drawing.Size(75, 21)
        Me.btnAddIP.TabIndex = 1
        Me.btnAddIP.Text = "Add IP"
        Me.btnAddIP.UseVisualStyleBackColor = True
        '
        'Panel110
        '
        Me.Panel110.Controls.Add(Me.txtIPAddress)
        Me.Panel110.Controls.Add(Me.lblIPCount)
        Me.Panel110.Controls.Add(Me.txtIPCount)
        Me.Panel110.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel110.Location = New System.Drawing.Point(0, 0)
        Me.Panel110.Name = "Panel110"
        Me.Panel110.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel110.Size = New System.Drawing.Size(219, 25)
        Me.Panel110.TabIndex = 2
        '
        'txtIPAddress
        '
        Me.txtIPAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtIPAddress.Location = New System.Drawing.Point(2, 2)
        Me.txtIPAddress.Name = "txtIPAddress"
        Me.txtIPAddress.Size = New System.Drawing.Size(151, 21)
        Me.txtIPAddress.TabIndex = 0
        Me.txtIPAddress.Text = "255.255.255.255"
        '
        'lblIPCount
        '
        Me.lblIPCount.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblIPCount.Location = New System.Drawing.Point(153, 2)
        Me.lblIPCount.Name = "lblIPCount"
        Me.lblIPCount.Size = New System.Drawing.Size(38, 21)
        Me.lblIPCount.TabIndex = 0
        Me.lblIPCount.Text = "Count"
        Me.lblIPCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtIPCount
        '
        Me.txtIPCount.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtIPCount.Location = New System.Drawing.Point(191, 2)
        Me.txtIPCount.MaxLength = 3
        Me.txtIPCount.Name = "txtIPCount"
        Me.txtIPCount.Size = New System.Drawing.Size(26, 21)
        Me.txtIPCount.TabIndex = 1
        Me.txtIPCount.Text = "253"
        '
        'lblSubnetInfo
        '
        Me.lblSubnetInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSubnetInfo.Location = New System.Drawing.Point(0, 73)
        Me.lblSubnetInfo.Name = "lblSubnetInfo"
        Me.lblSubnetInfo.Size = New System.Drawing.Size(508, 32)
        Me.lblSubnetInfo.TabIndex = 2
        Me.lblSubnetInfo.Text = "The probe will start scanning for devices from the IPs listed." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "It will then increment to the n" & _
    "ext IP until the Count is fullfilled."
        '
        'pScanSettingsTop
        '
        Me.pScanSettingsTop.Controls.Add(Me.chkProbeScanWindowEnabled)
        Me.pScanSettingsTop.Controls.Add(Me.dtpProbeScanWindowStop)
        Me.pScanSettingsTop.Controls.Add(Me.dtpProbeScanWindowStart)
        Me.pScanSettingsTop.Controls.Add(Me.Label87)
        Me.pScanSettingsTop.Controls.Add(Me.Label88)
        Me.pScanSettingsTop.Controls.Add(Me.nudProbePortScanTimeout)
        Me.pScanSettingsTop.Controls.Add(Me.nudProbePingTimeout)
        Me.pScanSettingsTop.Controls.Add(Me.cbxProbeScanFrequency)
        Me.pScanSettingsTop.Controls.Add(Me.Label54)
        Me.pScanSettingsTop.Controls.Add(Me.Label53)
        Me.pScanSettingsTop.Controls.Add(Me.Label52)
        Me.pScanSettingsTop.Controls.Add(Me.Label133)
        Me.pScanSettingsTop.Controls.Add(Me.Label132)
        Me.pScanSettingsTop.Controls.Add(Me.Label48)
        Me.pScanSettingsTop.Controls.Add(Me.txtSNMPScanningPorts)
        Me.pScanSettingsTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pScanSettingsTop.Location = New System.Drawing.Point(5, 19)
        Me.pScanSettingsTop.Name = "pScanSettingsTop"
        Me.pScanSettingsTop.Size = New System.Drawing.Size(508, 108)
        Me.pScanSettingsTop.TabIndex = 4
        '
        'chkProbeScanWindowEnabled
        '
        Me.chkProbeScanWindowEnabled.AutoSize = True
        Me.chkProbeScanWindowEnabled.Location = New System.Drawing.Point(309, 67)
        Me.chkProbeScanWindowEnabled.Name = "chkProbeScanWindowEnabled"
        Me.chkProbeScanWindowEnabled.Size = New System.Drawing.Size(64, 17)
        Me.chkProbeScanWindowEnabled.TabIndex = 4
        Me.chkProbeScanWindowEnabled.Text = "Enabled"
        Me.chkProbeScanWindowEnabled.UseVisualStyleBackColor = True
        '
        'dtpProbeScanWindowStop
        '
        Me.dtpProbeScanWindowStop.CustomFormat = "hh:mm tt"
        Me.dtpProbeScanWindowStop.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpProbeScanWindowStop.Location = New System.Drawing.Point(223, 64)
        Me.dtpProbeScanWindowStop.Name = "dtpProbeScanWindowStop"
        Me.dtpProbeScanWindowStop.ShowUpDown = True
        Me.dtpProbeScanWindowStop.Size = New System.Drawing.Size(80, 21)
        Me.dtpProbeScanWindowStop.TabIndex = 16
        '
        'dtpProbeScanWindowStart
        '
        Me.dtpProbeScanWindowStart.CustomFormat = "hh:mm tt"
        Me.dtpProbeScanWindowStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpProbeScanWindowStart.Location = New System.Drawing.Point(100, 64)
        Me.dtpProbeScanWindowStart.Name = "dtpProbeScanWindowStart"
        Me.dtpProbeScanWindowStart.ShowUpDown = True
        Me.dtpProbeScanWindowStart.Size = New System.Drawing.Size(80, 21)
        Me.dtpProbeScanWindowStart.TabIndex = 16
        '
        'Label87
        '
        Me.Label87.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(139, 46)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(100, 13)
        Me.Label87.TabIndex = 13
        Me.Label87.Text = "(comma separated)"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label88
        '
        Me.Label88.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(0, 91)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(56, 13)
        Me.Label88.TabIndex = 15
        Me.Label88.Text = "IP Ranges"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudProbePortScanTimeout
        '
        Me.nudProbePortScanTimeout.Location = New System.Drawing.Point(332, 25)
        Me.nudProbePortScanTimeout.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudProbePortScanTimeout.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudProbePortScanTimeout.Name = "nudProbePortScanTimeout"
        Me.nudProbePortScanTimeout.Size = New System.Drawing.Size(72, 21)
        Me.nudProbePortScanTimeout.TabIndex = 13
        Me.nudProbePortScanTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudProbePortScanTimeout.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'nudProbePingTimeout
        '
        Me.nudProbePingTimeout.Location = New System.Drawing.Point(332, 2)
        Me.nudProbePingTimeout.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudProbePingTimeout.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudProbePingTimeout.Name = "nudProbePingTimeout"
        Me.nudProbePingTimeout.Size = New System.Drawing.Size(72, 21)
        Me.nudProbePingTimeout.TabIndex = 13
        Me.nudProbePingTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudProbePingTimeout.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'cbxProbeScanFrequency
        '
        Me.cbxProbeScanFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxProbeScanFrequency.Items.AddRange(New Object() {"Only On Command", "1 day", "12 hours", "6 hours", "4 hours", "1 hour", "30 minutes", "15 minutes", "5 minutes"})
        Me.cbxProbeScanFrequency.Location = New System.Drawing.Point(100, 1)
        Me.cbxProbeScanFrequency.Name = "cbxProbeScanFrequency"
        Me.cbxProbeScanFrequency.Size = New System.Drawing.Size(121, 21)
        Me.cbxProbeScanFrequency.TabIndex = 12
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(232, 27)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(94, 13)
        Me.Label54.TabIndex = 11
        Me.Label54.Text = "Port Scan Timeout"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(232, 4)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(68, 13)
        Me.Label53.TabIndex = 11
        Me.Label53.Text = "Ping Timeout"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(0, 4)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(58, 13)
        Me.Label52.TabIndex = 11
        Me.Label52.Text = "Frequency"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Location = New System.Drawing.Point(186, 68)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(31, 13)
        Me.Label133.TabIndex = 11
        Me.Label133.Text = "- to -"
        Me.Label133.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(1, 68)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(71, 13)
        Me.Label132.TabIndex = 11
        Me.Label132.Text = "Scan Window"
        Me.Label132.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(0, 27)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(78, 13)
        Me.Label48.TabIndex = 11
        Me.Label48.Text = "Scanning Ports"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSNMPScanningPorts
        '
        Me.txtSNMPScanningPorts.Location = New System.Drawing.Point(100, 24)
        Me.txtSNMPScanningPorts.Name = "txtSNMPScanningPorts"
        Me.txtSNMPScanningPorts.Size = New System.Drawing.Size(121, 21)
        Me.txtSNMPScanningPorts.TabIndex = 6
        '
        'Label105
        '
        Me.Label105.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label105.Location = New System.Drawing.Point(3, 362)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(518, 13)
        Me.Label105.TabIndex = 41
        '
        'gbxNetProbeTFTP
        '
        Me.gbxNetProbeTFTP.Controls.Add(Me.Panel48)
        Me.gbxNetProbeTFTP.Controls.Add(Me.Panel37)
        Me.gbxNetProbeTFTP.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gbxNetProbeTFTP.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxNetProbeTFTP.Location = New System.Drawing.Point(3, 375)
        Me.gbxNetProbeTFTP.Name = "gbxNetProbeTFTP"
        Me.gbxNetProbeTFTP.Size = New System.Drawing.Size(518, 70)
        Me.gbxNetProbeTFTP.TabIndex = 6
        Me.gbxNetProbeTFTP.TabStop = False
        Me.gbxNetProbeTFTP.Text = "TFTP Settings"
        '
        'Panel48
        '
        Me.Panel48.Controls.Add(Me.Label39)
        Me.Panel48.Controls.Add(Me.txtTFTPListeningPort)
        Me.Panel48.Controls.Add(Me.Label32)
        Me.Panel48.Controls.Add(Me.chkTFTPUpload)
        Me.Panel48.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel48.Location = New System.Drawing.Point(3, 42)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel48.Size = New System.Drawing.Size(512, 25)
        Me.Panel48.TabIndex = 1
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(189, 6)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(74, 13)
        Me.Label39.TabIndex = 7
        Me.Label39.Text = "(0 for disable)"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTFTPListeningPort
        '
        Me.txtTFTPListeningPort.Location = New System.Drawing.Point(102, 2)
        Me.txtTFTPListeningPort.Name = "txtTFTPListeningPort"
        Me.txtTFTPListeningPort.Size = New System.Drawing.Size(81, 21)
        Me.txtTFTPListeningPort.TabIndex = 0
        '
        'Label32
        '
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label32.Location = New System.Drawing.Point(2, 2)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(100, 21)
        Me.Label32.TabIndex = 5
        Me.Label32.Text = "Listening Port"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkTFTPUpload
        '
        Me.chkTFTPUpload.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkTFTPUpload.Location = New System.Drawing.Point(412, 2)
        Me.chkTFTPUpload.Name = "chkTFTPUpload"
        Me.chkTFTPUpload.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkTFTPUpload.Size = New System.Drawing.Size(98, 21)
        Me.chkTFTPUpload.TabIndex = 1
        Me.chkTFTPUpload.Text = "Allow Upload"
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.txtTFTPFilter)
        Me.Panel37.Controls.Add(Me.Label26)
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel37.Location = New System.Drawing.Point(3, 17)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel37.Size = New System.Drawing.Size(512, 25)
        Me.Panel37.TabIndex = 0
        '
        'txtTFTPFilter
        '
        Me.txtTFTPFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTFTPFilter.Location = New System.Drawing.Point(102, 2)
        Me.txtTFTPFilter.Name = "txtTFTPFilter"
        Me.txtTFTPFilter.Size = New System.Drawing.Size(408, 21)
        Me.txtTFTPFilter.TabIndex = 0
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label26.Location = New System.Drawing.Point(2, 2)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(100, 21)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "IP Filter"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label119
        '
        Me.Label119.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label119.Location = New System.Drawing.Point(3, 445)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(518, 13)
        Me.Label119.TabIndex = 44
        '
        'gbxNetProbeSyslog
        '
        Me.gbxNetProbeSyslog.Controls.Add(Me.Label89)
        Me.gbxNetProbeSyslog.Controls.Add(Me.txtSyslogTrapPort)
        Me.gbxNetProbeSyslog.Controls.Add(Me.Label115)
        Me.gbxNetProbeSyslog.Controls.Add(Me.Panel61)
        Me.gbxNetProbeSyslog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gbxNetProbeSyslog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxNetProbeSyslog.Location = New System.Drawing.Point(3, 458)
        Me.gbxNetProbeSyslog.Name = "gbxNetProbeSyslog"
        Me.gbxNetProbeSyslog.Size = New System.Drawing.Size(518, 70)
        Me.gbxNetProbeSyslog.TabIndex = 7
        Me.gbxNetProbeSyslog.TabStop = False
        Me.gbxNetProbeSyslog.Text = "Syslog Settings"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(192, 47)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(74, 13)
        Me.Label89.TabIndex = 9
        Me.Label89.Text = "(0 for disable)"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSyslogTrapPort
        '
        Me.txtSyslogTrapPort.Location = New System.Drawing.Point(105, 44)
        Me.txtSyslogTrapPort.Name = "txtSyslogTrapPort"
        Me.txtSyslogTrapPort.Size = New System.Drawing.Size(81, 21)
        Me.txtSyslogTrapPort.TabIndex = 7
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(5, 47)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(52, 13)
        Me.Label115.TabIndex = 8
        Me.Label115.Text = "Trap Port"
        Me.Label115.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    End Sub

End Class
