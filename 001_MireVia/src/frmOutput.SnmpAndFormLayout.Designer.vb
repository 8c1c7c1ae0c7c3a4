Partial Class frmOutput
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart12()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutput))
        Panel61.Controls.Add(txtSyslogFilter)
        Panel61.Controls.Add(Label46)
        Panel61.Dock = System.Windows.Forms.DockStyle.Top
        Panel61.Location = New System.Drawing.Point(3, 17)
        Panel61.Name = "Panel61"
        Panel61.Padding = New System.Windows.Forms.Padding(2)
        Panel61.Size = New System.Drawing.Size(512, 25)
        Panel61.TabIndex = 5
        '
        'txtSyslogFilter
        '
        txtSyslogFilter.Dock = System.Windows.Forms.DockStyle.Fill
        txtSyslogFilter.Location = New System.Drawing.Point(102, 2)
        txtSyslogFilter.Name = "txtSyslogFilter"
        txtSyslogFilter.Size = New System.Drawing.Size(408, 21)
        txtSyslogFilter.TabIndex = 0
        '
        'Label46
        '
        Label46.Dock = System.Windows.Forms.DockStyle.Left
        Label46.Location = New System.Drawing.Point(2, 2)
        Label46.Name = "Label46"
        Label46.Size = New System.Drawing.Size(100, 21)
        Label46.TabIndex = 4
        Label46.Text = "IP Filter"
        Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label106
        '
        Label106.Dock = System.Windows.Forms.DockStyle.Bottom
        Label106.Location = New System.Drawing.Point(3, 528)
        Label106.Name = "Label106"
        Label106.Size = New System.Drawing.Size(518, 13)
        Label106.TabIndex = 42
        '
        'gbxNetProbeSNMPScanner
        '
        gbxNetProbeSNMPScanner.Controls.Add(Label114)
        gbxNetProbeSNMPScanner.Controls.Add(txtProbeCommunityStringsSet)
        gbxNetProbeSNMPScanner.Controls.Add(txtProbeCommunityStringsGet)
        gbxNetProbeSNMPScanner.Controls.Add(Label40)
        gbxNetProbeSNMPScanner.Controls.Add(txtSNMPNetflowPort)
        gbxNetProbeSNMPScanner.Controls.Add(Label50)
        gbxNetProbeSNMPScanner.Controls.Add(txtSNMPTimeout)
        gbxNetProbeSNMPScanner.Controls.Add(Label49)
        gbxNetProbeSNMPScanner.Controls.Add(txtSNMPTrapPort)
        gbxNetProbeSNMPScanner.Controls.Add(Label131)
        gbxNetProbeSNMPScanner.Controls.Add(Label130)
        gbxNetProbeSNMPScanner.Controls.Add(Label47)
        gbxNetProbeSNMPScanner.Controls.Add(Label31)
        gbxNetProbeSNMPScanner.Dock = System.Windows.Forms.DockStyle.Bottom
        gbxNetProbeSNMPScanner.FlatStyle = System.Windows.Forms.FlatStyle.System
        gbxNetProbeSNMPScanner.Location = New System.Drawing.Point(3, 541)
        gbxNetProbeSNMPScanner.Name = "gbxNetProbeSNMPScanner"
        gbxNetProbeSNMPScanner.Size = New System.Drawing.Size(518, 116)
        gbxNetProbeSNMPScanner.TabIndex = 8
        gbxNetProbeSNMPScanner.TabStop = False
        gbxNetProbeSNMPScanner.Text = "SNMP Settings"
        '
        'Label114
        '
        Label114.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Label114.Location = New System.Drawing.Point(411, 19)
        Label114.Name = "Label114"
        Label114.Size = New System.Drawing.Size(70, 43)
        Label114.TabIndex = 13
        Label114.Text = "(comma separated)"
        Label114.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtProbeCommunityStringsSet
        '
        txtProbeCommunityStringsSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        txtProbeCommunityStringsSet.Location = New System.Drawing.Point(105, 42)
        txtProbeCommunityStringsSet.Name = "txtProbeCommunityStringsSet"
        txtProbeCommunityStringsSet.Size = New System.Drawing.Size(300, 21)
        txtProbeCommunityStringsSet.TabIndex = 12
        '
        'txtProbeCommunityStringsGet
        '
        txtProbeCommunityStringsGet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        txtProbeCommunityStringsGet.Location = New System.Drawing.Point(105, 19)
        txtProbeCommunityStringsGet.Name = "txtProbeCommunityStringsGet"
        txtProbeCommunityStringsGet.Size = New System.Drawing.Size(300, 21)
        txtProbeCommunityStringsGet.TabIndex = 12
        '
        'Label40
        '
        Label40.AutoSize = True
        Label40.Location = New System.Drawing.Point(192, 68)
        Label40.Name = "Label40"
        Label40.Size = New System.Drawing.Size(74, 13)
        Label40.TabIndex = 6
        Label40.Text = "(0 for disable)"
        Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSNMPNetflowPort
        '
        txtSNMPNetflowPort.Location = New System.Drawing.Point(366, 65)
        txtSNMPNetflowPort.Name = "txtSNMPNetflowPort"
        txtSNMPNetflowPort.Size = New System.Drawing.Size(104, 21)
        txtSNMPNetflowPort.TabIndex = 4
        txtSNMPNetflowPort.Visible = False
        '
        'Label50
        '
        Label50.AutoSize = True
        Label50.Location = New System.Drawing.Point(282, 68)
        Label50.Name = "Label50"
        Label50.Size = New System.Drawing.Size(67, 13)
        Label50.TabIndex = 7
        Label50.Text = "Netflow Port"
        Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label50.Visible = False
        '
        'txtSNMPTimeout
        '
        txtSNMPTimeout.Location = New System.Drawing.Point(105, 88)
        txtSNMPTimeout.Name = "txtSNMPTimeout"
        txtSNMPTimeout.Size = New System.Drawing.Size(81, 21)
        txtSNMPTimeout.TabIndex = 5
        '
        'Label49
        '
        Label49.AutoSize = True
        Label49.Location = New System.Drawing.Point(5, 91)
        Label49.Name = "Label49"
        Label49.Size = New System.Drawing.Size(75, 13)
        Label49.TabIndex = 9
        Label49.Text = "SNMP Timeout"
        Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSNMPTrapPort
        '
        txtSNMPTrapPort.Location = New System.Drawing.Point(105, 65)
        txtSNMPTrapPort.Name = "txtSNMPTrapPort"
        txtSNMPTrapPort.Size = New System.Drawing.Size(81, 21)
        txtSNMPTrapPort.TabIndex = 3
        '
        'Label131
        '
        Label131.AutoSize = True
        Label131.Location = New System.Drawing.Point(70, 45)
        Label131.Name = "Label131"
        Label131.Size = New System.Drawing.Size(31, 13)
        Label131.TabIndex = 4
        Label131.Text = "(Set)"
        Label131.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label130
        '
        Label130.AutoSize = True
        Label130.Location = New System.Drawing.Point(70, 22)
        Label130.Name = "Label130"
        Label130.Size = New System.Drawing.Size(32, 13)
        Label130.TabIndex = 4
        Label130.Text = "(Get)"
        Label130.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label47
        '
        Label47.AutoSize = True
        Label47.Location = New System.Drawing.Point(5, 68)
        Label47.Name = "Label47"
        Label47.Size = New System.Drawing.Size(52, 13)
        Label47.TabIndex = 4
        Label47.Text = "Trap Port"
        Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Label31.Location = New System.Drawing.Point(5, 18)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(94, 44)
        Label31.TabIndex = 0
        Label31.Text = "Community Strings"
        Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label104
        '
        Label104.Dock = System.Windows.Forms.DockStyle.Bottom
        Label104.Location = New System.Drawing.Point(3, 657)
        Label104.Name = "Label104"
        Label104.Size = New System.Drawing.Size(518, 13)
        Label104.TabIndex = 40
        '
        'GroupBox8
        '
        GroupBox8.Controls.Add(chkSNMPV3ShowPasswords)
        GroupBox8.Controls.Add(cbxSNMPV3EncMethod)
        GroupBox8.Controls.Add(cbxSNMPV3AuthMethod)
        GroupBox8.Controls.Add(Label99)
        GroupBox8.Controls.Add(Label100)
        GroupBox8.Controls.Add(txtSNMPV3EncPassword)
        GroupBox8.Controls.Add(txtSNMPV3AuthPassword)
        GroupBox8.Controls.Add(Label98)
        GroupBox8.Controls.Add(txtSNMPV3Username)
        GroupBox8.Controls.Add(Label97)
        GroupBox8.Controls.Add(Label94)
        GroupBox8.Dock = System.Windows.Forms.DockStyle.Bottom
        GroupBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        GroupBox8.Location = New System.Drawing.Point(3, 670)
        GroupBox8.MinimumSize = New System.Drawing.Size(386, 92)
        GroupBox8.Name = "GroupBox8"
        GroupBox8.Size = New System.Drawing.Size(518, 92)
        GroupBox8.TabIndex = 9
        GroupBox8.TabStop = False
        GroupBox8.Text = "SNMP V3 Settings"
        '
        'chkSNMPV3ShowPasswords
        '
        chkSNMPV3ShowPasswords.AutoSize = True
        chkSNMPV3ShowPasswords.Location = New System.Drawing.Point(260, 21)
        chkSNMPV3ShowPasswords.Name = "chkSNMPV3ShowPasswords"
        chkSNMPV3ShowPasswords.Size = New System.Drawing.Size(113, 17)
        chkSNMPV3ShowPasswords.TabIndex = 1
        chkSNMPV3ShowPasswords.Text = "Reveal Passwords"
        chkSNMPV3ShowPasswords.UseVisualStyleBackColor = False
        '
        'cbxSNMPV3EncMethod
        '
        cbxSNMPV3EncMethod.Items.AddRange(New Object() {"", "DES", "AES", "3DES"})
        cbxSNMPV3EncMethod.Location = New System.Drawing.Point(307, 64)
        cbxSNMPV3EncMethod.Name = "cbxSNMPV3EncMethod"
        cbxSNMPV3EncMethod.Size = New System.Drawing.Size(69, 21)
        cbxSNMPV3EncMethod.TabIndex = 5
        '
        'cbxSNMPV3AuthMethod
        '
        cbxSNMPV3AuthMethod.Items.AddRange(New Object() {"", "MD5", "SHA"})
        cbxSNMPV3AuthMethod.Location = New System.Drawing.Point(307, 41)
        cbxSNMPV3AuthMethod.Name = "cbxSNMPV3AuthMethod"
        cbxSNMPV3AuthMethod.Size = New System.Drawing.Size(69, 21)
        cbxSNMPV3AuthMethod.TabIndex = 3
        '
        'Label99
        '
        Label99.AutoSize = True
        Label99.Location = New System.Drawing.Point(258, 67)
        Label99.Name = "Label99"
        Label99.Size = New System.Drawing.Size(43, 13)
        Label99.TabIndex = 17
        Label99.Text = "Method"
        Label99.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label100
        '
        Label100.AutoSize = True
        Label100.Location = New System.Drawing.Point(258, 44)
        Label100.Name = "Label100"
        Label100.Size = New System.Drawing.Size(43, 13)
        Label100.TabIndex = 16
        Label100.Text = "Method"
        Label100.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSNMPV3EncPassword
        '
        txtSNMPV3EncPassword.Location = New System.Drawing.Point(105, 64)
        txtSNMPV3EncPassword.Name = "txtSNMPV3EncPassword"
        txtSNMPV3EncPassword.Size = New System.Drawing.Size(121, 21)
        txtSNMPV3EncPassword.TabIndex = 4
        txtSNMPV3EncPassword.UseSystemPasswordChar = True
        '
        'txtSNMPV3AuthPassword
        '
        txtSNMPV3AuthPassword.Location = New System.Drawing.Point(105, 41)
        txtSNMPV3AuthPassword.Name = "txtSNMPV3AuthPassword"
        txtSNMPV3AuthPassword.Size = New System.Drawing.Size(121, 21)
        txtSNMPV3AuthPassword.TabIndex = 2
        txtSNMPV3AuthPassword.UseSystemPasswordChar = True
        '
        'Label98
        '
        Label98.AutoSize = True
        Label98.Location = New System.Drawing.Point(5, 67)
        Label98.Name = "Label98"
        Label98.Size = New System.Drawing.Size(73, 13)
        Label98.TabIndex = 14
        Label98.Text = "Enc Password"
        Label98.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSNMPV3Username
        '
        txtSNMPV3Username.Location = New System.Drawing.Point(105, 18)
        txtSNMPV3Username.Name = "txtSNMPV3Username"
        txtSNMPV3Username.Size = New System.Drawing.Size(121, 21)
        txtSNMPV3Username.TabIndex = 0
        '
        'Label97
        '
        Label97.AutoSize = True
        Label97.Location = New System.Drawing.Point(5, 44)
        Label97.Name = "Label97"
        Label97.Size = New System.Drawing.Size(79, 13)
        Label97.TabIndex = 14
        Label97.Text = "Auth Password"
        Label97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label94
        '
        Label94.AutoSize = True
        Label94.Location = New System.Drawing.Point(5, 21)
        Label94.Name = "Label94"
        Label94.Size = New System.Drawing.Size(55, 13)
        Label94.TabIndex = 14
        Label94.Text = "Username"
        Label94.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label107
        '
        Label107.Dock = System.Windows.Forms.DockStyle.Bottom
        Label107.Location = New System.Drawing.Point(3, 762)
        Label107.Name = "Label107"
        Label107.Size = New System.Drawing.Size(518, 13)
        Label107.TabIndex = 43
        '
        'Label103
        '
        Label103.Dock = System.Windows.Forms.DockStyle.Top
        Label103.Location = New System.Drawing.Point(3, 112)
        Label103.Name = "Label103"
        Label103.Size = New System.Drawing.Size(518, 13)
        Label103.TabIndex = 39
        Label103.Visible = False
        '
        'ProbeAlertTemplateSelector
        '
        ProbeAlertTemplateSelector.AlertTemplateID = 0
        ProbeAlertTemplateSelector.AlignComment = System.Drawing.ContentAlignment.TopRight
        ProbeAlertTemplateSelector.Dock = System.Windows.Forms.DockStyle.Top
        ProbeAlertTemplateSelector.Location = New System.Drawing.Point(3, 3)
        ProbeAlertTemplateSelector.Name = "ProbeAlertTemplateSelector"
        ProbeAlertTemplateSelector.Size = New System.Drawing.Size(518, 109)
        ProbeAlertTemplateSelector.TabIndex = 4
        ProbeAlertTemplateSelector.Visible = False
        '
        'llvSyslogLog
        '
        llvSyslogLog.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        llvSyslogLog.AutoRefresh = False
        llvSyslogLog.AutoRefreshTime = -1
        llvSyslogLog.ClientList = Nothing
        llvSyslogLog.ColumnList = Nothing
        llvSyslogLog.ComputersList = Nothing
        llvSyslogLog.Dock = System.Windows.Forms.DockStyle.Fill
        llvSyslogLog.FieldList = Nothing
        llvSyslogLog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        llvSyslogLog.GroupField = ""
        llvSyslogLog.HiddenList = Nothing
        llvSyslogLog.IDColumn = ""
        llvSyslogLog.ImageList = Nothing
        llvSyslogLog.LabListName = "LabListView"
        llvSyslogLog.ListTag = Nothing
        llvSyslogLog.Location = New System.Drawing.Point(3, 3)
        llvSyslogLog.LocationsList = Nothing
        llvSyslogLog.Name = "llvSyslogLog"
        llvSyslogLog.objDB = Nothing
        llvSyslogLog.PageNumber = 1
        llvSyslogLog.PageSize = 30
        llvSyslogLog.SettingsName = "Generic"
        llvSyslogLog.ShowFilterMenu = True
        llvSyslogLog.ShowOptionsMenu = True
        llvSyslogLog.Size = New System.Drawing.Size(1055, 552)
        llvSyslogLog.SortField = ""
        llvSyslogLog.SortOrder = 0
        llvSyslogLog.SQLBody = ""
        llvSyslogLog.SQLWhere = ""
        llvSyslogLog.TabIndex = 6
        llvSyslogLog.UsersList = Nothing
        '
        'pieDrive
        '
        pieDrive.Location = New System.Drawing.Point(45, 60)
        pieDrive.Mode = DalteVo.GraphType.PieChart
        pieDrive.Name = "pieDrive"
        pieDrive.Size = New System.Drawing.Size(174, 69)
        pieDrive.TabIndex = 14
        '
        'keyFreeSpace
        '
        keyFreeSpace.Caption = "Free Space"
        keyFreeSpace.FillColor = System.Drawing.Color.MidnightBlue
        keyFreeSpace.Location = New System.Drawing.Point(9, 160)
        keyFreeSpace.Name = "keyFreeSpace"
        keyFreeSpace.Size = New System.Drawing.Size(84, 12)
        keyFreeSpace.TabIndex = 13
        keyFreeSpace.TabStop = False
        '
        'keyUsedSpace
        '
        keyUsedSpace.Caption = "Used Space"
        keyUsedSpace.FillColor = System.Drawing.Color.Maroon
        keyUsedSpace.Location = New System.Drawing.Point(9, 144)
        keyUsedSpace.Name = "keyUsedSpace"
        keyUsedSpace.Size = New System.Drawing.Size(84, 11)
        keyUsedSpace.TabIndex = 13
        keyUsedSpace.TabStop = False
        '
        'lstSoftware
        '
        lstSoftware.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        lstSoftware.AutoRefresh = False
        lstSoftware.AutoRefreshTime = -1
        lstSoftware.ClientList = Nothing
        lstSoftware.ColumnList = Nothing
        lstSoftware.ComputersList = Nothing
        lstSoftware.Dock = System.Windows.Forms.DockStyle.Fill
        lstSoftware.FieldList = Nothing
        lstSoftware.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lstSoftware.GroupField = ""
        lstSoftware.HiddenList = Nothing
        lstSoftware.IDColumn = ""
        lstSoftware.ImageList = Nothing
        lstSoftware.LabListName = "LabListView"
        lstSoftware.ListTag = Nothing
        lstSoftware.Location = New System.Drawing.Point(0, 0)
        lstSoftware.LocationsList = Nothing
        lstSoftware.Name = "lstSoftware"
        lstSoftware.objDB = Nothing
        lstSoftware.PageNumber = 1
        lstSoftware.PageSize = 30
        lstSoftware.SettingsName = "Generic"
        lstSoftware.ShowFilterMenu = True
        lstSoftware.ShowOptionsMenu = True
        lstSoftware.Size = New System.Drawing.Size(1069, 651)
        lstSoftware.SortField = ""
        lstSoftware.SortOrder = 1
        lstSoftware.SQLBody = ""
        lstSoftware.SQLWhere = ""
        lstSoftware.TabIndex = 0
        lstSoftware.UsersList = Nothing
        '
        'lstHotFixes
        '
        lstHotFixes.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        lstHotFixes.AutoRefresh = False
        lstHotFixes.AutoRefreshTime = -1
        lstHotFixes.ClientList = Nothing
        lstHotFixes.ColumnList = Nothing
        lstHotFixes.ComputersList = Nothing
        lstHotFixes.Dock = System.Windows.Forms.DockStyle.Fill
        lstHotFixes.FieldList = Nothing
        lstHotFixes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lstHotFixes.GroupField = ""
        lstHotFixes.HiddenList = Nothing
        lstHotFixes.IDColumn = ""
        lstHotFixes.ImageList = Nothing
        lstHotFixes.LabListName = "LabListView"
        lstHotFixes.ListTag = Nothing
        lstHotFixes.Location = New System.Drawing.Point(0, 62)
        lstHotFixes.LocationsList = Nothing
        lstHotFixes.Name = "lstHotFixes"
        lstHotFixes.objDB = Nothing
        lstHotFixes.PageNumber = 1
        lstHotFixes.PageSize = 30
        lstHotFixes.SettingsName = "Generic"
        lstHotFixes.ShowFilterMenu = True
        lstHotFixes.ShowOptionsMenu = True
        lstHotFixes.Size = New System.Drawing.Size(1069, 369)
        lstHotFixes.SortField = ""
        lstHotFixes.SortOrder = 1
        lstHotFixes.SQLBody = ""
        lstHotFixes.SQLWhere = ""
        lstHotFixes.TabIndex = 6
        lstHotFixes.UsersList = Nothing
        '
        'llvApplicationLog
        '
        llvApplicationLog.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        llvApplicationLog.AutoRefresh = False
        llvApplicationLog.AutoRefreshTime = -1
        llvApplicationLog.ClientList = Nothing
        llvApplicationLog.ColumnList = Nothing
        llvApplicationLog.ComputersList = Nothing
        llvApplicationLog.Dock = System.Windows.Forms.DockStyle.Fill
        llvApplicationLog.FieldList = Nothing
        llvApplicationLog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        llvApplicationLog.GroupField = ""
        llvApplicationLog.HiddenList = Nothing
        llvApplicationLog.IDColumn = ""
        llvApplicationLog.ImageList = Nothing
        llvApplicationLog.LabListName = "LabListView"
        llvApplicationLog.ListTag = Nothing
        llvApplicationLog.Location = New System.Drawing.Point(0, 0)
        llvApplicationLog.LocationsList = Nothing
        llvApplicationLog.Name = "llvApplicationLog"
        llvApplicationLog.objDB = Nothing
        llvApplicationLog.PageNumber = 1
        llvApplicationLog.PageSize = 30
        llvApplicationLog.SettingsName = "Generic"
        llvApplicationLog.ShowFilterMenu = True
        llvApplicationLog.ShowOptionsMenu = True
        llvApplicationLog.Size = New System.Drawing.Size(1061, 558)
        llvApplicationLog.SortField = ""
        llvApplicationLog.SortOrder = 0
        llvApplicationLog.SQLBody = ""
        llvApplicationLog.SQLWhere = ""
        llvApplicationLog.TabIndex = 2
        llvApplicationLog.UsersList = Nothing
        '
        'llvSecurityLog
        '
        llvSecurityLog.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        llvSecurityLog.AutoRefresh = False
        llvSecurityLog.AutoRefreshTime = -1
        llvSecurityLog.ClientList = Nothing
        llvSecurityLog.ColumnList = Nothing
        llvSecurityLog.ComputersList = Nothing
        llvSecurityLog.Dock = System.Windows.Forms.DockStyle.Fill
        llvSecurityLog.FieldList = Nothing
        llvSecurityLog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        llvSecurityLog.GroupField = ""
        llvSecurityLog.HiddenList = Nothing
        llvSecurityLog.IDColumn = ""
        llvSecurityLog.ImageList = Nothing
        llvSecurityLog.LabListName = "LabListView"
        llvSecurityLog.ListTag = Nothing
        llvSecurityLog.Location = New System.Drawing.Point(0, 0)
        llvSecurityLog.LocationsList = Nothing
        llvSecurityLog.Name = "llvSecurityLog"
        llvSecurityLog.objDB = Nothing
        llvSecurityLog.PageNumber = 1
        llvSecurityLog.PageSize = 30
        llvSecurityLog.SettingsName = "Generic"
        llvSecurityLog.ShowFilterMenu = True
        llvSecurityLog.ShowOptionsMenu = True
        llvSecurityLog.Size = New System.Drawing.Size(1061, 558)
        llvSecurityLog.SortField = ""
        llvSecurityLog.SortOrder = 0
        llvSecurityLog.SQLBody = ""
        llvSecurityLog.SQLWhere = ""
        llvSecurityLog.TabIndex = 3
        llvSecurityLog.UsersList = Nothing
        '
        'llvSystemLog
        '
        llvSystemLog.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        llvSystemLog.AutoRefresh = False
        llvSystemLog.AutoRefreshTime = -1
        llvSystemLog.ClientList = Nothing
        llvSystemLog.ColumnList = Nothing
        llvSystemLog.ComputersList = Nothing
        llvSystemLog.Dock = System.Windows.Forms.DockStyle.Fill
        llvSystemLog.FieldList = Nothing
        llvSystemLog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        llvSystemLog.GroupField = ""
        llvSystemLog.HiddenList = Nothing
        llvSystemLog.IDColumn = ""
        llvSystemLog.ImageList = Nothing
        llvSystemLog.LabListName = "LabListView"
        llvSystemLog.ListTag = Nothing
        llvSystemLog.Location = New System.Drawing.Point(0, 0)
        llvSystemLog.LocationsList = Nothing
        llvSystemLog.Name = "llvSystemLog"
        llvSystemLog.objDB = Nothing
        llvSystemLog.PageNumber = 1
        llvSystemLog.PageSize = 30
        llvSystemLog.SettingsName = "Generic"
        llvSystemLog.ShowFilterMenu = True
        llvSystemLog.ShowOptionsMenu = True
        llvSystemLog.Size = New System.Drawing.Size(1061, 558)
        llvSystemLog.SortField = ""
        llvSystemLog.SortOrder = 0
        llvSystemLog.SQLBody = ""
        llvSystemLog.SQLWhere = ""
        llvSystemLog.TabIndex = 3
        llvSystemLog.UsersList = Nothing
        '
        'llvOtherLogs
        '
        llvOtherLogs.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        llvOtherLogs.AutoRefresh = False
        llvOtherLogs.AutoRefreshTime = -1
        llvOtherLogs.ClientList = Nothing
        llvOtherLogs.ColumnList = Nothing
        llvOtherLogs.ComputersList = Nothing
        llvOtherLogs.Dock = System.Windows.Forms.DockStyle.Fill
        llvOtherLogs.FieldList = Nothing
        llvOtherLogs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        llvOtherLogs.GroupField = ""
        llvOtherLogs.HiddenList = Nothing
        llvOtherLogs.IDColumn = ""
        llvOtherLogs.ImageList = Nothing
        llvOtherLogs.LabListName = "LabListView"
        llvOtherLogs.ListTag = Nothing
        llvOtherLogs.Location = New System.Drawing.Point(0, 0)
        llvOtherLogs.LocationsList = Nothing
        llvOtherLogs.Name = "llvOtherLogs"
        llvOtherLogs.objDB = Nothing
        llvOtherLogs.PageNumber = 1
        llvOtherLogs.PageSize = 30
        llvOtherLogs.SettingsName = "Generic"
        llvOtherLogs.ShowFilterMenu = True
        llvOtherLogs.ShowOptionsMenu = True
        llvOtherLogs.Size = New System.Drawing.Size(1061, 558)
        llvOtherLogs.SortField = ""
        llvOtherLogs.SortOrder = 0
        llvOtherLogs.SQLBody = ""
        llvOtherLogs.SQLWhere = ""
        llvOtherLogs.TabIndex = 3
        llvOtherLogs.UsersList = Nothing
        '
        'llvWUpdateLog
        '
        llvWUpdateLog.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        llvWUpdateLog.AutoRefresh = False
        llvWUpdateLog.AutoRefreshTime = -1
        llvWUpdateLog.ClientList = Nothing
        llvWUpdateLog.ColumnList = Nothing
        llvWUpdateLog.ComputersList = Nothing
        llvWUpdateLog.Dock = System.Windows.Forms.DockStyle.Fill
        llvWUpdateLog.FieldList = Nothing
        llvWUpdateLog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        llvWUpdateLog.GroupField = ""
        llvWUpdateLog.HiddenList = Nothing
        llvWUpdateLog.IDColumn = ""
        llvWUpdateLog.ImageList = Nothing
        llvWUpdateLog.LabListName = "LabListView"
        llvWUpdateLog.ListTag = Nothing
        llvWUpdateLog.Location = New System.Drawing.Point(0, 0)
        llvWUpdateLog.LocationsList = Nothing
        llvWUpdateLog.Name = "llvWUpdateLog"
        llvWUpdateLog.objDB = Nothing
        llvWUpdateLog.PageNumber = 1
        llvWUpdateLog.PageSize = 30
        llvWUpdateLog.SettingsName = "Generic"
        llvWUpdateLog.ShowFilterMenu = True
        llvWUpdateLog.ShowOptionsMenu = True
        llvWUpdateLog.Size = New System.Drawing.Size(1061, 558)
        llvWUpdateLog.SortField = ""
        llvWUpdateLog.SortOrder = 0
        llvWUpdateLog.SQLBody = ""
        llvWUpdateLog.SQLWhere = ""
        llvWUpdateLog.TabIndex = 3
        llvWUpdateLog.UsersList = Nothing
        '
        'objTickets
        '
        objTickets.Dock = System.Windows.Forms.DockStyle.Fill
        objTickets.Location = New System.Drawing.Point(0, 0)
        objTickets.Name = "objTickets"
        objTickets.Size = New System.Drawing.Size(1069, 633)
        objTickets.TabIndex = 11
        '
        'ucTelnet
        '
        ucTelnet.Dock = System.Windows.Forms.DockStyle.Fill
        ucTelnet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ucTelnet.Location = New System.Drawing.Point(0, 0)
        ucTelnet.Name = "ucTelnet"
        ucTelnet.Size = New System.Drawing.Size(1063, 627)
        ucTelnet.TabIndex = 0
        '
        'frmOutput
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1077, 716)
        Me.Controls.Add(Me.tabClients)
        Me.Controls.Add(Me.barCommon)
        Me.Controls.Add(Me.barStatus)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOutput"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.tabClients.ResumeLayout(False)
        Me.tabWelcome.ResumeLayout(False)
        Me.pnlWelcome_Top.ResumeLayout(False)
        Me.pnlWelcome_Left.ResumeLayout(False)
        Me.pnlWelcome_TopLeft.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.tabScreenShot.ResumeLayout(False)
        CType(Me.pbxScreenShot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabChat.ResumeLayout(False)
        Me.Panel93.ResumeLayout(False)
        Me.pnlHistoryGraphs.ResumeLayout(False)
        Me.Panel64.ResumeLayout(False)
        Me.pnlWelcome_BottomLeft.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.boxID.ResumeLayout(False)
        Me.Panel98.ResumeLayout(False)
        Me.Panel98.PerformLayout()
        Me.Panel82.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.pnlLocationID.ResumeLayout(False)
        Me.pnlLocationID.PerformLayout()
        Me.pnlClientID.ResumeLayout(False)
        Me.pnlClientID.PerformLayout()
        Me.pnlWelcome_Middle.ResumeLayout(False)
        Me.boxMaintMode.ResumeLayout(False)
        CType(Me.pbMaintStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel50.ResumeLayout(False)
        Me.Panel50.PerformLayout()
        Me.Panel41.ResumeLayout(False)
        Me.Panel41.PerformLayout()
        Me.Panel43.ResumeLayout(False)
        Me.Panel43.PerformLayout()
        Me.Panel63.ResumeLayout(False)
        Me.Panel63.PerformLayout()
        Me.boxServiceInfo.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.pnlServiceVersion.ResumeLayout(False)
        Me.pnlServiceVersion.PerformLayout()
        Me.Panel95.ResumeLayout(False)
        Me.Panel95.PerformLayout()
        Me.pnlLastContact.ResumeLayout(False)
        Me.pnlLastContact.PerformLayout()
        Me.boxIPs.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.Panel94.ResumeLayout(False)
        Me.Panel94.PerformLayout()
        Me.pnlIPs_txts.ResumeLayout(False)
        Me.pnlIPs_txts.PerformLayout()
        Me.pnlIPs_lbls.ResumeLayout(False)
        Me.pnlIPs_lbls.PerformLayout()
        Me.boxLogin.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.pnlStartup.ResumeLayout(False)
        Me.pnlStartup.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel97.ResumeLayout(False)
        Me.Panel97.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.pnlUser.ResumeLayout(False)
        Me.pnlDomain.ResumeLayout(False)
        Me.pnlDomain.PerformLayout()
        Me.pnlName.ResumeLayout(False)
        Me.pnlName.PerformLayout()
        Me.boxVirusScanner.ResumeLayout(False)
        Me.Panel113.ResumeLayout(False)
        Me.Panel113.PerformLayout()
        Me.pnlVirusScanner.ResumeLayout(False)
        Me.pnlVirusScanner.PerformLayout()
        Me.pnlWelcome_Right.ResumeLayout(False)
        Me.gbxAlerts.ResumeLayout(False)
        Me.boxOS.ResumeLayout(False)
        Me.Panel107.ResumeLayout(False)
        Me.pnpPowerProfile.ResumeLayout(False)
        Me.pnlVistaScore.ResumeLayout(False)
        Me.pnlVistaScore.PerformLayout()
        Me.Panel105.ResumeLayout(False)
        Me.Panel105.PerformLayout()
        Me.Panel100.ResumeLayout(False)
        Me.Panel100.PerformLayout()
        Me.Panel99.ResumeLayout(False)
        Me.Panel99.PerformLayout()
        Me.Panel96.ResumeLayout(False)
        Me.Panel96.PerformLayout()
        Me.Panel102.ResumeLayout(False)
        Me.Panel102.PerformLayout()
        Me.Panel103.ResumeLayout(False)
        Me.Panel103.PerformLayout()
        Me.Panel106.ResumeLayout(False)
        Me.Panel106.PerformLayout()
        Me.Panel104.ResumeLayout(False)
        Me.Panel104.PerformLayout()
        Me.Panel101.ResumeLayout(False)
        Me.Panel101.PerformLayout()
        Me.boxFlags.ResumeLayout(False)
        Me.tabInfo.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.boxComments.ResumeLayout(False)
        Me.pnlComments.ResumeLayout(False)
        Me.pnlComments.PerformLayout()
        Me.pnlCommentSave.ResumeLayout(False)
        Me.tabProbe.ResumeLayout(False)
        Me.tcProbePages.ResumeLayout(False)
        Me.tabProbeGeneral.ResumeLayout(False)
        Me.scNetworkProbe.Panel1.ResumeLayout(False)
        Me.scNetworkProbe.Panel2.ResumeLayout(False)
        CType(Me.scNetworkProbe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scNetworkProbe.ResumeLayout(False)
        Me.Panel60.ResumeLayout(False)
        Me.tabProbeCommands.ResumeLayout(False)
        Me.tabProbeCommands.PerformLayout()
        Me.tabSNMPTraps.ResumeLayout(False)
        Me.tabSNMPTrapsReceived.ResumeLayout(False)
        Me.Panel114.ResumeLayout(False)
        Me.Panel114.PerformLayout()
        CType(Me.nudSNMPTrapsReceivedShowLast, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProbeEvents.ResumeLayout(False)
        Me.Panel115.ResumeLayout(False)
        Me.Panel115.PerformLayout()
        CType(Me.nudProbeEventsShowLast, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSyslogEvents.ResumeLayout(False)
        Me.tabLogSyslog.ResumeLayout(False)
        Me.tabLogSyslog.PerformLayout()
        Me.tabTFTP.ResumeLayout(False)
        Me.Panel36.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel38.ResumeLayout(False)
        Me.tabShadow.ResumeLayout(False)
        Me.pnlSellShadowProtect.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tabJobs.ResumeLayout(False)
        Me.tabJobs.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.tabSPBAsic.ResumeLayout(False)
        Me.Panel65.ResumeLayout(False)
        Me.Panel70.ResumeLayout(False)
        Me.pnlTotalTime.ResumeLayout(False)
        Me.Panel79.ResumeLayout(False)
        Me.Panel78.ResumeLayout(False)
        Me.Panel71.ResumeLayout(False)
        Me.Panel68.ResumeLayout(False)
        Me.Panel69.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.Panel77.ResumeLayout(False)
        Me.Panel76.ResumeLayout(False)
        Me.Panel75.ResumeLayout(False)
        Me.Panel74.ResumeLayout(False)
        Me.Panel73.ResumeLayout(False)
        Me.Panel72.ResumeLayout(False)
        Me.Panel67.ResumeLayout(False)
        Me.tabSPDetails.ResumeLayout(False)
        Me.Panel66.ResumeLayout(False)
        Me.Panel80.ResumeLayout(False)
        Me.Panel81.ResumeLayout(False)
        Me.tabHistory.ResumeLayout(False)
        Me.tabHistory.PerformLayout()
        Me.tabHardware.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.boxCPU.ResumeLayout(False)
        Me.pnlProcessors.ResumeLayout(False)
        Me.pnlOsBios.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.boxMemory.ResumeLayout(False)
        Me.boxIRQ.ResumeLayout(False)
        Me.boxAddress.ResumeLayout(False)
        Me.boxDMA.ResumeLayout(False)
        Me.boxCOMPorts.ResumeLayout(False)
        Me.tabDevices.ResumeLayout(False)
        Me.tabDevices_Sub.ResumeLayout(False)
        Me.tabDevice_Video.ResumeLayout(False)
        Me.pnlVideo.ResumeLayout(False)
        Me.boxVideo.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.tabDevice_SCSI.ResumeLayout(False)
        Me.pnlSCSI.ResumeLayout(False)
        Me.boxSCSI.ResumeLayout(False)
        Me.tabDevice_Tape.ResumeLayout(False)
        Me.pnlTapes.ResumeLayout(False)
        Me.boxTapes.ResumeLayout(False)
        Me.tabDevice_USB.ResumeLayout(False)
        Me.pnlUSB.ResumeLayout(False)
        Me.boxUSB.ResumeLayout(False)
        Me.tabDevice_Audio.ResumeLayout(False)
        Me.pnlSound.ResumeLayout(False)
        Me.boxSound.ResumeLayout(False)
        Me.tabDevice_Modem.ResumeLayout(False)
        Me.pnlModems.ResumeLayout(False)
        Me.boxModems.ResumeLayout(False)
        Me.tabDrives.ResumeLayout(False)
        Me.pnlDrives.ResumeLayout(False)
        Me.boxSystem.ResumeLayout(False)
        Me.pnlDriveInfo.ResumeLayout(False)
        Me.boxDefragDisplay.ResumeLayout(False)
        CType(Me.pbDefragDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabNetwork.ResumeLayout(False)
        Me.pnlDNS.ResumeLayout(False)
        Me.boxLAN.ResumeLayout(False)
        Me.pnlBrowseList.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.boxLocalShares.ResumeLayout(False)
        Me.pnlShares.ResumeLayout(False)
        Me.boxNicIPs.ResumeLayout(False)
        Me.pnl_NicIps.ResumeLayout(False)
        Me.pnl_NicIps.PerformLayout()
        Me.boxPorts.ResumeLayout(False)
        Me.pnlPorts.ResumeLayout(False)
        Me.pnlNic.ResumeLayout(False)
        Me.boxNIC.ResumeLayout(False)
        Me.tabPrinters.ResumeLayout(False)
        Me.pnlPrinterAttribs.ResumeLayout(False)
        Me.tabProcesses.ResumeLayout(False)
        Me.tabSoftware.ResumeLayout(False)
        Me.tabServices.ResumeLayout(False)
        Me.TabControl4.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.tabCMD.ResumeLayout(False)
        Me.tabCMD.PerformLayout()
        Me.tabCommands.ResumeLayout(False)
        Me.tabCommands.PerformLayout()
        Me.tabDistributedApps.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.Panel55.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.Panel91.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.Panel84.ResumeLayout(False)
        Me.Panel89.ResumeLayout(False)
        Me.Panel89.PerformLayout()
        Me.Panel90.ResumeLayout(False)
        Me.Panel90.PerformLayout()
        Me.Panel88.ResumeLayout(False)
        Me.Panel88.PerformLayout()
        Me.Panel87.ResumeLayout(False)
        Me.Panel87.PerformLayout()
        Me.Panel86.ResumeLayout(False)
        Me.Panel86.PerformLayout()
        Me.Panel85.ResumeLayout(False)
        Me.Panel85.PerformLayout()
        Me.Panel57.ResumeLayout(False)
        Me.Panel92.ResumeLayout(False)
        Me.Panel83.ResumeLayout(False)
        Me.Panel58.ResumeLayout(False)
        Me.tabHotfix.ResumeLayout(False)
        Me.tabHotfix.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.tabLogs.ResumeLayout(False)
        Me.tabLogs.PerformLayout()
        Me.TAppagesLogs.ResumeLayout(False)
        Me.tabLogApplication.ResumeLayout(False)
        Me.tabLogSecurity.ResumeLayout(False)
        Me.tabLogSystem.ResumeLayout(False)
        Me.tablogother.ResumeLayout(False)
        Me.tabLogUpdate.ResumeLayout(False)
        Me.tabSpyware.ResumeLayout(False)
        Me.tabBackup.ResumeLayout(False)
        Me.gbxBackup.ResumeLayout(False)
        Me.gbxBackupPath.ResumeLayout(False)
        Me.Panel62.ResumeLayout(False)
        Me.Panel62.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.gbxExtensions.ResumeLayout(False)
        Me.pnFilter4.ResumeLayout(False)
        Me.pnFilter3.ResumeLayout(False)
        Me.pnFilter2.ResumeLayout(False)
        Me.pnFilter1.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.Panel54.ResumeLayout(False)
        Me.Panel54.PerformLayout()
        CType(Me.tbSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel49.ResumeLayout(False)
        Me.Panel49.PerformLayout()
        Me.Panel47.ResumeLayout(False)
        Me.Panel47.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.Panel27.ResumeLayout(False)
        Me.Panel28.ResumeLayout(False)
        Me.tabIncidents.ResumeLayout(False)
        Me.tabMonitors.ResumeLayout(False)
        Me.tabScripts.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.tabRSOP.ResumeLayout(False)
        Me.tabTelnet.ResumeLayout(False)
        Me.Panel46.ResumeLayout(False)
        Me.tabSelfProbing.ResumeLayout(False)
        Me.gbMainSnmpV3Settings.ResumeLayout(False)
        Me.gbMainSnmpV3Settings.PerformLayout()
        Me.gbSelfProbingSnmpV3.ResumeLayout(False)
        Me.gbSelfProbingSnmpV3.PerformLayout()
        Me.barCommon.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pProbeConfigLeftSide.ResumeLayout(False)
        Me.gbxNetProbeComments.ResumeLayout(False)
        Me.Panel39.ResumeLayout(False)
        Me.Panel39.PerformLayout()
        Me.gbxNetProbeRemotePushSettings.ResumeLayout(False)
        Me.pnlPasswords.ResumeLayout(False)
        Me.pnlPasswordUD.ResumeLayout(False)
        Me.Panel51.ResumeLayout(False)
        Me.pnlPasswordsAD.ResumeLayout(False)
        Me.Panel56.ResumeLayout(False)
        Me.Panel112.ResumeLayout(False)
        Me.gbxNetProbeIdentification2.ResumeLayout(False)
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.gbxNetProbeIdentification.ResumeLayout(False)
        Me.Panel52.ResumeLayout(False)
        Me.Panel52.PerformLayout()
        Me.Panel53.ResumeLayout(False)
        Me.Panel53.PerformLayout()
        Me.Panel44.ResumeLayout(False)
        Me.Panel44.PerformLayout()
        Me.Panel45.ResumeLayout(False)
        Me.Panel45.PerformLayout()
        Me.Panel35.ResumeLayout(False)
        Me.Panel35.PerformLayout()
        Me.pProbeConfigRightSide.ResumeLayout(False)
        Me.gbxScanSettings.ResumeLayout(False)
        Me.pScanSettingsBottom.ResumeLayout(False)
        Me.Panel108.ResumeLayout(False)
        Me.Panel40.ResumeLayout(False)
        Me.Panel109.ResumeLayout(False)
        Me.Panel109.PerformLayout()
        Me.Panel111.ResumeLayout(False)
        Me.Panel110.ResumeLayout(False)
        Me.Panel110.PerformLayout()
        Me.pScanSettingsTop.ResumeLayout(False)
        Me.pScanSettingsTop.PerformLayout()
        CType(Me.nudProbePortScanTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudProbePingTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxNetProbeTFTP.ResumeLayout(False)
        Me.Panel48.ResumeLayout(False)
        Me.Panel48.PerformLayout()
        Me.Panel37.ResumeLayout(False)
        Me.Panel37.PerformLayout()
        Me.gbxNetProbeSyslog.ResumeLayout(False)
        Me.gbxNetProbeSyslog.PerformLayout()
        Me.Panel61.ResumeLayout(False)
        Me.Panel61.PerformLayout()
        Me.gbxNetProbeSNMPScanner.ResumeLayout(False)
        Me.gbxNetProbeSNMPScanner.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
