Partial Class ucScriptSchedule
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.cbxSearchID = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkIncludeSubgroups = New System.Windows.Forms.CheckBox()
        Me.pnlComputer = New System.Windows.Forms.Panel()
        Me.cbxComputerID = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pnlGroup = New System.Windows.Forms.Panel()
        Me.cbxGroupID = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.pnlLocation = New System.Windows.Forms.Panel()
        Me.cbxLocationID = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pnlClient = New System.Windows.Forms.Panel()
        Me.cbxClientID = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pnlScript = New System.Windows.Forms.Panel()
        Me.cbxScriptID = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.pnlEffectiveEnd = New System.Windows.Forms.Panel()
        Me.dtpEffectiveEndDate = New System.Windows.Forms.DateTimePicker()
        Me.chkEffectiveEndDate = New System.Windows.Forms.CheckBox()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtEffectiveOccurences = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkEffectiveOccurences = New System.Windows.Forms.CheckBox()
        Me.gbxStaggerScripts = New System.Windows.Forms.GroupBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.cbxDistributeType = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDistributeAmount = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkDisableTimezone = New System.Windows.Forms.CheckBox()
        Me.chkProbeScript = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlCustomWake = New System.Windows.Forms.Panel()
        Me.cbxWakeScript = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkWakeOffline = New System.Windows.Forms.CheckBox()
        Me.Panel43 = New System.Windows.Forms.Panel()
        Me.lblCloseAdvanced = New System.Windows.Forms.Label()
        Me.chkSkipOffline = New System.Windows.Forms.CheckBox()
        Me.chkOfflineOnly = New System.Windows.Forms.CheckBox()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.cbxPriority = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlParameters = New System.Windows.Forms.Panel()
        Me.txtParameters = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabOnce = New System.Windows.Forms.TabPage()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.dtpOnceTime = New System.Windows.Forms.DateTimePicker()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.dtpOnceDate = New System.Windows.Forms.DateTimePicker()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tabMinute = New System.Windows.Forms.TabPage()
        Me.lblminWarn = New System.Windows.Forms.Label()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtMinutes = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.chkMinuteExclusionEnable = New System.Windows.Forms.CheckBox()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.dtpMinExcludeEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.dtpMinExcludeStart = New System.Windows.Forms.DateTimePicker()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.dtpMinTime = New System.Windows.Forms.DateTimePicker()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.dtpMinDate = New System.Windows.Forms.DateTimePicker()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.tabHourly = New System.Windows.Forms.TabPage()
        Me.lblhourWarn = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtHours = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.chkHourExclusion = New System.Windows.Forms.CheckBox()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.dtpHourExcludeEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.dtpHourExcludeStart = New System.Windows.Forms.DateTimePicker()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.dtpHourTime = New System.Windows.Forms.DateTimePicker()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.dtpHourDate = New System.Windows.Forms.DateTimePicker()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.tabDaily = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.dtpDayTime = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpDayDate = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.txtDayRepeatStop = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.cbxDayRepeatType = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtDayRepeat = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.pnlDayDays = New System.Windows.Forms.Panel()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.pnlDayDayList = New System.Windows.Forms.Panel()
        Me.chkDaySat = New System.Windows.Forms.CheckBox()
        Me.chkDayFri = New System.Windows.Forms.CheckBox()
        Me.chkDayThu = New System.Windows.Forms.CheckBox()
        Me.chkDayWed = New System.Windows.Forms.CheckBox()
        Me.chkDayTue = New System.Windows.Forms.CheckBox()
        Me.chkDayMon = New System.Windows.Forms.CheckBox()
        Me.chkDaySun = New System.Windows.Forms.CheckBox()
        Me.rbDayNames = New System.Windows.Forms.RadioButton()
        Me.rbDayFixed = New System.Windows.Forms.RadioButton()
        Me.pnlDayFixedInterval = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtDays = New System.Windows.Forms.TextBox()
        Me.tabWeekly = New System.Windows.Forms.TabPage()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.dtpWeekTime = New System.Windows.Forms.DateTimePicker()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.dtpWeekDate = New System.Windows.Forms.DateTimePicker()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.pnlWeekWeekList = New System.Windows.Forms.Panel()
        Me.chkWeekLast = New System.Windows.Forms.CheckBox()
        Me.chkWeek4 = New System.Windows.Forms.CheckBox()
        Me.chkWeek3 = New System.Windows.Forms.CheckBox()
        Me.chkWeek2 = New System.Windows.Forms.CheckBox()
        Me.chkWeek1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.pnlWeekDayList = New System.Windows.Forms.Panel()
        Me.chkWeekSat = New System.Windows.Forms.CheckBox()
        Me.chkWeekFri = New System.Windows.Forms.CheckBox()
        Me.chkWeekThu = New System.Windows.Forms.CheckBox()
        Me.chkWeekWed = New System.Windows.Forms.CheckBox()
        Me.chkWeekTue = New System.Windows.Forms.CheckBox()
        Me.chkWeekMon = New System.Windows.Forms.CheckBox()
        Me.chkWeekSun = New System.Windows.Forms.CheckBox()
        Me.tabMonthly = New System.Windows.Forms.TabPage()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtMonthDay = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtMonths = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.dtpMonthTime = New System.Windows.Forms.DateTimePicker()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.dtpMonthDate = New System.Windows.Forms.DateTimePicker()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.tabAdvanced = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.chkDisabled = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.lblAdvancedSettings = New System.Windows.Forms.LinkLabel()
        Me.rbSMonthly = New System.Windows.Forms.RadioButton()
        Me.rbSWeekly = New System.Windows.Forms.RadioButton()
        Me.rbSDaily = New System.Windows.Forms.RadioButton()
        Me.rbSHourly = New System.Windows.Forms.RadioButton()
        Me.rbSMinute = New System.Windows.Forms.RadioButton()
        Me.rbSNow = New System.Windows.Forms.RadioButton()
        Me.gbxTarget = New System.Windows.Forms.GroupBox()
        Me.Panel1.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.pnlComputer.SuspendLayout()
        Me.pnlGroup.SuspendLayout()
        Me.pnlLocation.SuspendLayout()
        Me.pnlClient.SuspendLayout()
        Me.pnlScript.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.pnlEffectiveEnd.SuspendLayout()
        Me.gbxStaggerScripts.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlCustomWake.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.pnlParameters.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabOnce.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.tabMinute.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.tabHourly.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.tabDaily.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.pnlDayDays.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.pnlDayDayList.SuspendLayout()
        Me.pnlDayFixedInterval.SuspendLayout()
        Me.tabWeekly.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.pnlWeekWeekList.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.pnlWeekDayList.SuspendLayout()
        Me.tabMonthly.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.tabAdvanced.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.gbxTarget.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlSearch)
        Me.Panel1.Controls.Add(Me.chkIncludeSubgroups)
        Me.Panel1.Controls.Add(Me.pnlComputer)
        Me.Panel1.Controls.Add(Me.pnlGroup)
        Me.Panel1.Controls.Add(Me.pnlLocation)
        Me.Panel1.Controls.Add(Me.pnlClient)
        Me.Panel1.Controls.Add(Me.pnlScript)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(13, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(527, 73)
        Me.Panel1.TabIndex = 0
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.cbxSearchID)
        Me.pnlSearch.Controls.Add(Me.Label14)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Location = New System.Drawing.Point(0, 142)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(527, 25)
        Me.pnlSearch.TabIndex = 6
        Me.pnlSearch.Visible = False
        '
        'cbxSearchID
        '
        Me.cbxSearchID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSearchID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSearchID.Items.AddRange(New Object() {"None", "Seconds", "Minutes", "Hours"})
        Me.cbxSearchID.Location = New System.Drawing.Point(116, 0)
        Me.cbxSearchID.Name = "cbxSearchID"
        Me.cbxSearchID.Size = New System.Drawing.Size(411, 21)
        Me.cbxSearchID.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(116, 25)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Limit to Search"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkIncludeSubgroups
        '
        Me.chkIncludeSubgroups.AutoSize = True
        Me.chkIncludeSubgroups.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkIncludeSubgroups.Location = New System.Drawing.Point(0, 125)
        Me.chkIncludeSubgroups.Name = "chkIncludeSubgroups"
        Me.chkIncludeSubgroups.Padding = New System.Windows.Forms.Padding(120, 0, 0, 0)
        Me.chkIncludeSubgroups.Size = New System.Drawing.Size(527, 17)
        Me.chkIncludeSubgroups.TabIndex = 5
        Me.chkIncludeSubgroups.Text = "Include Subgroups"
        Me.chkIncludeSubgroups.UseVisualStyleBackColor = True
        Me.chkIncludeSubgroups.Visible = False
        '
        'pnlComputer
        '
        Me.pnlComputer.Controls.Add(Me.cbxComputerID)
        Me.pnlComputer.Controls.Add(Me.Label18)
        Me.pnlComputer.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlComputer.Location = New System.Drawing.Point(0, 100)
        Me.pnlComputer.Name = "pnlComputer"
        Me.pnlComputer.Size = New System.Drawing.Size(527, 25)
        Me.pnlComputer.TabIndex = 4
        Me.pnlComputer.Visible = False
        '
        'cbxComputerID
        '
        Me.cbxComputerID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxComputerID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxComputerID.Items.AddRange(New Object() {"None", "Seconds", "Minutes", "Hours"})
        Me.cbxComputerID.Location = New System.Drawing.Point(116, 0)
        Me.cbxComputerID.Name = "cbxComputerID"
        Me.cbxComputerID.Size = New System.Drawing.Size(411, 21)
        Me.cbxComputerID.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(116, 25)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Computer"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlGroup
        '
        Me.pnlGroup.Controls.Add(Me.cbxGroupID)
        Me.pnlGroup.Controls.Add(Me.Label17)
        Me.pnlGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGroup.Location = New System.Drawing.Point(0, 75)
        Me.pnlGroup.Name = "pnlGroup"
        Me.pnlGroup.Size = New System.Drawing.Size(527, 25)
        Me.pnlGroup.TabIndex = 3
        Me.pnlGroup.Visible = False
        '
        'cbxGroupID
        '
        Me.cbxGroupID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxGroupID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxGroupID.Items.AddRange(New Object() {"None", "Seconds", "Minutes", "Hours"})
        Me.cbxGroupID.Location = New System.Drawing.Point(116, 0)
        Me.cbxGroupID.Name = "cbxGroupID"
        Me.cbxGroupID.Size = New System.Drawing.Size(411, 21)
        Me.cbxGroupID.TabIndex = 1
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label17.Location = New System.Drawing.Point(0, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(116, 25)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Group"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlLocation
        '
        Me.pnlLocation.Controls.Add(Me.cbxLocationID)
        Me.pnlLocation.Controls.Add(Me.Label16)
        Me.pnlLocation.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLocation.Location = New System.Drawing.Point(0, 50)
        Me.pnlLocation.Name = "pnlLocation"
        Me.pnlLocation.Size = New System.Drawing.Size(527, 25)
        Me.pnlLocation.TabIndex = 2
        Me.pnlLocation.Visible = False
        '
        'cbxLocationID
        '
        Me.cbxLocationID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxLocationID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxLocationID.Items.AddRange(New Object() {"None", "Seconds", "Minutes", "Hours"})
        Me.cbxLocationID.Location = New System.Drawing.Point(116, 0)
        Me.cbxLocationID.Name = "cbxLocationID"
        Me.cbxLocationID.Size = New System.Drawing.Size(411, 21)
        Me.cbxLocationID.TabIndex = 1
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(116, 25)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Location"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlClient
        '
        Me.pnlClient.Controls.Add(Me.cbxClientID)
        Me.pnlClient.Controls.Add(Me.Label15)
        Me.pnlClient.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlClient.Location = New System.Drawing.Point(0, 25)
        Me.pnlClient.Name = "pnlClient"
        Me.pnlClient.Size = New System.Drawing.Size(527, 25)
        Me.pnlClient.TabIndex = 1
        Me.pnlClient.Visible = False
        '
        'cbxClientID
        '
        Me.cbxClientID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxClientID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxClientID.Items.AddRange(New Object() {"None", "Seconds", "Minutes", "Hours"})
        Me.cbxClientID.Location = New System.Drawing.Point(116, 0)
        Me.cbxClientID.Name = "cbxClientID"
        Me.cbxClientID.Size = New System.Drawing.Size(411, 21)
        Me.cbxClientID.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(116, 25)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Client"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlScript
        '
        Me.pnlScript.Controls.Add(Me.cbxScriptID)
        Me.pnlScript.Controls.Add(Me.Label13)
        Me.pnlScript.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlScript.Location = New System.Drawing.Point(0, 0)
        Me.pnlScript.Name = "pnlScript"
        Me.pnlScript.Size = New System.Drawing.Size(527, 25)
        Me.pnlScript.TabIndex = 0
        Me.pnlScript.Visible = False
        '
        'cbxScriptID
        '
        Me.cbxScriptID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxScriptID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxScriptID.Items.AddRange(New Object() {"None", "Seconds", "Minutes", "Hours"})
        Me.cbxScriptID.Location = New System.Drawing.Point(116, 0)
        Me.cbxScriptID.Name = "cbxScriptID"
        Me.cbxScriptID.Size = New System.Drawing.Size(411, 21)
        Me.cbxScriptID.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(116, 25)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Script"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.pnlEffectiveEnd)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(3, 41)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(391, 26)
        Me.Panel7.TabIndex = 3
        '
        'pnlEffectiveEnd
        '
        Me.pnlEffectiveEnd.Controls.Add(Me.dtpEffectiveEndDate)
        Me.pnlEffectiveEnd.Controls.Add(Me.chkEffectiveEndDate)
        Me.pnlEffectiveEnd.Controls.Add(Me.Splitter2)
        Me.pnlEffectiveEnd.Controls.Add(Me.Label7)
        Me.pnlEffectiveEnd.Controls.Add(Me.txtEffectiveOccurences)
        Me.pnlEffectiveEnd.Controls.Add(Me.Label2)
        Me.pnlEffectiveEnd.Controls.Add(Me.chkEffectiveOccurences)
        Me.pnlEffectiveEnd.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEffectiveEnd.Location = New System.Drawing.Point(0, 0)
        Me.pnlEffectiveEnd.Name = "pnlEffectiveEnd"
        Me.pnlEffectiveEnd.Size = New System.Drawing.Size(391, 21)
        Me.pnlEffectiveEnd.TabIndex = 4
        '
        'dtpEffectiveEndDate
        '
        Me.dtpEffectiveEndDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpEffectiveEndDate.Enabled = False
        Me.dtpEffectiveEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEffectiveEndDate.Location = New System.Drawing.Point(225, 0)
        Me.dtpEffectiveEndDate.Name = "dtpEffectiveEndDate"
        Me.dtpEffectiveEndDate.ShowUpDown = True
        Me.dtpEffectiveEndDate.Size = New System.Drawing.Size(88, 20)
        Me.dtpEffectiveEndDate.TabIndex = 4
        '
        'chkEffectiveEndDate
        '
        Me.chkEffectiveEndDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkEffectiveEndDate.Location = New System.Drawing.Point(138, 0)
        Me.chkEffectiveEndDate.Name = "chkEffectiveEndDate"
        Me.chkEffectiveEndDate.Size = New System.Drawing.Size(87, 21)
        Me.chkEffectiveEndDate.TabIndex = 3
        Me.chkEffectiveEndDate.Text = "Expire Date"
        Me.chkEffectiveEndDate.UseVisualStyleBackColor = True
        '
        'Splitter2
        '
        Me.Splitter2.Enabled = False
        Me.Splitter2.Location = New System.Drawing.Point(135, 0)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(3, 21)
        Me.Splitter2.TabIndex = 6
        Me.Splitter2.TabStop = False
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Location = New System.Drawing.Point(92, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 21)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Times"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEffectiveOccurences
        '
        Me.txtEffectiveOccurences.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtEffectiveOccurences.Enabled = False
        Me.txtEffectiveOccurences.Location = New System.Drawing.Point(66, 0)
        Me.txtEffectiveOccurences.Name = "txtEffectiveOccurences"
        Me.txtEffectiveOccurences.Size = New System.Drawing.Size(26, 20)
        Me.txtEffectiveOccurences.TabIndex = 1
        Me.txtEffectiveOccurences.Text = "0"
        Me.txtEffectiveOccurences.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(15, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Only Run"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkEffectiveOccurences
        '
        Me.chkEffectiveOccurences.AutoSize = True
        Me.chkEffectiveOccurences.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkEffectiveOccurences.Location = New System.Drawing.Point(0, 0)
        Me.chkEffectiveOccurences.Name = "chkEffectiveOccurences"
        Me.chkEffectiveOccurences.Size = New System.Drawing.Size(15, 21)
        Me.chkEffectiveOccurences.TabIndex = 4
        Me.chkEffectiveOccurences.UseVisualStyleBackColor = True
        '
        'gbxStaggerScripts
        '
        Me.gbxStaggerScripts.Controls.Add(Me.Panel11)
        Me.gbxStaggerScripts.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxStaggerScripts.Location = New System.Drawing.Point(0, 144)
        Me.gbxStaggerScripts.Name = "gbxStaggerScripts"
        Me.gbxStaggerScripts.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.gbxStaggerScripts.Size = New System.Drawing.Size(397, 39)
        Me.gbxStaggerScripts.TabIndex = 2
        Me.gbxStaggerScripts.TabStop = False
        Me.gbxStaggerScripts.Text = "Stagger Scripts"
        Me.gbxStaggerScripts.Visible = False
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Label50)
        Me.Panel11.Controls.Add(Me.cbxDistributeType)
        Me.Panel11.Controls.Add(Me.Label9)
        Me.Panel11.Controls.Add(Me.txtDistributeAmount)
        Me.Panel11.Controls.Add(Me.Label8)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(3, 13)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.Panel11.Size = New System.Drawing.Size(391, 21)
        Me.Panel11.TabIndex = 18
        '
        'Label50
        '
        Me.Label50.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label50.Location = New System.Drawing.Point(300, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(91, 21)
        Me.Label50.TabIndex = 3
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxDistributeType
        '
        Me.cbxDistributeType.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxDistributeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDistributeType.Items.AddRange(New Object() {"Seconds", "Minutes", "Hours"})
        Me.cbxDistributeType.Location = New System.Drawing.Point(209, 0)
        Me.cbxDistributeType.Name = "cbxDistributeType"
        Me.cbxDistributeType.Size = New System.Drawing.Size(91, 21)
        Me.cbxDistributeType.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label9.Location = New System.Drawing.Point(188, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 21)
        Me.Label9.TabIndex = 1
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDistributeAmount
        '
        Me.txtDistributeAmount.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtDistributeAmount.Location = New System.Drawing.Point(160, 0)
        Me.txtDistributeAmount.Name = "txtDistributeAmount"
        Me.txtDistributeAmount.Size = New System.Drawing.Size(28, 20)
        Me.txtDistributeAmount.TabIndex = 0
        Me.txtDistributeAmount.Text = "0"
        Me.txtDistributeAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Location = New System.Drawing.Point(15, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(145, 21)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Distribute Scripts Over"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Panel4)
        Me.GroupBox4.Controls.Add(Me.Panel2)
        Me.GroupBox4.Controls.Add(Me.Panel43)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox4.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.GroupBox4.Size = New System.Drawing.Size(397, 74)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Options"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.chkDisableTimezone)
        Me.Panel4.Controls.Add(Me.chkProbeScript)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 52)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(391, 17)
        Me.Panel4.TabIndex = 27
        '
        'chkDisableTimezone
        '
        Me.chkDisableTimezone.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDisableTimezone.Location = New System.Drawing.Point(138, 0)
        Me.chkDisableTimezone.Name = "chkDisableTimezone"
        Me.chkDisableTimezone.Size = New System.Drawing.Size(207, 17)
        Me.chkDisableTimezone.TabIndex = 1
        Me.chkDisableTimezone.Text = "Disable Timezone Compensation"
        Me.chkDisableTimezone.UseVisualStyleBackColor = True
        '
        'chkProbeScript
        '
        Me.chkProbeScript.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkProbeScript.Location = New System.Drawing.Point(0, 0)
        Me.chkProbeScript.Name = "chkProbeScript"
        Me.chkProbeScript.Size = New System.Drawing.Size(138, 17)
        Me.chkProbeScript.TabIndex = 0
        Me.chkProbeScript.Text = "Run Script on Probe"
        Me.chkProbeScript.UseVisualStyleBackColor = True
        Me.chkProbeScript.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlCustomWake)
        Me.Panel2.Controls.Add(Me.chkWakeOffline)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 30)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(391, 22)
        Me.Panel2.TabIndex = 26
        '
        'pnlCustomWake
        '
        Me.pnlCustomWake.Controls.Add(Me.cbxWakeScript)
        Me.pnlCustomWake.Controls.Add(Me.Label1)
        Me.pnlCustomWake.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlCustomWake.Enabled = False
        Me.pnlCustomWake.Location = New System.Drawing.Point(129, 0)
        Me.pnlCustomWake.Name = "pnlCustomWake"
        Me.pnlCustomWake.Size = New System.Drawing.Size(195, 22)
        Me.pnlCustomWake.TabIndex = 19
        '
        'cbxWakeScript
        '
        Me.cbxWakeScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxWakeScript.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxWakeScript.DropDownWidth = 400
        Me.cbxWakeScript.Items.AddRange(New Object() {"None"})
        Me.cbxWakeScript.Location = New System.Drawing.Point(80, 0)
        Me.cbxWakeScript.Name = "cbxWakeScript"
        Me.cbxWakeScript.Size = New System.Drawing.Size(115, 21)
        Me.cbxWakeScript.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 22)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Wakeup Script"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkWakeOffline
        '
        Me.chkWakeOffline.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWakeOffline.Location = New System.Drawing.Point(0, 0)
        Me.chkWakeOffline.Name = "chkWakeOffline"
        Me.chkWakeOffline.Size = New System.Drawing.Size(129, 22)
        Me.chkWakeOffline.TabIndex = 0
        Me.chkWakeOffline.Text = "Wake Offline Agent"
        Me.chkWakeOffline.UseVisualStyleBackColor = True
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.lblCloseAdvanced)
        Me.Panel43.Controls.Add(Me.chkSkipOffline)
        Me.Panel43.Controls.Add(Me.chkOfflineOnly)
        Me.Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel43.Location = New System.Drawing.Point(3, 13)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(391, 17)
        Me.Panel43.TabIndex = 25
        '
        'lblCloseAdvanced
        '
        Me.lblCloseAdvanced.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblCloseAdvanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCloseAdvanced.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblCloseAdvanced.Location = New System.Drawing.Point(377, 0)
        Me.lblCloseAdvanced.Name = "lblCloseAdvanced"
        Me.lblCloseAdvanced.Size = New System.Drawing.Size(14, 17)
        Me.lblCloseAdvanced.TabIndex = 2
        Me.lblCloseAdvanced.Text = "X"
        '
        'chkSkipOffline
        '
        Me.chkSkipOffline.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkSkipOffline.Location = New System.Drawing.Point(138, 0)
        Me.chkSkipOffline.Name = "chkSkipOffline"
        Me.chkSkipOffline.Size = New System.Drawing.Size(140, 17)
        Me.chkSkipOffline.TabIndex = 1
        Me.chkSkipOffline.Text = "Skip Offline Agents"
        Me.chkSkipOffline.UseVisualStyleBackColor = True
        '
        'chkOfflineOnly
        '
        Me.chkOfflineOnly.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkOfflineOnly.Location = New System.Drawing.Point(0, 0)
        Me.chkOfflineOnly.Name = "chkOfflineOnly"
        Me.chkOfflineOnly.Size = New System.Drawing.Size(138, 17)
        Me.chkOfflineOnly.TabIndex = 0
        Me.chkOfflineOnly.Text = "Offline Agents Only"
        Me.chkOfflineOnly.UseVisualStyleBackColor = True
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.cbxPriority)
        Me.Panel14.Controls.Add(Me.Label11)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel14.Location = New System.Drawing.Point(0, 0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.Panel14.Size = New System.Drawing.Size(116, 25)
        Me.Panel14.TabIndex = 1
        '
        'cbxPriority
        '
        Me.cbxPriority.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPriority.DropDownWidth = 400
        Me.cbxPriority.Items.AddRange(New Object() {"1 - Low", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15 - High"})
        Me.cbxPriority.Location = New System.Drawing.Point(66, 0)
        Me.cbxPriority.Name = "cbxPriority"
        Me.cbxPriority.Size = New System.Drawing.Size(50, 21)
        Me.cbxPriority.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Location = New System.Drawing.Point(15, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 25)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Priority"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlParameters
        '
        Me.pnlParameters.Controls.Add(Me.txtParameters)
        Me.pnlParameters.Controls.Add(Me.Label12)
        Me.pnlParameters.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlParameters.Location = New System.Drawing.Point(3, 67)
        Me.pnlParameters.Name = "pnlParameters"
        Me.pnlParameters.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.pnlParameters.Size = New System.Drawing.Size(391, 25)
        Me.pnlParameters.TabIndex = 23
        '
        'txtParameters
        '
        Me.txtParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtParameters.Location = New System.Drawing.Point(126, 0)
        Me.txtParameters.Name = "txtParameters"
        Me.txtParameters.Size = New System.Drawing.Size(265, 20)
        Me.txtParameters.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Location = New System.Drawing.Point(10, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(116, 25)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Parameters"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TabControl1)
        Me.GroupBox5.Controls.Add(Me.Splitter1)
        Me.GroupBox5.Controls.Add(Me.Panel16)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox5.Location = New System.Drawing.Point(1, 93)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(543, 243)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Schedule"
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl1.Controls.Add(Me.tabOnce)
        Me.TabControl1.Controls.Add(Me.tabMinute)
        Me.TabControl1.Controls.Add(Me.tabHourly)
        Me.TabControl1.Controls.Add(Me.tabDaily)
        Me.TabControl1.Controls.Add(Me.tabWeekly)
        Me.TabControl1.Controls.Add(Me.tabMonthly)
        Me.TabControl1.Controls.Add(Me.tabAdvanced)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ItemSize = New System.Drawing.Size(0, 1)
        Me.TabControl1.Location = New System.Drawing.Point(135, 16)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(0, 0)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(405, 224)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'tabOnce
        '
        Me.tabOnce.Controls.Add(Me.Panel19)
        Me.tabOnce.Location = New System.Drawing.Point(4, 5)
        Me.tabOnce.Name = "tabOnce"
        Me.tabOnce.Size = New System.Drawing.Size(397, 215)
        Me.tabOnce.TabIndex = 0
        Me.tabOnce.UseVisualStyleBackColor = True
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.dtpOnceTime)
        Me.Panel19.Controls.Add(Me.Label21)
        Me.Panel19.Controls.Add(Me.dtpOnceDate)
        Me.Panel19.Controls.Add(Me.Label19)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 0)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(397, 24)
        Me.Panel19.TabIndex = 0
        '
        'dtpOnceTime
        '
        Me.dtpOnceTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpOnceTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpOnceTime.Location = New System.Drawing.Point(182, 0)
        Me.dtpOnceTime.Name = "dtpOnceTime"
        Me.dtpOnceTime.ShowUpDown = True
        Me.dtpOnceTime.Size = New System.Drawing.Size(95, 20)
        Me.dtpOnceTime.TabIndex = 2
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label21.Location = New System.Drawing.Point(167, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(15, 24)
        Me.Label21.TabIndex = 1
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpOnceDate
        '
        Me.dtpOnceDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpOnceDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpOnceDate.Location = New System.Drawing.Point(78, 0)
        Me.dtpOnceDate.Name = "dtpOnceDate"
        Me.dtpOnceDate.Size = New System.Drawing.Size(89, 20)
        Me.dtpOnceDate.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(78, 24)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Start"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabMinute
        '
        Me.tabMinute.Controls.Add(Me.lblminWarn)
        Me.tabMinute.Controls.Add(Me.Panel37)
        Me.tabMinute.Controls.Add(Me.GroupBox12)
        Me.tabMinute.Controls.Add(Me.Panel36)
        Me.tabMinute.Location = New System.Drawing.Point(4, 5)
        Me.tabMinute.Name = "tabMinute"
        Me.tabMinute.Size = New System.Drawing.Size(397, 215)
        Me.tabMinute.TabIndex = 1
        Me.tabMinute.UseVisualStyleBackColor = True
        '
        'lblminWarn
        '
        Me.lblminWarn.AutoSize = True
        Me.lblminWarn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblminWarn.ForeColor = System.Drawing.Color.Red
        Me.lblminWarn.Location = New System.Drawing.Point(14, 182)
        Me.lblminWarn.Name = "lblminWarn"
        Me.lblminWarn.Size = New System.Drawing.Size(319, 13)
        Me.lblminWarn.TabIndex = 3
        Me.lblminWarn.Text = "This schedule will not start until the next day or period."
        Me.lblminWarn.Visible = False
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.Label40)
        Me.Panel37.Controls.Add(Me.txtMinutes)
        Me.Panel37.Controls.Add(Me.Label41)
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel37.Location = New System.Drawing.Point(0, 24)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(397, 25)
        Me.Panel37.TabIndex = 1
        '
        'Label40
        '
        Me.Label40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label40.Location = New System.Drawing.Point(115, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(282, 25)
        Me.Label40.TabIndex = 1
        Me.Label40.Text = " minutes"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMinutes
        '
        Me.txtMinutes.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtMinutes.Location = New System.Drawing.Point(78, 0)
        Me.txtMinutes.Name = "txtMinutes"
        Me.txtMinutes.Size = New System.Drawing.Size(37, 20)
        Me.txtMinutes.TabIndex = 0
        Me.txtMinutes.Text = "5"
        Me.txtMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label41
        '
        Me.Label41.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label41.Location = New System.Drawing.Point(0, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(78, 25)
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "Run Every"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Panel32)
        Me.GroupBox12.Location = New System.Drawing.Point(80, 63)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(190, 85)
        Me.GroupBox12.TabIndex = 2
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Exclusion Time"
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.chkMinuteExclusionEnable)
        Me.Panel32.Controls.Add(Me.Panel33)
        Me.Panel32.Controls.Add(Me.Panel34)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel32.Location = New System.Drawing.Point(3, 16)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(184, 66)
        Me.Panel32.TabIndex = 1
        '
        'chkMinuteExclusionEnable
        '
        Me.chkMinuteExclusionEnable.AutoSize = True
        Me.chkMinuteExclusionEnable.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkMinuteExclusionEnable.Location = New System.Drawing.Point(0, 48)
        Me.chkMinuteExclusionEnable.Name = "chkMinuteExclusionEnable"
        Me.chkMinuteExclusionEnable.Padding = New System.Windows.Forms.Padding(100, 0, 0, 0)
        Me.chkMinuteExclusionEnable.Size = New System.Drawing.Size(184, 17)
        Me.chkMinuteExclusionEnable.TabIndex = 0
        Me.chkMinuteExclusionEnable.Text = "Enable"
        Me.chkMinuteExclusionEnable.UseVisualStyleBackColor = True
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.dtpMinExcludeEnd)
        Me.Panel33.Controls.Add(Me.Label35)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(0, 24)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(184, 24)
        Me.Panel33.TabIndex = 4
        '
        'dtpMinExcludeEnd
        '
        Me.dtpMinExcludeEnd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpMinExcludeEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpMinExcludeEnd.Location = New System.Drawing.Point(90, 0)
        Me.dtpMinExcludeEnd.Name = "dtpMinExcludeEnd"
        Me.dtpMinExcludeEnd.ShowUpDown = True
        Me.dtpMinExcludeEnd.Size = New System.Drawing.Size(94, 20)
        Me.dtpMinExcludeEnd.TabIndex = 1
        '
        'Label35
        '
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label35.Location = New System.Drawing.Point(0, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(90, 24)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "End Time"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.dtpMinExcludeStart)
        Me.Panel34.Controls.Add(Me.Label36)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(0, 0)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(184, 24)
        Me.Panel34.TabIndex = 3
        '
        'dtpMinExcludeStart
        '
        Me.dtpMinExcludeStart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpMinExcludeStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpMinExcludeStart.Location = New System.Drawing.Point(90, 0)
        Me.dtpMinExcludeStart.Name = "dtpMinExcludeStart"
        Me.dtpMinExcludeStart.ShowUpDown = True
        Me.dtpMinExcludeStart.Size = New System.Drawing.Size(94, 20)
        Me.dtpMinExcludeStart.TabIndex = 1
        '
        'Label36
        '
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label36.Location = New System.Drawing.Point(0, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(90, 24)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Start Time"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.dtpMinTime)
        Me.Panel36.Controls.Add(Me.Label38)
        Me.Panel36.Controls.Add(Me.dtpMinDate)
        Me.Panel36.Controls.Add(Me.Label39)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(0, 0)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(397, 24)
        Me.Panel36.TabIndex = 0
        '
        'dtpMinTime
        '
        Me.dtpMinTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpMinTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpMinTime.Location = New System.Drawing.Point(182, 0)
        Me.dtpMinTime.Name = "dtpMinTime"
        Me.dtpMinTime.ShowUpDown = True
        Me.dtpMinTime.Size = New System.Drawing.Size(95, 20)
        Me.dtpMinTime.TabIndex = 2
        '
        'Label38
        '
        Me.Label38.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label38.Location = New System.Drawing.Point(167, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(15, 24)
        Me.Label38.TabIndex = 1
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpMinDate
        '
        Me.dtpMinDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpMinDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpMinDate.Location = New System.Drawing.Point(78, 0)
        Me.dtpMinDate.Name = "dtpMinDate"
        Me.dtpMinDate.Size = New System.Drawing.Size(89, 20)
        Me.dtpMinDate.TabIndex = 0
        '
        'Label39
        '
        Me.Label39.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label39.Location = New System.Drawing.Point(0, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(78, 24)
        Me.Label39.TabIndex = 0
        Me.Label39.Text = "Start"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabHourly
        '
        Me.tabHourly.Controls.Add(Me.lblhourWarn)
        Me.tabHourly.Controls.Add(Me.Panel26)
        Me.tabHourly.Controls.Add(Me.GroupBox11)
        Me.tabHourly.Controls.Add(Me.Panel27)
        Me.tabHourly.Location = New System.Drawing.Point(4, 5)
        Me.tabHourly.Name = "tabHourly"
        Me.tabHourly.Size = New System.Drawing.Size(397, 215)
        Me.tabHourly.TabIndex = 2
        Me.tabHourly.UseVisualStyleBackColor = True
        '
        'lblhourWarn
        '
        Me.lblhourWarn.AutoSize = True
        Me.lblhourWarn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblhourWarn.ForeColor = System.Drawing.Color.Red
        Me.lblhourWarn.Location = New System.Drawing.Point(14, 181)
        Me.lblhourWarn.Name = "lblhourWarn"
        Me.lblhourWarn.Size = New System.Drawing.Size(319, 13)
        Me.lblhourWarn.TabIndex = 4
        Me.lblhourWarn.Text = "This schedule will not start until the next day or period."
        Me.lblhourWarn.Visible = False
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.Label28)
        Me.Panel26.Controls.Add(Me.Panel28)
        Me.Panel26.Controls.Add(Me.txtHours)
        Me.Panel26.Controls.Add(Me.Label29)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 24)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(397, 25)
        Me.Panel26.TabIndex = 1
        '
        'Label28
        '
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label28.Location = New System.Drawing.Point(115, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(282, 25)
        Me.Label28.TabIndex = 2
        Me.Label28.Text = " hours"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.TextBox10)
        Me.Panel28.Controls.Add(Me.Label32)
        Me.Panel28.Controls.Add(Me.Label43)
        Me.Panel28.Location = New System.Drawing.Point(0, 25)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(301, 25)
        Me.Panel28.TabIndex = 2
        '
        'TextBox10
        '
        Me.TextBox10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox10.Location = New System.Drawing.Point(116, 0)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(69, 20)
        Me.TextBox10.TabIndex = 1
        Me.TextBox10.Text = "0"
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label32.Location = New System.Drawing.Point(185, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(116, 25)
        Me.Label32.TabIndex = 3
        Me.Label32.Text = "runs"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label43.Location = New System.Drawing.Point(0, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(116, 25)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "Stop After"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHours
        '
        Me.txtHours.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtHours.Location = New System.Drawing.Point(78, 0)
        Me.txtHours.Name = "txtHours"
        Me.txtHours.Size = New System.Drawing.Size(37, 20)
        Me.txtHours.TabIndex = 1
        Me.txtHours.Text = "1"
        Me.txtHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label29
        '
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label29.Location = New System.Drawing.Point(0, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(78, 25)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "Run Every"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Panel29)
        Me.GroupBox11.Location = New System.Drawing.Point(80, 63)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(190, 86)
        Me.GroupBox11.TabIndex = 2
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Exclusion Time"
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.chkHourExclusion)
        Me.Panel29.Controls.Add(Me.Panel30)
        Me.Panel29.Controls.Add(Me.Panel31)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel29.Location = New System.Drawing.Point(3, 16)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(184, 67)
        Me.Panel29.TabIndex = 1
        '
        'chkHourExclusion
        '
        Me.chkHourExclusion.AutoSize = True
        Me.chkHourExclusion.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkHourExclusion.Location = New System.Drawing.Point(0, 48)
        Me.chkHourExclusion.Name = "chkHourExclusion"
        Me.chkHourExclusion.Padding = New System.Windows.Forms.Padding(100, 0, 0, 0)
        Me.chkHourExclusion.Size = New System.Drawing.Size(184, 17)
        Me.chkHourExclusion.TabIndex = 0
        Me.chkHourExclusion.Text = "Enable "
        Me.chkHourExclusion.UseVisualStyleBackColor = True
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.dtpHourExcludeEnd)
        Me.Panel30.Controls.Add(Me.Label33)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(0, 24)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(184, 24)
        Me.Panel30.TabIndex = 4
        '
        'dtpHourExcludeEnd
        '
        Me.dtpHourExcludeEnd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpHourExcludeEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpHourExcludeEnd.Location = New System.Drawing.Point(90, 0)
        Me.dtpHourExcludeEnd.Name = "dtpHourExcludeEnd"
        Me.dtpHourExcludeEnd.ShowUpDown = True
        Me.dtpHourExcludeEnd.Size = New System.Drawing.Size(94, 20)
        Me.dtpHourExcludeEnd.TabIndex = 1
        '
        'Label33
        '
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label33.Location = New System.Drawing.Point(0, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(90, 24)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "End Time"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.dtpHourExcludeStart)
        Me.Panel31.Controls.Add(Me.Label34)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(0, 0)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(184, 24)
        Me.Panel31.TabIndex = 3
        '
        'dtpHourExcludeStart
        '
        Me.dtpHourExcludeStart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpHourExcludeStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpHourExcludeStart.Location = New System.Drawing.Point(90, 0)
        Me.dtpHourExcludeStart.Name = "dtpHourExcludeStart"
        Me.dtpHourExcludeStart.ShowUpDown = True
        Me.dtpHourExcludeStart.Size = New System.Drawing.Size(94, 20)
        Me.dtpHourExcludeStart.TabIndex = 1
        '
        'Label34
        '
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label34.Location = New System.Drawing.Point(0, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(90, 24)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Start Time"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.dtpHourTime)
        Me.Panel27.Controls.Add(Me.Label30)
        Me.Panel27.Controls.Add(Me.dtpHourDate)
        Me.Panel27.Controls.Add(Me.Label31)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 0)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(397, 24)
        Me.Panel27.TabIndex = 0
        '
        'dtpHourTime
        '
        Me.dtpHourTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpHourTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpHourTime.Location = New System.Drawing.Point(182, 0)
        Me.dtpHourTime.Name = "dtpHourTime"
        Me.dtpHourTime.ShowUpDown = True
        Me.dtpHourTime.Size = New System.Drawing.Size(95, 20)
        Me.dtpHourTime.TabIndex = 1
        '
        'Label30
        '
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label30.Location = New System.Drawing.Point(167, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(15, 24)
        Me.Label30.TabIndex = 2
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpHourDate
        '
        Me.dtpHourDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpHourDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHourDate.Location = New System.Drawing.Point(78, 0)
        Me.dtpHourDate.Name = "dtpHourDate"
        Me.dtpHourDate.Size = New System.Drawing.Size(89, 20)
        Me.dtpHourDate.TabIndex = 1
        '
        'Label31
        '
        Me.Label31.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label31.Location = New System.Drawing.Point(0, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(78, 24)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Start"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabDaily
        '
        Me.tabDaily.Controls.Add(Me.Panel3)
        Me.tabDaily.Controls.Add(Me.GroupBox10)
        Me.tabDaily.Controls.Add(Me.pnlDayDays)
        Me.tabDaily.Controls.Add(Me.rbDayNames)
        Me.tabDaily.Controls.Add(Me.rbDayFixed)
        Me.tabDaily.Controls.Add(Me.pnlDayFixedInterval)
        Me.tabDaily.Location = New System.Drawing.Point(4, 5)
        Me.tabDaily.Name = "tabDaily"
        Me.tabDaily.Size = New System.Drawing.Size(397, 215)
        Me.tabDaily.TabIndex = 3
        Me.tabDaily.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.dtpDayTime)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.dtpDayDate)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(397, 24)
        Me.Panel3.TabIndex = 0
        '
        'dtpDayTime
        '
        Me.dtpDayTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpDayTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpDayTime.Location = New System.Drawing.Point(176, 0)
        Me.dtpDayTime.Name = "dtpDayTime"
        Me.dtpDayTime.ShowUpDown = True
        Me.dtpDayTime.Size = New System.Drawing.Size(95, 20)
        Me.dtpDayTime.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(161, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 24)
        Me.Label3.TabIndex = 2
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpDayDate
        '
        Me.dtpDayDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpDayDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDayDate.Location = New System.Drawing.Point(78, 0)
        Me.dtpDayDate.Name = "dtpDayDate"
        Me.dtpDayDate.Size = New System.Drawing.Size(83, 20)
        Me.dtpDayDate.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 24)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Start"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Panel23)
        Me.GroupBox10.Controls.Add(Me.Panel25)
        Me.GroupBox10.Location = New System.Drawing.Point(77, 127)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(249, 69)
        Me.GroupBox10.TabIndex = 3
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Repeat Settings"
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txtDayRepeatStop)
        Me.Panel23.Controls.Add(Me.Label4)
        Me.Panel23.Controls.Add(Me.Label25)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(3, 41)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Padding = New System.Windows.Forms.Padding(90, 0, 0, 0)
        Me.Panel23.Size = New System.Drawing.Size(243, 25)
        Me.Panel23.TabIndex = 1
        '
        'txtDayRepeatStop
        '
        Me.txtDayRepeatStop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDayRepeatStop.Location = New System.Drawing.Point(152, 0)
        Me.txtDayRepeatStop.Name = "txtDayRepeatStop"
        Me.txtDayRepeatStop.Size = New System.Drawing.Size(23, 20)
        Me.txtDayRepeatStop.TabIndex = 1
        Me.txtDayRepeatStop.Text = "0"
        Me.txtDayRepeatStop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label4.Location = New System.Drawing.Point(175, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 25)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Repetitions"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label25.Location = New System.Drawing.Point(90, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(62, 25)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "Stop After "
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.cbxDayRepeatType)
        Me.Panel25.Controls.Add(Me.Label26)
        Me.Panel25.Controls.Add(Me.txtDayRepeat)
        Me.Panel25.Controls.Add(Me.Label27)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(3, 16)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(243, 25)
        Me.Panel25.TabIndex = 0
        '
        'cbxDayRepeatType
        '
        Me.cbxDayRepeatType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxDayRepeatType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDayRepeatType.Items.AddRange(New Object() {"None", "Seconds", "Minutes", "Hours"})
        Me.cbxDayRepeatType.Location = New System.Drawing.Point(153, 0)
        Me.cbxDayRepeatType.Name = "cbxDayRepeatType"
        Me.cbxDayRepeatType.Size = New System.Drawing.Size(90, 21)
        Me.cbxDayRepeatType.TabIndex = 2
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label26.Location = New System.Drawing.Point(137, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(16, 25)
        Me.Label26.TabIndex = 1
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDayRepeat
        '
        Me.txtDayRepeat.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtDayRepeat.Location = New System.Drawing.Point(81, 0)
        Me.txtDayRepeat.Name = "txtDayRepeat"
        Me.txtDayRepeat.Size = New System.Drawing.Size(56, 20)
        Me.txtDayRepeat.TabIndex = 0
        Me.txtDayRepeat.Text = "0"
        Me.txtDayRepeat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label27.Location = New System.Drawing.Point(0, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(81, 25)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "Repeat Every"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlDayDays
        '
        Me.pnlDayDays.Controls.Add(Me.GroupBox9)
        Me.pnlDayDays.Enabled = False
        Me.pnlDayDays.Location = New System.Drawing.Point(78, 51)
        Me.pnlDayDays.Name = "pnlDayDays"
        Me.pnlDayDays.Size = New System.Drawing.Size(291, 70)
        Me.pnlDayDays.TabIndex = 2
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.pnlDayDayList)
        Me.GroupBox9.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(248, 58)
        Me.GroupBox9.TabIndex = 29
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Days of the Week"
        '
        'pnlDayDayList
        '
        Me.pnlDayDayList.Controls.Add(Me.chkDaySat)
        Me.pnlDayDayList.Controls.Add(Me.chkDayFri)
        Me.pnlDayDayList.Controls.Add(Me.chkDayThu)
        Me.pnlDayDayList.Controls.Add(Me.chkDayWed)
        Me.pnlDayDayList.Controls.Add(Me.chkDayTue)
        Me.pnlDayDayList.Controls.Add(Me.chkDayMon)
        Me.pnlDayDayList.Controls.Add(Me.chkDaySun)
        Me.pnlDayDayList.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDayDayList.Location = New System.Drawing.Point(3, 16)
        Me.pnlDayDayList.Name = "pnlDayDayList"
        Me.pnlDayDayList.Size = New System.Drawing.Size(242, 32)
        Me.pnlDayDayList.TabIndex = 20
        '
        'chkDaySat
        '
        Me.chkDaySat.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDaySat.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDaySat.Location = New System.Drawing.Point(208, 0)
        Me.chkDaySat.Name = "chkDaySat"
        Me.chkDaySat.Size = New System.Drawing.Size(30, 32)
        Me.chkDaySat.TabIndex = 6
        Me.chkDaySat.Tag = "7"
        Me.chkDaySat.Text = "Sat"
        Me.chkDaySat.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkDayFri
        '
        Me.chkDayFri.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDayFri.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDayFri.Location = New System.Drawing.Point(175, 0)
        Me.chkDayFri.Name = "chkDayFri"
        Me.chkDayFri.Size = New System.Drawing.Size(33, 32)
        Me.chkDayFri.TabIndex = 5
        Me.chkDayFri.Tag = "6"
        Me.chkDayFri.Text = "Fri"
        Me.chkDayFri.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkDayThu
        '
        Me.chkDayThu.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDayThu.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDayThu.Location = New System.Drawing.Point(140, 0)
        Me.chkDayThu.Name = "chkDayThu"
        Me.chkDayThu.Size = New System.Drawing.Size(35, 32)
        Me.chkDayThu.TabIndex = 4
        Me.chkDayThu.Tag = "5"
        Me.chkDayThu.Text = "Thu"
        Me.chkDayThu.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkDayWed
        '
        Me.chkDayWed.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDayWed.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDayWed.Location = New System.Drawing.Point(102, 0)
        Me.chkDayWed.Name = "chkDayWed"
        Me.chkDayWed.Size = New System.Drawing.Size(38, 32)
        Me.chkDayWed.TabIndex = 3
        Me.chkDayWed.Tag = "4"
        Me.chkDayWed.Text = "Wed"
        Me.chkDayWed.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkDayTue
        '
        Me.chkDayTue.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDayTue.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDayTue.Location = New System.Drawing.Point(71, 0)
        Me.chkDayTue.Name = "chkDayTue"
        Me.chkDayTue.Size = New System.Drawing.Size(31, 32)
        Me.chkDayTue.TabIndex = 2
        Me.chkDayTue.Tag = "3"
        Me.chkDayTue.Text = "Tue"
        Me.chkDayTue.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkDayMon
        '
        Me.chkDayMon.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDayMon.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDayMon.Location = New System.Drawing.Point(34, 0)
        Me.chkDayMon.Name = "chkDayMon"
        Me.chkDayMon.Size = New System.Drawing.Size(37, 32)
        Me.chkDayMon.TabIndex = 1
        Me.chkDayMon.Tag = "2"
        Me.chkDayMon.Text = "Mon"
        Me.chkDayMon.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkDaySun
        '
        Me.chkDaySun.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDaySun.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDaySun.Location = New System.Drawing.Point(0, 0)
        Me.chkDaySun.Name = "chkDaySun"
        Me.chkDaySun.Size = New System.Drawing.Size(34, 32)
        Me.chkDaySun.TabIndex = 0
        Me.chkDaySun.Tag = "1"
        Me.chkDaySun.Text = "Sun"
        Me.chkDaySun.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rbDayNames
        '
        Me.rbDayNames.Location = New System.Drawing.Point(3, 51)
        Me.rbDayNames.Name = "rbDayNames"
        Me.rbDayNames.Size = New System.Drawing.Size(75, 21)
        Me.rbDayNames.TabIndex = 30
        Me.rbDayNames.Text = "Days"
        '
        'rbDayFixed
        '
        Me.rbDayFixed.Checked = True
        Me.rbDayFixed.Location = New System.Drawing.Point(3, 26)
        Me.rbDayFixed.Name = "rbDayFixed"
        Me.rbDayFixed.Size = New System.Drawing.Size(75, 21)
        Me.rbDayFixed.TabIndex = 31
        Me.rbDayFixed.TabStop = True
        Me.rbDayFixed.Text = "Run Every"
        '
        'pnlDayFixedInterval
        '
        Me.pnlDayFixedInterval.Controls.Add(Me.Label23)
        Me.pnlDayFixedInterval.Controls.Add(Me.txtDays)
        Me.pnlDayFixedInterval.Location = New System.Drawing.Point(79, 24)
        Me.pnlDayFixedInterval.Name = "pnlDayFixedInterval"
        Me.pnlDayFixedInterval.Size = New System.Drawing.Size(189, 25)
        Me.pnlDayFixedInterval.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label23.Location = New System.Drawing.Point(37, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(152, 25)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = " days"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDays
        '
        Me.txtDays.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtDays.Location = New System.Drawing.Point(0, 0)
        Me.txtDays.Name = "txtDays"
        Me.txtDays.Size = New System.Drawing.Size(37, 20)
        Me.txtDays.TabIndex = 1
        Me.txtDays.Text = "1"
        Me.txtDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tabWeekly
        '
        Me.tabWeekly.Controls.Add(Me.Panel39)
        Me.tabWeekly.Controls.Add(Me.GroupBox13)
        Me.tabWeekly.Controls.Add(Me.GroupBox14)
        Me.tabWeekly.Location = New System.Drawing.Point(4, 5)
        Me.tabWeekly.Name = "tabWeekly"
        Me.tabWeekly.Size = New System.Drawing.Size(397, 215)
        Me.tabWeekly.TabIndex = 5
        Me.tabWeekly.UseVisualStyleBackColor = True
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.dtpWeekTime)
        Me.Panel39.Controls.Add(Me.Label46)
        Me.Panel39.Controls.Add(Me.dtpWeekDate)
        Me.Panel39.Controls.Add(Me.Label47)
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel39.Location = New System.Drawing.Point(0, 0)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(397, 24)
        Me.Panel39.TabIndex = 0
        '
        'dtpWeekTime
        '
        Me.dtpWeekTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpWeekTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpWeekTime.Location = New System.Drawing.Point(173, 0)
        Me.dtpWeekTime.Name = "dtpWeekTime"
        Me.dtpWeekTime.ShowUpDown = True
        Me.dtpWeekTime.Size = New System.Drawing.Size(95, 20)
        Me.dtpWeekTime.TabIndex = 3
        '
        'Label46
        '
        Me.Label46.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label46.Location = New System.Drawing.Point(158, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(15, 24)
        Me.Label46.TabIndex = 2
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpWeekDate
        '
        Me.dtpWeekDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpWeekDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpWeekDate.Location = New System.Drawing.Point(78, 0)
        Me.dtpWeekDate.Name = "dtpWeekDate"
        Me.dtpWeekDate.Size = New System.Drawing.Size(80, 20)
        Me.dtpWeekDate.TabIndex = 1
        '
        'Label47
        '
        Me.Label47.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label47.Location = New System.Drawing.Point(0, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(78, 24)
        Me.Label47.TabIndex = 0
        Me.Label47.Text = "Start"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.pnlWeekWeekList)
        Me.GroupBox13.Location = New System.Drawing.Point(31, 35)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(235, 51)
        Me.GroupBox13.TabIndex = 1
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Weeks of the Month"
        '
        'pnlWeekWeekList
        '
        Me.pnlWeekWeekList.Controls.Add(Me.chkWeekLast)
        Me.pnlWeekWeekList.Controls.Add(Me.chkWeek4)
        Me.pnlWeekWeekList.Controls.Add(Me.chkWeek3)
        Me.pnlWeekWeekList.Controls.Add(Me.chkWeek2)
        Me.pnlWeekWeekList.Controls.Add(Me.chkWeek1)
        Me.pnlWeekWeekList.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlWeekWeekList.Location = New System.Drawing.Point(3, 16)
        Me.pnlWeekWeekList.Name = "pnlWeekWeekList"
        Me.pnlWeekWeekList.Size = New System.Drawing.Size(229, 32)
        Me.pnlWeekWeekList.TabIndex = 23
        '
        'chkWeekLast
        '
        Me.chkWeekLast.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkWeekLast.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWeekLast.Location = New System.Drawing.Point(178, 0)
        Me.chkWeekLast.Name = "chkWeekLast"
        Me.chkWeekLast.Size = New System.Drawing.Size(47, 32)
        Me.chkWeekLast.TabIndex = 4
        Me.chkWeekLast.Tag = "5"
        Me.chkWeekLast.Text = "Last"
        Me.chkWeekLast.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkWeek4
        '
        Me.chkWeek4.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkWeek4.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWeek4.Location = New System.Drawing.Point(134, 0)
        Me.chkWeek4.Name = "chkWeek4"
        Me.chkWeek4.Size = New System.Drawing.Size(44, 32)
        Me.chkWeek4.TabIndex = 3
        Me.chkWeek4.Tag = "4"
        Me.chkWeek4.Text = "4th"
        Me.chkWeek4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkWeek3
        '
        Me.chkWeek3.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkWeek3.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWeek3.Location = New System.Drawing.Point(89, 0)
        Me.chkWeek3.Name = "chkWeek3"
        Me.chkWeek3.Size = New System.Drawing.Size(45, 32)
        Me.chkWeek3.TabIndex = 2
        Me.chkWeek3.Tag = "3"
        Me.chkWeek3.Text = "3rd"
        Me.chkWeek3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkWeek2
        '
        Me.chkWeek2.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkWeek2.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWeek2.Location = New System.Drawing.Point(46, 0)
        Me.chkWeek2.Name = "chkWeek2"
        Me.chkWeek2.Size = New System.Drawing.Size(43, 32)
        Me.chkWeek2.TabIndex = 1
        Me.chkWeek2.Tag = "2"
        Me.chkWeek2.Text = "2nd"
        Me.chkWeek2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkWeek1
        '
        Me.chkWeek1.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkWeek1.Checked = True
        Me.chkWeek1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWeek1.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWeek1.Location = New System.Drawing.Point(0, 0)
        Me.chkWeek1.Name = "chkWeek1"
        Me.chkWeek1.Size = New System.Drawing.Size(46, 32)
        Me.chkWeek1.TabIndex = 0
        Me.chkWeek1.Tag = "1"
        Me.chkWeek1.Text = "1st"
        Me.chkWeek1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.pnlWeekDayList)
        Me.GroupBox14.Location = New System.Drawing.Point(31, 97)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(235, 58)
        Me.GroupBox14.TabIndex = 2
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Days of the Week"
        '
        'pnlWeekDayList
        '
        Me.pnlWeekDayList.Controls.Add(Me.chkWeekSat)
        Me.pnlWeekDayList.Controls.Add(Me.chkWeekFri)
        Me.pnlWeekDayList.Controls.Add(Me.chkWeekThu)
        Me.pnlWeekDayList.Controls.Add(Me.chkWeekWed)
        Me.pnlWeekDayList.Controls.Add(Me.chkWeekTue)
        Me.pnlWeekDayList.Controls.Add(Me.chkWeekMon)
        Me.pnlWeekDayList.Controls.Add(Me.chkWeekSun)
        Me.pnlWeekDayList.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlWeekDayList.Location = New System.Drawing.Point(3, 16)
        Me.pnlWeekDayList.Name = "pnlWeekDayList"
        Me.pnlWeekDayList.Size = New System.Drawing.Size(229, 32)
        Me.pnlWeekDayList.TabIndex = 20
        '
        'chkWeekSat
        '
        Me.chkWeekSat.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkWeekSat.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWeekSat.Location = New System.Drawing.Point(191, 0)
        Me.chkWeekSat.Name = "chkWeekSat"
        Me.chkWeekSat.Size = New System.Drawing.Size(33, 32)
        Me.chkWeekSat.TabIndex = 6
        Me.chkWeekSat.Tag = "7"
        Me.chkWeekSat.Text = "Sat"
        Me.chkWeekSat.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkWeekFri
        '
        Me.chkWeekFri.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkWeekFri.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWeekFri.Location = New System.Drawing.Point(164, 0)
        Me.chkWeekFri.Name = "chkWeekFri"
        Me.chkWeekFri.Size = New System.Drawing.Size(27, 32)
        Me.chkWeekFri.TabIndex = 5
        Me.chkWeekFri.Tag = "6"
        Me.chkWeekFri.Text = "Fri"
        Me.chkWeekFri.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkWeekThu
        '
        Me.chkWeekThu.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkWeekThu.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWeekThu.Location = New System.Drawing.Point(133, 0)
        Me.chkWeekThu.Name = "chkWeekThu"
        Me.chkWeekThu.Size = New System.Drawing.Size(31, 32)
        Me.chkWeekThu.TabIndex = 4
        Me.chkWeekThu.Tag = "5"
        Me.chkWeekThu.Text = "Thu"
        Me.chkWeekThu.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkWeekWed
        '
        Me.chkWeekWed.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkWeekWed.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWeekWed.Location = New System.Drawing.Point(99, 0)
        Me.chkWeekWed.Name = "chkWeekWed"
        Me.chkWeekWed.Size = New System.Drawing.Size(34, 32)
        Me.chkWeekWed.TabIndex = 3
        Me.chkWeekWed.Tag = "4"
        Me.chkWeekWed.Text = "Wed"
        Me.chkWeekWed.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkWeekTue
        '
        Me.chkWeekTue.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkWeekTue.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWeekTue.Location = New System.Drawing.Point(69, 0)
        Me.chkWeekTue.Name = "chkWeekTue"
        Me.chkWeekTue.Size = New System.Drawing.Size(30, 32)
        Me.chkWeekTue.TabIndex = 2
        Me.chkWeekTue.Tag = "3"
        Me.chkWeekTue.Text = "Tue"
        Me.chkWeekTue.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkWeekMon
        '
        Me.chkWeekMon.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkWeekMon.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWeekMon.Location = New System.Drawing.Point(34, 0)
        Me.chkWeekMon.Name = "chkWeekMon"
        Me.chkWeekMon.Size = New System.Drawing.Size(35, 32)
        Me.chkWeekMon.TabIndex = 1
        Me.chkWeekMon.Tag = "2"
        Me.chkWeekMon.Text = "Mon"
        Me.chkWeekMon.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkWeekSun
        '
        Me.chkWeekSun.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkWeekSun.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWeekSun.Location = New System.Drawing.Point(0, 0)
        Me.chkWeekSun.Name = "chkWeekSun"
        Me.chkWeekSun.Size = New System.Drawing.Size(34, 32)
        Me.chkWeekSun.TabIndex = 0
        Me.chkWeekSun.Tag = "1"
        Me.chkWeekSun.Text = "Sun"
        Me.chkWeekSun.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tabMonthly
        '
        Me.tabMonthly.Controls.Add(Me.Panel42)
        Me.tabMonthly.Controls.Add(Me.Panel18)
        Me.tabMonthly.Controls.Add(Me.Panel38)
        Me.tabMonthly.Location = New System.Drawing.Point(4, 5)
        Me.tabMonthly.Name = "tabMonthly"
        Me.tabMonthly.Size = New System.Drawing.Size(397, 215)
        Me.tabMonthly.TabIndex = 4
        Me.tabMonthly.UseVisualStyleBackColor = True
        '
        'Panel42
        '
        Me.Panel42.Controls.Add(Me.Label10)
        Me.Panel42.Controls.Add(Me.txtMonthDay)
        Me.Panel42.Controls.Add(Me.Label51)
        Me.Panel42.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel42.Location = New System.Drawing.Point(0, 49)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(397, 25)
        Me.Panel42.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(117, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(280, 25)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Never greater than last day of the month."
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMonthDay
        '
        Me.txtMonthDay.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtMonthDay.Location = New System.Drawing.Point(78, 0)
        Me.txtMonthDay.Name = "txtMonthDay"
        Me.txtMonthDay.Size = New System.Drawing.Size(39, 20)
        Me.txtMonthDay.TabIndex = 0
        Me.txtMonthDay.Text = "1"
        Me.txtMonthDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label51
        '
        Me.Label51.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label51.Location = New System.Drawing.Point(0, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(78, 25)
        Me.Label51.TabIndex = 0
        Me.Label51.Text = "Day of Month"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.Label48)
        Me.Panel18.Controls.Add(Me.txtMonths)
        Me.Panel18.Controls.Add(Me.Label49)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 24)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(397, 25)
        Me.Panel18.TabIndex = 1
        '
        'Label48
        '
        Me.Label48.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label48.Location = New System.Drawing.Point(117, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(280, 25)
        Me.Label48.TabIndex = 1
        Me.Label48.Text = " months"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMonths
        '
        Me.txtMonths.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtMonths.Location = New System.Drawing.Point(78, 0)
        Me.txtMonths.Name = "txtMonths"
        Me.txtMonths.Size = New System.Drawing.Size(39, 20)
        Me.txtMonths.TabIndex = 0
        Me.txtMonths.Text = "1"
        Me.txtMonths.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label49
        '
        Me.Label49.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label49.Location = New System.Drawing.Point(0, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(78, 25)
        Me.Label49.TabIndex = 0
        Me.Label49.Text = "Run Every"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.dtpMonthTime)
        Me.Panel38.Controls.Add(Me.Label44)
        Me.Panel38.Controls.Add(Me.dtpMonthDate)
        Me.Panel38.Controls.Add(Me.Label45)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel38.Location = New System.Drawing.Point(0, 0)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(397, 24)
        Me.Panel38.TabIndex = 0
        '
        'dtpMonthTime
        '
        Me.dtpMonthTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpMonthTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpMonthTime.Location = New System.Drawing.Point(182, 0)
        Me.dtpMonthTime.Name = "dtpMonthTime"
        Me.dtpMonthTime.ShowUpDown = True
        Me.dtpMonthTime.Size = New System.Drawing.Size(95, 20)
        Me.dtpMonthTime.TabIndex = 2
        '
        'Label44
        '
        Me.Label44.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label44.Location = New System.Drawing.Point(167, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(15, 24)
        Me.Label44.TabIndex = 1
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpMonthDate
        '
        Me.dtpMonthDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpMonthDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpMonthDate.Location = New System.Drawing.Point(78, 0)
        Me.dtpMonthDate.Name = "dtpMonthDate"
        Me.dtpMonthDate.Size = New System.Drawing.Size(89, 20)
        Me.dtpMonthDate.TabIndex = 0
        '
        'Label45
        '
        Me.Label45.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label45.Location = New System.Drawing.Point(0, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(78, 24)
        Me.Label45.TabIndex = 0
        Me.Label45.Text = "Start"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabAdvanced
        '
        Me.tabAdvanced.Controls.Add(Me.gbxStaggerScripts)
        Me.tabAdvanced.Controls.Add(Me.GroupBox6)
        Me.tabAdvanced.Controls.Add(Me.GroupBox4)
        Me.tabAdvanced.Location = New System.Drawing.Point(4, 5)
        Me.tabAdvanced.Name = "tabAdvanced"
        Me.tabAdvanced.Size = New System.Drawing.Size(397, 215)
        Me.tabAdvanced.TabIndex = 6
        Me.tabAdvanced.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.pnlParameters)
        Me.GroupBox6.Controls.Add(Me.Panel7)
        Me.GroupBox6.Controls.Add(Me.Panel12)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox6.Location = New System.Drawing.Point(0, 74)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(397, 70)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Advanced"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.chkDisabled)
        Me.Panel12.Controls.Add(Me.Label20)
        Me.Panel12.Controls.Add(Me.Panel14)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(3, 16)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(391, 25)
        Me.Panel12.TabIndex = 24
        '
        'chkDisabled
        '
        Me.chkDisabled.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkDisabled.Location = New System.Drawing.Point(138, 0)
        Me.chkDisabled.Name = "chkDisabled"
        Me.chkDisabled.Size = New System.Drawing.Size(253, 25)
        Me.chkDisabled.TabIndex = 0
        Me.chkDisabled.Text = "Disable Scheduled Script"
        Me.chkDisabled.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label20.Location = New System.Drawing.Point(116, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(22, 25)
        Me.Label20.TabIndex = 2
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter1
        '
        Me.Splitter1.Enabled = False
        Me.Splitter1.Location = New System.Drawing.Point(132, 16)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 224)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.lblAdvancedSettings)
        Me.Panel16.Controls.Add(Me.rbSMonthly)
        Me.Panel16.Controls.Add(Me.rbSWeekly)
        Me.Panel16.Controls.Add(Me.rbSDaily)
        Me.Panel16.Controls.Add(Me.rbSHourly)
        Me.Panel16.Controls.Add(Me.rbSMinute)
        Me.Panel16.Controls.Add(Me.rbSNow)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel16.Location = New System.Drawing.Point(3, 16)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Panel16.Size = New System.Drawing.Size(129, 224)
        Me.Panel16.TabIndex = 4
        '
        'lblAdvancedSettings
        '
        Me.lblAdvancedSettings.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblAdvancedSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdvancedSettings.Location = New System.Drawing.Point(10, 203)
        Me.lblAdvancedSettings.Name = "lblAdvancedSettings"
        Me.lblAdvancedSettings.Size = New System.Drawing.Size(119, 21)
        Me.lblAdvancedSettings.TabIndex = 11
        Me.lblAdvancedSettings.TabStop = True
        Me.lblAdvancedSettings.Text = "Advanced Settings"
        '
        'rbSMonthly
        '
        Me.rbSMonthly.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbSMonthly.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSMonthly.Location = New System.Drawing.Point(10, 105)
        Me.rbSMonthly.Name = "rbSMonthly"
        Me.rbSMonthly.Size = New System.Drawing.Size(119, 21)
        Me.rbSMonthly.TabIndex = 5
        Me.rbSMonthly.Text = "Monthly"
        '
        'rbSWeekly
        '
        Me.rbSWeekly.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbSWeekly.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSWeekly.Location = New System.Drawing.Point(10, 84)
        Me.rbSWeekly.Name = "rbSWeekly"
        Me.rbSWeekly.Size = New System.Drawing.Size(119, 21)
        Me.rbSWeekly.TabIndex = 4
        Me.rbSWeekly.Text = "Weekly"
        '
        'rbSDaily
        '
        Me.rbSDaily.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbSDaily.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSDaily.Location = New System.Drawing.Point(10, 63)
        Me.rbSDaily.Name = "rbSDaily"
        Me.rbSDaily.Size = New System.Drawing.Size(119, 21)
        Me.rbSDaily.TabIndex = 3
        Me.rbSDaily.Text = "Daily"
        '
        'rbSHourly
        '
        Me.rbSHourly.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbSHourly.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSHourly.Location = New System.Drawing.Point(10, 42)
        Me.rbSHourly.Name = "rbSHourly"
        Me.rbSHourly.Size = New System.Drawing.Size(119, 21)
        Me.rbSHourly.TabIndex = 2
        Me.rbSHourly.Text = "Hourly"
        '
        'rbSMinute
        '
        Me.rbSMinute.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbSMinute.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSMinute.Location = New System.Drawing.Point(10, 21)
        Me.rbSMinute.Name = "rbSMinute"
        Me.rbSMinute.Size = New System.Drawing.Size(119, 21)
        Me.rbSMinute.TabIndex = 1
        Me.rbSMinute.Text = "Minute"
        '
        'rbSNow
        '
        Me.rbSNow.Checked = True
        Me.rbSNow.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbSNow.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSNow.Location = New System.Drawing.Point(10, 0)
        Me.rbSNow.Name = "rbSNow"
        Me.rbSNow.Size = New System.Drawing.Size(119, 21)
        Me.rbSNow.TabIndex = 0
        Me.rbSNow.TabStop = True
        Me.rbSNow.Text = "Once"
        '
        'gbxTarget
        '
        Me.gbxTarget.Controls.Add(Me.Panel1)
        Me.gbxTarget.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxTarget.Location = New System.Drawing.Point(1, 1)
        Me.gbxTarget.Name = "gbxTarget"
        Me.gbxTarget.Padding = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.gbxTarget.Size = New System.Drawing.Size(543, 92)
        Me.gbxTarget.TabIndex = 0
        Me.gbxTarget.TabStop = False
        Me.gbxTarget.Text = "Target"
        '
        'ucScriptSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.gbxTarget)
        Me.Name = "ucScriptSchedule"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(545, 338)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlComputer.ResumeLayout(False)
        Me.pnlGroup.ResumeLayout(False)
        Me.pnlLocation.ResumeLayout(False)
        Me.pnlClient.ResumeLayout(False)
        Me.pnlScript.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.pnlEffectiveEnd.ResumeLayout(False)
        Me.pnlEffectiveEnd.PerformLayout()
        Me.gbxStaggerScripts.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlCustomWake.ResumeLayout(False)
        Me.Panel43.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.pnlParameters.ResumeLayout(False)
        Me.pnlParameters.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tabOnce.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.tabMinute.ResumeLayout(False)
        Me.tabMinute.PerformLayout()
        Me.Panel37.ResumeLayout(False)
        Me.Panel37.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.Panel32.PerformLayout()
        Me.Panel33.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.Panel36.ResumeLayout(False)
        Me.tabHourly.ResumeLayout(False)
        Me.tabHourly.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        Me.Panel30.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.tabDaily.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.pnlDayDays.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.pnlDayDayList.ResumeLayout(False)
        Me.pnlDayFixedInterval.ResumeLayout(False)
        Me.pnlDayFixedInterval.PerformLayout()
        Me.tabWeekly.ResumeLayout(False)
        Me.Panel39.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.pnlWeekWeekList.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.pnlWeekDayList.ResumeLayout(False)
        Me.tabMonthly.ResumeLayout(False)
        Me.Panel42.ResumeLayout(False)
        Me.Panel42.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel38.ResumeLayout(False)
        Me.tabAdvanced.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.gbxTarget.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
