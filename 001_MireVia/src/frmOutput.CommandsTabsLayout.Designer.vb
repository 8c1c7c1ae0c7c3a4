Partial Class frmOutput
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        '
        'tabCMD
        '
        Me.tabCMD.Location = New System.Drawing.Point(4, 22)
        Me.tabCMD.Name = "tabCMD"
        Me.tabCMD.Size = New System.Drawing.Size(1069, 651)
        Me.tabCMD.TabIndex = 17
        Me.tabCMD.Tag = "CommandPrompt"
        Me.tabCMD.Text = "CMD Prompt"
        Me.tabCMD.ToolTipText = "Active Command Prompt - Enable FasTalk to use Effectively"
        Me.tabCMD.UseVisualStyleBackColor = True
        '
        'txtOutput
        '
        Me.txtOutput.BackColor = System.Drawing.Color.Black
        Me.txtOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutput.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtOutput.Location = New System.Drawing.Point(0, 0)
        Me.txtOutput.Multiline = True
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOutput.Size = New System.Drawing.Size(1069, 609)
        Me.txtOutput.TabIndex = 1
        Me.txtOutput.TabStop = False
        '
        'txtCurrentDirectory
        '
        Me.txtCurrentDirectory.AutoCompleteCustomSource.AddRange(New String() {"ADDUSERS", "ARP", "ASSOC", "ASSOCIAT", "AT", "ATTRIB", "BOOTCFG", "BROWSTAT", "CACLS", "CALL", "CD", "CHANGE", "CHKDSK", "CHKNTFS", "CHOICE", "CIPHER", "CleanMgr", "CLEARMEM", "CLIP", "CLS", "CLUSTER", "CMD", "COLOR", "COMP", "COMPACT", "COMPRESS", "CON2PRT", "CONVERT", "COPY", "CSCcmd", "CSVDE", "DATE", "Dcomcnfg", "DEFRAG", "DEL", "DELPROF", "DELTREE", "DevCon", "DIR", "DIRUSE", "DISKCOMP", "DISKCOPY", "DISKPART", "DNSSTAT", "DOSKEY", "DSADD", "DSQUERY", "DSMOD", "ECHO", "ENDLOCAL", "ERASE", "EXIT", "EXPAND", "EXTRACT", "FC", "FIND", "FINDSTR", "FORMAT", "FREEDISK", "FSUTIL", "FTP", "FTYPE", "GLOBAL", "GOTO", "HELP", "IF", "IFMEMBER", "IPCONFIG", "KILL", "LABEL", "LOCAL", "LOGEVENT", "LOGOFF", "LOGTIME", "MAPISEND", "MBSAcli", "MEM", "MD", "MKLINK", "MODE", "MORE", "MOUNTVOL", "MOVE", "MOVEUSER", "MSG", "MSIEXEC", "MSINFO", "MSTSC", "MUNGE", "MV", "NET", "NETDOM", "NETSH", "NETSVC", "NBTSTAT", "NETSTAT", "NOW", "NSLOOKUP", "NTBACKUP", "NTRIGHTS", "PATH", "PATHPING", "PAUSE", "PERMS", "PERFMON", "PING", "POPD", "PORTQRY", "PRINT", "PRNCNFG", "PRNMNGR", "PROMPT", "PsExec", "PsFile", "PsGetSid", "PsInfo", "PsKill", "PsList", "PsLoggedOn", "PsLogList", "PsPasswd", "PsService", "PsShutdown", "PsSuspend", "PUSHD", "QGREP", "RASDIAL", "RASPHONE", "RECOVER", "REG", "REGEDIT", "REGSVR32", "REGINI", "REN", "REPLACE", "RD", "RMTSHARE", "ROBOCOPY", "ROUTE", "RUNAS", "RUNDLL32", "SC", "SCHTASKS", "SCLIST", "SET", "SETLOCAL", "SETX", "SHARE", "SHIFT", "SHORTCUT", "SHOWGRPS", "SHOWMBRS", "SHUTDOWN", "SLEEP", "SOON", "SORT", "START", "SU", "SUBINACL", "SUBST", "SYSTEMINFO", "TASKLIST", "TASKKILL", "TIME", "TIMEOUT", "TITLE", "TLIST", "TOUCH", "TRACERT", "TREE", "TYPE", "USRSTAT", "VER", "VERIFY", "VOL", "WHERE", "WHOAMI", "WINDIFF", "WINMSD", "WINMSDP", "WMIC", "XCACLS", "XCOPY"})
        Me.txtCurrentDirectory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtCurrentDirectory.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtCurrentDirectory.BackColor = System.Drawing.Color.Black
        Me.txtCurrentDirectory.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtCurrentDirectory.ForeColor = System.Drawing.Color.White
        Me.txtCurrentDirectory.Location = New System.Drawing.Point(0, 609)
        Me.txtCurrentDirectory.Name = "txtCurrentDirectory"
        Me.txtCurrentDirectory.ReadOnly = True
        Me.hlpMireVia.SetShowHelp(Me.txtCurrentDirectory, True)
        Me.txtCurrentDirectory.Size = New System.Drawing.Size(1069, 21)
        Me.txtCurrentDirectory.TabIndex = 2
        Me.txtCurrentDirectory.Text = "%windir%\System32\"
        Me.txtCurrentDirectory.WordWrap = False
        '
        'txtInput
        '
        Me.txtInput.AutoCompleteCustomSource.AddRange(New String() {"ADDUSERS", "ARP", "ASSOC", "ASSOCIAT", "AT", "ATTRIB", "BOOTCFG", "BROWSTAT", "CACLS", "CALL", "CD", "CHANGE", "CHKDSK", "CHKNTFS", "CHOICE", "CIPHER", "CleanMgr", "CLEARMEM", "CLIP", "CLS", "CLUSTER", "CMD", "COLOR", "COMP", "COMPACT", "COMPRESS", "CON2PRT", "CONVERT", "COPY", "CSCcmd", "CSVDE", "DATE", "Dcomcnfg", "DEFRAG", "DEL", "DELPROF", "DELTREE", "DevCon", "DIR", "DIRUSE", "DISKCOMP", "DISKCOPY", "DISKPART", "DNSSTAT", "DOSKEY", "DSADD", "DSQUERY", "DSMOD", "ECHO", "ENDLOCAL", "ERASE", "EXIT", "EXPAND", "EXTRACT", "FC", "FIND", "FINDSTR", "FORMAT", "FREEDISK", "FSUTIL", "FTP", "FTYPE", "GLOBAL", "GOTO", "HELP", "IF", "IFMEMBER", "IPCONFIG", "KILL", "LABEL", "LOCAL", "LOGEVENT", "LOGOFF", "LOGTIME", "MAPISEND", "MBSAcli", "MEM", "MD", "MKLINK", "MODE", "MORE", "MOUNTVOL", "MOVE", "MOVEUSER", "MSG", "MSIEXEC", "MSINFO", "MSTSC", "MUNGE", "MV", "NET", "NETDOM", "NETSH", "NETSVC", "NBTSTAT", "NETSTAT", "NOW", "NSLOOKUP", "NTBACKUP", "NTRIGHTS", "PATH", "PATHPING", "PAUSE", "PERMS", "PERFMON", "PING", "POPD", "PORTQRY", "PRINT", "PRNCNFG", "PRNMNGR", "PROMPT", "PsExec", "PsFile", "PsGetSid", "PsInfo", "PsKill", "PsList", "PsLoggedOn", "PsLogList", "PsPasswd", "PsService", "PsShutdown", "PsSuspend", "PUSHD", "QGREP", "RASDIAL", "RASPHONE", "RECOVER", "REG", "REGEDIT", "REGSVR32", "REGINI", "REN", "REPLACE", "RD", "RMTSHARE", "ROBOCOPY", "ROUTE", "RUNAS", "RUNDLL32", "SC", "SCHTASKS", "SCLIST", "SET", "SETLOCAL", "SETX", "SHARE", "SHIFT", "SHORTCUT", "SHOWGRPS", "SHOWMBRS", "SHUTDOWN", "SLEEP", "SOON", "SORT", "START", "SU", "SUBINACL", "SUBST", "SYSTEMINFO", "TASKLIST", "TASKKILL", "TIME", "TIMEOUT", "TITLE", "TLIST", "TOUCH", "TRACERT", "TREE", "TYPE", "USRSTAT", "VER", "VERIFY", "VOL", "WHERE", "WHOAMI", "WINDIFF", "WINMSD", "WINMSDP", "WMIC", "XCACLS", "XCOPY"})
        Me.txtInput.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtInput.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtInput.BackColor = System.Drawing.Color.Black
        Me.txtInput.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtInput.ForeColor = System.Drawing.Color.White
        Me.txtInput.Location = New System.Drawing.Point(0, 630)
        Me.txtInput.Name = "txtInput"
        Me.hlpMireVia.SetShowHelp(Me.txtInput, True)
        Me.txtInput.Size = New System.Drawing.Size(1069, 21)
        Me.txtInput.TabIndex = 0
        Me.txtInput.WordWrap = False
        '
        'tabCommands
        '
        Me.tabCommands.Controls.Add(Me.lstCommands)
        Me.tabCommands.Controls.Add(Me.Splitter40)
        Me.tabCommands.Controls.Add(Me.txtCommandDesc)
        Me.tabCommands.ImageIndex = 37
        Me.tabCommands.Location = New System.Drawing.Point(4, 22)
        Me.tabCommands.Name = "tabCommands"
        Me.tabCommands.Size = New System.Drawing.Size(1069, 651)
        Me.tabCommands.TabIndex = 18
        Me.tabCommands.Tag = "Commands"
        Me.tabCommands.Text = "Commands"
        Me.tabCommands.ToolTipText = "Recently Issued - Pending Commands Have not Been Received by the Remote PC"
        Me.tabCommands.UseVisualStyleBackColor = True
        '
        'lstCommands
        '
        Me.lstCommands.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCMD_Command, Me.colCMD_Status, Me.colCMD_Ouput, Me.colCMD_Date, Me.colCMD_Parameters, Me.colCMD_User, Me.colCMD_FT})
        Me.lstCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCommands.FullRowSelect = True
        Me.lstCommands.Location = New System.Drawing.Point(0, 0)
        Me.lstCommands.Name = "lstCommands"
        Me.lstCommands.Size = New System.Drawing.Size(1069, 566)
        Me.lstCommands.SmallImageList = Me.imgHardware
        Me.lstCommands.TabIndex = 0
        Me.lstCommands.UseCompatibleStateImageBehavior = False
        Me.lstCommands.View = System.Windows.Forms.View.Details
        '
        'colCMD_Command
        '
        Me.colCMD_Command.Text = "Command"
        Me.colCMD_Command.Width = 81
        '
        'colCMD_Status
        '
        Me.colCMD_Status.Text = "Status"
        '
        'colCMD_Ouput
        '
        Me.colCMD_Ouput.Text = "Output"
        Me.colCMD_Ouput.Width = 84
        '
        'colCMD_Date
        '
        Me.colCMD_Date.Text = "DateUpdated"
        Me.colCMD_Date.Width = 126
        '
        'colCMD_Parameters
        '
        Me.colCMD_Parameters.Text = "Parameters"
        Me.colCMD_Parameters.Width = 150
        '
        'colCMD_User
        '
        Me.colCMD_User.Text = "Technician"
        Me.colCMD_User.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colCMD_User.Width = 94
        '
        'colCMD_FT
        '
        Me.colCMD_FT.Text = "FasTalk"
        Me.colCMD_FT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Splitter40
        '
        Me.Splitter40.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter40.Location = New System.Drawing.Point(0, 566)
        Me.Splitter40.Name = "Splitter40"
        Me.Splitter40.Size = New System.Drawing.Size(1069, 3)
        Me.Splitter40.TabIndex = 2
        Me.Splitter40.TabStop = False
        '
        'txtCommandDesc
        '
        Me.txtCommandDesc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtCommandDesc.Location = New System.Drawing.Point(0, 569)
        Me.txtCommandDesc.Multiline = True
        Me.txtCommandDesc.Name = "txtCommandDesc"
        Me.txtCommandDesc.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCommandDesc.Size = New System.Drawing.Size(1069, 82)
        Me.txtCommandDesc.TabIndex = 1
        '
        'tabDistributedApps
        '
        Me.tabDistributedApps.BackColor = System.Drawing.Color.Transparent
        Me.tabDistributedApps.Controls.Add(Me.Panel3)
        Me.tabDistributedApps.ImageIndex = 46
        Me.tabDistributedApps.Location = New System.Drawing.Point(4, 40)
        Me.tabDistributedApps.Name = "tabDistributedApps"
        Me.tabDistributedApps.Size = New System.Drawing.Size(1069, 633)
        Me.tabDistributedApps.TabIndex = 16
        Me.tabDistributedApps.Tag = "DistributedApps"
        Me.tabDistributedApps.Text = "Tools, Tasks && Groups"
        Me.tabDistributedApps.ToolTipText = "A List of Distributed Applications That Have Been Installed Through the Evvalin " & _
    "Software"
        Me.tabDistributedApps.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.SplitContainer3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1069, 633)
        Me.Panel3.TabIndex = 4
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Panel55)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.Panel57)
        Me.SplitContainer3.Size = New System.Drawing.Size(1069, 633)
        Me.SplitContainer3.SplitterDistance = 231
        Me.SplitContainer3.TabIndex = 2
        '
        'Panel55
        '
        Me.Panel55.Controls.Add(Me.Panel29)
        Me.Panel55.Controls.Add(Me.Splitter29)
        Me.Panel55.Controls.Add(Me.Panel30)
        Me.Panel55.Controls.Add(Me.Splitter27)
        Me.Panel55.Controls.Add(Me.Panel91)
        Me.Panel55.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel55.Location = New System.Drawing.Point(0, 0)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(1069, 231)
        Me.Panel55.TabIndex = 0
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.lstAvailableApps)
        Me.Panel29.Controls.Add(Me.Label17)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel29.Location = New System.Drawing.Point(0, 0)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(589, 231)
        Me.Panel29.TabIndex = 2
        '
        'lstAvailableApps
        '
        Me.lstAvailableApps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colApps_Name, Me.colApps_Filename, Me.colApps_Description})
        Me.lstAvailableApps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAvailableApps.FullRowSelect = True
        Me.lstAvailableApps.Location = New System.Drawing.Point(0, 23)
        Me.lstAvailableApps.Name = "lstAvailableApps"
        Me.lstAvailableApps.Size = New System.Drawing.Size(589, 208)
        Me.lstAvailableApps.SmallImageList = Me.imgHardware
        Me.lstAvailableApps.TabIndex = 0
        Me.lstAvailableApps.TabStop = False
        Me.lstAvailableApps.UseCompatibleStateImageBehavior = False
        Me.lstAvailableApps.View = System.Windows.Forms.View.Details
        '
        'colApps_Name
        '
        Me.colApps_Name.Text = "App Name"
        Me.colApps_Name.Width = 123
        '
        'colApps_Filename
        '
        Me.colApps_Filename.Text = "Filename"
        '
        'colApps_Description
        '
        Me.colApps_Description.Text = "Description"
        Me.colApps_Description.Width = 112
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(0, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(589, 23)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Tools and Tweaks installed on this computer."
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Splitter29
        '
        Me.Splitter29.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter29.Location = New System.Drawing.Point(589, 0)
        Me.Splitter29.Name = "Splitter29"
        Me.Splitter29.Size = New System.Drawing.Size(6, 231)
        Me.Splitter29.TabIndex = 5
        Me.Splitter29.TabStop = False
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.lstGroups)
        Me.Panel30.Controls.Add(Me.Label20)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel30.Location = New System.Drawing.Point(595, 0)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(228, 231)
        Me.Panel30.TabIndex = 3
        '
        'lstGroups
        '
        Me.lstGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGroups.Location = New System.Drawing.Point(0, 23)
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.ScrollAlwaysVisible = True
        Me.lstGroups.Size = New System.Drawing.Size(228, 208)
        Me.lstGroups.TabIndex = 1
        Me.lstGroups.TabStop = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(228, 23)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Groups this computer is a member of"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Splitter27
        '
        Me.Splitter27.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter27.Location = New System.Drawing.Point(823, 0)
        Me.Splitter27.Name = "Splitter27"
        Me.Splitter27.Size = New System.Drawing.Size(6, 231)
        Me.Splitter27.TabIndex = 4
        Me.Splitter27.TabStop = False
        '
        'Panel91
        '
        Me.Panel91.BackColor = System.Drawing.SystemColors.Control
        Me.Panel91.Controls.Add(Me.GroupBox15)
        Me.Panel91.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel91.Location = New System.Drawing.Point(829, 0)
        Me.Panel91.Name = "Panel91"
        Me.Panel91.Padding = New System.Windows.Forms.Padding(10, 5, 5, 5)
        Me.Panel91.Size = New System.Drawing.Size(240, 231)
        Me.Panel91.TabIndex = 8
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Panel84)
        Me.GroupBox15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox15.Location = New System.Drawing.Point(10, 5)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(225, 221)
        Me.GroupBox15.TabIndex = 7
        Me.GroupBox15.TabStop = False
        '
        'Panel84
        '
        Me.Panel84.Controls.Add(Me.Panel89)
        Me.Panel84.Controls.Add(Me.Panel90)
        Me.Panel84.Controls.Add(Me.Panel88)
        Me.Panel84.Controls.Add(Me.Panel87)
        Me.Panel84.Controls.Add(Me.Panel86)
        Me.Panel84.Controls.Add(Me.Panel85)
        Me.Panel84.Controls.Add(Me.Label79)
        Me.Panel84.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel84.Location = New System.Drawing.Point(3, 17)
        Me.Panel84.Name = "Panel84"
        Me.Panel84.Padding = New System.Windows.Forms.Padding(10, 5, 5, 5)
        Me.Panel84.Size = New System.Drawing.Size(219, 201)
        Me.Panel84.TabIndex = 6
        '
        'Panel89
        '
        Me.Panel89.Controls.Add(Me.Label84)
        Me.Panel89.Controls.Add(Me.txtRunningTime)
        Me.Panel89.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel89.Location = New System.Drawing.Point(10, 158)
        Me.Panel89.Name = "Panel89"
        Me.Panel89.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.Panel89.Size = New System.Drawing.Size(204, 25)
        Me.Panel89.TabIndex = 6
        '
        'Label84
        '
        Me.Label84.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label84.Location = New System.Drawing.Point(0, 0)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(136, 20)
        Me.Label84.TabIndex = 0
        Me.Label84.Text = "Service Running Time"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRunningTime
        '
        Me.txtRunningTime.BackColor = System.Drawing.SystemColors.Window
        Me.txtRunningTime.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtRunningTime.Location = New System.Drawing.Point(136, 0)
        Me.txtRunningTime.Name = "txtRunningTime"
        Me.txtRunningTime.ReadOnly = True
        Me.txtRunningTime.Size = New System.Drawing.Size(68, 21)
        Me.txtRunningTime.TabIndex = 1
        Me.txtRunningTime.TabStop = False
        Me.txtRunningTime.Text = "0"
        Me.txtRunningTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel90
        '
        Me.Panel90.Controls.Add(Me.Label85)
        Me.Panel90.Controls.Add(Me.txtActiveThreads)
        Me.Panel90.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel90.Location = New System.Drawing.Point(10, 133)
        Me.Panel90.Name = "Panel90"
        Me.Panel90.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.Panel90.Size = New System.Drawing.Size(204, 25)
        Me.Panel90.TabIndex = 7
        '
        'Label85
        '
        Me.Label85.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label85.Location = New System.Drawing.Point(0, 0)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(164, 20)
        Me.Label85.TabIndex = 0
        Me.Label85.Text = "Active Threads"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtActiveThreads
        '
        Me.txtActiveThreads.BackColor = System.Drawing.SystemColors.Window
        Me.txtActiveThreads.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtActiveThreads.Location = New System.Drawing.Point(164, 0)
        Me.txtActiveThreads.Name = "txtActiveThreads"
        Me.txtActiveThreads.ReadOnly = True
        Me.txtActiveThreads.Size = New System.Drawing.Size(40, 21)
        Me.txtActiveThreads.TabIndex = 1
        Me.txtActiveThreads.TabStop = False
        Me.txtActiveThreads.Text = "0"
        Me.txtActiveThreads.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel88
        '
        Me.Panel88.Controls.Add(Me.Label83)
        Me.Panel88.Controls.Add(Me.txtProbePos)
        Me.Panel88.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel88.Location = New System.Drawing.Point(10, 108)
        Me.Panel88.Name = "Panel88"
        Me.Panel88.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.Panel88.Size = New System.Drawing.Size(204, 25)
        Me.Panel88.TabIndex = 5
        '
        'Label83
        '
        Me.Label83.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label83.Location = New System.Drawing.Point(0, 0)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(164, 20)
        Me.Label83.TabIndex = 0
        Me.Label83.Text = "Probe Scan Position"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtProbePos
        '
        Me.txtProbePos.BackColor = System.Drawing.SystemColors.Window
        Me.txtProbePos.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtProbePos.Location = New System.Drawing.Point(164, 0)
        Me.txtProbePos.Name = "txtProbePos"
        Me.txtProbePos.ReadOnly = True
        Me.txtProbePos.Size = New System.Drawing.Size(40, 21)
        Me.txtProbePos.TabIndex = 1
        Me.txtProbePos.TabStop = False
        Me.txtProbePos.Text = "0"
        Me.txtProbePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel87
        '
        Me.Panel87.Controls.Add(Me.Label82)
        Me.Panel87.Controls.Add(Me.txtRemoteMons)
        Me.Panel87.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel87.Location = New System.Drawing.Point(10, 83)
        Me.Panel87.Name = "Panel87"
        Me.Panel87.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.Panel87.Size = New System.Drawing.Size(204, 25)
        Me.Panel87.TabIndex = 4
        '
        'Label82
        '
        Me.Label82.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label82.Location = New System.Drawing.Point(0, 0)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(164, 20)
        Me.Label82.TabIndex = 0
        Me.Label82.Text = "Remote Monitors Running"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRemoteMons
        '
        Me.txtRemoteMons.BackColor = System.Drawing.SystemColors.Window
        Me.txtRemoteMons.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtRemoteMons.Location = New System.Drawing.Point(164, 0)
        Me.txtRemoteMons.Name = "txtRemoteMons"
        Me.txtRemoteMons.ReadOnly = True
        Me.txtRemoteMons.Size = New System.Drawing.Size(40, 21)
        Me.txtRemoteMons.TabIndex = 1
        Me.txtRemoteMons.TabStop = False
        Me.txtRemoteMons.Text = "0"
        Me.txtRemoteMons.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel86
        '
        Me.Panel86.Controls.Add(Me.Label81)
        Me.Panel86.Controls.Add(Me.txtPendingC)
        Me.Panel86.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel86.Location = New System.Drawing.Point(10, 58)
        Me.Panel86.Name = "Panel86"
        Me.Panel86.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.Panel86.Size = New System.Drawing.Size(204, 25)
        Me.Panel86.TabIndex = 3
        '
        'Label81
        '
        Me.Label81.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label81.Location = New System.Drawing.Point(0, 0)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(164, 20)
        Me.Label81.TabIndex = 0
        Me.Label81.Text = "Pending Commands"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPendingC
        '
        Me.txtPendingC.BackColor = System.Drawing.SystemColors.Window
        Me.txtPendingC.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtPendingC.Location = New System.Drawing.Point(164, 0)
        Me.txtPendingC.Name = "txtPendingC"
        Me.txtPendingC.ReadOnly = True
        Me.txtPendingC.Size = New System.Drawing.Size(40, 21)
        Me.txtPendingC.TabIndex = 1
        Me.txtPendingC.TabStop = False
        Me.txtPendingC.Text = "0"
        Me.txtPendingC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel85
        '
        Me.Panel85.Controls.Add(Me.Label80)
        Me.Panel85.Controls.Add(Me.txtRunningC)
        Me.Panel85.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel85.Location = New System.Drawing.Point(10, 33)
        Me.Panel85.Name = "Panel85"
        Me.Panel85.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.Panel85.Size = New System.Drawing.Size(204, 25)
        Me.Panel85.TabIndex = 2
        '
        'Label80
        '
        Me.Label80.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label80.Location = New System.Drawing.Point(0, 0)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(164, 20)
        Me.Label80.TabIndex = 0
        Me.Label80.Text = "Running Commands"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRunningC
        '
        Me.txtRunningC.BackColor = System.Drawing.SystemColors.Window
        Me.txtRunningC.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtRunningC.Location = New System.Drawing.Point(164, 0)
        Me.txtRunningC.Name = "txtRunningC"
        Me.txtRunningC.ReadOnly = True
        Me.txtRunningC.Size = New System.Drawing.Size(40, 21)
        Me.txtRunningC.TabIndex = 1
        Me.txtRunningC.TabStop = False
        Me.txtRunningC.Text = "0"
        Me.txtRunningC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label79
        '
        Me.Label79.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label79.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.Location = New System.Drawing.Point(10, 5)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(204, 28)
        Me.Label79.TabIndex = 1
        Me.Label79.Text = "EvvaLin Agent Status"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel57
        '
        Me.Panel57.Controls.Add(Me.Panel92)
        Me.Panel57.Controls.Add(Me.Splitter30)
        Me.Panel57.Controls.Add(Me.Panel83)
        Me.Panel57.Controls.Add(Me.Splitter28)
        Me.Panel57.Controls.Add(Me.Panel58)
        Me.Panel57.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel57.Location = New System.Drawing.Point(0, 0)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(1069, 398)
        Me.Panel57.TabIndex = 1
        '
        'Panel92
        '
        Me.Panel92.Controls.Add(Me.lstUploadDir)
        Me.Panel92.Controls.Add(Me.Label86)
        Me.Panel92.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel92.Location = New System.Drawing.Point(456, 0)
        Me.Panel92.Name = "Panel92"
        Me.Panel92.Size = New System.Drawing.Size(320, 398)
        Me.Panel92.TabIndex = 8
        '
        'lstUploadDir
        '
        Me.lstUploadDir.BackColor = System.Drawing.SystemColors.Window
        Me.lstUploadDir.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader121})
        Me.lstUploadDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUploadDir.FullRowSelect = True
        Me.lstUploadDir.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstUploadDir.Location = New System.Drawing.Point(0, 23)
        Me.lstUploadDir.Name = "lstUploadDir"
        Me.lstUploadDir.Size = New System.Drawing.Size(320, 375)
        Me.lstUploadDir.TabIndex = 0
        Me.lstUploadDir.TabStop = False
        Me.lstUploadDir.UseCompatibleStateImageBehavior = False
        Me.lstUploadDir.View = System.Windows.Forms.View.List
        '
        'ColumnHeader121
        '
        Me.ColumnHeader121.Text = "Job ID"
        Me.ColumnHeader121.Width = 123
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.SystemColors.Control
        Me.Label86.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label86.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.Location = New System.Drawing.Point(0, 0)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(320, 23)
        Me.Label86.TabIndex = 0
        Me.Label86.Text = "Uploaded Files"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Splitter30
        '
        Me.Splitter30.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter30.Location = New System.Drawing.Point(776, 0)
        Me.Splitter30.Name = "Splitter30"
        Me.Splitter30.Size = New System.Drawing.Size(6, 398)
        Me.Splitter30.TabIndex = 7
        Me.Splitter30.TabStop = False
        '
        'Panel83
        '
        Me.Panel83.Controls.Add(Me.lstUPS)
        Me.Panel83.Controls.Add(Me.Label44)
        Me.Panel83.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel83.Location = New System.Drawing.Point(782, 0)
        Me.Panel83.Name = "Panel83"
        Me.Panel83.Size = New System.Drawing.Size(287, 398)
        Me.Panel83.TabIndex = 6
        '
        'lstUPS
        '
        Me.lstUPS.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader75, Me.ColumnHeader119, Me.ColumnHeader120})
        Me.lstUPS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUPS.FullRowSelect = True
        Me.lstUPS.Location = New System.Drawing.Point(0, 23)
        Me.lstUPS.Name = "lstUPS"
        Me.lstUPS.Size = New System.Drawing.Size(287, 375)
        Me.lstUPS.TabIndex = 0
        Me.lstUPS.TabStop = False
        Me.lstUPS.UseCompatibleStateImageBehavior = False
        Me.lstUPS.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader75
        '
        Me.ColumnHeader75.Text = "Name"
        Me.ColumnHeader75.Width = 58
        '
        'ColumnHeader119
        '
        Me.ColumnHeader119.Text = "Charge Remaining"
        Me.ColumnHeader119.Width = 112
        '
        'ColumnHeader120
        '
        Me.ColumnHeader120.Text = "Run Time"
        Me.ColumnHeader120.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.SystemColors.Control
        Me.Label44.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(0, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(287, 23)
        Me.Label44.TabIndex = 0
        Me.Label44.Text = "UPS and Batteries installed"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Splitter28
        '
        Me.Splitter28.Location = New System.Drawing.Point(450, 0)
        Me.Splitter28.Name = "Splitter28"
        Me.Splitter28.Size = New System.Drawing.Size(6, 398)
        Me.Splitter28.TabIndex = 5
        Me.Splitter28.TabStop = False
        '
        'Panel58
        '
        Me.Panel58.Controls.Add(Me.lstTasks)
        Me.Panel58.Controls.Add(Me.Label43)
        Me.Panel58.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel58.Location = New System.Drawing.Point(0, 0)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(450, 398)
        Me.Panel58.TabIndex = 3
        '
        'lstTasks
        '
        Me.lstTasks.BackColor = System.Drawing.SystemColors.Window
        Me.lstTasks.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader112, Me.ColumnHeader113, Me.ColumnHeader114, Me.ColumnHeader115, Me.ColumnHeader117, Me.ColumnHeader116})
        Me.lstTasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTasks.FullRowSelect = True
        Me.lstTasks.Location = New System.Drawing.Point(0, 23)
        Me.lstTasks.Name = "lstTasks"
        Me.lstTasks.Size = New System.Drawing.Size(450, 375)
        Me.lstTasks.TabIndex = 0
        Me.lstTasks.TabStop = False
        Me.lstTasks.UseCompatibleStateImageBehavior = False
        Me.lstTasks.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader112
        '
        Me.ColumnHeader112.Text = "Job ID"
        Me.ColumnHeader112.Width = 63
        '
        'ColumnHeader113
        '
        Me.ColumnHeader113.Text = "Command"
        '
        'ColumnHeader114
        '
        Me.ColumnHeader114.Text = "Start Time"
        Me.ColumnHeader114.Width = 71
        '
        'ColumnHeader115
        '
        Me.ColumnHeader115.Text = "Repeat"
        Me.ColumnHeader115.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader117
        '
        Me.ColumnHeader117.Text = "Interactive"
        Me.ColumnHeader117.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader117.Width = 75
        '
        'ColumnHeader116
        '
        Me.ColumnHeader116.Text = "Weekdays"
        Me.ColumnHeader116.Width = 109
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.SystemColors.Control
        Me.Label43.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(0, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(450, 23)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "Tasks Scheduled on this computer"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabHotfix
        '
        Me.tabHotfix.Controls.Add(Me.lstHotFixes)
        Me.tabHotfix.Controls.Add(Me.Splitter41)
        Me.tabHotfix.Controls.Add(Me.lstHActions)
        Me.tabHotfix.Controls.Add(Me.Splitter39)
        Me.tabHotfix.Controls.Add(Me.txtHFixDesc)
        Me.tabHotfix.Controls.Add(Me.GroupBox5)
        Me.tabHotfix.ImageIndex = 47
        Me.tabHotfix.Location = New System.Drawing.Point(4, 40)
        Me.tabHotfix.Name = "tabHotfix"
        Me.tabHotfix.Size = New System.Drawing.Size(1069, 633)
        Me.tabHotfix.TabIndex = 21
        Me.tabHotfix.Text = "Patching"
        Me.tabHotfix.UseVisualStyleBackColor = True
        '
        'Splitter41
        '
        Me.Splitter41.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter41.Location = New System.Drawing.Point(0, 431)
        Me.Splitter41.Name = "Splitter41"
        Me.Splitter41.Size = New System.Drawing.Size(1069, 3)
        Me.Splitter41.TabIndex = 5
        Me.Splitter41.TabStop = False
        '
        'lstHActions
        '
        Me.lstHActions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader143, Me.ColumnHeader144, Me.ColumnHeader145, Me.ColumnHeader146, Me.ColumnHeader147, Me.ColumnHeader148})
        Me.lstHActions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstHActions.FullRowSelect = True
        Me.lstHActions.Location = New System.Drawing.Point(0, 434)
        Me.lstHActions.Name = "lstHActions"
        Me.lstHActions.Size = New System.Drawing.Size(1069, 111)
        Me.lstHActions.TabIndex = 4
        Me.lstHActions.UseCompatibleStateImageBehavior = False
        Me.lstHActions.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader143
        '
        Me.ColumnHeader143.Text = "Queued Date"
        Me.ColumnHeader143.Width = 118
        '
        'ColumnHeader144
        '
        Me.ColumnHeader144.Text = "Status"
        '
        'ColumnHeader145
        '
        Me.ColumnHeader145.Text = "Patches"
        '
        'ColumnHeader146
        '
        Me.ColumnHeader146.Text = "Finished Date"
        Me.ColumnHeader146.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader146.Width = 84
        '
        'ColumnHeader147
        '
        Me.ColumnHeader147.Text = "Action"
        Me.ColumnHeader147.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader147.Width = 92
        '
        'ColumnHeader148
        '
        Me.ColumnHeader148.Text = "Results"
        Me.ColumnHeader148.Width = 325
        '
        'Splitter39
        '
        Me.Splitter39.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter39.Location = New System.Drawing.Point(0, 545)
        Me.Splitter39.Name = "Splitter39"
        Me.Splitter39.Size = New System.Drawing.Size(1069, 3)
        Me.Splitter39.TabIndex = 3
        Me.Splitter39.TabStop = False
        '
        'txtHFixDesc
        '
        Me.txtHFixDesc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtHFixDesc.Location = New System.Drawing.Point(0, 548)
        Me.txtHFixDesc.Multiline = True
        Me.txtHFixDesc.Name = "txtHFixDesc"
        Me.txtHFixDesc.ReadOnly = True
        Me.txtHFixDesc.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtHFixDesc.Size = New System.Drawing.Size(1069, 85)
        Me.txtHFixDesc.TabIndex = 2
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.lblVersionName)
        Me.GroupBox5.Controls.Add(Me.lblOSNAME)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox5.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(1069, 62)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Operating System"
        '
        'lblVersionName
        '
        Me.lblVersionName.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVersionName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionName.Location = New System.Drawing.Point(3, 35)
        Me.lblVersionName.Name = "lblVersionName"
        Me.lblVersionName.Size = New System.Drawing.Size(1063, 18)
        Me.lblVersionName.TabIndex = 1
        Me.lblVersionName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblOSNAME
        '
        Me.lblOSNAME.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblOSNAME.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOSNAME.Location = New System.Drawing.Point(3, 17)
        Me.lblOSNAME.Name = "lblOSNAME"
        Me.lblOSNAME.Size = New System.Drawing.Size(1063, 18)
        Me.lblOSNAME.TabIndex = 0
        Me.lblOSNAME.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tabLogs
        '
        Me.tabLogs.BackColor = System.Drawing.Color.Gray
        Me.tabLogs.Controls.Add(Me.TAppagesLogs)
        Me.tabLogs.Controls.Add(Me.Splitter20)
        Me.tabLogs.Controls.Add(Me.txtEvtDescription)
        Me.tabLogs.ImageIndex = 48
        Me.tabLogs.Location = New System.Drawing.Point(4, 40)
        Me.tabLogs.Name = "tabLogs"
        Me.tabLogs.Size = New System.Drawing.Size(1069, 633)
        Me.tabLogs.TabIndex = 11
        Me.tabLogs.Tag = "Logs"
        Me.tabLogs.Text = "Logs"
        Me.tabLogs.ToolTipText = "System Event Logs"
        Me.tabLogs.UseVisualStyleBackColor = True
        Me.tabLogs.Visible = False
        '
        'TAppagesLogs
        '
        Me.TAppagesLogs.Controls.Add(Me.tabLogApplication)
        Me.TAppagesLogs.Controls.Add(Me.tabLogSecurity)
        Me.TAppagesLogs.Controls.Add(Me.tabLogSystem)
        Me.TAppagesLogs.Controls.Add(Me.tablogother)
        Me.TAppagesLogs.Controls.Add(Me.tabLogUpdate)
        Me.TAppagesLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAppagesLogs.Location = New System.Drawing.Point(0, 0)
        Me.TAppagesLogs.Name = "TAppagesLogs"
        Me.TAppagesLogs.SelectedIndex = 0
        Me.TAppagesLogs.Size = New System.Drawing.Size(1069, 584)
        Me.TAppagesLogs.TabIndex = 4
        '
        'tabLogApplication
        '
        Me.tabLogApplication.Controls.Add(Me.llvApplicationLog)
        Me.tabLogApplication.Location = New System.Drawing.Point(4, 22)
        Me.tabLogApplication.Name = "tabLogApplication"
        Me.tabLogApplication.Size = New System.Drawing.Size(1061, 558)
        Me.tabLogApplication.TabIndex = 2
        Me.tabLogApplication.Text = "Application"
        '
        'tabLogSecurity
        '
        Me.tabLogSecurity.Controls.Add(Me.llvSecurityLog)
        Me.tabLogSecurity.Location = New System.Drawing.Point(4, 22)
        Me.tabLogSecurity.Name = "tabLogSecurity"
        Me.tabLogSecurity.Size = New System.Drawing.Size(1061, 558)
        Me.tabLogSecurity.TabIndex = 1
        Me.tabLogSecurity.Text = "Security"
        '
        'tabLogSystem
        '
        Me.tabLogSystem.Controls.Add(Me.llvSystemLog)
        Me.tabLogSystem.Location = New System.Drawing.Point(4, 22)
        Me.tabLogSystem.Name = "tabLogSystem"
        Me.tabLogSystem.Size = New System.Drawing.Size(1061, 558)
        Me.tabLogSystem.TabIndex = 0
        Me.tabLogSystem.Text = "System"
        '
        'tablogother
        '
        Me.tablogother.Controls.Add(Me.llvOtherLogs)
        Me.tablogother.Location = New System.Drawing.Point(4, 22)
        Me.tablogother.Name = "tablogother"
        Me.tablogother.Size = New System.Drawing.Size(1061, 558)
        Me.tablogother.TabIndex = 5
        Me.tablogother.Text = "Other"
        '
        'tabLogUpdate
        '
        Me.tabLogUpdate.Controls.Add(Me.llvWUpdateLog)
        Me.tabLogUpdate.Location = New System.Drawing.Point(4, 22)
        Me.tabLogUpdate.Name = "tabLogUpdate"
        Me.tabLogUpdate.Size = New System.Drawing.Size(1061, 558)
        Me.tabLogUpdate.TabIndex = 4
        Me.tabLogUpdate.Text = "Windows Update"
        '
        'Splitter20
        '
        Me.Splitter20.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter20.Location = New System.Drawing.Point(0, 584)
        Me.Splitter20.Name = "Splitter20"
        Me.Splitter20.Size = New System.Drawing.Size(1069, 3)
        Me.Splitter20.TabIndex = 5
        Me.Splitter20.TabStop = False
        '
        'txtEvtDescription
        '
        Me.txtEvtDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtEvtDescription.Location = New System.Drawing.Point(0, 587)
        Me.txtEvtDescription.Multiline = True
        Me.txtEvtDescription.Name = "txtEvtDescription"
        Me.txtEvtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEvtDescription.Size = New System.Drawing.Size(1069, 46)
        Me.txtEvtDescription.TabIndex = 6
        '
        'tabSpyware
        '
        Me.tabSpyware.BackColor = System.Drawing.Color.Gray
        Me.tabSpyware.Controls.Add(Me.lstStartup)
        Me.tabSpyware.ImageIndex = 29
        Me.tabSpyware.Location = New System.Drawing.Point(4, 40)
        Me.tabSpyware.Name = "tabSpyware"
        Me.tabSpyware.Size = New System.Drawing.Size(1069, 633)
        Me.tabSpyware.TabIndex = 5
        Me.tabSpyware.Tag = "Software"
        Me.tabSpyware.Text = "Startup"
        Me.tabSpyware.ToolTipText = "Commonly Infected  Registry Values and Files"
        Me.tabSpyware.UseVisualStyleBackColor = True
        Me.tabSpyware.Visible = False
        '
        'lstStartup
        '
        Me.lstStartup.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStartupDefName, Me.colStartup_Name, Me.colStartup_Value, Me.colStartup_Filename})
        Me.lstStartup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstStartup.FullRowSelect = True
    End Sub

End Class
