Partial Class frmGroup
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Dim ListViewItem101 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGroup))
        Me.UserGroupsContextMenu = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.GroupInfoGroupBox = New System.Windows.Forms.GroupBox()
        Me.chkMaster = New System.Windows.Forms.CheckBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cbxGroupType = New System.Windows.Forms.ComboBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbxAutoJoinSearch = New System.Windows.Forms.ComboBox()
        Me.chkLimitComputersToSearches = New System.Windows.Forms.CheckBox()
        Me.RunComputerJoinButton = New System.Windows.Forms.Button()
        Me.TemplatesGroupBox = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.bntApplyTemp = New System.Windows.Forms.Button()
        Me.btnEditTemp = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.PriorityComboBox = New System.Windows.Forms.ComboBox()
        Me.TemplatesNameLabel = New System.Windows.Forms.Label()
        Me.TemplatesPriorityLabel = New System.Windows.Forms.Label()
        Me.cbxTemplate = New System.Windows.Forms.ComboBox()
        Me.LinkingGroupBox = New System.Windows.Forms.GroupBox()
        Me.chkSync = New System.Windows.Forms.CheckBox()
        Me.cbxControl = New System.Windows.Forms.ComboBox()
        Me.rbLocations = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.rbClients = New System.Windows.Forms.RadioButton()
        Me.rbNone = New System.Windows.Forms.RadioButton()
        Me.TopTabControl = New System.Windows.Forms.TabControl()
        Me.tpgMain = New System.Windows.Forms.TabPage()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.MainTabOuterTableLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.AutoJoinSearchesGroupBox = New System.Windows.Forms.GroupBox()
        Me.AutoJoinSearchesTableLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkContactsJoinComputers = New System.Windows.Forms.CheckBox()
        Me.cbxAutoJoinContacts = New System.Windows.Forms.ComboBox()
        Me.AutoJoinSearchesContactsLabel = New System.Windows.Forms.Label()
        Me.RunContactJoinButton = New System.Windows.Forms.Button()
        Me.chkLimitContactsToSearches = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.AutoJoinSearchesNetworkDevicesLabel = New System.Windows.Forms.Label()
        Me.chkLimitNetworkDevicesToSearches = New System.Windows.Forms.CheckBox()
        Me.cbxAutoJoinNetworkDevices = New System.Windows.Forms.ComboBox()
        Me.RunNetworkDeviceJoinButton = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.AutoJoinSearchesComputersLabel = New System.Windows.Forms.Label()
        Me.MaintenanceWindowSelector = New MireVia.ucMaintenanceWindowSelector()
        Me.PermsEdit = New MireVia.PermissionsDetailEdit()
        Me.gbxNotes = New System.Windows.Forms.GroupBox()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.tpgComputers = New System.Windows.Forms.TabPage()
        Me.tcComputers = New System.Windows.Forms.TabControl()
        Me.tpgComputersMembers = New System.Windows.Forms.TabPage()
        Me.ComputersListView = New MireVia.LabListView()
        Me.tpgComputerScheduledScripts = New System.Windows.Forms.TabPage()
        Me.ComputersScheduledScripts = New MireVia.GroupScheduledScripts()
        Me.tpgComputersInternalMonitors = New System.Windows.Forms.TabPage()
        Me.InternalMonitorsSettingsPanel = New System.Windows.Forms.Panel()
        Me.gbxSettings = New System.Windows.Forms.GroupBox()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.InternalAlertTemplate = New MireVia.ucAlertTemplateSelector()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.ComboBoxTicketCategory = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.cbxEnabled = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.InternalMonitorsCancelButton = New System.Windows.Forms.Button()
        Me.lblSpacer_01 = New System.Windows.Forms.Label()
        Me.InternalMonitorsSaveButton = New System.Windows.Forms.Button()
        Me.lstInternalMon = New System.Windows.Forms.ListView()
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ComputerInternalMonitorsContextMenu = New System.Windows.Forms.ContextMenu()
        Me.EnableCompInternalMonitorMenuItem = New System.Windows.Forms.MenuItem()
        Me.DisableCompInternalMonitorMenuItem = New System.Windows.Forms.MenuItem()
        Me.MenuSeparatorItem = New System.Windows.Forms.MenuItem()
        Me.CompInternalMonitorEditSettingsMenuItem = New System.Windows.Forms.MenuItem()
        Me.Separator2MenuItem = New System.Windows.Forms.MenuItem()
        Me.tpgComputersRemoteMonitors = New System.Windows.Forms.TabPage()
        Me.RemoteMonitorsListView = New System.Windows.Forms.ListView()
        Me.ColumnHeader30 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ComputerRemoteMonitorsContextMenu = New System.Windows.Forms.ContextMenu()
        Me.CompRemoteMonitorDeleteMenuItem = New System.Windows.Forms.MenuItem()
        Me.CompRemoteMonitorDuplicateMenuItem = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.lblMultiSelect = New System.Windows.Forms.Label()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.cbxMonAlertScript = New System.Windows.Forms.ComboBox()
        Me.chkcbxMonAlertScript = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.cbxReportCategory = New System.Windows.Forms.ComboBox()
        Me.chkcbxReportCategory = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.PanelRemoteMonitorTicketCategory = New System.Windows.Forms.Panel()
        Me.ComboBoxRemoteMonitorTicketCategory = New System.Windows.Forms.ComboBox()
        Me.chkComboBoxRemoteMonitorTicketCategory = New System.Windows.Forms.CheckBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.cbxAlertStyle = New System.Windows.Forms.ComboBox()
        Me.chkcbxAlertStyle = New System.Windows.Forms.CheckBox()
        Me.lblAlertStyle = New System.Windows.Forms.Label()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.cbxMonSearch = New System.Windows.Forms.ComboBox()
        Me.chkcbxMonSearch = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.txtAgentName = New System.Windows.Forms.TextBox()
        Me.chktxtAgentName = New System.Windows.Forms.CheckBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.RemoteMonitorDetailsTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.lblComparor = New System.Windows.Forms.Label()
        Me.lblDataOUT = New System.Windows.Forms.Label()
        Me.lblWhat = New System.Windows.Forms.Label()
        Me.lblWhere = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cbxComparor = New System.Windows.Forms.ComboBox()
        Me.txtDataOUT = New System.Windows.Forms.TextBox()
        Me.txtWhat = New System.Windows.Forms.ComboBox()
        Me.txtWhere = New System.Windows.Forms.TextBox()
        Me.cbxCheckAction = New System.Windows.Forms.ComboBox()
        Me.lblDataIN = New System.Windows.Forms.Label()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.chkcbxCheckAction = New System.Windows.Forms.CheckBox()
        Me.chktxtDCValue = New System.Windows.Forms.CheckBox()
        Me.chktxtDataIN = New System.Windows.Forms.CheckBox()
        Me.chkcbxComparor = New System.Windows.Forms.CheckBox()
        Me.chktxtDataOUT = New System.Windows.Forms.CheckBox()
        Me.chktxtWhat = New System.Windows.Forms.CheckBox()
        Me.chktxtWhere = New System.Windows.Forms.CheckBox()
        Me.txtDataIN = New MireVia.ucComparerData()
        Me.txtInterval = New System.Windows.Forms.TextBox()
        Me.chktxtInterval = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtDCMax = New System.Windows.Forms.TextBox()
        Me.txtDCUnit = New System.Windows.Forms.TextBox()
        Me.txtDCValue = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.chkRemoteAlertTemplate = New System.Windows.Forms.CheckBox()
        Me.RemoteAlertTemplate = New MireVia.ucAlertTemplateSelector()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.txtAlertMessageFailure = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.txtSubjectFailure = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtAlertMessage = New System.Windows.Forms.TextBox()
        Me.lblAlertMessage = New System.Windows.Forms.Label()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.txtSubjectSuccess = New System.Windows.Forms.TextBox()
        Me.chktxtAlertMessage = New System.Windows.Forms.CheckBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.advancedOptionsBtn = New System.Windows.Forms.Button()
        Me.btnMonRefresh = New System.Windows.Forms.Button()
        Me.btnMonClear = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.btnMonAdd = New System.Windows.Forms.Button()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.cbxRMAlertTemplate = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cbxRMCheckType = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.tpgComputersPatches = New System.Windows.Forms.TabPage()
        Me.lstHotFixes = New MireVia.LabListView()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.lstHActions = New System.Windows.Forms.ListView()
        Me.ColumnHeader143 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader144 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader145 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader146 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader147 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader148 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.txtHFDescription = New System.Windows.Forms.TextBox()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.cbxApproved = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cbxHFSev = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cbxHFCat = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cbxHFOS = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.tpgNetworkDevices = New System.Windows.Forms.TabPage()
        Me.tcNetworkDevices = New System.Windows.Forms.TabControl()
        Me.tpgNetworkDevicesMembers = New System.Windows.Forms.TabPage()
        Me.NetworkDevicesListView = New MireVia.LabListView()
        Me.tpgNetworkDevicesScheduledScripts = New System.Windows.Forms.TabPage()
        Me.GroupNetDevScheduledScripts = New MireVia.GroupScheduledScripts()
        Me.tpgNetworkDevicesMonitors = New System.Windows.Forms.TabPage()
        Me.GroupDeviceMonitors = New MireVia.GroupDeviceMonitors()
        Me.tpgContacts = New System.Windows.Forms.TabPage()
        Me.tcContacts = New System.Windows.Forms.TabControl()
        Me.tpgContactsMembers = New System.Windows.Forms.TabPage()
        Me.ContactsListView = New MireVia.LabListView()
        Me.tpgContactsScheduledScripts = New System.Windows.Forms.TabPage()
        Me.GroupContactScheduledScripts = New MireVia.GroupScheduledScripts()
        Me.tpgInfo = New System.Windows.Forms.TabPage()
        Me.pnlExtraData = New System.Windows.Forms.Panel()
        Me.tpgStatus = New System.Windows.Forms.TabPage()
        Me.UcStatus1 = New MireVia.ucStatus()
        Me.tpgManagedServices = New System.Windows.Forms.TabPage()
        Me.GroupManagedServicesControl = New MireVia.GroupManagedServicesControl()
        Me.SchedScriptsContextMenu = New System.Windows.Forms.ContextMenu()
        Me.ScriptDeleteMenuItem = New System.Windows.Forms.MenuItem()
        Me.ScriptDuplicateMenuItem = New System.Windows.Forms.MenuItem()
        Me.SeparatorMenuItem3 = New System.Windows.Forms.MenuItem()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.GroupInfoGroupBox.SuspendLayout()
        Me.TemplatesGroupBox.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.LinkingGroupBox.SuspendLayout()
        Me.TopTabControl.SuspendLayout()
        Me.tpgMain.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.MainTabOuterTableLayout.SuspendLayout()
        Me.AutoJoinSearchesGroupBox.SuspendLayout()
        Me.AutoJoinSearchesTableLayout.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.gbxNotes.SuspendLayout()
        Me.tpgComputers.SuspendLayout()
        Me.tcComputers.SuspendLayout()
        Me.tpgComputersMembers.SuspendLayout()
        Me.tpgComputerScheduledScripts.SuspendLayout()
        Me.tpgComputersInternalMonitors.SuspendLayout()
        Me.InternalMonitorsSettingsPanel.SuspendLayout()
        Me.gbxSettings.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.tpgComputersRemoteMonitors.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.PanelRemoteMonitorTicketCategory.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.RemoteMonitorDetailsTableLayoutPanel.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.tpgComputersPatches.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.tpgNetworkDevices.SuspendLayout()
        Me.tcNetworkDevices.SuspendLayout()
        Me.tpgNetworkDevicesMembers.SuspendLayout()
        Me.tpgNetworkDevicesScheduledScripts.SuspendLayout()
        Me.tpgNetworkDevicesMonitors.SuspendLayout()
        Me.tpgContacts.SuspendLayout()
        Me.tcContacts.SuspendLayout()
        Me.tpgContactsMembers.SuspendLayout()
        Me.tpgContactsScheduledScripts.SuspendLayout()
        Me.tpgInfo.SuspendLayout()
        Me.tpgStatus.SuspendLayout()
        Me.tpgManagedServices.SuspendLayout()
        Me.SuspendLayout()
        '
        'UserGroupsContextMenu
        '
        Me.UserGroupsContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem3, Me.MenuItem2})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Add"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "Rename"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "-"
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnExport.Location = New System.Drawing.Point(678, 88)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(75, 21)
        Me.btnExport.TabIndex = 1
        Me.btnExport.Text = "Export"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(759, 88)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 21)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        '
        'GroupInfoGroupBox
        '
        Me.GroupInfoGroupBox.Controls.Add(Me.chkMaster)
        Me.GroupInfoGroupBox.Controls.Add(Me.Label32)
        Me.GroupInfoGroupBox.Controls.Add(Me.cbxGroupType)
        Me.GroupInfoGroupBox.Controls.Add(Me.txtName)
        Me.GroupInfoGroupBox.Controls.Add(Me.Label1)
        Me.GroupInfoGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupInfoGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupInfoGroupBox.Location = New System.Drawing.Point(3, 3)
        Me.GroupInfoGroupBox.Name = "GroupInfoGroupBox"
        Me.GroupInfoGroupBox.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupInfoGroupBox.Size = New System.Drawing.Size(409, 109)
        Me.GroupInfoGroupBox.TabIndex = 5
        Me.GroupInfoGroupBox.TabStop = False
        Me.GroupInfoGroupBox.Text = "Group Information"
        '
        'chkMaster
        '
        Me.chkMaster.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMaster.AutoSize = True
        Me.chkMaster.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaster.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMaster.Location = New System.Drawing.Point(304, 76)
        Me.chkMaster.Name = "chkMaster"
        Me.chkMaster.Size = New System.Drawing.Size(97, 18)
        Me.chkMaster.TabIndex = 1
        Me.chkMaster.Text = "Master Group"
        Me.chkMaster.ThreeState = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(8, 59)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(31, 13)
        Me.Label32.TabIndex = 2
        Me.Label32.Text = "Type"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxGroupType
        '
        Me.cbxGroupType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxGroupType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxGroupType.Items.AddRange(New Object() {"Original", "Permissions", "Exclusions", "Patching", "Organizational", "Monitoring", "Automation", "Template"})
        Me.cbxGroupType.Location = New System.Drawing.Point(8, 75)
        Me.cbxGroupType.Name = "cbxGroupType"
        Me.cbxGroupType.Size = New System.Drawing.Size(286, 21)
        Me.cbxGroupType.TabIndex = 3
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(8, 35)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(393, 21)
        Me.txtName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxAutoJoinSearch
        '
        Me.cbxAutoJoinSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxAutoJoinSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAutoJoinSearch.Location = New System.Drawing.Point(3, 18)
        Me.cbxAutoJoinSearch.Name = "cbxAutoJoinSearch"
        Me.cbxAutoJoinSearch.Size = New System.Drawing.Size(400, 21)
        Me.cbxAutoJoinSearch.TabIndex = 1
        '
        'chkLimitComputersToSearches
        '
        Me.chkLimitComputersToSearches.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLimitComputersToSearches.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLimitComputersToSearches.Location = New System.Drawing.Point(3, 45)
        Me.chkLimitComputersToSearches.Name = "chkLimitComputersToSearches"
        Me.chkLimitComputersToSearches.Size = New System.Drawing.Size(103, 21)
        Me.chkLimitComputersToSearches.TabIndex = 3
        Me.chkLimitComputersToSearches.Text = "Limit to Search"
        '
        'RunComputerJoinButton
        '
        Me.RunComputerJoinButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RunComputerJoinButton.AutoSize = True
        Me.RunComputerJoinButton.Enabled = False
        Me.RunComputerJoinButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RunComputerJoinButton.Location = New System.Drawing.Point(299, 44)
        Me.RunComputerJoinButton.Name = "RunComputerJoinButton"
        Me.RunComputerJoinButton.Size = New System.Drawing.Size(104, 22)
        Me.RunComputerJoinButton.TabIndex = 2
        Me.RunComputerJoinButton.Text = "Preview / Run ..."
        '
        'TemplatesGroupBox
        '
        Me.TemplatesGroupBox.Controls.Add(Me.FlowLayoutPanel1)
        Me.TemplatesGroupBox.Controls.Add(Me.PriorityComboBox)
        Me.TemplatesGroupBox.Controls.Add(Me.TemplatesNameLabel)
        Me.TemplatesGroupBox.Controls.Add(Me.TemplatesPriorityLabel)
        Me.TemplatesGroupBox.Controls.Add(Me.cbxTemplate)
        Me.TemplatesGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TemplatesGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TemplatesGroupBox.Location = New System.Drawing.Point(3, 118)
        Me.TemplatesGroupBox.Name = "TemplatesGroupBox"
        Me.TemplatesGroupBox.Padding = New System.Windows.Forms.Padding(5)
        Me.TemplatesGroupBox.Size = New System.Drawing.Size(409, 118)
        Me.TemplatesGroupBox.TabIndex = 6
        Me.TemplatesGroupBox.TabStop = False
        Me.TemplatesGroupBox.Text = "Template"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.bntApplyTemp)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnEditTemp)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnNew)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(8, 62)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(397, 30)
        Me.FlowLayoutPanel1.TabIndex = 12
        '
        'bntApplyTemp
        '
        Me.bntApplyTemp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bntApplyTemp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bntApplyTemp.Location = New System.Drawing.Point(319, 3)
        Me.bntApplyTemp.Name = "bntApplyTemp"
        Me.bntApplyTemp.Size = New System.Drawing.Size(75, 21)
        Me.bntApplyTemp.TabIndex = 2
        Me.bntApplyTemp.Text = "Apply"
        Me.bntApplyTemp.Visible = False
        '
        'btnEditTemp
        '
        Me.btnEditTemp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditTemp.Enabled = False
        Me.btnEditTemp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnEditTemp.Location = New System.Drawing.Point(238, 3)
        Me.btnEditTemp.Name = "btnEditTemp"
        Me.btnEditTemp.Size = New System.Drawing.Size(75, 21)
        Me.btnEditTemp.TabIndex = 1
        Me.btnEditTemp.Text = "Edit"
        '
        'btnNew
        '
        Me.btnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNew.Location = New System.Drawing.Point(157, 3)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(75, 21)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "New"
        '
        'PriorityComboBox
        '
        Me.PriorityComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PriorityComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PriorityComboBox.FormattingEnabled = True
        Me.PriorityComboBox.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.PriorityComboBox.Location = New System.Drawing.Point(341, 35)
        Me.PriorityComboBox.Name = "PriorityComboBox"
        Me.PriorityComboBox.Size = New System.Drawing.Size(60, 21)
        Me.PriorityComboBox.TabIndex = 11
        '
        'TemplatesNameLabel
        '
        Me.TemplatesNameLabel.AutoSize = True
        Me.TemplatesNameLabel.Location = New System.Drawing.Point(8, 19)
        Me.TemplatesNameLabel.Name = "TemplatesNameLabel"
        Me.TemplatesNameLabel.Size = New System.Drawing.Size(34, 13)
        Me.TemplatesNameLabel.TabIndex = 1
        Me.TemplatesNameLabel.Text = "Name"
        '
        'TemplatesPriorityLabel
        '
        Me.TemplatesPriorityLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TemplatesPriorityLabel.AutoSize = True
        Me.TemplatesPriorityLabel.Location = New System.Drawing.Point(338, 15)
        Me.TemplatesPriorityLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.TemplatesPriorityLabel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.TemplatesPriorityLabel.Name = "TemplatesPriorityLabel"
        Me.TemplatesPriorityLabel.Size = New System.Drawing.Size(41, 21)
        Me.TemplatesPriorityLabel.TabIndex = 10
        Me.TemplatesPriorityLabel.Text = "Priority"
        Me.TemplatesPriorityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxTemplate
        '
        Me.cbxTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTemplate.Items.AddRange(New Object() {"Non Defined"})
        Me.cbxTemplate.Location = New System.Drawing.Point(8, 35)
        Me.cbxTemplate.Name = "cbxTemplate"
        Me.cbxTemplate.Size = New System.Drawing.Size(324, 21)
        Me.cbxTemplate.TabIndex = 0
        '
        'LinkingGroupBox
        '
        Me.MainTabOuterTableLayout.SetColumnSpan(Me.LinkingGroupBox, 2)
        Me.LinkingGroupBox.Controls.Add(Me.chkSync)
        Me.LinkingGroupBox.Controls.Add(Me.cbxControl)
        Me.LinkingGroupBox.Controls.Add(Me.rbLocations)
        Me.LinkingGroupBox.Controls.Add(Me.Label9)
        Me.LinkingGroupBox.Controls.Add(Me.rbClients)
        Me.LinkingGroupBox.Controls.Add(Me.rbNone)
        Me.LinkingGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LinkingGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LinkingGroupBox.Location = New System.Drawing.Point(3, 242)
        Me.LinkingGroupBox.Name = "LinkingGroupBox"
        Me.LinkingGroupBox.Padding = New System.Windows.Forms.Padding(5)
        Me.LinkingGroupBox.Size = New System.Drawing.Size(834, 71)
        Me.LinkingGroupBox.TabIndex = 7
        Me.LinkingGroupBox.TabStop = False
        Me.LinkingGroupBox.Text = "Linking"
        '
        'chkSync
        '
        Me.chkSync.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSync.AutoSize = True
        Me.chkSync.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSync.Location = New System.Drawing.Point(682, 17)
        Me.chkSync.Name = "chkSync"
        Me.chkSync.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkSync.Size = New System.Drawing.Size(141, 18)
        Me.chkSync.TabIndex = 3
        Me.chkSync.Text = "Synchronize this group"
        '
        'cbxControl
        '
        Me.cbxControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxControl.Location = New System.Drawing.Point(8, 41)
        Me.cbxControl.Name = "cbxControl"
        Me.cbxControl.Size = New System.Drawing.Size(815, 21)
        Me.cbxControl.TabIndex = 1
        '
        'rbLocations
        '
        Me.rbLocations.AutoSize = True
        Me.rbLocations.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbLocations.Location = New System.Drawing.Point(237, 17)
        Me.rbLocations.Name = "rbLocations"
        Me.rbLocations.Size = New System.Drawing.Size(71, 18)
        Me.rbLocations.TabIndex = 2
        Me.rbLocations.Text = "Location"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Selection"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbClients
        '
        Me.rbClients.AutoSize = True
        Me.rbClients.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbClients.Location = New System.Drawing.Point(173, 17)
        Me.rbClients.Name = "rbClients"
        Me.rbClients.Size = New System.Drawing.Size(58, 18)
        Me.rbClients.TabIndex = 1
        Me.rbClients.Text = "Client"
        '
        'rbNone
        '
        Me.rbNone.AutoSize = True
        Me.rbNone.Checked = True
        Me.rbNone.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbNone.Location = New System.Drawing.Point(119, 17)
        Me.rbNone.Name = "rbNone"
        Me.rbNone.Size = New System.Drawing.Size(56, 18)
        Me.rbNone.TabIndex = 0
        Me.rbNone.TabStop = True
        Me.rbNone.Text = "None"
        '
        'TopTabControl
        '
        Me.TopTabControl.Controls.Add(Me.tpgMain)
        Me.TopTabControl.Controls.Add(Me.tpgComputers)
        Me.TopTabControl.Controls.Add(Me.tpgNetworkDevices)
        Me.TopTabControl.Controls.Add(Me.tpgContacts)
        Me.TopTabControl.Controls.Add(Me.tpgInfo)
        Me.TopTabControl.Controls.Add(Me.tpgStatus)
        Me.TopTabControl.Controls.Add(Me.tpgManagedServices)
        Me.TopTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopTabControl.Location = New System.Drawing.Point(0, 0)
        Me.TopTabControl.Name = "TopTabControl"
        Me.TopTabControl.SelectedIndex = 0
        Me.TopTabControl.Size = New System.Drawing.Size(852, 796)
        Me.TopTabControl.TabIndex = 0
        '
        'tpgMain
        '
        Me.tpgMain.BackColor = System.Drawing.SystemColors.Control
        Me.tpgMain.Controls.Add(Me.SplitContainer2)
        Me.tpgMain.Location = New System.Drawing.Point(4, 22)
        Me.tpgMain.Name = "tpgMain"
        Me.tpgMain.Padding = New System.Windows.Forms.Padding(2, 4, 2, 2)
        Me.tpgMain.Size = New System.Drawing.Size(844, 770)
        Me.tpgMain.TabIndex = 0
        Me.tpgMain.Text = "Main"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(2, 4)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.MainTabOuterTableLayout)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.gbxNotes)
        Me.SplitContainer2.Size = New System.Drawing.Size(840, 764)
        Me.SplitContainer2.SplitterDistance = 645
        Me.SplitContainer2.TabIndex = 14
        '
        'MainTabOuterTableLayout
        '
        Me.MainTabOuterTableLayout.ColumnCount = 2
        Me.MainTabOuterTableLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 49.51807!))
        Me.MainTabOuterTableLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.48193!))
        Me.MainTabOuterTableLayout.Controls.Add(Me.GroupInfoGroupBox, 0, 0)
        Me.MainTabOuterTableLayout.Controls.Add(Me.TemplatesGroupBox, 0, 1)
        Me.MainTabOuterTableLayout.Controls.Add(Me.AutoJoinSearchesGroupBox, 1, 0)
        Me.MainTabOuterTableLayout.Controls.Add(Me.MaintenanceWindowSelector, 0, 3)
        Me.MainTabOuterTableLayout.Controls.Add(Me.LinkingGroupBox, 0, 2)
        Me.MainTabOuterTableLayout.Controls.Add(Me.PermsEdit, 0, 4)
        Me.MainTabOuterTableLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabOuterTableLayout.Location = New System.Drawing.Point(0, 0)
        Me.MainTabOuterTableLayout.Name = "MainTabOuterTableLayout"
        Me.MainTabOuterTableLayout.RowCount = 5
        Me.MainTabOuterTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.3432!))
        Me.MainTabOuterTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.55451!))
        Me.MainTabOuterTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.36339!))
        Me.MainTabOuterTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.786!))
        Me.MainTabOuterTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.95559!))
        Me.MainTabOuterTableLayout.Size = New System.Drawing.Size(840, 645)
        Me.MainTabOuterTableLayout.TabIndex = 13
        '
        'AutoJoinSearchesGroupBox
        '
        Me.AutoJoinSearchesGroupBox.Controls.Add(Me.AutoJoinSearchesTableLayout)
        Me.AutoJoinSearchesGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AutoJoinSearchesGroupBox.Location = New System.Drawing.Point(418, 3)
        Me.AutoJoinSearchesGroupBox.Name = "AutoJoinSearchesGroupBox"
        Me.AutoJoinSearchesGroupBox.Padding = New System.Windows.Forms.Padding(5)
        Me.MainTabOuterTableLayout.SetRowSpan(Me.AutoJoinSearchesGroupBox, 2)
        Me.AutoJoinSearchesGroupBox.Size = New System.Drawing.Size(419, 233)
        Me.AutoJoinSearchesGroupBox.TabIndex = 12
        Me.AutoJoinSearchesGroupBox.TabStop = False
        Me.AutoJoinSearchesGroupBox.Text = "Auto Join Searches"
        '
        'AutoJoinSearchesTableLayout
        '
        Me.AutoJoinSearchesTableLayout.ColumnCount = 1
        Me.AutoJoinSearchesTableLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.AutoJoinSearchesTableLayout.Controls.Add(Me.Panel3, 0, 2)
        Me.AutoJoinSearchesTableLayout.Controls.Add(Me.Panel2, 0, 1)
        Me.AutoJoinSearchesTableLayout.Controls.Add(Me.Panel1, 0, 0)
        Me.AutoJoinSearchesTableLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AutoJoinSearchesTableLayout.Location = New System.Drawing.Point(5, 19)
        Me.AutoJoinSearchesTableLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.AutoJoinSearchesTableLayout.Name = "AutoJoinSearchesTableLayout"
        Me.AutoJoinSearchesTableLayout.RowCount = 3
        Me.AutoJoinSearchesTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.AutoJoinSearchesTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.AutoJoinSearchesTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.AutoJoinSearchesTableLayout.Size = New System.Drawing.Size(409, 209)
        Me.AutoJoinSearchesTableLayout.TabIndex = 12
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkContactsJoinComputers)
        Me.Panel3.Controls.Add(Me.cbxAutoJoinContacts)
        Me.Panel3.Controls.Add(Me.AutoJoinSearchesContactsLabel)
        Me.Panel3.Controls.Add(Me.RunContactJoinButton)
        Me.Panel3.Controls.Add(Me.chkLimitContactsToSearches)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 138)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(409, 71)
        Me.Panel3.TabIndex = 2
        '
        'chkContactsJoinComputers
        '
        Me.chkContactsJoinComputers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkContactsJoinComputers.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkContactsJoinComputers.Location = New System.Drawing.Point(112, 47)
        Me.chkContactsJoinComputers.Name = "chkContactsJoinComputers"
        Me.chkContactsJoinComputers.Size = New System.Drawing.Size(103, 21)
        Me.chkContactsJoinComputers.TabIndex = 12
        Me.chkContactsJoinComputers.Text = "Join Computers"
        '
        'cbxAutoJoinContacts
        '
        Me.cbxAutoJoinContacts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxAutoJoinContacts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAutoJoinContacts.FormattingEnabled = True
        Me.cbxAutoJoinContacts.Location = New System.Drawing.Point(3, 20)
        Me.cbxAutoJoinContacts.Name = "cbxAutoJoinContacts"
        Me.cbxAutoJoinContacts.Size = New System.Drawing.Size(400, 21)
        Me.cbxAutoJoinContacts.TabIndex = 8
        '
        'AutoJoinSearchesContactsLabel
        '
        Me.AutoJoinSearchesContactsLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoJoinSearchesContactsLabel.AutoSize = True
        Me.AutoJoinSearchesContactsLabel.Location = New System.Drawing.Point(0, 4)
        Me.AutoJoinSearchesContactsLabel.Name = "AutoJoinSearchesContactsLabel"
        Me.AutoJoinSearchesContactsLabel.Size = New System.Drawing.Size(50, 13)
        Me.AutoJoinSearchesContactsLabel.TabIndex = 9
        Me.AutoJoinSearchesContactsLabel.Text = "Contacts"
        '
        'RunContactJoinButton
        '
        Me.RunContactJoinButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RunContactJoinButton.AutoSize = True
        Me.RunContactJoinButton.Enabled = False
        Me.RunContactJoinButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RunContactJoinButton.Location = New System.Drawing.Point(299, 46)
        Me.RunContactJoinButton.Name = "RunContactJoinButton"
        Me.RunContactJoinButton.Size = New System.Drawing.Size(104, 22)
        Me.RunContactJoinButton.TabIndex = 11
        Me.RunContactJoinButton.Text = "Preview / Run ..."
        '
        'chkLimitContactsToSearches
        '
        Me.chkLimitContactsToSearches.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLimitContactsToSearches.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLimitContactsToSearches.Location = New System.Drawing.Point(3, 47)
        Me.chkLimitContactsToSearches.Name = "chkLimitContactsToSearches"
        Me.chkLimitContactsToSearches.Size = New System.Drawing.Size(103, 21)
        Me.chkLimitContactsToSearches.TabIndex = 10
        Me.chkLimitContactsToSearches.Text = "Limit to Search"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.AutoJoinSearchesNetworkDevicesLabel)
        Me.Panel2.Controls.Add(Me.chkLimitNetworkDevicesToSearches)
        Me.Panel2.Controls.Add(Me.cbxAutoJoinNetworkDevices)
        Me.Panel2.Controls.Add(Me.RunNetworkDeviceJoinButton)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 69)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(409, 69)
        Me.Panel2.TabIndex = 1
        '
        'AutoJoinSearchesNetworkDevicesLabel
        '
        Me.AutoJoinSearchesNetworkDevicesLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoJoinSearchesNetworkDevicesLabel.AutoSize = True
        Me.AutoJoinSearchesNetworkDevicesLabel.Location = New System.Drawing.Point(0, 2)
        Me.AutoJoinSearchesNetworkDevicesLabel.Name = "AutoJoinSearchesNetworkDevicesLabel"
        Me.AutoJoinSearchesNetworkDevicesLabel.Size = New System.Drawing.Size(87, 13)
        Me.AutoJoinSearchesNetworkDevicesLabel.TabIndex = 5
        Me.AutoJoinSearchesNetworkDevicesLabel.Text = "Network Devices"
        '
        'chkLimitNetworkDevicesToSearches
        '
        Me.chkLimitNetworkDevicesToSearches.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLimitNetworkDevicesToSearches.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLimitNetworkDevicesToSearches.Location = New System.Drawing.Point(3, 45)
        Me.chkLimitNetworkDevicesToSearches.Name = "chkLimitNetworkDevicesToSearches"
        Me.chkLimitNetworkDevicesToSearches.Size = New System.Drawing.Size(103, 21)
        Me.chkLimitNetworkDevicesToSearches.TabIndex = 6
        Me.chkLimitNetworkDevicesToSearches.Text = "Limit to Search"
        '
        'cbxAutoJoinNetworkDevices
        '
        Me.cbxAutoJoinNetworkDevices.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxAutoJoinNetworkDevices.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAutoJoinNetworkDevices.FormattingEnabled = True
        Me.cbxAutoJoinNetworkDevices.Location = New System.Drawing.Point(3, 18)
        Me.cbxAutoJoinNetworkDevices.Name = "cbxAutoJoinNetworkDevices"
        Me.cbxAutoJoinNetworkDevices.Size = New System.Drawing.Size(400, 21)
        Me.cbxAutoJoinNetworkDevices.TabIndex = 4
        '
        'RunNetworkDeviceJoinButton
        '
        Me.RunNetworkDeviceJoinButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RunNetworkDeviceJoinButton.AutoSize = True
        Me.RunNetworkDeviceJoinButton.Enabled = False
        Me.RunNetworkDeviceJoinButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RunNetworkDeviceJoinButton.Location = New System.Drawing.Point(299, 44)
        Me.RunNetworkDeviceJoinButton.Name = "RunNetworkDeviceJoinButton"
        Me.RunNetworkDeviceJoinButton.Size = New System.Drawing.Size(104, 22)
        Me.RunNetworkDeviceJoinButton.TabIndex = 7
        Me.RunNetworkDeviceJoinButton.Text = "Preview / Run ..."
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.AutoJoinSearchesComputersLabel)
        Me.Panel1.Controls.Add(Me.chkLimitComputersToSearches)
        Me.Panel1.Controls.Add(Me.RunComputerJoinButton)
        Me.Panel1.Controls.Add(Me.cbxAutoJoinSearch)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(409, 69)
        Me.Panel1.TabIndex = 0
        '
        'AutoJoinSearchesComputersLabel
        '
        Me.AutoJoinSearchesComputersLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoJoinSearchesComputersLabel.AutoSize = True
        Me.AutoJoinSearchesComputersLabel.Location = New System.Drawing.Point(0, 2)
        Me.AutoJoinSearchesComputersLabel.Name = "AutoJoinSearchesComputersLabel"
        Me.AutoJoinSearchesComputersLabel.Size = New System.Drawing.Size(59, 13)
        Me.AutoJoinSearchesComputersLabel.TabIndex = 0
        Me.AutoJoinSearchesComputersLabel.Text = "Computers"
        '
        'MaintenanceWindowSelector
        '
        Me.MaintenanceWindowSelector.AlignComments = System.Drawing.ContentAlignment.TopRight
        Me.MainTabOuterTableLayout.SetColumnSpan(Me.MaintenanceWindowSelector, 2)
        Me.MaintenanceWindowSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MaintenanceWindowSelector.Location = New System.Drawing.Point(3, 319)
        Me.MaintenanceWindowSelector.Name = "MaintenanceWindowSelector"
        Me.MaintenanceWindowSelector.Size = New System.Drawing.Size(834, 89)
        Me.MaintenanceWindowSelector.TabIndex = 11
        Me.MaintenanceWindowSelector.WindowID = 0
        '
        'PermsEdit
        '
        Me.MainTabOuterTableLayout.SetColumnSpan(Me.PermsEdit, 2)
        Me.PermsEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PermsEdit.Location = New System.Drawing.Point(3, 414)
        Me.PermsEdit.Name = "PermsEdit"
        Me.PermsEdit.Padding = New System.Windows.Forms.Padding(3)
        Me.PermsEdit.Size = New System.Drawing.Size(834, 228)
        Me.PermsEdit.TabIndex = 13
        '
        'gbxNotes
        '
        Me.gbxNotes.BackColor = System.Drawing.SystemColors.Control
        Me.gbxNotes.Controls.Add(Me.btnExport)
        Me.gbxNotes.Controls.Add(Me.txtNotes)
        Me.gbxNotes.Controls.Add(Me.btnSave)
        Me.gbxNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxNotes.Location = New System.Drawing.Point(0, 0)
        Me.gbxNotes.Name = "gbxNotes"
        Me.gbxNotes.Size = New System.Drawing.Size(840, 115)
        Me.gbxNotes.TabIndex = 10
        Me.gbxNotes.TabStop = False
        Me.gbxNotes.Text = "Notes"
        '
        'txtNotes
        '
        Me.txtNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotes.Location = New System.Drawing.Point(6, 20)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(828, 62)
        Me.txtNotes.TabIndex = 9
        '
        'tpgComputers
        '
        Me.tpgComputers.Controls.Add(Me.tcComputers)
        Me.tpgComputers.Location = New System.Drawing.Point(4, 22)
        Me.tpgComputers.Name = "tpgComputers"
        Me.tpgComputers.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgComputers.Size = New System.Drawing.Size(192, 74)
        Me.tpgComputers.TabIndex = 9
        Me.tpgComputers.Text = "Computers"
        Me.tpgComputers.UseVisualStyleBackColor = True
        '
        'tcComputers
        '
        Me.tcComputers.Controls.Add(Me.tpgComputersMembers)
        Me.tcComputers.Controls.Add(Me.tpgComputerScheduledScripts)
        Me.tcComputers.Controls.Add(Me.tpgComputersInternalMonitors)
        Me.tcComputers.Controls.Add(Me.tpgComputersRemoteMonitors)
        Me.tcComputers.Controls.Add(Me.tpgComputersPatches)
        Me.tcComputers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcComputers.Location = New System.Drawing.Point(3, 3)
        Me.tcComputers.Name = "tcComputers"
        Me.tcComputers.SelectedIndex = 0
        Me.tcComputers.Size = New System.Drawing.Size(186, 68)
        Me.tcComputers.TabIndex = 0
        '
        'tpgComputersMembers
        '
        Me.tpgComputersMembers.Controls.Add(Me.ComputersListView)
        Me.tpgComputersMembers.Location = New System.Drawing.Point(4, 22)
        Me.tpgComputersMembers.Name = "tpgComputersMembers"
        Me.tpgComputersMembers.Size = New System.Drawing.Size(178, 42)
        Me.tpgComputersMembers.TabIndex = 5
        Me.tpgComputersMembers.Text = "Members List"
        Me.tpgComputersMembers.UseVisualStyleBackColor = True
        '
        'ComputersListView
        '
        Me.ComputersListView.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.ComputersListView.AutoRefresh = False
        Me.ComputersListView.AutoRefreshTime = -1
        Me.ComputersListView.ClientList = Nothing
        Me.ComputersListView.ColumnList = Nothing
        Me.ComputersListView.ComputersList = Nothing
        Me.ComputersListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComputersListView.FieldList = Nothing
        Me.ComputersListView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComputersListView.GroupField = ""
        Me.ComputersListView.HiddenList = Nothing
        Me.ComputersListView.IDColumn = ""
        Me.ComputersListView.ImageList = Nothing
        Me.ComputersListView.LabListName = "LabListView"
        Me.ComputersListView.ListTag = Nothing
        Me.ComputersListView.Location = New System.Drawing.Point(0, 0)
        Me.ComputersListView.LocationsList = Nothing
        Me.ComputersListView.Name = "ComputersListView"
        Me.ComputersListView.objDB = Nothing
        Me.ComputersListView.PageNumber = 1
        Me.ComputersListView.PageSize = 30
        Me.ComputersListView.SettingsName = "Generic1"
        Me.ComputersListView.ShowFilterMenu = True
        Me.ComputersListView.ShowOptionsMenu = True
        Me.ComputersListView.Size = New System.Drawing.Size(178, 42)
        Me.ComputersListView.SortField = ""
        Me.ComputersListView.SortOrder = 1
        Me.ComputersListView.SQLBody = ""
        Me.ComputersListView.SQLWhere = ""
        Me.ComputersListView.TabIndex = 0
        Me.ComputersListView.UsersList = Nothing
        '
        'tpgComputerScheduledScripts
        '
        Me.tpgComputerScheduledScripts.Controls.Add(Me.ComputersScheduledScripts)
        Me.tpgComputerScheduledScripts.Location = New System.Drawing.Point(4, 22)
        Me.tpgComputerScheduledScripts.Name = "tpgComputerScheduledScripts"
        Me.tpgComputerScheduledScripts.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgComputerScheduledScripts.Size = New System.Drawing.Size(830, 738)
        Me.tpgComputerScheduledScripts.TabIndex = 4
        Me.tpgComputerScheduledScripts.Text = "Scheduled Scripts"
        Me.tpgComputerScheduledScripts.UseVisualStyleBackColor = True
        '
        'ComputersScheduledScripts
        '
        Me.ComputersScheduledScripts.BackColor = System.Drawing.SystemColors.Control
        Me.ComputersScheduledScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComputersScheduledScripts.Location = New System.Drawing.Point(3, 3)
        Me.ComputersScheduledScripts.Name = "ComputersScheduledScripts"
        Me.ComputersScheduledScripts.ScriptType = MireVia.GroupScheduledScripts.ScriptTypes.Computer
        Me.ComputersScheduledScripts.Size = New System.Drawing.Size(824, 732)
        Me.ComputersScheduledScripts.TabIndex = 0
        '
        'tpgComputersInternalMonitors
        '
        Me.tpgComputersInternalMonitors.Controls.Add(Me.InternalMonitorsSettingsPanel)
        Me.tpgComputersInternalMonitors.Controls.Add(Me.lstInternalMon)
        Me.tpgComputersInternalMonitors.Location = New System.Drawing.Point(4, 22)
        Me.tpgComputersInternalMonitors.Name = "tpgComputersInternalMonitors"
        Me.tpgComputersInternalMonitors.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgComputersInternalMonitors.Size = New System.Drawing.Size(830, 738)
        Me.tpgComputersInternalMonitors.TabIndex = 1
        Me.tpgComputersInternalMonitors.Text = "Internal Monitors"
        Me.tpgComputersInternalMonitors.UseVisualStyleBackColor = True
        '
        'InternalMonitorsSettingsPanel
        '
        Me.InternalMonitorsSettingsPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.InternalMonitorsSettingsPanel.Controls.Add(Me.gbxSettings)
        Me.InternalMonitorsSettingsPanel.Location = New System.Drawing.Point(127, 96)
        Me.InternalMonitorsSettingsPanel.Name = "InternalMonitorsSettingsPanel"
        Me.InternalMonitorsSettingsPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.InternalMonitorsSettingsPanel.Size = New System.Drawing.Size(472, 207)
        Me.InternalMonitorsSettingsPanel.TabIndex = 7
        Me.InternalMonitorsSettingsPanel.Visible = False
        '
        'gbxSettings
        '
        Me.gbxSettings.Controls.Add(Me.Panel23)
        Me.gbxSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxSettings.Location = New System.Drawing.Point(3, 3)
        Me.gbxSettings.Name = "gbxSettings"
        Me.gbxSettings.Size = New System.Drawing.Size(462, 197)
        Me.gbxSettings.TabIndex = 6
        Me.gbxSettings.TabStop = False
        Me.gbxSettings.Text = "Monitor Settings"
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.InternalAlertTemplate)
        Me.Panel23.Controls.Add(Me.Panel30)
        Me.Panel23.Controls.Add(Me.Panel26)
        Me.Panel23.Controls.Add(Me.Panel35)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel23.Location = New System.Drawing.Point(3, 17)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(456, 177)
        Me.Panel23.TabIndex = 5
        '
        'InternalAlertTemplate
        '
        Me.InternalAlertTemplate.AlertTemplateID = 0
        Me.InternalAlertTemplate.AlignComment = System.Drawing.ContentAlignment.TopRight
        Me.InternalAlertTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InternalAlertTemplate.Location = New System.Drawing.Point(0, 25)
        Me.InternalAlertTemplate.Name = "InternalAlertTemplate"
        Me.InternalAlertTemplate.Size = New System.Drawing.Size(456, 102)
        Me.InternalAlertTemplate.TabIndex = 9
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.ComboBoxTicketCategory)
        Me.Panel30.Controls.Add(Me.Label43)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel30.Location = New System.Drawing.Point(0, 127)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel30.Size = New System.Drawing.Size(456, 25)
        Me.Panel30.TabIndex = 10
        '
        'ComboBoxTicketCategory
        '
        Me.ComboBoxTicketCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxTicketCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTicketCategory.FormattingEnabled = True
        Me.ComboBoxTicketCategory.Items.AddRange(New Object() {"Disabled", "Enabled"})
        Me.ComboBoxTicketCategory.Location = New System.Drawing.Point(161, 2)
        Me.ComboBoxTicketCategory.Name = "ComboBoxTicketCategory"
        Me.ComboBoxTicketCategory.Size = New System.Drawing.Size(293, 21)
        Me.ComboBoxTicketCategory.TabIndex = 2
        '
        'Label43
        '
        Me.Label43.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label43.Location = New System.Drawing.Point(2, 2)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(159, 21)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "Ticket Category"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.cbxEnabled)
        Me.Panel26.Controls.Add(Me.Label37)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 0)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel26.Size = New System.Drawing.Size(456, 25)
        Me.Panel26.TabIndex = 7
        '
        'cbxEnabled
        '
        Me.cbxEnabled.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxEnabled.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxEnabled.FormattingEnabled = True
        Me.cbxEnabled.Items.AddRange(New Object() {"Disabled", "Enabled"})
        Me.cbxEnabled.Location = New System.Drawing.Point(161, 2)
        Me.cbxEnabled.Name = "cbxEnabled"
        Me.cbxEnabled.Size = New System.Drawing.Size(293, 21)
        Me.cbxEnabled.TabIndex = 2
        '
        'Label37
        '
        Me.Label37.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label37.Location = New System.Drawing.Point(2, 2)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(159, 21)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Enabled"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.InternalMonitorsCancelButton)
        Me.Panel35.Controls.Add(Me.lblSpacer_01)
        Me.Panel35.Controls.Add(Me.InternalMonitorsSaveButton)
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel35.Location = New System.Drawing.Point(0, 152)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel35.Size = New System.Drawing.Size(456, 25)
        Me.Panel35.TabIndex = 8
        '
        'InternalMonitorsCancelButton
        '
        Me.InternalMonitorsCancelButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.InternalMonitorsCancelButton.Location = New System.Drawing.Point(299, 2)
        Me.InternalMonitorsCancelButton.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.InternalMonitorsCancelButton.Name = "InternalMonitorsCancelButton"
        Me.InternalMonitorsCancelButton.Size = New System.Drawing.Size(75, 21)
        Me.InternalMonitorsCancelButton.TabIndex = 1
        Me.InternalMonitorsCancelButton.Text = "Cancel"
        Me.InternalMonitorsCancelButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.InternalMonitorsCancelButton.UseVisualStyleBackColor = True
        '
        'lblSpacer_01
        '
        Me.lblSpacer_01.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSpacer_01.Location = New System.Drawing.Point(374, 2)
        Me.lblSpacer_01.Name = "lblSpacer_01"
        Me.lblSpacer_01.Size = New System.Drawing.Size(5, 21)
        Me.lblSpacer_01.TabIndex = 2
        '
        'InternalMonitorsSaveButton
        '
        Me.InternalMonitorsSaveButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.InternalMonitorsSaveButton.Location = New System.Drawing.Point(379, 2)
        Me.InternalMonitorsSaveButton.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.InternalMonitorsSaveButton.Name = "InternalMonitorsSaveButton"
        Me.InternalMonitorsSaveButton.Size = New System.Drawing.Size(75, 21)
        Me.InternalMonitorsSaveButton.TabIndex = 0
        Me.InternalMonitorsSaveButton.Text = "Save"
        Me.InternalMonitorsSaveButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.InternalMonitorsSaveButton.UseVisualStyleBackColor = True
        '
        'lstInternalMon
        '
        Me.lstInternalMon.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader10, Me.ColumnHeader19})
        Me.lstInternalMon.ContextMenu = Me.ComputerInternalMonitorsContextMenu
        Me.lstInternalMon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstInternalMon.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstInternalMon.FullRowSelect = True
        Me.lstInternalMon.GridLines = True
        Me.lstInternalMon.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem101})
        Me.lstInternalMon.Location = New System.Drawing.Point(3, 3)
        Me.lstInternalMon.Name = "lstInternalMon"
        Me.lstInternalMon.ShowGroups = False
        Me.lstInternalMon.Size = New System.Drawing.Size(824, 732)
        Me.lstInternalMon.TabIndex = 1
        Me.lstInternalMon.UseCompatibleStateImageBehavior = False
        Me.lstInternalMon.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Monitor Name"
        Me.ColumnHeader14.Width = 115
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Enabled"
        Me.ColumnHeader15.Width = 62
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Alert Template"
        Me.ColumnHeader16.Width = 120
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Template Comment"
        Me.ColumnHeader10.Width = 181
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Ticket Category"
        Me.ColumnHeader19.Width = 103
        '
        'ComputerInternalMonitorsContextMenu
        '
        Me.ComputerInternalMonitorsContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.EnableCompInternalMonitorMenuItem, Me.DisableCompInternalMonitorMenuItem, Me.MenuSeparatorItem, Me.CompInternalMonitorEditSettingsMenuItem, Me.Separator2MenuItem})
        '
        'EnableCompInternalMonitorMenuItem
        '
        Me.EnableCompInternalMonitorMenuItem.Index = 0
        Me.EnableCompInternalMonitorMenuItem.Text = "Enable"
        '
        'DisableCompInternalMonitorMenuItem
        '
        Me.DisableCompInternalMonitorMenuItem.Index = 1
        Me.DisableCompInternalMonitorMenuItem.Text = "Disable"
        '
        'MenuSeparatorItem
        '
        Me.MenuSeparatorItem.Index = 2
        Me.MenuSeparatorItem.Text = "-"
        '
        'CompInternalMonitorEditSettingsMenuItem
        '
        Me.CompInternalMonitorEditSettingsMenuItem.Index = 3
        Me.CompInternalMonitorEditSettingsMenuItem.Text = "Edit Settings"
        '
        'Separator2MenuItem
        '
        Me.Separator2MenuItem.Index = 4
        Me.Separator2MenuItem.Text = "-"
        '
        'tpgComputersRemoteMonitors
        '
        Me.tpgComputersRemoteMonitors.Controls.Add(Me.RemoteMonitorsListView)
        Me.tpgComputersRemoteMonitors.Controls.Add(Me.GroupBox9)
        Me.tpgComputersRemoteMonitors.Controls.Add(Me.Panel24)
        Me.tpgComputersRemoteMonitors.Location = New System.Drawing.Point(4, 22)
        Me.tpgComputersRemoteMonitors.Name = "tpgComputersRemoteMonitors"
        Me.tpgComputersRemoteMonitors.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgComputersRemoteMonitors.Size = New System.Drawing.Size(830, 738)
        Me.tpgComputersRemoteMonitors.TabIndex = 2
        Me.tpgComputersRemoteMonitors.Text = "Remote Monitors"
        Me.tpgComputersRemoteMonitors.UseVisualStyleBackColor = True
        '
        'RemoteMonitorsListView
        '
        Me.RemoteMonitorsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader30, Me.ColumnHeader9, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader21, Me.ColumnHeader3, Me.ColumnHeader13, Me.ColumnHeader20, Me.ColumnHeader23})
        Me.RemoteMonitorsListView.ContextMenu = Me.ComputerRemoteMonitorsContextMenu
        Me.RemoteMonitorsListView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RemoteMonitorsListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RemoteMonitorsListView.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RemoteMonitorsListView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RemoteMonitorsListView.FullRowSelect = True
        Me.RemoteMonitorsListView.GridLines = True
        Me.RemoteMonitorsListView.HideSelection = False
        Me.RemoteMonitorsListView.Location = New System.Drawing.Point(3, 483)
        Me.RemoteMonitorsListView.Name = "RemoteMonitorsListView"
        Me.RemoteMonitorsListView.Size = New System.Drawing.Size(824, 227)
        Me.RemoteMonitorsListView.TabIndex = 1
        Me.RemoteMonitorsListView.Tag = "1"
        Me.RemoteMonitorsListView.UseCompatibleStateImageBehavior = False
        Me.RemoteMonitorsListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Name"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Check Type"
        Me.ColumnHeader9.Width = 90
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Host"
        Me.ColumnHeader17.Width = 117
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Service"
        Me.ColumnHeader18.Width = 56
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Interval"
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Limit To"
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "Alert Template"
        Me.ColumnHeader21.Width = 106
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Alert Script"
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Monitors Installed"
        Me.ColumnHeader13.Width = 123
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Ticket Category"
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "Report Category"
        '
        'ComputerRemoteMonitorsContextMenu
        '
        Me.ComputerRemoteMonitorsContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CompRemoteMonitorDeleteMenuItem, Me.CompRemoteMonitorDuplicateMenuItem, Me.MenuItem6})
        '
        'CompRemoteMonitorDeleteMenuItem
        '
        Me.CompRemoteMonitorDeleteMenuItem.Index = 0
        Me.CompRemoteMonitorDeleteMenuItem.Text = "Delete"
        '
        'CompRemoteMonitorDuplicateMenuItem
        '
        Me.CompRemoteMonitorDuplicateMenuItem.Index = 1
        Me.CompRemoteMonitorDuplicateMenuItem.Text = "Duplicate"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 2
        Me.MenuItem6.Text = "-"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.SplitContainer1)
        Me.GroupBox9.Controls.Add(Me.Panel21)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox9.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(824, 480)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Remote Monitor Settings"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 17)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabControl2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.chkRemoteAlertTemplate)
        Me.SplitContainer1.Panel2.Controls.Add(Me.RemoteAlertTemplate)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel33)
        Me.SplitContainer1.Size = New System.Drawing.Size(818, 429)
        Me.SplitContainer1.SplitterDistance = 512
        Me.SplitContainer1.TabIndex = 4
        '
        'TabControl2
        '
        Me.TabControl2.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl2.Controls.Add(Me.TabPage1)
        Me.TabControl2.Controls.Add(Me.TabPage2)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Multiline = True
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.Padding = New System.Drawing.Point(0, 0)
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(512, 429)
        Me.TabControl2.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl2.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Panel38)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(504, 400)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.lblMultiSelect)
        Me.Panel38.Controls.Add(Me.Panel29)
        Me.Panel38.Controls.Add(Me.Panel27)
        Me.Panel38.Controls.Add(Me.PanelRemoteMonitorTicketCategory)
        Me.Panel38.Controls.Add(Me.Panel32)
        Me.Panel38.Controls.Add(Me.Panel37)
        Me.Panel38.Controls.Add(Me.Panel22)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel38.Location = New System.Drawing.Point(3, 3)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(498, 394)
        Me.Panel38.TabIndex = 0
        '
        'lblMultiSelect
        '
        Me.lblMultiSelect.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMultiSelect.Location = New System.Drawing.Point(28, 154)
        Me.lblMultiSelect.Name = "lblMultiSelect"
        Me.lblMultiSelect.Size = New System.Drawing.Size(249, 51)
        Me.lblMultiSelect.TabIndex = 5
        Me.lblMultiSelect.Text = "Multiple selections only save checked fields all unchecked items will retain thei" & _
    "r previous value."
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.cbxMonAlertScript)
        Me.Panel29.Controls.Add(Me.chkcbxMonAlertScript)
        Me.Panel29.Controls.Add(Me.Label3)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(0, 110)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(498, 22)
        Me.Panel29.TabIndex = 5
        '
        'cbxMonAlertScript
        '
        Me.cbxMonAlertScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxMonAlertScript.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMonAlertScript.DropDownWidth = 300
        Me.cbxMonAlertScript.Location = New System.Drawing.Point(102, 0)
        Me.cbxMonAlertScript.Name = "cbxMonAlertScript"
        Me.cbxMonAlertScript.Size = New System.Drawing.Size(379, 21)
        Me.cbxMonAlertScript.TabIndex = 0
        '
        'chkcbxMonAlertScript
        '
        Me.chkcbxMonAlertScript.AutoSize = True
        Me.chkcbxMonAlertScript.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkcbxMonAlertScript.Location = New System.Drawing.Point(481, 0)
        Me.chkcbxMonAlertScript.Name = "chkcbxMonAlertScript"
        Me.chkcbxMonAlertScript.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chkcbxMonAlertScript.Size = New System.Drawing.Size(17, 22)
        Me.chkcbxMonAlertScript.TabIndex = 1
        Me.chkcbxMonAlertScript.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 22)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Script To Run"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.cbxReportCategory)
        Me.Panel27.Controls.Add(Me.chkcbxReportCategory)
        Me.Panel27.Controls.Add(Me.Label21)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 88)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(498, 22)
        Me.Panel27.TabIndex = 4
        '
        'cbxReportCategory
        '
        Me.cbxReportCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxReportCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxReportCategory.DropDownWidth = 300
        Me.cbxReportCategory.FormattingEnabled = True
        Me.cbxReportCategory.Location = New System.Drawing.Point(102, 0)
        Me.cbxReportCategory.Name = "cbxReportCategory"
        Me.cbxReportCategory.Size = New System.Drawing.Size(379, 21)
        Me.cbxReportCategory.TabIndex = 0
        '
        'chkcbxReportCategory
        '
        Me.chkcbxReportCategory.AutoSize = True
        Me.chkcbxReportCategory.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkcbxReportCategory.Location = New System.Drawing.Point(481, 0)
        Me.chkcbxReportCategory.Name = "chkcbxReportCategory"
        Me.chkcbxReportCategory.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chkcbxReportCategory.Size = New System.Drawing.Size(17, 22)
        Me.chkcbxReportCategory.TabIndex = 1
        Me.chkcbxReportCategory.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(102, 22)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Report Category"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelRemoteMonitorTicketCategory
        '
        Me.PanelRemoteMonitorTicketCategory.Controls.Add(Me.ComboBoxRemoteMonitorTicketCategory)
        Me.PanelRemoteMonitorTicketCategory.Controls.Add(Me.chkComboBoxRemoteMonitorTicketCategory)
        Me.PanelRemoteMonitorTicketCategory.Controls.Add(Me.Label44)
        Me.PanelRemoteMonitorTicketCategory.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelRemoteMonitorTicketCategory.Location = New System.Drawing.Point(0, 66)
        Me.PanelRemoteMonitorTicketCategory.Name = "PanelRemoteMonitorTicketCategory"
        Me.PanelRemoteMonitorTicketCategory.Size = New System.Drawing.Size(498, 22)
        Me.PanelRemoteMonitorTicketCategory.TabIndex = 3
        '
        'ComboBoxRemoteMonitorTicketCategory
        '
        Me.ComboBoxRemoteMonitorTicketCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxRemoteMonitorTicketCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRemoteMonitorTicketCategory.DropDownWidth = 300
        Me.ComboBoxRemoteMonitorTicketCategory.FormattingEnabled = True
        Me.ComboBoxRemoteMonitorTicketCategory.Location = New System.Drawing.Point(102, 0)
        Me.ComboBoxRemoteMonitorTicketCategory.Name = "ComboBoxRemoteMonitorTicketCategory"
        Me.ComboBoxRemoteMonitorTicketCategory.Size = New System.Drawing.Size(379, 21)
        Me.ComboBoxRemoteMonitorTicketCategory.TabIndex = 0
        '
        'chkComboBoxRemoteMonitorTicketCategory
        '
        Me.chkComboBoxRemoteMonitorTicketCategory.AutoSize = True
        Me.chkComboBoxRemoteMonitorTicketCategory.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkComboBoxRemoteMonitorTicketCategory.Location = New System.Drawing.Point(481, 0)
        Me.chkComboBoxRemoteMonitorTicketCategory.Name = "chkComboBoxRemoteMonitorTicketCategory"
        Me.chkComboBoxRemoteMonitorTicketCategory.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chkComboBoxRemoteMonitorTicketCategory.Size = New System.Drawing.Size(17, 22)
        Me.chkComboBoxRemoteMonitorTicketCategory.TabIndex = 1
        Me.chkComboBoxRemoteMonitorTicketCategory.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label44.Location = New System.Drawing.Point(0, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(102, 22)
        Me.Label44.TabIndex = 0
        Me.Label44.Text = "Ticket Category"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.cbxAlertStyle)
        Me.Panel32.Controls.Add(Me.chkcbxAlertStyle)
        Me.Panel32.Controls.Add(Me.lblAlertStyle)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(0, 44)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(498, 22)
        Me.Panel32.TabIndex = 2
        '
        'cbxAlertStyle
        '
        Me.cbxAlertStyle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAlertStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAlertStyle.FormattingEnabled = True
        Me.cbxAlertStyle.Location = New System.Drawing.Point(102, 0)
        Me.cbxAlertStyle.Name = "cbxAlertStyle"
        Me.cbxAlertStyle.Size = New System.Drawing.Size(379, 21)
        Me.cbxAlertStyle.TabIndex = 0
        '
        'chkcbxAlertStyle
        '
        Me.chkcbxAlertStyle.AutoSize = True
        Me.chkcbxAlertStyle.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkcbxAlertStyle.Location = New System.Drawing.Point(481, 0)
        Me.chkcbxAlertStyle.Name = "chkcbxAlertStyle"
        Me.chkcbxAlertStyle.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chkcbxAlertStyle.Size = New System.Drawing.Size(17, 22)
        Me.chkcbxAlertStyle.TabIndex = 1
        Me.chkcbxAlertStyle.UseVisualStyleBackColor = True
        '
        'lblAlertStyle
        '
        Me.lblAlertStyle.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAlertStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlertStyle.Location = New System.Drawing.Point(0, 0)
        Me.lblAlertStyle.Name = "lblAlertStyle"
        Me.lblAlertStyle.Size = New System.Drawing.Size(102, 22)
        Me.lblAlertStyle.TabIndex = 0
        Me.lblAlertStyle.Text = "Alert Style"
        Me.lblAlertStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.cbxMonSearch)
        Me.Panel37.Controls.Add(Me.chkcbxMonSearch)
        Me.Panel37.Controls.Add(Me.Label27)
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel37.Location = New System.Drawing.Point(0, 22)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(498, 22)
        Me.Panel37.TabIndex = 1
        '
        'cbxMonSearch
        '
        Me.cbxMonSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxMonSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMonSearch.DropDownWidth = 300
        Me.cbxMonSearch.Location = New System.Drawing.Point(102, 0)
        Me.cbxMonSearch.Name = "cbxMonSearch"
        Me.cbxMonSearch.Size = New System.Drawing.Size(379, 21)
        Me.cbxMonSearch.TabIndex = 0
        '
        'chkcbxMonSearch
        '
        Me.chkcbxMonSearch.AutoSize = True
        Me.chkcbxMonSearch.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkcbxMonSearch.Location = New System.Drawing.Point(481, 0)
        Me.chkcbxMonSearch.Name = "chkcbxMonSearch"
        Me.chkcbxMonSearch.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chkcbxMonSearch.Size = New System.Drawing.Size(17, 22)
        Me.chkcbxMonSearch.TabIndex = 1
        Me.chkcbxMonSearch.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label27.Location = New System.Drawing.Point(0, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(102, 22)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Limit to"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.txtAgentName)
        Me.Panel22.Controls.Add(Me.chktxtAgentName)
        Me.Panel22.Controls.Add(Me.lblName)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 0)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(498, 22)
        Me.Panel22.TabIndex = 0
        '
        'txtAgentName
        '
        Me.txtAgentName.BackColor = System.Drawing.SystemColors.Window
        Me.txtAgentName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAgentName.Location = New System.Drawing.Point(102, 0)
        Me.txtAgentName.Name = "txtAgentName"
        Me.txtAgentName.Size = New System.Drawing.Size(379, 21)
        Me.txtAgentName.TabIndex = 0
        '
        'chktxtAgentName
        '
        Me.chktxtAgentName.AutoSize = True
        Me.chktxtAgentName.Dock = System.Windows.Forms.DockStyle.Right
        Me.chktxtAgentName.Location = New System.Drawing.Point(481, 0)
        Me.chktxtAgentName.Name = "chktxtAgentName"
        Me.chktxtAgentName.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chktxtAgentName.Size = New System.Drawing.Size(17, 22)
        Me.chktxtAgentName.TabIndex = 1
        Me.chktxtAgentName.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblName.Location = New System.Drawing.Point(0, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(102, 22)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Monitor Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.RemoteMonitorDetailsTableLayoutPanel)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(504, 400)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Details"
        '
        'RemoteMonitorDetailsTableLayoutPanel
        '
        Me.RemoteMonitorDetailsTableLayoutPanel.ColumnCount = 3
        Me.RemoteMonitorDetailsTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.RemoteMonitorDetailsTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RemoteMonitorDetailsTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.lblComparor, 0, 4)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.lblDataOUT, 0, 3)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.lblWhat, 0, 2)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.lblWhere, 0, 1)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.Label31, 0, 0)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.cbxComparor, 1, 4)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.txtDataOUT, 1, 3)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.txtWhat, 1, 2)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.txtWhere, 1, 1)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.cbxCheckAction, 1, 0)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.lblDataIN, 0, 6)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.lblInterval, 0, 5)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.chkcbxCheckAction, 2, 0)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.chktxtDCValue, 2, 7)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.chktxtDataIN, 2, 6)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.chkcbxComparor, 2, 4)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.chktxtDataOUT, 2, 3)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.chktxtWhat, 2, 2)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.chktxtWhere, 2, 1)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.txtDataIN, 1, 6)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.txtInterval, 1, 5)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.chktxtInterval, 2, 5)
        Me.RemoteMonitorDetailsTableLayoutPanel.Controls.Add(Me.GroupBox7, 0, 7)
        Me.RemoteMonitorDetailsTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RemoteMonitorDetailsTableLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.RemoteMonitorDetailsTableLayoutPanel.Name = "RemoteMonitorDetailsTableLayoutPanel"
        Me.RemoteMonitorDetailsTableLayoutPanel.RowCount = 8
        Me.RemoteMonitorDetailsTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RemoteMonitorDetailsTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RemoteMonitorDetailsTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RemoteMonitorDetailsTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RemoteMonitorDetailsTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RemoteMonitorDetailsTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RemoteMonitorDetailsTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RemoteMonitorDetailsTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RemoteMonitorDetailsTableLayoutPanel.Size = New System.Drawing.Size(498, 394)
        Me.RemoteMonitorDetailsTableLayoutPanel.TabIndex = 7
        '
        'lblComparor
        '
        Me.lblComparor.AutoSize = True
        Me.lblComparor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblComparor.Location = New System.Drawing.Point(3, 108)
        Me.lblComparor.Name = "lblComparor"
        Me.lblComparor.Size = New System.Drawing.Size(81, 27)
        Me.lblComparor.TabIndex = 2
        Me.lblComparor.Text = "Condition"
        Me.lblComparor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDataOUT
        '
        Me.lblDataOUT.AutoSize = True
        Me.lblDataOUT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDataOUT.Location = New System.Drawing.Point(3, 81)
        Me.lblDataOUT.Name = "lblDataOUT"
        Me.lblDataOUT.Size = New System.Drawing.Size(81, 27)
        Me.lblDataOUT.TabIndex = 2
        Me.lblDataOUT.Text = "Data to Send"
        Me.lblDataOUT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWhat
        '
        Me.lblWhat.AutoSize = True
        Me.lblWhat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWhat.Location = New System.Drawing.Point(3, 54)
        Me.lblWhat.Name = "lblWhat"
        Me.lblWhat.Size = New System.Drawing.Size(81, 27)
        Me.lblWhat.TabIndex = 4
        Me.lblWhat.Text = "Port"
        Me.lblWhat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWhere
        '
        Me.lblWhere.AutoSize = True
        Me.lblWhere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWhere.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWhere.Location = New System.Drawing.Point(3, 27)
        Me.lblWhere.Name = "lblWhere"
        Me.lblWhere.Size = New System.Drawing.Size(81, 27)
        Me.lblWhere.TabIndex = 0
        Me.lblWhere.Text = "Server Address"
        Me.lblWhere.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label31.Location = New System.Drawing.Point(3, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(81, 27)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Check Action"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxComparor
        '
        Me.cbxComparor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxComparor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxComparor.Location = New System.Drawing.Point(90, 111)
        Me.cbxComparor.Name = "cbxComparor"
        Me.cbxComparor.Size = New System.Drawing.Size(382, 21)
        Me.cbxComparor.TabIndex = 0
        '
        'txtDataOUT
        '
        Me.txtDataOUT.BackColor = System.Drawing.Color.White
        Me.txtDataOUT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDataOUT.Location = New System.Drawing.Point(90, 84)
        Me.txtDataOUT.Name = "txtDataOUT"
        Me.txtDataOUT.Size = New System.Drawing.Size(382, 21)
        Me.txtDataOUT.TabIndex = 0
        '
        'txtWhat
        '
        Me.txtWhat.BackColor = System.Drawing.Color.White
        Me.txtWhat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWhat.Items.AddRange(New Object() {"21", "23", "25", "51", "80", "110", "119", "143", "1433", "1645"})
        Me.txtWhat.Location = New System.Drawing.Point(90, 57)
        Me.txtWhat.Name = "txtWhat"
        Me.txtWhat.Size = New System.Drawing.Size(382, 21)
        Me.txtWhat.TabIndex = 0
        '
        'txtWhere
        '
        Me.txtWhere.BackColor = System.Drawing.Color.White
        Me.txtWhere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWhere.Location = New System.Drawing.Point(90, 30)
        Me.txtWhere.Name = "txtWhere"
        Me.txtWhere.Size = New System.Drawing.Size(382, 21)
        Me.txtWhere.TabIndex = 0
        '
        'cbxCheckAction
        '
        Me.cbxCheckAction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxCheckAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCheckAction.Location = New System.Drawing.Point(90, 3)
        Me.cbxCheckAction.Name = "cbxCheckAction"
        Me.cbxCheckAction.Size = New System.Drawing.Size(382, 21)
        Me.cbxCheckAction.TabIndex = 0
        '
        'lblDataIN
        '
        Me.lblDataIN.AutoSize = True
        Me.lblDataIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDataIN.Location = New System.Drawing.Point(3, 162)
        Me.lblDataIN.Name = "lblDataIN"
        Me.lblDataIN.Size = New System.Drawing.Size(81, 103)
        Me.lblDataIN.TabIndex = 4
        Me.lblDataIN.Text = "Result"
        Me.lblDataIN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInterval.Location = New System.Drawing.Point(3, 135)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(81, 27)
        Me.lblInterval.TabIndex = 2
        Me.lblInterval.Text = "Interval"
        Me.lblInterval.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkcbxCheckAction
        '
        Me.chkcbxCheckAction.AutoSize = True
        Me.chkcbxCheckAction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkcbxCheckAction.Location = New System.Drawing.Point(478, 3)
        Me.chkcbxCheckAction.Name = "chkcbxCheckAction"
        Me.chkcbxCheckAction.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chkcbxCheckAction.Size = New System.Drawing.Size(17, 21)
        Me.chkcbxCheckAction.TabIndex = 1
        Me.chkcbxCheckAction.UseVisualStyleBackColor = True
        '
        'chktxtDCValue
        '
        Me.chktxtDCValue.AutoSize = True
        Me.chktxtDCValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chktxtDCValue.Location = New System.Drawing.Point(478, 268)
        Me.chktxtDCValue.Name = "chktxtDCValue"
        Me.chktxtDCValue.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chktxtDCValue.Size = New System.Drawing.Size(17, 131)
        Me.chktxtDCValue.TabIndex = 19
        Me.chktxtDCValue.UseVisualStyleBackColor = True
        '
        'chktxtDataIN
        '
        Me.chktxtDataIN.AutoSize = True
        Me.chktxtDataIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chktxtDataIN.Location = New System.Drawing.Point(478, 165)
        Me.chktxtDataIN.Name = "chktxtDataIN"
        Me.chktxtDataIN.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chktxtDataIN.Size = New System.Drawing.Size(17, 97)
        Me.chktxtDataIN.TabIndex = 1
        Me.chktxtDataIN.UseVisualStyleBackColor = True
        '
        'chkcbxComparor
        '
        Me.chkcbxComparor.AutoSize = True
        Me.chkcbxComparor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkcbxComparor.Location = New System.Drawing.Point(478, 111)
        Me.chkcbxComparor.Name = "chkcbxComparor"
        Me.chkcbxComparor.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chkcbxComparor.Size = New System.Drawing.Size(17, 21)
        Me.chkcbxComparor.TabIndex = 1
        Me.chkcbxComparor.UseVisualStyleBackColor = True
        '
        'chktxtDataOUT
        '
        Me.chktxtDataOUT.AutoSize = True
        Me.chktxtDataOUT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chktxtDataOUT.Location = New System.Drawing.Point(478, 84)
        Me.chktxtDataOUT.Name = "chktxtDataOUT"
        Me.chktxtDataOUT.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chktxtDataOUT.Size = New System.Drawing.Size(17, 21)
        Me.chktxtDataOUT.TabIndex = 1
        Me.chktxtDataOUT.UseVisualStyleBackColor = True
        '
        'chktxtWhat
        '
        Me.chktxtWhat.AutoSize = True
        Me.chktxtWhat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chktxtWhat.Location = New System.Drawing.Point(478, 57)
        Me.chktxtWhat.Name = "chktxtWhat"
        Me.chktxtWhat.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chktxtWhat.Size = New System.Drawing.Size(17, 21)
        Me.chktxtWhat.TabIndex = 1
        Me.chktxtWhat.UseVisualStyleBackColor = True
        '
        'chktxtWhere
        '
        Me.chktxtWhere.AutoSize = True
        Me.chktxtWhere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chktxtWhere.Location = New System.Drawing.Point(478, 30)
        Me.chktxtWhere.Name = "chktxtWhere"
        Me.chktxtWhere.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chktxtWhere.Size = New System.Drawing.Size(17, 21)
        Me.chktxtWhere.TabIndex = 1
        Me.chktxtWhere.UseVisualStyleBackColor = True
        '
        'txtDataIN
        '
        Me.txtDataIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDataIN.Location = New System.Drawing.Point(90, 165)
        Me.txtDataIN.Name = "txtDataIN"
        Me.txtDataIN.ReadOnly = False
        Me.txtDataIN.Size = New System.Drawing.Size(382, 97)
        Me.txtDataIN.TabIndex = 0
        '
        'txtInterval
        '
        Me.txtInterval.BackColor = System.Drawing.Color.White
        Me.txtInterval.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtInterval.Location = New System.Drawing.Point(90, 138)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(382, 21)
        Me.txtInterval.TabIndex = 0
        '
        'chktxtInterval
        '
        Me.chktxtInterval.AutoSize = True
        Me.chktxtInterval.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chktxtInterval.Location = New System.Drawing.Point(478, 138)
        Me.chktxtInterval.Name = "chktxtInterval"
        Me.chktxtInterval.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chktxtInterval.Size = New System.Drawing.Size(17, 21)
        Me.chktxtInterval.TabIndex = 1
        Me.chktxtInterval.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.RemoteMonitorDetailsTableLayoutPanel.SetColumnSpan(Me.GroupBox7, 2)
        Me.GroupBox7.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox7.Location = New System.Drawing.Point(3, 268)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.GroupBox7.Size = New System.Drawing.Size(469, 131)
        Me.GroupBox7.TabIndex = 7
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Data Collector"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.txtDCMax, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDCUnit, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDCValue, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label18, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label17, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 15)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(463, 115)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'txtDCMax
        '
        Me.txtDCMax.AcceptsReturn = True
        Me.txtDCMax.BackColor = System.Drawing.Color.White
        Me.txtDCMax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDCMax.Location = New System.Drawing.Point(97, 79)
        Me.txtDCMax.Name = "txtDCMax"
        Me.txtDCMax.Size = New System.Drawing.Size(363, 21)
        Me.txtDCMax.TabIndex = 0
        '
        'txtDCUnit
        '
        Me.txtDCUnit.BackColor = System.Drawing.Color.White
        Me.txtDCUnit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDCUnit.Location = New System.Drawing.Point(97, 41)
        Me.txtDCUnit.Name = "txtDCUnit"
        Me.txtDCUnit.Size = New System.Drawing.Size(363, 21)
        Me.txtDCUnit.TabIndex = 0
        '
        'txtDCValue
        '
        Me.txtDCValue.BackColor = System.Drawing.Color.White
        Me.txtDCValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDCValue.Location = New System.Drawing.Point(97, 3)
        Me.txtDCValue.Name = "txtDCValue"
        Me.txtDCValue.Size = New System.Drawing.Size(363, 21)
        Me.txtDCValue.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 7)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 31)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Value Name"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(3, 83)
        Me.Label18.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(88, 32)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "Max Value"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(3, 45)
        Me.Label17.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(88, 31)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Unit Name"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkRemoteAlertTemplate
        '
        Me.chkRemoteAlertTemplate.AutoSize = True
        Me.chkRemoteAlertTemplate.Location = New System.Drawing.Point(138, 23)
        Me.chkRemoteAlertTemplate.Name = "chkRemoteAlertTemplate"
        Me.chkRemoteAlertTemplate.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chkRemoteAlertTemplate.Size = New System.Drawing.Size(17, 14)
        Me.chkRemoteAlertTemplate.TabIndex = 6
        Me.chkRemoteAlertTemplate.UseVisualStyleBackColor = True
        '
        'RemoteAlertTemplate
        '
        Me.RemoteAlertTemplate.AlertTemplateID = 0
        Me.RemoteAlertTemplate.AlignComment = System.Drawing.ContentAlignment.TopRight
        Me.RemoteAlertTemplate.Dock = System.Windows.Forms.DockStyle.Top
        Me.RemoteAlertTemplate.Location = New System.Drawing.Point(0, 0)
        Me.RemoteAlertTemplate.Name = "RemoteAlertTemplate"
        Me.RemoteAlertTemplate.Size = New System.Drawing.Size(302, 86)
        Me.RemoteAlertTemplate.TabIndex = 0
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.txtAlertMessageFailure)
        Me.Panel33.Controls.Add(Me.Label45)
        Me.Panel33.Controls.Add(Me.Panel34)
        Me.Panel33.Controls.Add(Me.txtAlertMessage)
        Me.Panel33.Controls.Add(Me.lblAlertMessage)
        Me.Panel33.Controls.Add(Me.Panel36)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel33.Location = New System.Drawing.Point(0, 248)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel33.Size = New System.Drawing.Size(302, 181)
        Me.Panel33.TabIndex = 0
        '
        'txtAlertMessageFailure
        '
        Me.txtAlertMessageFailure.BackColor = System.Drawing.SystemColors.Window
        Me.txtAlertMessageFailure.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtAlertMessageFailure.Location = New System.Drawing.Point(2, 129)
        Me.txtAlertMessageFailure.Multiline = True
        Me.txtAlertMessageFailure.Name = "txtAlertMessageFailure"
        Me.txtAlertMessageFailure.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAlertMessageFailure.Size = New System.Drawing.Size(298, 44)
        Me.txtAlertMessageFailure.TabIndex = 3
        '
        'Label45
        '
        Me.Label45.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label45.Location = New System.Drawing.Point(2, 109)
        Me.Label45.Name = "Label45"
        Me.Label45.Padding = New System.Windows.Forms.Padding(2)
        Me.Label45.Size = New System.Drawing.Size(298, 20)
        Me.Label45.TabIndex = 4
        Me.Label45.Text = "Alert Message on Failure"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.txtSubjectFailure)
        Me.Panel34.Controls.Add(Me.Label46)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(2, 85)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel34.Size = New System.Drawing.Size(298, 24)
        Me.Panel34.TabIndex = 2
        '
        'txtSubjectFailure
        '
        Me.txtSubjectFailure.BackColor = System.Drawing.Color.White
        Me.txtSubjectFailure.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubjectFailure.Location = New System.Drawing.Point(187, 2)
        Me.txtSubjectFailure.Name = "txtSubjectFailure"
        Me.txtSubjectFailure.Size = New System.Drawing.Size(111, 21)
        Me.txtSubjectFailure.TabIndex = 16
        '
        'Label46
        '
        Me.Label46.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label46.Location = New System.Drawing.Point(0, 2)
        Me.Label46.Name = "Label46"
        Me.Label46.Padding = New System.Windows.Forms.Padding(2)
        Me.Label46.Size = New System.Drawing.Size(187, 20)
        Me.Label46.TabIndex = 17
        Me.Label46.Text = "Alert Message Subject on Failure:"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAlertMessage
        '
        Me.txtAlertMessage.BackColor = System.Drawing.SystemColors.Window
        Me.txtAlertMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtAlertMessage.Location = New System.Drawing.Point(2, 47)
        Me.txtAlertMessage.Multiline = True
        Me.txtAlertMessage.Name = "txtAlertMessage"
        Me.txtAlertMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAlertMessage.Size = New System.Drawing.Size(298, 38)
        Me.txtAlertMessage.TabIndex = 1
        '
        'lblAlertMessage
        '
        Me.lblAlertMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAlertMessage.Location = New System.Drawing.Point(2, 27)
        Me.lblAlertMessage.Name = "lblAlertMessage"
        Me.lblAlertMessage.Padding = New System.Windows.Forms.Padding(2)
        Me.lblAlertMessage.Size = New System.Drawing.Size(298, 20)
        Me.lblAlertMessage.TabIndex = 1
        Me.lblAlertMessage.Text = "Alert Message on Success"
        Me.lblAlertMessage.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.txtSubjectSuccess)
        Me.Panel36.Controls.Add(Me.chktxtAlertMessage)
        Me.Panel36.Controls.Add(Me.Label47)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(2, 2)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel36.Size = New System.Drawing.Size(298, 25)
        Me.Panel36.TabIndex = 0
        '
        'txtSubjectSuccess
        '
        Me.txtSubjectSuccess.BackColor = System.Drawing.Color.White
        Me.txtSubjectSuccess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubjectSuccess.Location = New System.Drawing.Point(189, 2)
        Me.txtSubjectSuccess.Name = "txtSubjectSuccess"
        Me.txtSubjectSuccess.Size = New System.Drawing.Size(90, 21)
        Me.txtSubjectSuccess.TabIndex = 16
        '
        'chktxtAlertMessage
        '
        Me.chktxtAlertMessage.AutoSize = True
        Me.chktxtAlertMessage.Dock = System.Windows.Forms.DockStyle.Right
        Me.chktxtAlertMessage.Location = New System.Drawing.Point(279, 2)
        Me.chktxtAlertMessage.Name = "chktxtAlertMessage"
        Me.chktxtAlertMessage.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chktxtAlertMessage.Size = New System.Drawing.Size(17, 21)
        Me.chktxtAlertMessage.TabIndex = 18
        Me.chktxtAlertMessage.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label47.Location = New System.Drawing.Point(2, 2)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(187, 21)
        Me.Label47.TabIndex = 17
        Me.Label47.Text = "Alert Message Subject on Success:"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.advancedOptionsBtn)
        Me.Panel21.Controls.Add(Me.btnMonRefresh)
        Me.Panel21.Controls.Add(Me.btnMonClear)
        Me.Panel21.Controls.Add(Me.Label35)
        Me.Panel21.Controls.Add(Me.btnMonAdd)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel21.Location = New System.Drawing.Point(3, 446)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel21.Size = New System.Drawing.Size(818, 31)
        Me.Panel21.TabIndex = 0
        '
        'advancedOptionsBtn
        '
        Me.advancedOptionsBtn.Dock = System.Windows.Forms.DockStyle.Right
        Me.advancedOptionsBtn.Enabled = False
        Me.advancedOptionsBtn.Location = New System.Drawing.Point(542, 2)
        Me.advancedOptionsBtn.Name = "advancedOptionsBtn"
        Me.advancedOptionsBtn.Size = New System.Drawing.Size(112, 27)
        Me.advancedOptionsBtn.TabIndex = 8
        Me.advancedOptionsBtn.Text = "Language Override"
        Me.advancedOptionsBtn.UseVisualStyleBackColor = True
        Me.advancedOptionsBtn.Enabled = False
        '
        'btnMonRefresh
        '
        Me.btnMonRefresh.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnMonRefresh.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMonRefresh.Location = New System.Drawing.Point(2, 2)
        Me.btnMonRefresh.Name = "btnMonRefresh"
        Me.btnMonRefresh.Size = New System.Drawing.Size(75, 27)
        Me.btnMonRefresh.TabIndex = 1
        Me.btnMonRefresh.Text = "Refresh"
        '
        'btnMonClear
        '
        Me.btnMonClear.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMonClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMonClear.Location = New System.Drawing.Point(664, 2)
        Me.btnMonClear.Name = "btnMonClear"
        Me.btnMonClear.Size = New System.Drawing.Size(75, 27)
        Me.btnMonClear.TabIndex = 1
        Me.btnMonClear.Text = "Clear"
        '
        'Label35
        '
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label35.Location = New System.Drawing.Point(739, 2)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(2, 27)
        Me.Label35.TabIndex = 2
        '
        'btnMonAdd
        '
        Me.btnMonAdd.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMonAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMonAdd.Location = New System.Drawing.Point(741, 2)
        Me.btnMonAdd.Name = "btnMonAdd"
        Me.btnMonAdd.Size = New System.Drawing.Size(75, 27)
        Me.btnMonAdd.TabIndex = 3
        Me.btnMonAdd.Text = "Add"
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.cbxRMAlertTemplate)
        Me.Panel24.Controls.Add(Me.Label36)
        Me.Panel24.Controls.Add(Me.cbxRMCheckType)
        Me.Panel24.Controls.Add(Me.Label40)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel24.Location = New System.Drawing.Point(3, 710)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel24.Size = New System.Drawing.Size(824, 25)
        Me.Panel24.TabIndex = 2
        '
        'cbxRMAlertTemplate
        '
        Me.cbxRMAlertTemplate.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxRMAlertTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxRMAlertTemplate.DropDownWidth = 250
        Me.cbxRMAlertTemplate.FormattingEnabled = True
        Me.cbxRMAlertTemplate.Location = New System.Drawing.Point(287, 2)
        Me.cbxRMAlertTemplate.Name = "cbxRMAlertTemplate"
        Me.cbxRMAlertTemplate.Size = New System.Drawing.Size(250, 21)
        Me.cbxRMAlertTemplate.TabIndex = 0
        '
        'Label36
        '
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label36.Location = New System.Drawing.Point(192, 2)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(95, 21)
        Me.Label36.TabIndex = 3
        Me.Label36.Text = "Alert Template"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxRMCheckType
        '
        Me.cbxRMCheckType.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxRMCheckType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxRMCheckType.FormattingEnabled = True
        Me.cbxRMCheckType.Location = New System.Drawing.Point(82, 2)
        Me.cbxRMCheckType.Name = "cbxRMCheckType"
        Me.cbxRMCheckType.Size = New System.Drawing.Size(110, 21)
        Me.cbxRMCheckType.TabIndex = 2
        '
        'Label40
        '
        Me.Label40.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label40.Location = New System.Drawing.Point(2, 2)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(80, 21)
        Me.Label40.TabIndex = 1
        Me.Label40.Text = "Check Type"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tpgComputersPatches
        '
        Me.tpgComputersPatches.Controls.Add(Me.lstHotFixes)
        Me.tpgComputersPatches.Controls.Add(Me.Splitter2)
        Me.tpgComputersPatches.Controls.Add(Me.lstHActions)
        Me.tpgComputersPatches.Controls.Add(Me.Splitter1)
        Me.tpgComputersPatches.Controls.Add(Me.txtHFDescription)
        Me.tpgComputersPatches.Controls.Add(Me.Panel19)
        Me.tpgComputersPatches.Location = New System.Drawing.Point(4, 22)
        Me.tpgComputersPatches.Name = "tpgComputersPatches"
        Me.tpgComputersPatches.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgComputersPatches.Size = New System.Drawing.Size(830, 738)
        Me.tpgComputersPatches.TabIndex = 3
        Me.tpgComputersPatches.Text = "Patches"
        Me.tpgComputersPatches.UseVisualStyleBackColor = True
        '
        'lstHotFixes
        '
        Me.lstHotFixes.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstHotFixes.AutoRefresh = False
        Me.lstHotFixes.AutoRefreshTime = -1
        Me.lstHotFixes.ClientList = Nothing
        Me.lstHotFixes.ColumnList = Nothing
        Me.lstHotFixes.ComputersList = Nothing
        Me.lstHotFixes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstHotFixes.FieldList = Nothing
        Me.lstHotFixes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstHotFixes.GroupField = ""
        Me.lstHotFixes.HiddenList = Nothing
        Me.lstHotFixes.IDColumn = ""
        Me.lstHotFixes.ImageList = Nothing
        Me.lstHotFixes.LabListName = "LabListView"
        Me.lstHotFixes.ListTag = Nothing
        Me.lstHotFixes.Location = New System.Drawing.Point(3, 3)
        Me.lstHotFixes.LocationsList = Nothing
        Me.lstHotFixes.Name = "lstHotFixes"
        Me.lstHotFixes.objDB = Nothing
        Me.lstHotFixes.PageNumber = 1
        Me.lstHotFixes.PageSize = 30
        Me.lstHotFixes.SettingsName = "Group_Hotfix"
        Me.lstHotFixes.ShowFilterMenu = True
        Me.lstHotFixes.ShowOptionsMenu = True
        Me.lstHotFixes.Size = New System.Drawing.Size(824, 520)
        Me.lstHotFixes.SortField = ""
        Me.lstHotFixes.SortOrder = 0
        Me.lstHotFixes.SQLBody = ""
        Me.lstHotFixes.SQLWhere = ""
        Me.lstHotFixes.TabIndex = 8
        Me.lstHotFixes.UsersList = Nothing
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(3, 523)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(824, 3)
        Me.Splitter2.TabIndex = 7
        Me.Splitter2.TabStop = False
        Me.Splitter2.Visible = False
        '
        'lstHActions
        '
        Me.lstHActions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader143, Me.ColumnHeader22, Me.ColumnHeader144, Me.ColumnHeader145, Me.ColumnHeader146, Me.ColumnHeader147, Me.ColumnHeader148})
        Me.lstHActions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstHActions.FullRowSelect = True
        Me.lstHActions.Location = New System.Drawing.Point(3, 526)
        Me.lstHActions.MultiSelect = False
        Me.lstHActions.Name = "lstHActions"
        Me.lstHActions.Size = New System.Drawing.Size(824, 111)
        Me.lstHActions.TabIndex = 6
        Me.lstHActions.UseCompatibleStateImageBehavior = False
        Me.lstHActions.View = System.Windows.Forms.View.Details
        Me.lstHActions.Visible = False
        '
        'ColumnHeader143
        '
        Me.ColumnHeader143.Text = "Queued Date"
        Me.ColumnHeader143.Width = 95
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Computer"
        Me.ColumnHeader22.Width = 105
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
        Me.ColumnHeader146.Width = 98
        '
        'ColumnHeader147
        '
        Me.ColumnHeader147.Text = "Action"
        Me.ColumnHeader147.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader147.Width = 109
        '
        'ColumnHeader148
        '
        Me.ColumnHeader148.Text = "Results"
        Me.ColumnHeader148.Width = 101
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(3, 637)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(824, 3)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'txtHFDescription
        '
        Me.txtHFDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtHFDescription.Location = New System.Drawing.Point(3, 640)
        Me.txtHFDescription.Multiline = True
        Me.txtHFDescription.Name = "txtHFDescription"
        Me.txtHFDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtHFDescription.Size = New System.Drawing.Size(824, 70)
        Me.txtHFDescription.TabIndex = 4
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.cbxApproved)
        Me.Panel19.Controls.Add(Me.Label38)
        Me.Panel19.Controls.Add(Me.cbxHFSev)
        Me.Panel19.Controls.Add(Me.Label29)
        Me.Panel19.Controls.Add(Me.cbxHFCat)
        Me.Panel19.Controls.Add(Me.Label28)
        Me.Panel19.Controls.Add(Me.cbxHFOS)
        Me.Panel19.Controls.Add(Me.Label26)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel19.Location = New System.Drawing.Point(3, 710)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel19.Size = New System.Drawing.Size(824, 25)
        Me.Panel19.TabIndex = 9
        '
        'cbxApproved
        '
        Me.cbxApproved.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxApproved.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxApproved.FormattingEnabled = True
        Me.cbxApproved.Items.AddRange(New Object() {"All", "Removed", "Not-Set", "Approved", "Ignored", "Denied"})
        Me.cbxApproved.Location = New System.Drawing.Point(507, 2)
        Me.cbxApproved.Name = "cbxApproved"
        Me.cbxApproved.Size = New System.Drawing.Size(91, 21)
        Me.cbxApproved.TabIndex = 7
        '
        'Label38
        '
        Me.Label38.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label38.Location = New System.Drawing.Point(442, 2)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(65, 21)
        Me.Label38.TabIndex = 6
        Me.Label38.Text = "Action"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxHFSev
        '
        Me.cbxHFSev.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxHFSev.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxHFSev.DropDownWidth = 250
        Me.cbxHFSev.FormattingEnabled = True
        Me.cbxHFSev.Location = New System.Drawing.Point(359, 2)
        Me.cbxHFSev.Name = "cbxHFSev"
        Me.cbxHFSev.Size = New System.Drawing.Size(83, 21)
        Me.cbxHFSev.TabIndex = 5
        '
        'Label29
        '
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label29.Location = New System.Drawing.Point(294, 2)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(65, 21)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "Severity"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxHFCat
        '
        Me.cbxHFCat.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxHFCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxHFCat.DropDownWidth = 250
        Me.cbxHFCat.FormattingEnabled = True
        Me.cbxHFCat.Location = New System.Drawing.Point(205, 2)
        Me.cbxHFCat.Name = "cbxHFCat"
        Me.cbxHFCat.Size = New System.Drawing.Size(89, 21)
        Me.cbxHFCat.TabIndex = 3
        '
        'Label28
        '
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label28.Location = New System.Drawing.Point(140, 2)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(65, 21)
        Me.Label28.TabIndex = 2
        Me.Label28.Text = "Category"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxHFOS
        '
        Me.cbxHFOS.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxHFOS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxHFOS.DropDownWidth = 250
        Me.cbxHFOS.FormattingEnabled = True
        Me.cbxHFOS.Location = New System.Drawing.Point(38, 2)
        Me.cbxHFOS.Name = "cbxHFOS"
        Me.cbxHFOS.Size = New System.Drawing.Size(102, 21)
        Me.cbxHFOS.TabIndex = 1
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label26.Location = New System.Drawing.Point(2, 2)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(36, 21)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "OS"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tpgNetworkDevices
        '
        Me.tpgNetworkDevices.Controls.Add(Me.tcNetworkDevices)
        Me.tpgNetworkDevices.Location = New System.Drawing.Point(4, 22)
        Me.tpgNetworkDevices.Name = "tpgNetworkDevices"
        Me.tpgNetworkDevices.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgNetworkDevices.Size = New System.Drawing.Size(844, 770)
        Me.tpgNetworkDevices.TabIndex = 10
        Me.tpgNetworkDevices.Text = "Network Devices"
        Me.tpgNetworkDevices.UseVisualStyleBackColor = True
        '
        'tcNetworkDevices
        '
        Me.tcNetworkDevices.Controls.Add(Me.tpgNetworkDevicesMembers)
        Me.tcNetworkDevices.Controls.Add(Me.tpgNetworkDevicesScheduledScripts)
        Me.tcNetworkDevices.Controls.Add(Me.tpgNetworkDevicesMonitors)
        Me.tcNetworkDevices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcNetworkDevices.Location = New System.Drawing.Point(3, 3)
        Me.tcNetworkDevices.Name = "tcNetworkDevices"
        Me.tcNetworkDevices.SelectedIndex = 0
        Me.tcNetworkDevices.Size = New System.Drawing.Size(838, 764)
        Me.tcNetworkDevices.TabIndex = 0
        '
        'tpgNetworkDevicesMembers
        '
        Me.tpgNetworkDevicesMembers.Controls.Add(Me.NetworkDevicesListView)
        Me.tpgNetworkDevicesMembers.Location = New System.Drawing.Point(4, 22)
        Me.tpgNetworkDevicesMembers.Name = "tpgNetworkDevicesMembers"
        Me.tpgNetworkDevicesMembers.Size = New System.Drawing.Size(830, 738)
        Me.tpgNetworkDevicesMembers.TabIndex = 2
        Me.tpgNetworkDevicesMembers.Text = "Members List"
        Me.tpgNetworkDevicesMembers.UseVisualStyleBackColor = True
        '
        'NetworkDevicesListView
        '
        Me.NetworkDevicesListView.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.NetworkDevicesListView.AutoRefresh = False
        Me.NetworkDevicesListView.AutoRefreshTime = -1
        Me.NetworkDevicesListView.ClientList = Nothing
        Me.NetworkDevicesListView.ColumnList = Nothing
        Me.NetworkDevicesListView.ComputersList = Nothing
        Me.NetworkDevicesListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NetworkDevicesListView.FieldList = Nothing
        Me.NetworkDevicesListView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NetworkDevicesListView.GroupField = ""
        Me.NetworkDevicesListView.HiddenList = Nothing
        Me.NetworkDevicesListView.IDColumn = ""
        Me.NetworkDevicesListView.ImageList = Nothing
        Me.NetworkDevicesListView.LabListName = "LabListView"
        Me.NetworkDevicesListView.ListTag = Nothing
        Me.NetworkDevicesListView.Location = New System.Drawing.Point(0, 0)
        Me.NetworkDevicesListView.LocationsList = Nothing
        Me.NetworkDevicesListView.Name = "NetworkDevicesListView"
        Me.NetworkDevicesListView.objDB = Nothing
        Me.NetworkDevicesListView.PageNumber = 1
        Me.NetworkDevicesListView.PageSize = 30
        Me.NetworkDevicesListView.SettingsName = "Generic1"
        Me.NetworkDevicesListView.ShowFilterMenu = True
        Me.NetworkDevicesListView.ShowOptionsMenu = True
        Me.NetworkDevicesListView.Size = New System.Drawing.Size(830, 738)
        Me.NetworkDevicesListView.SortField = ""
        Me.NetworkDevicesListView.SortOrder = 1
        Me.NetworkDevicesListView.SQLBody = ""
        Me.NetworkDevicesListView.SQLWhere = ""
        Me.NetworkDevicesListView.TabIndex = 0
        Me.NetworkDevicesListView.UsersList = Nothing
        '
        'tpgNetworkDevicesScheduledScripts
        '
        Me.tpgNetworkDevicesScheduledScripts.Controls.Add(Me.GroupNetDevScheduledScripts)
        Me.tpgNetworkDevicesScheduledScripts.Location = New System.Drawing.Point(4, 22)
        Me.tpgNetworkDevicesScheduledScripts.Name = "tpgNetworkDevicesScheduledScripts"
        Me.tpgNetworkDevicesScheduledScripts.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgNetworkDevicesScheduledScripts.Size = New System.Drawing.Size(830, 738)
        Me.tpgNetworkDevicesScheduledScripts.TabIndex = 0
        Me.tpgNetworkDevicesScheduledScripts.Text = "Scheduled Scripts"
        Me.tpgNetworkDevicesScheduledScripts.UseVisualStyleBackColor = True
        '
        'GroupNetDevScheduledScripts
        '
        Me.GroupNetDevScheduledScripts.BackColor = System.Drawing.SystemColors.Control
        Me.GroupNetDevScheduledScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupNetDevScheduledScripts.Location = New System.Drawing.Point(3, 3)
        Me.GroupNetDevScheduledScripts.Name = "GroupNetDevScheduledScripts"
        Me.GroupNetDevScheduledScripts.ScriptType = MireVia.GroupScheduledScripts.ScriptTypes.Computer
        Me.GroupNetDevScheduledScripts.Size = New System.Drawing.Size(824, 732)
        Me.GroupNetDevScheduledScripts.TabIndex = 0
        '
        'tpgNetworkDevicesMonitors
        '
        Me.tpgNetworkDevicesMonitors.Controls.Add(Me.GroupDeviceMonitors)
        Me.tpgNetworkDevicesMonitors.Location = New System.Drawing.Point(4, 22)
        Me.tpgNetworkDevicesMonitors.Name = "tpgNetworkDevicesMonitors"
        Me.tpgNetworkDevicesMonitors.Size = New System.Drawing.Size(830, 738)
        Me.tpgNetworkDevicesMonitors.TabIndex = 1
        Me.tpgNetworkDevicesMonitors.Text = "Monitors"
        Me.tpgNetworkDevicesMonitors.UseVisualStyleBackColor = True
        '
        'GroupDeviceMonitors
        '
        Me.GroupDeviceMonitors.AlertTemplates = Nothing
        Me.GroupDeviceMonitors.AvailableSearches = Nothing
        Me.GroupDeviceMonitors.BackColor = System.Drawing.SystemColors.Control
        Me.GroupDeviceMonitors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupDeviceMonitors.GroupID = 0
        Me.GroupDeviceMonitors.GroupMonitorData = Nothing
        Me.GroupDeviceMonitors.Location = New System.Drawing.Point(0, 0)
        Me.GroupDeviceMonitors.Name = "GroupDeviceMonitors"
        Me.GroupDeviceMonitors.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupDeviceMonitors.ParentGroupIDs = Nothing
        Me.GroupDeviceMonitors.ReportCategories = Nothing
        Me.GroupDeviceMonitors.Scripts = Nothing
        Me.GroupDeviceMonitors.Size = New System.Drawing.Size(830, 738)
        Me.GroupDeviceMonitors.TabIndex = 0
        Me.GroupDeviceMonitors.TicketCategories = Nothing
        '
        'tpgContacts
        '
        Me.tpgContacts.Controls.Add(Me.tcContacts)
        Me.tpgContacts.Location = New System.Drawing.Point(4, 22)
        Me.tpgContacts.Name = "tpgContacts"
        Me.tpgContacts.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgContacts.Size = New System.Drawing.Size(192, 74)
        Me.tpgContacts.TabIndex = 11
        Me.tpgContacts.Text = "Contacts"
        Me.tpgContacts.UseVisualStyleBackColor = True
        '
        'tcContacts
        '
        Me.tcContacts.Controls.Add(Me.tpgContactsMembers)
        Me.tcContacts.Controls.Add(Me.tpgContactsScheduledScripts)
        Me.tcContacts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcContacts.Location = New System.Drawing.Point(3, 3)
        Me.tcContacts.Name = "tcContacts"
        Me.tcContacts.SelectedIndex = 0
        Me.tcContacts.Size = New System.Drawing.Size(186, 68)
        Me.tcContacts.TabIndex = 0
        '
        'tpgContactsMembers
        '
        Me.tpgContactsMembers.Controls.Add(Me.ContactsListView)
        Me.tpgContactsMembers.Location = New System.Drawing.Point(4, 22)
        Me.tpgContactsMembers.Name = "tpgContactsMembers"
        Me.tpgContactsMembers.Size = New System.Drawing.Size(178, 42)
        Me.tpgContactsMembers.TabIndex = 2
        Me.tpgContactsMembers.Text = "Members List"
        Me.tpgContactsMembers.UseVisualStyleBackColor = True
        '
        'ContactsListView
        '
        Me.ContactsListView.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.ContactsListView.AutoRefresh = False
        Me.ContactsListView.AutoRefreshTime = -1
        Me.ContactsListView.ClientList = Nothing
        Me.ContactsListView.ColumnList = Nothing
        Me.ContactsListView.ComputersList = Nothing
        Me.ContactsListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContactsListView.FieldList = Nothing
        Me.ContactsListView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactsListView.GroupField = ""
        Me.ContactsListView.HiddenList = Nothing
        Me.ContactsListView.IDColumn = ""
        Me.ContactsListView.ImageList = Nothing
        Me.ContactsListView.LabListName = "LabListView"
        Me.ContactsListView.ListTag = Nothing
        Me.ContactsListView.Location = New System.Drawing.Point(0, 0)
        Me.ContactsListView.LocationsList = Nothing
        Me.ContactsListView.Name = "ContactsListView"
        Me.ContactsListView.objDB = Nothing
        Me.ContactsListView.PageNumber = 1
        Me.ContactsListView.PageSize = 30
        Me.ContactsListView.SettingsName = "Generic1"
        Me.ContactsListView.ShowFilterMenu = True
        Me.ContactsListView.ShowOptionsMenu = True
        Me.ContactsListView.Size = New System.Drawing.Size(178, 42)
        Me.ContactsListView.SortField = ""
        Me.ContactsListView.SortOrder = 1
        Me.ContactsListView.SQLBody = ""
        Me.ContactsListView.SQLWhere = ""
        Me.ContactsListView.TabIndex = 0
        Me.ContactsListView.UsersList = Nothing
        '
        'tpgContactsScheduledScripts
        '
        Me.tpgContactsScheduledScripts.Controls.Add(Me.GroupContactScheduledScripts)
        Me.tpgContactsScheduledScripts.Location = New System.Drawing.Point(4, 22)
        Me.tpgContactsScheduledScripts.Name = "tpgContactsScheduledScripts"
        Me.tpgContactsScheduledScripts.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgContactsScheduledScripts.Size = New System.Drawing.Size(178, 42)
        Me.tpgContactsScheduledScripts.TabIndex = 0
        Me.tpgContactsScheduledScripts.Text = "Scheduled Scripts"
        Me.tpgContactsScheduledScripts.UseVisualStyleBackColor = True
        '
        'GroupContactScheduledScripts
        '
        Me.GroupContactScheduledScripts.BackColor = System.Drawing.SystemColors.Control
        Me.GroupContactScheduledScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupContactScheduledScripts.Location = New System.Drawing.Point(3, 3)
        Me.GroupContactScheduledScripts.Name = "GroupContactScheduledScripts"
        Me.GroupContactScheduledScripts.ScriptType = MireVia.GroupScheduledScripts.ScriptTypes.Computer
        Me.GroupContactScheduledScripts.Size = New System.Drawing.Size(172, 36)
        Me.GroupContactScheduledScripts.TabIndex = 0
        '
        'tpgInfo
        '
        Me.tpgInfo.Controls.Add(Me.pnlExtraData)
        Me.tpgInfo.Location = New System.Drawing.Point(4, 22)
        Me.tpgInfo.Name = "tpgInfo"
        Me.tpgInfo.Size = New System.Drawing.Size(192, 74)
        Me.tpgInfo.TabIndex = 6
        Me.tpgInfo.Text = "Info"
        Me.tpgInfo.UseVisualStyleBackColor = True
        '
        'pnlExtraData
        '
        Me.pnlExtraData.BackColor = System.Drawing.SystemColors.Control
        Me.pnlExtraData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExtraData.Location = New System.Drawing.Point(0, 0)
        Me.pnlExtraData.Name = "pnlExtraData"
        Me.pnlExtraData.Size = New System.Drawing.Size(192, 74)
        Me.pnlExtraData.TabIndex = 0
        '
        'tpgStatus
        '
        Me.tpgStatus.Controls.Add(Me.UcStatus1)
        Me.tpgStatus.Location = New System.Drawing.Point(4, 22)
        Me.tpgStatus.Name = "tpgStatus"
        Me.tpgStatus.Size = New System.Drawing.Size(192, 74)
        Me.tpgStatus.TabIndex = 7
        Me.tpgStatus.Text = "Status"
        Me.tpgStatus.UseVisualStyleBackColor = True
        '
        'UcStatus1
        '
        Me.UcStatus1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UcStatus1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcStatus1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcStatus1.Location = New System.Drawing.Point(0, 0)
        Me.UcStatus1.Name = "UcStatus1"
        Me.UcStatus1.Size = New System.Drawing.Size(192, 74)
        Me.UcStatus1.TabIndex = 0
        '
        'tpgManagedServices
        '
        Me.tpgManagedServices.Controls.Add(Me.GroupManagedServicesControl)
        Me.tpgManagedServices.Location = New System.Drawing.Point(4, 22)
        Me.tpgManagedServices.Name = "tpgManagedServices"
        Me.tpgManagedServices.Size = New System.Drawing.Size(192, 74)
        Me.tpgManagedServices.TabIndex = 12
        Me.tpgManagedServices.Text = "Managed Services"
        Me.tpgManagedServices.UseVisualStyleBackColor = True
        '
        'GroupManagedServicesControl
        '
        Me.GroupManagedServicesControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupManagedServicesControl.Location = New System.Drawing.Point(0, 0)
        Me.GroupManagedServicesControl.MinimumSize = New System.Drawing.Size(750, 400)
        Me.GroupManagedServicesControl.Name = "GroupManagedServicesControl"
        Me.GroupManagedServicesControl.Size = New System.Drawing.Size(750, 400)
        Me.GroupManagedServicesControl.TabIndex = 0
        '
        'SchedScriptsContextMenu
        '
        Me.SchedScriptsContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ScriptDeleteMenuItem, Me.ScriptDuplicateMenuItem, Me.SeparatorMenuItem3})
        '
        'ScriptDeleteMenuItem
        '
        Me.ScriptDeleteMenuItem.Index = 0
        Me.ScriptDeleteMenuItem.Text = "Delete"
        '
        'ScriptDuplicateMenuItem
        '
        Me.ScriptDuplicateMenuItem.Index = 1
        Me.ScriptDuplicateMenuItem.Text = "Duplicate"
        '
        'SeparatorMenuItem3
        '
        Me.SeparatorMenuItem3.Index = 2
        Me.SeparatorMenuItem3.Text = "-"
        '
        'ComboBox1
        '
        Me.ComboBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {"Original", "Permissions", "Exclusions", "Patching", "Organizational", "Monitoring", "Automation", "Template"})
        Me.ComboBox1.Location = New System.Drawing.Point(341, 2)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(137, 21)
        Me.ComboBox1.TabIndex = 3
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TextBox1.Location = New System.Drawing.Point(72, 2)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(249, 20)
        Me.TextBox1.TabIndex = 4
        '
        'frmGroup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(852, 796)
        Me.Controls.Add(Me.TopTabControl)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmGroup"
        Me.Text = "Group Config"
        Me.GroupInfoGroupBox.ResumeLayout(False)
        Me.GroupInfoGroupBox.PerformLayout()
        Me.TemplatesGroupBox.ResumeLayout(False)
        Me.TemplatesGroupBox.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.LinkingGroupBox.ResumeLayout(False)
        Me.LinkingGroupBox.PerformLayout()
        Me.TopTabControl.ResumeLayout(False)
        Me.tpgMain.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.MainTabOuterTableLayout.ResumeLayout(False)
        Me.AutoJoinSearchesGroupBox.ResumeLayout(False)
        Me.AutoJoinSearchesTableLayout.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gbxNotes.ResumeLayout(False)
        Me.gbxNotes.PerformLayout()
        Me.tpgComputers.ResumeLayout(False)
        Me.tcComputers.ResumeLayout(False)
        Me.tpgComputersMembers.ResumeLayout(False)
        Me.tpgComputerScheduledScripts.ResumeLayout(False)
        Me.tpgComputersInternalMonitors.ResumeLayout(False)
        Me.InternalMonitorsSettingsPanel.ResumeLayout(False)
        Me.gbxSettings.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.Panel35.ResumeLayout(False)
        Me.tpgComputersRemoteMonitors.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel38.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        Me.PanelRemoteMonitorTicketCategory.ResumeLayout(False)
        Me.PanelRemoteMonitorTicketCategory.PerformLayout()
        Me.Panel32.ResumeLayout(False)
        Me.Panel32.PerformLayout()
        Me.Panel37.ResumeLayout(False)
        Me.Panel37.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.RemoteMonitorDetailsTableLayoutPanel.ResumeLayout(False)
        Me.RemoteMonitorDetailsTableLayoutPanel.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.Panel36.ResumeLayout(False)
        Me.Panel36.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.tpgComputersPatches.ResumeLayout(False)
        Me.tpgComputersPatches.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.tpgNetworkDevices.ResumeLayout(False)
        Me.tcNetworkDevices.ResumeLayout(False)
        Me.tpgNetworkDevicesMembers.ResumeLayout(False)
        Me.tpgNetworkDevicesScheduledScripts.ResumeLayout(False)
        Me.tpgNetworkDevicesMonitors.ResumeLayout(False)
        Me.tpgContacts.ResumeLayout(False)
        Me.tcContacts.ResumeLayout(False)
        Me.tpgContactsMembers.ResumeLayout(False)
        Me.tpgContactsScheduledScripts.ResumeLayout(False)
        Me.tpgInfo.ResumeLayout(False)
        Me.tpgStatus.ResumeLayout(False)
        Me.tpgManagedServices.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
