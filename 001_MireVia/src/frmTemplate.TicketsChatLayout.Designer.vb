Partial Public Class frmTemplate
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        '
        'Label39
        '
        Label39.Dock = System.Windows.Forms.DockStyle.Top
        Label39.Location = New System.Drawing.Point(25, 182)
        Label39.Name = "Label39"
        Label39.Size = New System.Drawing.Size(587, 21)
        Label39.TabIndex = 5
        Label39.Text = "* Ticket Override URL Disables the Internal Service Ticket"
        Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel20
        '
        Panel20.Controls.Add(Panel51)
        Panel20.Controls.Add(Panel28)
        Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Panel20.Location = New System.Drawing.Point(25, 90)
        Panel20.Name = "Panel20"
        Panel20.Padding = New System.Windows.Forms.Padding(2)
        Panel20.Size = New System.Drawing.Size(587, 67)
        Panel20.TabIndex = 3
        '
        'Panel51
        '
        Panel51.Controls.Add(Me.chkVerifyLookupEmail)
        Panel51.Controls.Add(chkShowTicketStatus)
        Panel51.Controls.Add(chkShowSupport)
        Panel51.Dock = System.Windows.Forms.DockStyle.Fill
        Panel51.Location = New System.Drawing.Point(251, 2)
        Panel51.Name = "Panel51"
        Panel51.Size = New System.Drawing.Size(334, 63)
        Panel51.TabIndex = 16
        '
        'chkVerifyLookupEmail
        '
        Me.chkVerifyLookupEmail.BackColor = System.Drawing.SystemColors.Control
        Me.chkVerifyLookupEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVerifyLookupEmail.Checked = True
        Me.chkVerifyLookupEmail.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkVerifyLookupEmail.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkVerifyLookupEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkVerifyLookupEmail.Location = New System.Drawing.Point(0, 42)
        Me.chkVerifyLookupEmail.Name = "chkVerifyLookupEmail"
        Me.chkVerifyLookupEmail.Size = New System.Drawing.Size(334, 21)
        Me.chkVerifyLookupEmail.TabIndex = 2
        Me.chkVerifyLookupEmail.Tag = ""
        Me.chkVerifyLookupEmail.Text = "Verify Users Email"
        Me.chkVerifyLookupEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVerifyLookupEmail.ThreeState = True
        Me.chkVerifyLookupEmail.UseVisualStyleBackColor = False
        '
        'chkShowTicketStatus
        '
        chkShowTicketStatus.BackColor = System.Drawing.SystemColors.Control
        chkShowTicketStatus.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkShowTicketStatus.Checked = True
        chkShowTicketStatus.CheckState = System.Windows.Forms.CheckState.Indeterminate
        chkShowTicketStatus.Dock = System.Windows.Forms.DockStyle.Top
        chkShowTicketStatus.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkShowTicketStatus.Location = New System.Drawing.Point(0, 21)
        chkShowTicketStatus.Name = "chkShowTicketStatus"
        chkShowTicketStatus.Size = New System.Drawing.Size(334, 21)
        chkShowTicketStatus.TabIndex = 1
        chkShowTicketStatus.Tag = ""
        chkShowTicketStatus.Text = "Show Messages and Tickets Menu"
        chkShowTicketStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkShowTicketStatus.ThreeState = True
        chkShowTicketStatus.UseVisualStyleBackColor = False
        '
        'Panel28
        '
        Panel28.Dock = System.Windows.Forms.DockStyle.Left
        Panel28.Location = New System.Drawing.Point(2, 2)
        Panel28.Name = "Panel28"
        Panel28.Size = New System.Drawing.Size(249, 63)
        Panel28.TabIndex = 15
        '
        'Panel29
        '
        Panel29.Controls.Add(txtTicketSubjectName)
        Panel29.Controls.Add(chkTicketSubjectName)
        Panel29.Controls.Add(Label45)
        Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Panel29.Location = New System.Drawing.Point(25, 65)
        Panel29.Name = "Panel29"
        Panel29.Padding = New System.Windows.Forms.Padding(2)
        Panel29.Size = New System.Drawing.Size(587, 25)
        Panel29.TabIndex = 2
        '
        'txtTicketSubjectName
        '
        txtTicketSubjectName.AcceptsTab = True
        txtTicketSubjectName.Dock = System.Windows.Forms.DockStyle.Fill
        txtTicketSubjectName.Enabled = False
        txtTicketSubjectName.Location = New System.Drawing.Point(126, 2)
        txtTicketSubjectName.Name = "txtTicketSubjectName"
        txtTicketSubjectName.Size = New System.Drawing.Size(395, 21)
        txtTicketSubjectName.TabIndex = 0
        txtTicketSubjectName.Tag = ""
        '
        'chkTicketSubjectName
        '
        chkTicketSubjectName.AutoSize = True
        chkTicketSubjectName.BackColor = System.Drawing.SystemColors.Control
        chkTicketSubjectName.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkTicketSubjectName.Dock = System.Windows.Forms.DockStyle.Right
        chkTicketSubjectName.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkTicketSubjectName.Location = New System.Drawing.Point(521, 2)
        chkTicketSubjectName.Name = "chkTicketSubjectName"
        chkTicketSubjectName.Size = New System.Drawing.Size(64, 21)
        chkTicketSubjectName.TabIndex = 1
        chkTicketSubjectName.Tag = "1"
        chkTicketSubjectName.Text = "Enable"
        chkTicketSubjectName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkTicketSubjectName.UseVisualStyleBackColor = False
        '
        'Label45
        '
        Label45.Dock = System.Windows.Forms.DockStyle.Left
        Label45.Location = New System.Drawing.Point(2, 2)
        Label45.Name = "Label45"
        Label45.Size = New System.Drawing.Size(124, 21)
        Label45.TabIndex = 1
        Label45.Text = "Ticket Subject Label"
        Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel27
        '
        Panel27.Controls.Add(txtTicketFromName)
        Panel27.Controls.Add(chkTicketFromName)
        Panel27.Controls.Add(Label44)
        Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Panel27.Location = New System.Drawing.Point(25, 40)
        Panel27.Name = "Panel27"
        Panel27.Padding = New System.Windows.Forms.Padding(2)
        Panel27.Size = New System.Drawing.Size(587, 25)
        Panel27.TabIndex = 1
        '
        'txtTicketFromName
        '
        txtTicketFromName.Dock = System.Windows.Forms.DockStyle.Fill
        txtTicketFromName.Enabled = False
        txtTicketFromName.Location = New System.Drawing.Point(126, 2)
        txtTicketFromName.Name = "txtTicketFromName"
        txtTicketFromName.Size = New System.Drawing.Size(395, 21)
        txtTicketFromName.TabIndex = 0
        txtTicketFromName.Tag = ""
        '
        'chkTicketFromName
        '
        chkTicketFromName.AutoSize = True
        chkTicketFromName.BackColor = System.Drawing.SystemColors.Control
        chkTicketFromName.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkTicketFromName.Dock = System.Windows.Forms.DockStyle.Right
        chkTicketFromName.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkTicketFromName.Location = New System.Drawing.Point(521, 2)
        chkTicketFromName.Name = "chkTicketFromName"
        chkTicketFromName.Size = New System.Drawing.Size(64, 21)
        chkTicketFromName.TabIndex = 1
        chkTicketFromName.Tag = "1"
        chkTicketFromName.Text = "Enable"
        chkTicketFromName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkTicketFromName.UseVisualStyleBackColor = False
        '
        'Label44
        '
        Label44.Dock = System.Windows.Forms.DockStyle.Left
        Label44.Location = New System.Drawing.Point(2, 2)
        Label44.Name = "Label44"
        Label44.Size = New System.Drawing.Size(124, 21)
        Label44.TabIndex = 1
        Label44.Text = "Ticket From Label"
        Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel30
        '
        Panel30.Controls.Add(txtServiceTicketTitle)
        Panel30.Controls.Add(chkServiceTicketTitle)
        Panel30.Controls.Add(Label46)
        Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Panel30.Location = New System.Drawing.Point(25, 15)
        Panel30.Name = "Panel30"
        Panel30.Padding = New System.Windows.Forms.Padding(2)
        Panel30.Size = New System.Drawing.Size(587, 25)
        Panel30.TabIndex = 0
        '
        'txtServiceTicketTitle
        '
        txtServiceTicketTitle.Dock = System.Windows.Forms.DockStyle.Fill
        txtServiceTicketTitle.Enabled = False
        txtServiceTicketTitle.Location = New System.Drawing.Point(126, 2)
        txtServiceTicketTitle.Name = "txtServiceTicketTitle"
        txtServiceTicketTitle.Size = New System.Drawing.Size(395, 21)
        txtServiceTicketTitle.TabIndex = 0
        txtServiceTicketTitle.Tag = ""
        '
        'chkServiceTicketTitle
        '
        chkServiceTicketTitle.AutoSize = True
        chkServiceTicketTitle.BackColor = System.Drawing.SystemColors.Control
        chkServiceTicketTitle.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkServiceTicketTitle.Dock = System.Windows.Forms.DockStyle.Right
        chkServiceTicketTitle.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkServiceTicketTitle.Location = New System.Drawing.Point(521, 2)
        chkServiceTicketTitle.Name = "chkServiceTicketTitle"
        chkServiceTicketTitle.Size = New System.Drawing.Size(64, 21)
        chkServiceTicketTitle.TabIndex = 1
        chkServiceTicketTitle.Tag = "1"
        chkServiceTicketTitle.Text = "Enable"
        chkServiceTicketTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkServiceTicketTitle.UseVisualStyleBackColor = False
        '
        'Label46
        '
        Label46.Dock = System.Windows.Forms.DockStyle.Left
        Label46.Location = New System.Drawing.Point(2, 2)
        Label46.Name = "Label46"
        Label46.Size = New System.Drawing.Size(124, 21)
        Label46.TabIndex = 1
        Label46.Text = "Service Ticket Title"
        Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage10
        '
        TabPage10.BackColor = System.Drawing.Color.Transparent
        TabPage10.Controls.Add(Panel52)
        TabPage10.Controls.Add(Panel44)
        TabPage10.Controls.Add(Panel43)
        TabPage10.Controls.Add(Panel42)
        TabPage10.Controls.Add(Panel26)
        TabPage10.ImageIndex = 5
        TabPage10.Location = New System.Drawing.Point(4, 42)
        TabPage10.Name = "TabPage10"
        TabPage10.Padding = New System.Windows.Forms.Padding(25, 15, 50, 15)
        TabPage10.Size = New System.Drawing.Size(662, 276)
        TabPage10.TabIndex = 9
        TabPage10.Text = "RSS Feeds"
        TabPage10.UseVisualStyleBackColor = True
        '
        'Panel52
        '
        Panel52.Controls.Add(chkEnableRSS)
        Panel52.Dock = System.Windows.Forms.DockStyle.Top
        Panel52.Location = New System.Drawing.Point(25, 115)
        Panel52.Name = "Panel52"
        Panel52.Padding = New System.Windows.Forms.Padding(2)
        Panel52.Size = New System.Drawing.Size(587, 25)
        Panel52.TabIndex = 4
        '
        'chkEnableRSS
        '
        chkEnableRSS.BackColor = System.Drawing.SystemColors.Control
        chkEnableRSS.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkEnableRSS.Checked = True
        chkEnableRSS.CheckState = System.Windows.Forms.CheckState.Indeterminate
        chkEnableRSS.Dock = System.Windows.Forms.DockStyle.Right
        chkEnableRSS.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkEnableRSS.Location = New System.Drawing.Point(385, 2)
        chkEnableRSS.Name = "chkEnableRSS"
        chkEnableRSS.Size = New System.Drawing.Size(200, 21)
        chkEnableRSS.TabIndex = 0
        chkEnableRSS.Tag = ""
        chkEnableRSS.Text = "Enable RSS Feeds"
        chkEnableRSS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkEnableRSS.ThreeState = True
        chkEnableRSS.UseVisualStyleBackColor = False
        '
        'Panel44
        '
        Panel44.Controls.Add(txtRSSFeedAddress4)
        Panel44.Controls.Add(chkRSSFeedAddress4)
        Panel44.Controls.Add(Label60)
        Panel44.Dock = System.Windows.Forms.DockStyle.Top
        Panel44.Location = New System.Drawing.Point(25, 90)
        Panel44.Name = "Panel44"
        Panel44.Padding = New System.Windows.Forms.Padding(2)
        Panel44.Size = New System.Drawing.Size(587, 25)
        Panel44.TabIndex = 3
        '
        'txtRSSFeedAddress4
        '
        txtRSSFeedAddress4.Dock = System.Windows.Forms.DockStyle.Fill
        txtRSSFeedAddress4.Enabled = False
        txtRSSFeedAddress4.Location = New System.Drawing.Point(126, 2)
        txtRSSFeedAddress4.Name = "txtRSSFeedAddress4"
        txtRSSFeedAddress4.Size = New System.Drawing.Size(395, 21)
        txtRSSFeedAddress4.TabIndex = 0
        txtRSSFeedAddress4.Tag = ""
        '
        'chkRSSFeedAddress4
        '
        chkRSSFeedAddress4.AutoSize = True
        chkRSSFeedAddress4.BackColor = System.Drawing.SystemColors.Control
        chkRSSFeedAddress4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkRSSFeedAddress4.Dock = System.Windows.Forms.DockStyle.Right
        chkRSSFeedAddress4.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkRSSFeedAddress4.Location = New System.Drawing.Point(521, 2)
        chkRSSFeedAddress4.Name = "chkRSSFeedAddress4"
        chkRSSFeedAddress4.Size = New System.Drawing.Size(64, 21)
        chkRSSFeedAddress4.TabIndex = 1
        chkRSSFeedAddress4.Tag = "1"
        chkRSSFeedAddress4.Text = "Enable"
        chkRSSFeedAddress4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkRSSFeedAddress4.UseVisualStyleBackColor = False
        '
        'Label60
        '
        Label60.Dock = System.Windows.Forms.DockStyle.Left
        Label60.Location = New System.Drawing.Point(2, 2)
        Label60.Name = "Label60"
        Label60.Size = New System.Drawing.Size(124, 21)
        Label60.TabIndex = 1
        Label60.Text = "RSS Feed 4 Address"
        Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel43
        '
        Panel43.Controls.Add(txtRSSFeedAddress3)
        Panel43.Controls.Add(chkRSSFeedAddress3)
        Panel43.Controls.Add(Label59)
        Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Panel43.Location = New System.Drawing.Point(25, 65)
        Panel43.Name = "Panel43"
        Panel43.Padding = New System.Windows.Forms.Padding(2)
        Panel43.Size = New System.Drawing.Size(587, 25)
        Panel43.TabIndex = 2
        '
        'txtRSSFeedAddress3
        '
        txtRSSFeedAddress3.Dock = System.Windows.Forms.DockStyle.Fill
        txtRSSFeedAddress3.Enabled = False
        txtRSSFeedAddress3.Location = New System.Drawing.Point(126, 2)
        txtRSSFeedAddress3.Name = "txtRSSFeedAddress3"
        txtRSSFeedAddress3.Size = New System.Drawing.Size(395, 21)
        txtRSSFeedAddress3.TabIndex = 0
        txtRSSFeedAddress3.Tag = ""
        '
        'chkRSSFeedAddress3
        '
        chkRSSFeedAddress3.AutoSize = True
        chkRSSFeedAddress3.BackColor = System.Drawing.SystemColors.Control
        chkRSSFeedAddress3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkRSSFeedAddress3.Dock = System.Windows.Forms.DockStyle.Right
        chkRSSFeedAddress3.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkRSSFeedAddress3.Location = New System.Drawing.Point(521, 2)
        chkRSSFeedAddress3.Name = "chkRSSFeedAddress3"
        chkRSSFeedAddress3.Size = New System.Drawing.Size(64, 21)
        chkRSSFeedAddress3.TabIndex = 1
        chkRSSFeedAddress3.Tag = "1"
        chkRSSFeedAddress3.Text = "Enable"
        chkRSSFeedAddress3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkRSSFeedAddress3.UseVisualStyleBackColor = False
        '
        'Label59
        '
        Label59.Dock = System.Windows.Forms.DockStyle.Left
        Label59.Location = New System.Drawing.Point(2, 2)
        Label59.Name = "Label59"
        Label59.Size = New System.Drawing.Size(124, 21)
        Label59.TabIndex = 1
        Label59.Text = "RSS Feed 3 Address"
        Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel42
        '
        Panel42.Controls.Add(txtRSSFeedAddress2)
        Panel42.Controls.Add(chkRSSFeedAddress2)
        Panel42.Controls.Add(Label58)
        Panel42.Dock = System.Windows.Forms.DockStyle.Top
        Panel42.Location = New System.Drawing.Point(25, 40)
        Panel42.Name = "Panel42"
        Panel42.Padding = New System.Windows.Forms.Padding(2)
        Panel42.Size = New System.Drawing.Size(587, 25)
        Panel42.TabIndex = 1
        '
        'txtRSSFeedAddress2
        '
        txtRSSFeedAddress2.Dock = System.Windows.Forms.DockStyle.Fill
        txtRSSFeedAddress2.Enabled = False
        txtRSSFeedAddress2.Location = New System.Drawing.Point(126, 2)
        txtRSSFeedAddress2.Name = "txtRSSFeedAddress2"
        txtRSSFeedAddress2.Size = New System.Drawing.Size(395, 21)
        txtRSSFeedAddress2.TabIndex = 0
        txtRSSFeedAddress2.Tag = ""
        '
        'chkRSSFeedAddress2
        '
        chkRSSFeedAddress2.AutoSize = True
        chkRSSFeedAddress2.BackColor = System.Drawing.SystemColors.Control
        chkRSSFeedAddress2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkRSSFeedAddress2.Dock = System.Windows.Forms.DockStyle.Right
        chkRSSFeedAddress2.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkRSSFeedAddress2.Location = New System.Drawing.Point(521, 2)
        chkRSSFeedAddress2.Name = "chkRSSFeedAddress2"
        chkRSSFeedAddress2.Size = New System.Drawing.Size(64, 21)
        chkRSSFeedAddress2.TabIndex = 1
        chkRSSFeedAddress2.Tag = "1"
        chkRSSFeedAddress2.Text = "Enable"
        chkRSSFeedAddress2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkRSSFeedAddress2.UseVisualStyleBackColor = False
        '
        'Label58
        '
        Label58.Dock = System.Windows.Forms.DockStyle.Left
        Label58.Location = New System.Drawing.Point(2, 2)
        Label58.Name = "Label58"
        Label58.Size = New System.Drawing.Size(124, 21)
        Label58.TabIndex = 1
        Label58.Text = "RSS Feed 2 Address"
        Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel26
        '
        Panel26.Controls.Add(txtRSSFeedAddress1)
        Panel26.Controls.Add(chkRSSFeedAddress1)
        Panel26.Controls.Add(Label43)
        Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Panel26.Location = New System.Drawing.Point(25, 15)
        Panel26.Name = "Panel26"
        Panel26.Padding = New System.Windows.Forms.Padding(2)
        Panel26.Size = New System.Drawing.Size(587, 25)
        Panel26.TabIndex = 0
        '
        'txtRSSFeedAddress1
        '
        txtRSSFeedAddress1.Dock = System.Windows.Forms.DockStyle.Fill
        txtRSSFeedAddress1.Enabled = False
        txtRSSFeedAddress1.Location = New System.Drawing.Point(126, 2)
        txtRSSFeedAddress1.Name = "txtRSSFeedAddress1"
        txtRSSFeedAddress1.Size = New System.Drawing.Size(395, 21)
        txtRSSFeedAddress1.TabIndex = 0
        txtRSSFeedAddress1.Tag = ""
        '
        'chkRSSFeedAddress1
        '
        chkRSSFeedAddress1.AutoSize = True
        chkRSSFeedAddress1.BackColor = System.Drawing.SystemColors.Control
        chkRSSFeedAddress1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkRSSFeedAddress1.Dock = System.Windows.Forms.DockStyle.Right
        chkRSSFeedAddress1.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkRSSFeedAddress1.Location = New System.Drawing.Point(521, 2)
        chkRSSFeedAddress1.Name = "chkRSSFeedAddress1"
        chkRSSFeedAddress1.Size = New System.Drawing.Size(64, 21)
        chkRSSFeedAddress1.TabIndex = 1
        chkRSSFeedAddress1.Tag = "1"
        chkRSSFeedAddress1.Text = "Enable"
        chkRSSFeedAddress1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkRSSFeedAddress1.UseVisualStyleBackColor = False
        '
        'Label43
        '
        Label43.Dock = System.Windows.Forms.DockStyle.Left
        Label43.Location = New System.Drawing.Point(2, 2)
        Label43.Name = "Label43"
        Label43.Size = New System.Drawing.Size(124, 21)
        Label43.TabIndex = 1
        Label43.Text = "RSS Feed 1 Address"
        Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage12
        '
        TabPage12.BackColor = System.Drawing.Color.Transparent
        TabPage12.Controls.Add(Panel66)
        TabPage12.Controls.Add(Panel67)
        TabPage12.Controls.Add(Panel68)
        TabPage12.Controls.Add(Panel53)
        TabPage12.Controls.Add(Panel37)
        TabPage12.Controls.Add(Panel32)
        TabPage12.Location = New System.Drawing.Point(4, 42)
        TabPage12.Name = "TabPage12"
        TabPage12.Padding = New System.Windows.Forms.Padding(25, 15, 50, 15)
        TabPage12.Size = New System.Drawing.Size(662, 276)
        TabPage12.TabIndex = 11
        TabPage12.Text = "Chat and Proxy"
        TabPage12.UseVisualStyleBackColor = True
        '
        'Panel66
        '
        Panel66.Controls.Add(txtProxyPass)
        Panel66.Controls.Add(chkProxyPass)
        Panel66.Controls.Add(Label71)
        Panel66.Dock = System.Windows.Forms.DockStyle.Top
        Panel66.Location = New System.Drawing.Point(25, 140)
        Panel66.Name = "Panel66"
        Panel66.Padding = New System.Windows.Forms.Padding(2)
        Panel66.Size = New System.Drawing.Size(587, 25)
        Panel66.TabIndex = 7
        '
        'txtProxyPass
        '
        txtProxyPass.Dock = System.Windows.Forms.DockStyle.Fill
        txtProxyPass.Enabled = False
        txtProxyPass.Location = New System.Drawing.Point(126, 2)
        txtProxyPass.Name = "txtProxyPass"
        txtProxyPass.Size = New System.Drawing.Size(395, 21)
        txtProxyPass.TabIndex = 0
        txtProxyPass.Tag = ""
        '
        'chkProxyPass
        '
        chkProxyPass.AutoSize = True
        chkProxyPass.BackColor = System.Drawing.SystemColors.Control
        chkProxyPass.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkProxyPass.Dock = System.Windows.Forms.DockStyle.Right
        chkProxyPass.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkProxyPass.Location = New System.Drawing.Point(521, 2)
        chkProxyPass.Name = "chkProxyPass"
        chkProxyPass.Size = New System.Drawing.Size(64, 21)
        chkProxyPass.TabIndex = 1
        chkProxyPass.Tag = "1"
        chkProxyPass.Text = "Enable"
        chkProxyPass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkProxyPass.UseVisualStyleBackColor = False
        '
        'Label71
        '
        Label71.Dock = System.Windows.Forms.DockStyle.Left
        Label71.Location = New System.Drawing.Point(2, 2)
        Label71.Name = "Label71"
        Label71.Size = New System.Drawing.Size(124, 21)
        Label71.TabIndex = 1
        Label71.Text = "Proxy Password"
        Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel67
        '
        Panel67.Controls.Add(txtProxyUser)
        Panel67.Controls.Add(chkProxyUser)
        Panel67.Controls.Add(Label72)
        Panel67.Dock = System.Windows.Forms.DockStyle.Top
        Panel67.Location = New System.Drawing.Point(25, 115)
        Panel67.Name = "Panel67"
        Panel67.Padding = New System.Windows.Forms.Padding(2)
        Panel67.Size = New System.Drawing.Size(587, 25)
        Panel67.TabIndex = 6
        '
        'txtProxyUser
        '
        txtProxyUser.Dock = System.Windows.Forms.DockStyle.Fill
        txtProxyUser.Enabled = False
        txtProxyUser.Location = New System.Drawing.Point(126, 2)
        txtProxyUser.Name = "txtProxyUser"
        txtProxyUser.Size = New System.Drawing.Size(395, 21)
        txtProxyUser.TabIndex = 0
        txtProxyUser.Tag = ""
        '
        'chkProxyUser
        '
        chkProxyUser.AutoSize = True
        chkProxyUser.BackColor = System.Drawing.SystemColors.Control
        chkProxyUser.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkProxyUser.Dock = System.Windows.Forms.DockStyle.Right
        chkProxyUser.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkProxyUser.Location = New System.Drawing.Point(521, 2)
        chkProxyUser.Name = "chkProxyUser"
        chkProxyUser.Size = New System.Drawing.Size(64, 21)
        chkProxyUser.TabIndex = 1
        chkProxyUser.Tag = "1"
        chkProxyUser.Text = "Enable"
        chkProxyUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkProxyUser.UseVisualStyleBackColor = False
        '
        'Label72
        '
        Label72.Dock = System.Windows.Forms.DockStyle.Left
        Label72.Location = New System.Drawing.Point(2, 2)
        Label72.Name = "Label72"
        Label72.Size = New System.Drawing.Size(124, 21)
        Label72.TabIndex = 1
        Label72.Text = "Proxy Username"
        Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel68
        '
        Panel68.Controls.Add(txtProxyServer)
        Panel68.Controls.Add(chkProxyServer)
        Panel68.Controls.Add(Label73)
        Panel68.Dock = System.Windows.Forms.DockStyle.Top
        Panel68.Location = New System.Drawing.Point(25, 90)
        Panel68.Name = "Panel68"
        Panel68.Padding = New System.Windows.Forms.Padding(2)
        Panel68.Size = New System.Drawing.Size(587, 25)
        Panel68.TabIndex = 5
        '
        'txtProxyServer
        '
        txtProxyServer.Dock = System.Windows.Forms.DockStyle.Fill
        txtProxyServer.Enabled = False
        txtProxyServer.Location = New System.Drawing.Point(126, 2)
        txtProxyServer.Name = "txtProxyServer"
        txtProxyServer.Size = New System.Drawing.Size(395, 21)
        txtProxyServer.TabIndex = 0
        txtProxyServer.Tag = ""
        '
        'chkProxyServer
        '
        chkProxyServer.AutoSize = True
        chkProxyServer.BackColor = System.Drawing.SystemColors.Control
        chkProxyServer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkProxyServer.Dock = System.Windows.Forms.DockStyle.Right
        chkProxyServer.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkProxyServer.Location = New System.Drawing.Point(521, 2)
        chkProxyServer.Name = "chkProxyServer"
        chkProxyServer.Size = New System.Drawing.Size(64, 21)
        chkProxyServer.TabIndex = 1
        chkProxyServer.Tag = "1"
        chkProxyServer.Text = "Enable"
        chkProxyServer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkProxyServer.UseVisualStyleBackColor = False
        '
        'Label73
        '
        Label73.Dock = System.Windows.Forms.DockStyle.Left
        Label73.Location = New System.Drawing.Point(2, 2)
        Label73.Name = "Label73"
        Label73.Size = New System.Drawing.Size(124, 21)
        Label73.TabIndex = 1
        Label73.Text = "Proxy Server Address"
        Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel53
        '
        Panel53.Controls.Add(chkInterruptUserWithChat)
        Panel53.Dock = System.Windows.Forms.DockStyle.Top
        Panel53.Location = New System.Drawing.Point(25, 65)
        Panel53.Name = "Panel53"
        Panel53.Padding = New System.Windows.Forms.Padding(2)
        Panel53.Size = New System.Drawing.Size(587, 25)
        Panel53.TabIndex = 2
        '
        'chkInterruptUserWithChat
        '
        chkInterruptUserWithChat.BackColor = System.Drawing.SystemColors.Control
        chkInterruptUserWithChat.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkInterruptUserWithChat.Checked = True
        chkInterruptUserWithChat.CheckState = System.Windows.Forms.CheckState.Indeterminate
        chkInterruptUserWithChat.Dock = System.Windows.Forms.DockStyle.Right
        chkInterruptUserWithChat.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkInterruptUserWithChat.Location = New System.Drawing.Point(385, 2)
        chkInterruptUserWithChat.Name = "chkInterruptUserWithChat"
        chkInterruptUserWithChat.Size = New System.Drawing.Size(200, 21)
        chkInterruptUserWithChat.TabIndex = 0
        chkInterruptUserWithChat.Tag = ""
        chkInterruptUserWithChat.Text = "Interrupt User with Chat"
        chkInterruptUserWithChat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkInterruptUserWithChat.ThreeState = True
        chkInterruptUserWithChat.UseVisualStyleBackColor = False
        '
        'Panel37
        '
        Panel37.Controls.Add(txtChatTitle)
        Panel37.Controls.Add(chkChatTitle)
        Panel37.Controls.Add(Label53)
        Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Panel37.Location = New System.Drawing.Point(25, 40)
        Panel37.Name = "Panel37"
        Panel37.Padding = New System.Windows.Forms.Padding(2)
        Panel37.Size = New System.Drawing.Size(587, 25)
        Panel37.TabIndex = 1
        '
        'txtChatTitle
        '
        txtChatTitle.Dock = System.Windows.Forms.DockStyle.Fill
        txtChatTitle.Enabled = False
        txtChatTitle.Location = New System.Drawing.Point(126, 2)
        txtChatTitle.Name = "txtChatTitle"
        txtChatTitle.Size = New System.Drawing.Size(395, 21)
        txtChatTitle.TabIndex = 0
        txtChatTitle.Tag = ""
        '
        'chkChatTitle
        '
        chkChatTitle.AutoSize = True
        chkChatTitle.BackColor = System.Drawing.SystemColors.Control
        chkChatTitle.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkChatTitle.Dock = System.Windows.Forms.DockStyle.Right
        chkChatTitle.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkChatTitle.Location = New System.Drawing.Point(521, 2)
        chkChatTitle.Name = "chkChatTitle"
        chkChatTitle.Size = New System.Drawing.Size(64, 21)
        chkChatTitle.TabIndex = 1
        chkChatTitle.Tag = "1"
        chkChatTitle.Text = "Enable"
        chkChatTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkChatTitle.UseVisualStyleBackColor = False
        '
        'Label53
        '
        Label53.Dock = System.Windows.Forms.DockStyle.Left
        Label53.Location = New System.Drawing.Point(2, 2)
        Label53.Name = "Label53"
        Label53.Size = New System.Drawing.Size(124, 21)
        Label53.TabIndex = 1
        Label53.Text = "Chat Window Title"
        Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel32
        '
        Panel32.Controls.Add(txtNewTechChatMessage)
        Panel32.Controls.Add(chkNewTechChatMessage)
        Panel32.Controls.Add(Label48)
        Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Panel32.Location = New System.Drawing.Point(25, 15)
        Panel32.Name = "Panel32"
        Panel32.Padding = New System.Windows.Forms.Padding(2)
        Panel32.Size = New System.Drawing.Size(587, 25)
        Panel32.TabIndex = 0
        '
        'txtNewTechChatMessage
        '
        txtNewTechChatMessage.Dock = System.Windows.Forms.DockStyle.Fill
        txtNewTechChatMessage.Enabled = False
        txtNewTechChatMessage.Location = New System.Drawing.Point(126, 2)
        txtNewTechChatMessage.Name = "txtNewTechChatMessage"
        txtNewTechChatMessage.Size = New System.Drawing.Size(395, 21)
        txtNewTechChatMessage.TabIndex = 0
        txtNewTechChatMessage.Tag = ""
        '
        'chkNewTechChatMessage
        '
        chkNewTechChatMessage.AutoSize = True
        chkNewTechChatMessage.BackColor = System.Drawing.SystemColors.Control
        chkNewTechChatMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkNewTechChatMessage.Dock = System.Windows.Forms.DockStyle.Right
        chkNewTechChatMessage.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkNewTechChatMessage.Location = New System.Drawing.Point(521, 2)
        chkNewTechChatMessage.Name = "chkNewTechChatMessage"
        chkNewTechChatMessage.Size = New System.Drawing.Size(64, 21)
        chkNewTechChatMessage.TabIndex = 1
        chkNewTechChatMessage.Tag = "1"
        chkNewTechChatMessage.Text = "Enable"
        chkNewTechChatMessage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkNewTechChatMessage.UseVisualStyleBackColor = False
        '
        'Label48
        '
        Label48.Dock = System.Windows.Forms.DockStyle.Left
        Label48.Location = New System.Drawing.Point(2, 2)
        Label48.Name = "Label48"
        Label48.Size = New System.Drawing.Size(124, 21)
        Label48.TabIndex = 1
        Label48.Text = "New Chat Message"
        Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage3
        '
        TabPage3.BackColor = System.Drawing.Color.Transparent
        TabPage3.Controls.Add(Panel38)
        TabPage3.Controls.Add(Panel31)
        TabPage3.Controls.Add(Panel25)
        TabPage3.Controls.Add(Panel39)
        TabPage3.Controls.Add(Panel40)
        TabPage3.Location = New System.Drawing.Point(4, 42)
        TabPage3.Name = "TabPage3"
        TabPage3.Padding = New System.Windows.Forms.Padding(25, 15, 50, 15)
        TabPage3.Size = New System.Drawing.Size(662, 276)
        TabPage3.TabIndex = 2
        TabPage3.Text = "Display Text"
        TabPage3.UseVisualStyleBackColor = True
        '
        'Panel38
        '
        Panel38.Controls.Add(txtSystemMessageTitle)
        Panel38.Controls.Add(chkSystemMessageTitle)
        Panel38.Controls.Add(Label54)
        Panel38.Dock = System.Windows.Forms.DockStyle.Top
        Panel38.Location = New System.Drawing.Point(25, 115)
        Panel38.Name = "Panel38"
        Panel38.Padding = New System.Windows.Forms.Padding(2)
        Panel38.Size = New System.Drawing.Size(587, 25)
        Panel38.TabIndex = 4
        '
        'txtSystemMessageTitle
        '
        txtSystemMessageTitle.Dock = System.Windows.Forms.DockStyle.Fill
        txtSystemMessageTitle.Enabled = False
        txtSystemMessageTitle.Location = New System.Drawing.Point(126, 2)
        txtSystemMessageTitle.Name = "txtSystemMessageTitle"
        txtSystemMessageTitle.Size = New System.Drawing.Size(395, 21)
        txtSystemMessageTitle.TabIndex = 0
        txtSystemMessageTitle.Tag = ""
        '
        'chkSystemMessageTitle
        '
        chkSystemMessageTitle.AutoSize = True
        chkSystemMessageTitle.BackColor = System.Drawing.SystemColors.Control
        chkSystemMessageTitle.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkSystemMessageTitle.Dock = System.Windows.Forms.DockStyle.Right
        chkSystemMessageTitle.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkSystemMessageTitle.Location = New System.Drawing.Point(521, 2)
        chkSystemMessageTitle.Name = "chkSystemMessageTitle"
        chkSystemMessageTitle.Size = New System.Drawing.Size(64, 21)
        chkSystemMessageTitle.TabIndex = 1
        chkSystemMessageTitle.Tag = "1"
        chkSystemMessageTitle.Text = "Enable"
        chkSystemMessageTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkSystemMessageTitle.UseVisualStyleBackColor = False
        '
        'Label54
        '
        Label54.Dock = System.Windows.Forms.DockStyle.Left
        Label54.Location = New System.Drawing.Point(2, 2)
        Label54.Name = "Label54"
        Label54.Size = New System.Drawing.Size(124, 21)
        Label54.TabIndex = 1
        Label54.Text = "Popup Message Title"
        Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel31
        '
        Panel31.Controls.Add(txtTechConnectedTitle)
        Panel31.Controls.Add(chkTechConnectedTitle)
        Panel31.Controls.Add(Label47)
        Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Panel31.Location = New System.Drawing.Point(25, 90)
        Panel31.Name = "Panel31"
        Panel31.Padding = New System.Windows.Forms.Padding(2)
        Panel31.Size = New System.Drawing.Size(587, 25)
        Panel31.TabIndex = 3
        '
        'txtTechConnectedTitle
        '
        txtTechConnectedTitle.Dock = System.Windows.Forms.DockStyle.Fill
        txtTechConnectedTitle.Enabled = False
        txtTechConnectedTitle.Location = New System.Drawing.Point(126, 2)
        txtTechConnectedTitle.Name = "txtTechConnectedTitle"
        txtTechConnectedTitle.Size = New System.Drawing.Size(395, 21)
        txtTechConnectedTitle.TabIndex = 0
        txtTechConnectedTitle.Tag = ""
        '
        'chkTechConnectedTitle
        '
        chkTechConnectedTitle.AutoSize = True
        chkTechConnectedTitle.BackColor = System.Drawing.SystemColors.Control
        chkTechConnectedTitle.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkTechConnectedTitle.Dock = System.Windows.Forms.DockStyle.Right
        chkTechConnectedTitle.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkTechConnectedTitle.Location = New System.Drawing.Point(521, 2)
        chkTechConnectedTitle.Name = "chkTechConnectedTitle"
        chkTechConnectedTitle.Size = New System.Drawing.Size(64, 21)
        chkTechConnectedTitle.TabIndex = 1
        chkTechConnectedTitle.Tag = "1"
        chkTechConnectedTitle.Text = "Enable"
        chkTechConnectedTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkTechConnectedTitle.UseVisualStyleBackColor = False
        '
        'Label47
        '
        Label47.Dock = System.Windows.Forms.DockStyle.Left
        Label47.Location = New System.Drawing.Point(2, 2)
        Label47.Name = "Label47"
        Label47.Size = New System.Drawing.Size(124, 21)
        Label47.TabIndex = 1
        Label47.Text = "Tech Connected Title"
        Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel25
        '
        Panel25.Controls.Add(txtNewRSSFeedText)
        Panel25.Controls.Add(chkNewRSSFeedText)
        Panel25.Controls.Add(Label42)
        Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Panel25.Location = New System.Drawing.Point(25, 65)
        Panel25.Name = "Panel25"
        Panel25.Padding = New System.Windows.Forms.Padding(2)
        Panel25.Size = New System.Drawing.Size(587, 25)
        Panel25.TabIndex = 2
        '
        'txtNewRSSFeedText
        '
        txtNewRSSFeedText.Dock = System.Windows.Forms.DockStyle.Fill
        txtNewRSSFeedText.Enabled = False
        txtNewRSSFeedText.Location = New System.Drawing.Point(126, 2)
        txtNewRSSFeedText.Name = "txtNewRSSFeedText"
        txtNewRSSFeedText.Size = New System.Drawing.Size(395, 21)
        txtNewRSSFeedText.TabIndex = 0
        txtNewRSSFeedText.Tag = ""
        '
        'chkNewRSSFeedText
        '
        chkNewRSSFeedText.AutoSize = True
        chkNewRSSFeedText.BackColor = System.Drawing.SystemColors.Control
        chkNewRSSFeedText.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkNewRSSFeedText.Dock = System.Windows.Forms.DockStyle.Right
        chkNewRSSFeedText.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkNewRSSFeedText.Location = New System.Drawing.Point(521, 2)
        chkNewRSSFeedText.Name = "chkNewRSSFeedText"
        chkNewRSSFeedText.Size = New System.Drawing.Size(64, 21)
        chkNewRSSFeedText.TabIndex = 1
        chkNewRSSFeedText.Tag = "1"
        chkNewRSSFeedText.Text = "Enable"
        chkNewRSSFeedText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkNewRSSFeedText.UseVisualStyleBackColor = False
        '
        'Label42
        '
        Label42.Dock = System.Windows.Forms.DockStyle.Left
        Label42.Location = New System.Drawing.Point(2, 2)
        Label42.Name = "Label42"
        Label42.Size = New System.Drawing.Size(124, 21)
        Label42.TabIndex = 1
        Label42.Text = "New RSSFeed Text"
        Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel39
        '
        Panel39.Controls.Add(txtNewMessageText)
        Panel39.Controls.Add(chkNewMessageText)
        Panel39.Controls.Add(Label55)
        Panel39.Dock = System.Windows.Forms.DockStyle.Top
        Panel39.Location = New System.Drawing.Point(25, 40)
        Panel39.Name = "Panel39"
        Panel39.Padding = New System.Windows.Forms.Padding(2)
        Panel39.Size = New System.Drawing.Size(587, 25)
        Panel39.TabIndex = 1
        '
        'txtNewMessageText
        '
        txtNewMessageText.Dock = System.Windows.Forms.DockStyle.Fill
        txtNewMessageText.Enabled = False
        txtNewMessageText.Location = New System.Drawing.Point(126, 2)
        txtNewMessageText.Name = "txtNewMessageText"
        txtNewMessageText.Size = New System.Drawing.Size(395, 21)
        txtNewMessageText.TabIndex = 0
        txtNewMessageText.Tag = ""
        '
        'chkNewMessageText
        '
        chkNewMessageText.AutoSize = True
        chkNewMessageText.BackColor = System.Drawing.SystemColors.Control
        chkNewMessageText.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkNewMessageText.Dock = System.Windows.Forms.DockStyle.Right
        chkNewMessageText.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkNewMessageText.Location = New System.Drawing.Point(521, 2)
        chkNewMessageText.Name = "chkNewMessageText"
        chkNewMessageText.Size = New System.Drawing.Size(64, 21)
        chkNewMessageText.TabIndex = 1
        chkNewMessageText.Tag = "1"
        chkNewMessageText.Text = "Enable"
        chkNewMessageText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkNewMessageText.UseVisualStyleBackColor = False
        '
        'Label55
        '
        Label55.Dock = System.Windows.Forms.DockStyle.Left
        Label55.Location = New System.Drawing.Point(2, 2)
        Label55.Name = "Label55"
        Label55.Size = New System.Drawing.Size(124, 21)
        Label55.TabIndex = 1
        Label55.Text = "New Message Text"
        Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel40
        '
        Panel40.Controls.Add(txtBalloonTipTitleText)
        Panel40.Controls.Add(chkBalloonTipTitleText)
        Panel40.Controls.Add(Label56)
        Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Panel40.Location = New System.Drawing.Point(25, 15)
        Panel40.Name = "Panel40"
        Panel40.Padding = New System.Windows.Forms.Padding(2)
        Panel40.Size = New System.Drawing.Size(587, 25)
        Panel40.TabIndex = 0
        '
        'txtBalloonTipTitleText
        '
        txtBalloonTipTitleText.Dock = System.Windows.Forms.DockStyle.Fill
        txtBalloonTipTitleText.Enabled = False
        txtBalloonTipTitleText.Location = New System.Drawing.Point(126, 2)
        txtBalloonTipTitleText.Name = "txtBalloonTipTitleText"
        txtBalloonTipTitleText.Size = New System.Drawing.Size(395, 21)
        txtBalloonTipTitleText.TabIndex = 0
        txtBalloonTipTitleText.Tag = ""
        '
        'chkBalloonTipTitleText
        '
        chkBalloonTipTitleText.AutoSize = True
        chkBalloonTipTitleText.BackColor = System.Drawing.SystemColors.Control
        chkBalloonTipTitleText.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkBalloonTipTitleText.Dock = System.Windows.Forms.DockStyle.Right
        chkBalloonTipTitleText.FlatStyle = System.Windows.Forms.FlatStyle.System
        chkBalloonTipTitleText.Location = New System.Drawing.Point(521, 2)
        chkBalloonTipTitleText.Name = "chkBalloonTipTitleText"
        chkBalloonTipTitleText.Size = New System.Drawing.Size(64, 21)
        chkBalloonTipTitleText.TabIndex = 1
        chkBalloonTipTitleText.Tag = "1"
        chkBalloonTipTitleText.Text = "Enable"
        chkBalloonTipTitleText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        chkBalloonTipTitleText.UseVisualStyleBackColor = False
        '
        'Label56
        '
        Label56.Dock = System.Windows.Forms.DockStyle.Left
        Label56.Location = New System.Drawing.Point(2, 2)
        Label56.Name = "Label56"
        Label56.Size = New System.Drawing.Size(124, 21)
        Label56.TabIndex = 1
        Label56.Text = "Balloon Tip Title Text"
        Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage6
        '
        TabPage6.BackColor = System.Drawing.Color.Transparent
        TabPage6.Controls.Add(Label40)
        TabPage6.Controls.Add(Panel24)
        TabPage6.Controls.Add(Panel23)
        TabPage6.Controls.Add(Panel22)
        TabPage6.Controls.Add(Panel21)
        TabPage6.ImageIndex = 6
        TabPage6.Location = New System.Drawing.Point(4, 42)
        TabPage6.Name = "TabPage6"
        TabPage6.Padding = New System.Windows.Forms.Padding(25, 15, 50, 15)
        TabPage6.Size = New System.Drawing.Size(662, 276)
        TabPage6.TabIndex = 5
        TabPage6.Text = "Script Variables"
        TabPage6.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Label40.Dock = System.Windows.Forms.DockStyle.Top
        Label40.Location = New System.Drawing.Point(25, 115)
        Label40.Margin = New System.Windows.Forms.Padding(3)
        Label40.Name = "Label40"
        Label40.Size = New System.Drawing.Size(587, 21)
        Label40.TabIndex = 4
        Label40.Text = "Scripts can use these values to make themselves more portable."
        Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPageProperties
        '
        TabPageProperties.Controls.Add(Label79)
        TabPageProperties.Controls.Add(LabelPropertyDescription)
        TabPageProperties.Controls.Add(ButtonManageProperties)
        TabPageProperties.Controls.Add(ComboBoxPropertyNames)
        TabPageProperties.Controls.Add(lstProperties)
        TabPageProperties.Controls.Add(ButtonClearProperty)
        TabPageProperties.Controls.Add(ButtonAddProperty)
        TabPageProperties.Controls.Add(TextBoxPropertyValue)
        TabPageProperties.Controls.Add(Label76)
        TabPageProperties.Controls.Add(Label75)
        TabPageProperties.Location = New System.Drawing.Point(4, 42)
        TabPageProperties.Name = "TabPageProperties"
        TabPageProperties.Padding = New System.Windows.Forms.Padding(3)
        TabPageProperties.Size = New System.Drawing.Size(662, 276)
        TabPageProperties.TabIndex = 12
        TabPageProperties.Text = "Properties"
        TabPageProperties.UseVisualStyleBackColor = True
        '
        'Label79
        '
        Label79.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label79.ForeColor = System.Drawing.Color.Red
        Label79.Location = New System.Drawing.Point(10, 227)
        Label79.Name = "Label79"
        Label79.Size = New System.Drawing.Size(646, 46)
        Label79.TabIndex = 10
        Label79.Text = "WARNING: Changing properties can adversely affect your system. Please only do thi" &
    "s if directed or it is absolutely necessary."
        '
        'LabelPropertyDescription
        '
        LabelPropertyDescription.AutoSize = True
        LabelPropertyDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelPropertyDescription.Location = New System.Drawing.Point(10, 61)

    End Sub

#End Region

End Class
