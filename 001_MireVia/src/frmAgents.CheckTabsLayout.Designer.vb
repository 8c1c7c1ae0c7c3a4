Partial Public Class frmAgents
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgents))
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label18.Location = New System.Drawing.Point(2, 2)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(175, 21)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Performance Object:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label70
        '
        Me.Label70.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label70.Location = New System.Drawing.Point(0, 36)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(710, 13)
        Me.Label70.TabIndex = 20
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.cbxPerfPresets)
        Me.Panel16.Controls.Add(Me.Label23)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 0)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(710, 36)
        Me.Panel16.TabIndex = 1
        '
        'cbxPerfPresets
        '
        Me.cbxPerfPresets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPerfPresets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPerfPresets.FormattingEnabled = True
        Me.cbxPerfPresets.Items.AddRange(New Object() {"Custom Performance Monitor", "DHCP Active Queue", "Drive Read Queue", "Drive Time", "Drive Write Queue", "Exchange Queue", "IIS ASP Queue", "IIS ASP.net Queue", "Memory Available", "Memory PageSec", "Memory PageUsage", "MSSQL Buffer"})
        Me.cbxPerfPresets.Location = New System.Drawing.Point(177, 0)
        Me.cbxPerfPresets.Name = "cbxPerfPresets"
        Me.cbxPerfPresets.Size = New System.Drawing.Size(533, 21)
        Me.cbxPerfPresets.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label23.Location = New System.Drawing.Point(0, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(177, 36)
        Me.Label23.TabIndex = 20
        Me.Label23.Text = "Performance Counter Preset:"
        '
        'tabFile
        '
        Me.tabFile.BackColor = System.Drawing.SystemColors.Control
        Me.tabFile.Controls.Add(Me.Panel19)
        Me.tabFile.Controls.Add(Me.Label22)
        Me.tabFile.Controls.Add(Me.Label21)
        Me.tabFile.Controls.Add(Me.Label17)
        Me.tabFile.Controls.Add(Me.Label12)
        Me.tabFile.Location = New System.Drawing.Point(4, 5)
        Me.tabFile.Name = "tabFile"
        Me.tabFile.Size = New System.Drawing.Size(710, 365)
        Me.tabFile.TabIndex = 3
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.txtFileDir)
        Me.Panel19.Controls.Add(Me.Label24)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 0)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(710, 25)
        Me.Panel19.TabIndex = 0
        '
        'txtFileDir
        '
        Me.txtFileDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFileDir.Location = New System.Drawing.Point(177, 0)
        Me.txtFileDir.Name = "txtFileDir"
        Me.txtFileDir.Size = New System.Drawing.Size(533, 21)
        Me.txtFileDir.TabIndex = 26
        '
        'Label24
        '
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label24.Location = New System.Drawing.Point(0, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(177, 25)
        Me.Label24.TabIndex = 27
        Me.Label24.Text = "Path to File or Directory:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(3, 79)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(28, 13)
        Me.Label22.TabIndex = 31
        Me.Label22.Text = "Files"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(3, 27)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(51, 13)
        Me.Label21.TabIndex = 30
        Me.Label21.Text = "Directory"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(3, 40)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(370, 32)
        Me.Label17.TabIndex = 29
        Me.Label17.Text = "Returns the number of Files in the Directory or -1 if the Directory does not exis" & _
    "t. Directories are denoted with a trailing Slash(\)."
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(3, 92)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(370, 45)
        Me.Label12.TabIndex = 28
        Me.Label12.Text = "Will return the size of the file if the result below is a Number or it will retur" & _
    "n the last line of the file if the result below is not a number."
        '
        'tabSVCPRODisk
        '
        Me.tabSVCPRODisk.BackColor = System.Drawing.SystemColors.Control
        Me.tabSVCPRODisk.Controls.Add(Me.lblSrvProcNameDESC)
        Me.tabSVCPRODisk.Controls.Add(Me.lblSVCPROLoad)
        Me.tabSVCPRODisk.Controls.Add(Me.pnlSVC2)
        Me.tabSVCPRODisk.Location = New System.Drawing.Point(4, 5)
        Me.tabSVCPRODisk.Name = "tabSVCPRODisk"
        Me.tabSVCPRODisk.Size = New System.Drawing.Size(710, 365)
        Me.tabSVCPRODisk.TabIndex = 4
        '
        'lblSrvProcNameDESC
        '
        Me.lblSrvProcNameDESC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSrvProcNameDESC.Location = New System.Drawing.Point(0, 53)
        Me.lblSrvProcNameDESC.Name = "lblSrvProcNameDESC"
        Me.lblSrvProcNameDESC.Size = New System.Drawing.Size(710, 312)
        Me.lblSrvProcNameDESC.TabIndex = 20
        Me.lblSrvProcNameDESC.Text = "Explain what the Monitor Returns"
        '
        'lblSVCPROLoad
        '
        Me.lblSVCPROLoad.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSVCPROLoad.Location = New System.Drawing.Point(0, 28)
        Me.lblSVCPROLoad.Name = "lblSVCPROLoad"
        Me.lblSVCPROLoad.Size = New System.Drawing.Size(710, 25)
        Me.lblSVCPROLoad.TabIndex = 29
        Me.lblSVCPROLoad.Text = "List loaded from remote agent."
        Me.lblSVCPROLoad.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlSVC2
        '
        Me.pnlSVC2.Controls.Add(Me.cbxSrvProcName)
        Me.pnlSVC2.Controls.Add(Me.lblSrvProcName)
        Me.pnlSVC2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSVC2.Location = New System.Drawing.Point(0, 0)
        Me.pnlSVC2.Name = "pnlSVC2"
        Me.pnlSVC2.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSVC2.Size = New System.Drawing.Size(710, 28)
        Me.pnlSVC2.TabIndex = 0
        '
        'cbxSrvProcName
        '
        Me.cbxSrvProcName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSrvProcName.Location = New System.Drawing.Point(177, 2)
        Me.cbxSrvProcName.Name = "cbxSrvProcName"
        Me.cbxSrvProcName.Size = New System.Drawing.Size(531, 21)
        Me.cbxSrvProcName.TabIndex = 8
        '
        'lblSrvProcName
        '
        Me.lblSrvProcName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSrvProcName.Location = New System.Drawing.Point(2, 2)
        Me.lblSrvProcName.Name = "lblSrvProcName"
        Me.lblSrvProcName.Size = New System.Drawing.Size(175, 24)
        Me.lblSrvProcName.TabIndex = 7
        Me.lblSrvProcName.Text = "Name"
        Me.lblSrvProcName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabRegistry
        '
        Me.tabRegistry.BackColor = System.Drawing.SystemColors.Control
        Me.tabRegistry.Controls.Add(Me.Panel10)
        Me.tabRegistry.Controls.Add(Me.Panel11)
        Me.tabRegistry.Controls.Add(Me.Panel12)
        Me.tabRegistry.Location = New System.Drawing.Point(4, 5)
        Me.tabRegistry.Name = "tabRegistry"
        Me.tabRegistry.Size = New System.Drawing.Size(710, 365)
        Me.tabRegistry.TabIndex = 6
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txtRegValue)
        Me.Panel10.Controls.Add(Me.Label14)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 50)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel10.Size = New System.Drawing.Size(710, 25)
        Me.Panel10.TabIndex = 3
        '
        'txtRegValue
        '
        Me.txtRegValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRegValue.Location = New System.Drawing.Point(177, 2)
        Me.txtRegValue.Name = "txtRegValue"
        Me.txtRegValue.Size = New System.Drawing.Size(531, 21)
        Me.txtRegValue.TabIndex = 34
        Me.txtRegValue.Text = "(default)"
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.Location = New System.Drawing.Point(2, 2)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(175, 21)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "Value Name:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txtRegistryKey)
        Me.Panel11.Controls.Add(Me.Label15)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 25)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel11.Size = New System.Drawing.Size(710, 25)
        Me.Panel11.TabIndex = 2
        '
        'txtRegistryKey
        '
        Me.txtRegistryKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRegistryKey.Location = New System.Drawing.Point(177, 2)
        Me.txtRegistryKey.Name = "txtRegistryKey"
        Me.txtRegistryKey.Size = New System.Drawing.Size(531, 21)
        Me.txtRegistryKey.TabIndex = 33
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label15.Location = New System.Drawing.Point(2, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(175, 21)
        Me.Label15.TabIndex = 31
        Me.Label15.Text = "Registry Key:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.cbxRegistryHive)
        Me.Panel12.Controls.Add(Me.Label16)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel12.Size = New System.Drawing.Size(710, 25)
        Me.Panel12.TabIndex = 1
        '
        'cbxRegistryHive
        '
        Me.cbxRegistryHive.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxRegistryHive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxRegistryHive.Items.AddRange(New Object() {"HKey Local Machine", "HKey Users"})
        Me.cbxRegistryHive.Location = New System.Drawing.Point(177, 2)
        Me.cbxRegistryHive.Name = "cbxRegistryHive"
        Me.cbxRegistryHive.Size = New System.Drawing.Size(531, 21)
        Me.cbxRegistryHive.TabIndex = 42
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(2, 2)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(175, 21)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "Registry Hive:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabEvent
        '
        Me.tabEvent.BackColor = System.Drawing.SystemColors.Control
        Me.tabEvent.Controls.Add(Me.Label6)
        Me.tabEvent.Controls.Add(Me.Label47)
        Me.tabEvent.Controls.Add(Me.lblEvtMsgI)
        Me.tabEvent.Controls.Add(Me.pnlEvent5)
        Me.tabEvent.Controls.Add(Me.pnlEvent4)
        Me.tabEvent.Controls.Add(Me.lblEventLoad)
        Me.tabEvent.Controls.Add(Me.pnlEvent3)
        Me.tabEvent.Controls.Add(Me.pnlEvent2)
        Me.tabEvent.Controls.Add(Me.pnlEvent1)
        Me.tabEvent.Location = New System.Drawing.Point(4, 5)
        Me.tabEvent.Name = "tabEvent"
        Me.tabEvent.Size = New System.Drawing.Size(710, 365)
        Me.tabEvent.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Location = New System.Drawing.Point(0, 175)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(710, 25)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "All Entries left blank will match to everything."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label47
        '
        Me.Label47.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label47.Location = New System.Drawing.Point(0, 170)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(710, 5)
        Me.Label47.TabIndex = 56
        '
        'lblEvtMsgI
        '
        Me.lblEvtMsgI.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblEvtMsgI.Location = New System.Drawing.Point(0, 145)
        Me.lblEvtMsgI.Name = "lblEvtMsgI"
        Me.lblEvtMsgI.Size = New System.Drawing.Size(710, 25)
        Me.lblEvtMsgI.TabIndex = 50
        Me.lblEvtMsgI.Text = "The check will match if the message contains this text."
        Me.lblEvtMsgI.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlEvent5
        '
        Me.pnlEvent5.Controls.Add(Me.txtEventMsg)
        Me.pnlEvent5.Controls.Add(Me.lblEvtMsg)
        Me.pnlEvent5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEvent5.Location = New System.Drawing.Point(0, 120)
        Me.pnlEvent5.Name = "pnlEvent5"
        Me.pnlEvent5.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlEvent5.Size = New System.Drawing.Size(710, 25)
        Me.pnlEvent5.TabIndex = 5
        '
        'txtEventMsg
        '
        Me.txtEventMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEventMsg.Location = New System.Drawing.Point(172, 2)
        Me.txtEventMsg.Name = "txtEventMsg"
        Me.txtEventMsg.Size = New System.Drawing.Size(536, 21)
        Me.txtEventMsg.TabIndex = 35
        '
        'lblEvtMsg
        '
        Me.lblEvtMsg.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblEvtMsg.Location = New System.Drawing.Point(2, 2)
        Me.lblEvtMsg.Name = "lblEvtMsg"
        Me.lblEvtMsg.Size = New System.Drawing.Size(170, 21)
        Me.lblEvtMsg.TabIndex = 32
        Me.lblEvtMsg.Text = "Message Regular Expression:"
        Me.lblEvtMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlEvent4
        '
        Me.pnlEvent4.Controls.Add(Me.txtEventID)
        Me.pnlEvent4.Controls.Add(Me.Label10)
        Me.pnlEvent4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEvent4.Location = New System.Drawing.Point(0, 95)
        Me.pnlEvent4.Name = "pnlEvent4"
        Me.pnlEvent4.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlEvent4.Size = New System.Drawing.Size(710, 25)
        Me.pnlEvent4.TabIndex = 4
        '
        'txtEventID
        '
        Me.txtEventID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEventID.Location = New System.Drawing.Point(172, 2)
        Me.txtEventID.Name = "txtEventID"
        Me.txtEventID.Size = New System.Drawing.Size(536, 21)
        Me.txtEventID.TabIndex = 34
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Location = New System.Drawing.Point(2, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(170, 21)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Event ID:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEventLoad
        '
        Me.lblEventLoad.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblEventLoad.Location = New System.Drawing.Point(0, 75)
        Me.lblEventLoad.Name = "lblEventLoad"
        Me.lblEventLoad.Size = New System.Drawing.Size(710, 20)
        Me.lblEventLoad.TabIndex = 57
        Me.lblEventLoad.Text = "List loaded from remote agent."
        Me.lblEventLoad.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlEvent3
        '
        Me.pnlEvent3.Controls.Add(Me.txtEvtSource)
        Me.pnlEvent3.Controls.Add(Me.Label11)
        Me.pnlEvent3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEvent3.Location = New System.Drawing.Point(0, 50)
        Me.pnlEvent3.Name = "pnlEvent3"
        Me.pnlEvent3.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlEvent3.Size = New System.Drawing.Size(710, 25)
        Me.pnlEvent3.TabIndex = 3
        '
        'txtEvtSource
        '
        Me.txtEvtSource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEvtSource.Location = New System.Drawing.Point(172, 2)
        Me.txtEvtSource.Name = "txtEvtSource"
        Me.txtEvtSource.Size = New System.Drawing.Size(536, 21)
        Me.txtEvtSource.TabIndex = 33
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Location = New System.Drawing.Point(2, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(170, 21)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "Source:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlEvent2
        '
        Me.pnlEvent2.Controls.Add(Me.cbxEvtType)
        Me.pnlEvent2.Controls.Add(Me.Label25)
        Me.pnlEvent2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEvent2.Location = New System.Drawing.Point(0, 25)
        Me.pnlEvent2.Name = "pnlEvent2"
        Me.pnlEvent2.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlEvent2.Size = New System.Drawing.Size(710, 25)
        Me.pnlEvent2.TabIndex = 2
        '
        'cbxEvtType
        '
        Me.cbxEvtType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxEvtType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxEvtType.Items.AddRange(New Object() {"Error", "Warning", "Information", "Security Audit Success", "Security Audit Failure", "Anything"})
        Me.cbxEvtType.Location = New System.Drawing.Point(172, 2)
        Me.cbxEvtType.Name = "cbxEvtType"
        Me.cbxEvtType.Size = New System.Drawing.Size(536, 21)
        Me.cbxEvtType.TabIndex = 42
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label25.Location = New System.Drawing.Point(2, 2)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(170, 21)
        Me.Label25.TabIndex = 39
        Me.Label25.Text = "Event Type:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlEvent1
        '
        Me.pnlEvent1.Controls.Add(Me.cbxEvtLogFile)
        Me.pnlEvent1.Controls.Add(Me.Label26)
        Me.pnlEvent1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEvent1.Location = New System.Drawing.Point(0, 0)
        Me.pnlEvent1.Name = "pnlEvent1"
        Me.pnlEvent1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlEvent1.Size = New System.Drawing.Size(710, 25)
        Me.pnlEvent1.TabIndex = 1
        '
        'cbxEvtLogFile
        '
        Me.cbxEvtLogFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxEvtLogFile.Location = New System.Drawing.Point(172, 2)
        Me.cbxEvtLogFile.Name = "cbxEvtLogFile"
        Me.cbxEvtLogFile.Size = New System.Drawing.Size(536, 21)
        Me.cbxEvtLogFile.TabIndex = 43
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label26.Location = New System.Drawing.Point(2, 2)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(170, 21)
        Me.Label26.TabIndex = 38
        Me.Label26.Text = "Log File Name:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabEXE
        '
        Me.tabEXE.BackColor = System.Drawing.SystemColors.Control
        Me.tabEXE.Controls.Add(Me.Label30)
        Me.tabEXE.Controls.Add(Me.Panel24)
        Me.tabEXE.Controls.Add(Me.Label66)
        Me.tabEXE.Controls.Add(Me.Panel18)
        Me.tabEXE.Controls.Add(Me.Panel17)
        Me.tabEXE.Location = New System.Drawing.Point(4, 5)
        Me.tabEXE.Name = "tabEXE"
        Me.tabEXE.Size = New System.Drawing.Size(710, 365)
        Me.tabEXE.TabIndex = 8
        '
        'Label30
        '
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label30.Location = New System.Drawing.Point(0, 157)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(710, 58)
        Me.Label30.TabIndex = 26
        Me.Label30.Text = "The regular Expression can be used to pair the results of the program being run. " & _
    "If this is blank then the entire output of the program is returned."
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.txtEXERegExpression)
        Me.Panel24.Controls.Add(Me.Label29)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 132)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(710, 25)
        Me.Panel24.TabIndex = 3
        '
        'txtEXERegExpression
        '
        Me.txtEXERegExpression.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEXERegExpression.Location = New System.Drawing.Point(177, 0)
        Me.txtEXERegExpression.Name = "txtEXERegExpression"
        Me.txtEXERegExpression.Size = New System.Drawing.Size(533, 21)
        Me.txtEXERegExpression.TabIndex = 22
        '
        'Label29
        '
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label29.Location = New System.Drawing.Point(0, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(177, 25)
        Me.Label29.TabIndex = 21
        Me.Label29.Text = "Regular Expression for Results:"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label66
        '
        Me.Label66.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label66.Location = New System.Drawing.Point(0, 46)
        Me.Label66.Name = "Label66"
        Me.Label66.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label66.Size = New System.Drawing.Size(710, 86)
        Me.Label66.TabIndex = 19
        Me.Label66.Text = resources.GetString("Label66.Text")
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.txtEXEArgs)
        Me.Panel18.Controls.Add(Me.Label71)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 23)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(710, 23)
        Me.Panel18.TabIndex = 2
        '
        'txtEXEArgs
        '
        Me.txtEXEArgs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEXEArgs.Location = New System.Drawing.Point(177, 0)
        Me.txtEXEArgs.Name = "txtEXEArgs"
        Me.txtEXEArgs.Size = New System.Drawing.Size(533, 21)
        Me.txtEXEArgs.TabIndex = 22
        '
        'Label71
        '
        Me.Label71.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label71.Location = New System.Drawing.Point(0, 0)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(177, 23)
        Me.Label71.TabIndex = 21
        Me.Label71.Text = "Arguments:"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.cbxExeToRun)
        Me.Panel17.Controls.Add(Me.Label67)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 0)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(710, 23)
        Me.Panel17.TabIndex = 1
        '
        'cbxExeToRun
        '
        Me.cbxExeToRun.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxExeToRun.FormattingEnabled = True
        Me.cbxExeToRun.Location = New System.Drawing.Point(177, 0)
        Me.cbxExeToRun.Name = "cbxExeToRun"
        Me.cbxExeToRun.Size = New System.Drawing.Size(533, 21)
        Me.cbxExeToRun.TabIndex = 20
        '
        'Label67
        '
        Me.Label67.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label67.Location = New System.Drawing.Point(0, 0)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(177, 23)
        Me.Label67.TabIndex = 18
        Me.Label67.Text = "Executable:"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabWMI
        '
        Me.tabWMI.BackColor = System.Drawing.SystemColors.Control
        Me.tabWMI.Controls.Add(Me.btnWMITest)
        Me.tabWMI.Controls.Add(Me.Label62)
        Me.tabWMI.Controls.Add(Me.cbxWMIQuery)
        Me.tabWMI.Controls.Add(Me.Label63)
        Me.tabWMI.Location = New System.Drawing.Point(4, 5)
        Me.tabWMI.Name = "tabWMI"
        Me.tabWMI.Size = New System.Drawing.Size(710, 365)
        Me.tabWMI.TabIndex = 9
        '
        'btnWMITest
        '
        Me.btnWMITest.Location = New System.Drawing.Point(6, 98)
        Me.btnWMITest.Name = "btnWMITest"
        Me.btnWMITest.Size = New System.Drawing.Size(171, 25)
        Me.btnWMITest.TabIndex = 2
        Me.btnWMITest.Text = "Run Query on My Workstation"
        Me.btnWMITest.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label62.Location = New System.Drawing.Point(0, 37)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(710, 58)
        Me.Label62.TabIndex = 18
        Me.Label62.Text = "If the Query returns only one row then the first value of that row will be the te" & _
    "sted result. A Query that returns multiple rows the record count will be the tes" & _
    "ted result."
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxWMIQuery
        '
        Me.cbxWMIQuery.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxWMIQuery.FormattingEnabled = True
        Me.cbxWMIQuery.Items.AddRange(New Object() {"select DisplayName from Win32_Service Where StartMode='Auto' and State <> 'Running'"})
        Me.cbxWMIQuery.Location = New System.Drawing.Point(0, 16)
        Me.cbxWMIQuery.Name = "cbxWMIQuery"
        Me.cbxWMIQuery.Size = New System.Drawing.Size(710, 21)
        Me.cbxWMIQuery.TabIndex = 1
        '
        'Label63
        '
        Me.Label63.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label63.Location = New System.Drawing.Point(0, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.Label63.Size = New System.Drawing.Size(710, 16)
        Me.Label63.TabIndex = 17
        Me.Label63.Text = "Windows Management Query:"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tabPingWeb
        '
        Me.tabPingWeb.BackColor = System.Drawing.SystemColors.Control
        Me.tabPingWeb.Controls.Add(Me.TableLayoutPanel4)
        Me.tabPingWeb.Controls.Add(Me.pnlPingEnableCheckCondition)
        Me.tabPingWeb.Location = New System.Drawing.Point(4, 5)
        Me.tabPingWeb.Name = "tabPingWeb"
        Me.tabPingWeb.Size = New System.Drawing.Size(710, 365)
        Me.tabPingWeb.TabIndex = 10
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.lblPingAddress, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.lblPingAddressDesc, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.txtPingAddress, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(710, 340)
        Me.TableLayoutPanel4.TabIndex = 1
        '
        'lblPingAddress
        '
        Me.lblPingAddress.AutoSize = True
        Me.lblPingAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPingAddress.Location = New System.Drawing.Point(3, 0)
        Me.lblPingAddress.Name = "lblPingAddress"
        Me.lblPingAddress.Size = New System.Drawing.Size(34, 27)
        Me.lblPingAddress.TabIndex = 7
        Me.lblPingAddress.Text = "Name"
        Me.lblPingAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPingAddressDesc
        '
        Me.lblPingAddressDesc.AutoSize = True
        Me.TableLayoutPanel4.SetColumnSpan(Me.lblPingAddressDesc, 2)
        Me.lblPingAddressDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPingAddressDesc.Location = New System.Drawing.Point(3, 27)
        Me.lblPingAddressDesc.Name = "lblPingAddressDesc"
        Me.lblPingAddressDesc.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.lblPingAddressDesc.Size = New System.Drawing.Size(704, 313)
        Me.lblPingAddressDesc.TabIndex = 22
        Me.lblPingAddressDesc.Text = "Explain what the Monitor Returns"
        '
        'txtPingAddress
        '
        Me.txtPingAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPingAddress.Location = New System.Drawing.Point(43, 3)
        Me.txtPingAddress.Name = "txtPingAddress"
        Me.txtPingAddress.Size = New System.Drawing.Size(664, 21)
        Me.txtPingAddress.TabIndex = 8
        '
        'pnlPingEnableCheckCondition
        '
        Me.pnlPingEnableCheckCondition.AutoSize = True
        Me.pnlPingEnableCheckCondition.Controls.Add(Me.chkEnablePingCheckCondition)
        Me.pnlPingEnableCheckCondition.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPingEnableCheckCondition.Location = New System.Drawing.Point(0, 340)
        Me.pnlPingEnableCheckCondition.Name = "pnlPingEnableCheckCondition"
        Me.pnlPingEnableCheckCondition.Size = New System.Drawing.Size(710, 25)
        Me.pnlPingEnableCheckCondition.TabIndex = 2
        '
        'chkEnablePingCheckCondition
        '
        Me.chkEnablePingCheckCondition.AutoSize = True
        Me.chkEnablePingCheckCondition.Checked = True
        Me.chkEnablePingCheckCondition.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnablePingCheckCondition.Location = New System.Drawing.Point(5, 5)
        Me.chkEnablePingCheckCondition.Name = "chkEnablePingCheckCondition"
        Me.chkEnablePingCheckCondition.Size = New System.Drawing.Size(138, 17)
        Me.chkEnablePingCheckCondition.TabIndex = 0
        Me.chkEnablePingCheckCondition.Text = "Enable Check Condition"
        Me.chkEnablePingCheckCondition.UseVisualStyleBackColor = True
        '
        'tabBandwidth
        '
        Me.tabBandwidth.Controls.Add(Me.pnlBandwidthScrollPanel)
        Me.tabBandwidth.Controls.Add(Me.Panel39)
        Me.tabBandwidth.Controls.Add(Me.Panel40)
        Me.tabBandwidth.Location = New System.Drawing.Point(4, 5)
        Me.tabBandwidth.Name = "tabBandwidth"
        Me.tabBandwidth.Size = New System.Drawing.Size(710, 365)
        Me.tabBandwidth.TabIndex = 11
        Me.tabBandwidth.UseVisualStyleBackColor = True
        '
        'pnlBandwidthScrollPanel
        '
        Me.pnlBandwidthScrollPanel.AutoScroll = True
        Me.pnlBandwidthScrollPanel.AutoScrollMinSize = New System.Drawing.Size(330, 320)
        Me.pnlBandwidthScrollPanel.Controls.Add(Me.Panel38)
        Me.pnlBandwidthScrollPanel.Controls.Add(Me.GroupBox4)
        Me.pnlBandwidthScrollPanel.Controls.Add(Me.Panel37)
        Me.pnlBandwidthScrollPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBandwidthScrollPanel.Location = New System.Drawing.Point(0, 0)
        Me.pnlBandwidthScrollPanel.Name = "pnlBandwidthScrollPanel"
        Me.pnlBandwidthScrollPanel.Size = New System.Drawing.Size(710, 356)
        Me.pnlBandwidthScrollPanel.TabIndex = 1
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.btnBandwidthIndexWalk)
        Me.Panel38.Controls.Add(Me.cbxBandwidthInterfaceIndex)
        Me.Panel38.Controls.Add(Me.cbxBandwidthDataWatch)
        Me.Panel38.Controls.Add(Me.Label43)
        Me.Panel38.Controls.Add(Me.Label39)
        Me.Panel38.Controls.Add(Me.txtBandwidthSnmpDataDescription)
        Me.Panel38.Controls.Add(Me.pnlBandwidthIndexWalkProgress)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel38.Location = New System.Drawing.Point(0, 190)
        Me.Panel38.MinimumSize = New System.Drawing.Size(335, 130)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(710, 166)
        Me.Panel38.TabIndex = 2
        '
        'btnBandwidthIndexWalk
        '
        Me.btnBandwidthIndexWalk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBandwidthIndexWalk.Location = New System.Drawing.Point(672, 138)
        Me.btnBandwidthIndexWalk.Name = "btnBandwidthIndexWalk"
        Me.btnBandwidthIndexWalk.Size = New System.Drawing.Size(35, 23)
        Me.btnBandwidthIndexWalk.TabIndex = 4
        Me.btnBandwidthIndexWalk.Text = "..."
        Me.btnBandwidthIndexWalk.UseVisualStyleBackColor = True
        '
        'cbxBandwidthInterfaceIndex
        '
        Me.cbxBandwidthInterfaceIndex.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxBandwidthInterfaceIndex.DisplayMember = "Name"
        Me.cbxBandwidthInterfaceIndex.Location = New System.Drawing.Point(108, 139)
        Me.cbxBandwidthInterfaceIndex.Name = "cbxBandwidthInterfaceIndex"
        Me.cbxBandwidthInterfaceIndex.Size = New System.Drawing.Size(558, 21)
        Me.cbxBandwidthInterfaceIndex.TabIndex = 3
        Me.cbxBandwidthInterfaceIndex.ValueMember = "Value"
        '
        'cbxBandwidthDataWatch
        '
        Me.cbxBandwidthDataWatch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxBandwidthDataWatch.DisplayMember = "Name"
        Me.cbxBandwidthDataWatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxBandwidthDataWatch.Location = New System.Drawing.Point(108, 6)
        Me.cbxBandwidthDataWatch.Name = "cbxBandwidthDataWatch"
        Me.cbxBandwidthDataWatch.Size = New System.Drawing.Size(599, 21)
        Me.cbxBandwidthDataWatch.TabIndex = 1
        Me.cbxBandwidthDataWatch.ValueMember = "Value"
        '
        'Label43
        '
        Me.Label43.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(1, 143)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(88, 13)
        Me.Label43.TabIndex = 3
        Me.Label43.Text = "Index To Watch:"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(1, 9)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(83, 13)
        Me.Label39.TabIndex = 0
        Me.Label39.Text = "Data To Watch:"
        '
        'txtBandwidthSnmpDataDescription
        '
        Me.txtBandwidthSnmpDataDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBandwidthSnmpDataDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBandwidthSnmpDataDescription.Location = New System.Drawing.Point(102, 33)
        Me.txtBandwidthSnmpDataDescription.Multiline = True
        Me.txtBandwidthSnmpDataDescription.Name = "txtBandwidthSnmpDataDescription"
        Me.txtBandwidthSnmpDataDescription.ReadOnly = True
        Me.txtBandwidthSnmpDataDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBandwidthSnmpDataDescription.Size = New System.Drawing.Size(605, 99)
        Me.txtBandwidthSnmpDataDescription.TabIndex = 2
        '
        'pnlBandwidthIndexWalkProgress
        '
        Me.pnlBandwidthIndexWalkProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBandwidthIndexWalkProgress.Controls.Add(Me.Label41)
        Me.pnlBandwidthIndexWalkProgress.Controls.Add(Me.pbarBandwidthIndexWalkProgress)
        Me.pnlBandwidthIndexWalkProgress.Location = New System.Drawing.Point(108, 139)
        Me.pnlBandwidthIndexWalkProgress.Name = "pnlBandwidthIndexWalkProgress"
        Me.pnlBandwidthIndexWalkProgress.Size = New System.Drawing.Size(558, 21)
        Me.pnlBandwidthIndexWalkProgress.TabIndex = 6
        Me.pnlBandwidthIndexWalkProgress.Visible = False
        '
        'Label41
        '
        Me.Label41.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(224, 4)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(110, 13)
        Me.Label41.TabIndex = 1
        Me.Label41.Text = "Retrieving Indexes..."
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbarBandwidthIndexWalkProgress
        '
        Me.pbarBandwidthIndexWalkProgress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbarBandwidthIndexWalkProgress.Location = New System.Drawing.Point(0, 0)
        Me.pbarBandwidthIndexWalkProgress.Name = "pbarBandwidthIndexWalkProgress"
        Me.pbarBandwidthIndexWalkProgress.Size = New System.Drawing.Size(558, 21)
        Me.pbarBandwidthIndexWalkProgress.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.pnlBandwidthSnmpVersion3Fields)
        Me.GroupBox4.Controls.Add(Me.txtBandwidthSnmpCommunityString)
        Me.GroupBox4.Controls.Add(Me.Label42)
        Me.GroupBox4.Controls.Add(Me.cbxBandwidthSnmpVersion)
        Me.GroupBox4.Controls.Add(Me.Label40)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox4.Location = New System.Drawing.Point(0, 30)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(710, 160)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "SNMP Version Information"
        '
        'pnlBandwidthSnmpVersion3Fields
        '
        Me.pnlBandwidthSnmpVersion3Fields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBandwidthSnmpVersion3Fields.Controls.Add(Me.chkBandwidthSnmpRevealPasswords)
        Me.pnlBandwidthSnmpVersion3Fields.Controls.Add(Me.lblBandwidthSnmpUsername)
        Me.pnlBandwidthSnmpVersion3Fields.Controls.Add(Me.lblBandwidthSnmpEncMethod)
        Me.pnlBandwidthSnmpVersion3Fields.Controls.Add(Me.cbxBandwidthSnmpAuthMethod)
        Me.pnlBandwidthSnmpVersion3Fields.Controls.Add(Me.lblBandwidthSnmpAuthMethod)
        Me.pnlBandwidthSnmpVersion3Fields.Controls.Add(Me.cbxBandwidthSnmpEncMethod)
        Me.pnlBandwidthSnmpVersion3Fields.Controls.Add(Me.txtBandwidthSnmpEncPassword)
        Me.pnlBandwidthSnmpVersion3Fields.Controls.Add(Me.txtBandwidthSnmpUsername)
        Me.pnlBandwidthSnmpVersion3Fields.Controls.Add(Me.lblBandwidthSnmpEncPassword)
        Me.pnlBandwidthSnmpVersion3Fields.Controls.Add(Me.lblBandwidthSnmpAuthPassword)
        Me.pnlBandwidthSnmpVersion3Fields.Controls.Add(Me.txtBandwidthSnmpAuthPassword)
        Me.pnlBandwidthSnmpVersion3Fields.Location = New System.Drawing.Point(3, 75)
        Me.pnlBandwidthSnmpVersion3Fields.Name = "pnlBandwidthSnmpVersion3Fields"
        Me.pnlBandwidthSnmpVersion3Fields.Size = New System.Drawing.Size(705, 79)
        Me.pnlBandwidthSnmpVersion3Fields.TabIndex = 2
        '
        'chkBandwidthSnmpRevealPasswords
        '
        Me.chkBandwidthSnmpRevealPasswords.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkBandwidthSnmpRevealPasswords.AutoSize = True
        Me.chkBandwidthSnmpRevealPasswords.Location = New System.Drawing.Point(598, 6)
        Me.chkBandwidthSnmpRevealPasswords.Name = "chkBandwidthSnmpRevealPasswords"
        Me.chkBandwidthSnmpRevealPasswords.Size = New System.Drawing.Size(113, 17)
        Me.chkBandwidthSnmpRevealPasswords.TabIndex = 2
        Me.chkBandwidthSnmpRevealPasswords.Text = "Reveal Passwords"
        Me.chkBandwidthSnmpRevealPasswords.UseVisualStyleBackColor = True
        '
        'lblBandwidthSnmpUsername
        '
        Me.lblBandwidthSnmpUsername.AutoSize = True
        Me.lblBandwidthSnmpUsername.Location = New System.Drawing.Point(1, 5)
        Me.lblBandwidthSnmpUsername.Name = "lblBandwidthSnmpUsername"
        Me.lblBandwidthSnmpUsername.Size = New System.Drawing.Size(59, 13)
        Me.lblBandwidthSnmpUsername.TabIndex = 0
        Me.lblBandwidthSnmpUsername.Text = "Username:"
        '
        'lblBandwidthSnmpEncMethod
        '
        Me.lblBandwidthSnmpEncMethod.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBandwidthSnmpEncMethod.AutoSize = True
        Me.lblBandwidthSnmpEncMethod.Location = New System.Drawing.Point(595, 59)
        Me.lblBandwidthSnmpEncMethod.Name = "lblBandwidthSnmpEncMethod"
        Me.lblBandwidthSnmpEncMethod.Size = New System.Drawing.Size(47, 13)
        Me.lblBandwidthSnmpEncMethod.TabIndex = 9
        Me.lblBandwidthSnmpEncMethod.Text = "Method:"
        '
        'cbxBandwidthSnmpAuthMethod
        '
        Me.cbxBandwidthSnmpAuthMethod.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxBandwidthSnmpAuthMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxBandwidthSnmpAuthMethod.Items.AddRange(New Object() {"MD5", "SHA"})
        Me.cbxBandwidthSnmpAuthMethod.Location = New System.Drawing.Point(648, 29)
        Me.cbxBandwidthSnmpAuthMethod.Name = "cbxBandwidthSnmpAuthMethod"
        Me.cbxBandwidthSnmpAuthMethod.Size = New System.Drawing.Size(54, 21)
        Me.cbxBandwidthSnmpAuthMethod.TabIndex = 4
        '
        'lblBandwidthSnmpAuthMethod
        '
        Me.lblBandwidthSnmpAuthMethod.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBandwidthSnmpAuthMethod.AutoSize = True
        Me.lblBandwidthSnmpAuthMethod.Location = New System.Drawing.Point(595, 32)
        Me.lblBandwidthSnmpAuthMethod.Name = "lblBandwidthSnmpAuthMethod"
        Me.lblBandwidthSnmpAuthMethod.Size = New System.Drawing.Size(47, 13)
        Me.lblBandwidthSnmpAuthMethod.TabIndex = 5
        Me.lblBandwidthSnmpAuthMethod.Text = "Method:"
        '
        'cbxBandwidthSnmpEncMethod
        '
        Me.cbxBandwidthSnmpEncMethod.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxBandwidthSnmpEncMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxBandwidthSnmpEncMethod.Items.AddRange(New Object() {"DES", "AES", "3DES"})
        Me.cbxBandwidthSnmpEncMethod.Location = New System.Drawing.Point(648, 56)
        Me.cbxBandwidthSnmpEncMethod.Name = "cbxBandwidthSnmpEncMethod"
        Me.cbxBandwidthSnmpEncMethod.Size = New System.Drawing.Size(54, 21)
        Me.cbxBandwidthSnmpEncMethod.TabIndex = 6
        '
        'txtBandwidthSnmpEncPassword
        '
        Me.txtBandwidthSnmpEncPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBandwidthSnmpEncPassword.Location = New System.Drawing.Point(105, 56)
        Me.txtBandwidthSnmpEncPassword.MaxLength = 255
        Me.txtBandwidthSnmpEncPassword.Name = "txtBandwidthSnmpEncPassword"
        Me.txtBandwidthSnmpEncPassword.Size = New System.Drawing.Size(484, 21)
        Me.txtBandwidthSnmpEncPassword.TabIndex = 5
        Me.txtBandwidthSnmpEncPassword.UseSystemPasswordChar = True
        '
        'txtBandwidthSnmpUsername
        '
        Me.txtBandwidthSnmpUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBandwidthSnmpUsername.Location = New System.Drawing.Point(105, 2)
        Me.txtBandwidthSnmpUsername.MaxLength = 255
        Me.txtBandwidthSnmpUsername.Name = "txtBandwidthSnmpUsername"
        Me.txtBandwidthSnmpUsername.Size = New System.Drawing.Size(484, 21)
        Me.txtBandwidthSnmpUsername.TabIndex = 1
        '
        'lblBandwidthSnmpEncPassword
        '
        Me.lblBandwidthSnmpEncPassword.AutoSize = True
        Me.lblBandwidthSnmpEncPassword.Location = New System.Drawing.Point(1, 59)
        Me.lblBandwidthSnmpEncPassword.Name = "lblBandwidthSnmpEncPassword"
        Me.lblBandwidthSnmpEncPassword.Size = New System.Drawing.Size(77, 13)
        Me.lblBandwidthSnmpEncPassword.TabIndex = 7
        Me.lblBandwidthSnmpEncPassword.Text = "Enc Password:"
        '
        'lblBandwidthSnmpAuthPassword
        '
        Me.lblBandwidthSnmpAuthPassword.AutoSize = True
        Me.lblBandwidthSnmpAuthPassword.Location = New System.Drawing.Point(1, 32)
        Me.lblBandwidthSnmpAuthPassword.Name = "lblBandwidthSnmpAuthPassword"
        Me.lblBandwidthSnmpAuthPassword.Size = New System.Drawing.Size(83, 13)
        Me.lblBandwidthSnmpAuthPassword.TabIndex = 3
        Me.lblBandwidthSnmpAuthPassword.Text = "Auth Password:"
        '
        'txtBandwidthSnmpAuthPassword
        '
        Me.txtBandwidthSnmpAuthPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBandwidthSnmpAuthPassword.Location = New System.Drawing.Point(105, 29)
        Me.txtBandwidthSnmpAuthPassword.MaxLength = 255
        Me.txtBandwidthSnmpAuthPassword.Name = "txtBandwidthSnmpAuthPassword"
        Me.txtBandwidthSnmpAuthPassword.Size = New System.Drawing.Size(484, 21)
        Me.txtBandwidthSnmpAuthPassword.TabIndex = 2
        '
    End Sub

End Class
