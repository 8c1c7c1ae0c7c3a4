Namespace EvvaLinCommon
    Partial Public Class PermissionsManager
        ''' <summary>
        ''' System-wide rights. Each value is a bit index into the 128-bit mask combined from the
        ''' user's classes (userclasses.Permissions holds bits 0-63, PermissionsHigh bits 64-127),
        ''' as the user class permission list (UserPermissionsViewModel) numbers them. The code
        ''' names one right in many ways; each name sits under the bit it checks.
        ''' </summary>
        Public Enum UserPermissions
            ' Super Admin: global unrestricted access
            Access_System = 0
            Administrator = 0
            AdminsGroup = 0
            BypassComputerGroupChecks = 0
            EvvaLinAdmin = 0
            FullAdministrator = 0
            FullSystemAccess = 0
            GeneralAdministrative = 0
            Is_Super_Admin = 0
            SuperAdmin = 0
            SystemFullAdmin = 0
            TheRoot = 0
            ' System Config
            AddEditSystemSettings = 1
            AllowSysConfig = 1
            Can_Access_System_Information = 1
            CanManageAgentEmailSettings = 1
            Client_Agent_Settings = 1
            ConfigureSystem = 1
            ControlCenterSetup = 1
            DeleteSystemSettings = 1
            deploySettingView = 1
            eDBAgentThrottle = 1
            EditInfoBase = 1
            EditSystemAdvancedSettings = 1
            ETCPermissions = 1
            ManageConfiguration = 1
            ManageSystemTools = 1
            PermChangeSensitiveSettings = 1
            SystemAdmin = 1
            BasicSetup = 1
            SystemSettings = 1
            ' Security Config: configure security classes
            Clients_ChangeSecurity = 2
            ControlCenterAccountManagement = 2
            Editing = 2
            EditPermissions = 2
            Groups_Assign_Users_ = 2
            Locations_Permissions = 2
            ManageWebExtensionAccessPermission = 2
            ManagingUserPermissions = 2
            PermEditLTUsersAndGroups = 2
            Permissions = 2
            RolesGridCaptionSystem = 2
            system_Users_SecurityGroups_Change = 2
            UserLevels = 2
            ' Tickets: add
            Can_Create_Tickets = 3
            CanCreateClientTickets = 3
            canCreateTickets = 3
            Create = 3
            Create_Ticket = 3
            CreateTickets = 3
            GeneralEdit = 3
            TicketCreate = 3
            ' Links: share and add
            Can_view_shared_hyperlinks = 5
            HyperLinksAccess = 5
            ltAdmin_SettingsTab_LinksTab = 5
            Manage_Links = 5
            ShowLinks = 5
            ' Agent Templates: view
            CanAccessAgentTemplates = 6
            ' Agent Templates: modify
            cdt_templates_add = 7
            ModifyTemplate = 7
            ReadWrite = 7
            UpdateAgentTemplates = 7
            ' Agent Templates: delete
            cdt_templates_remove = 8
            DeleteTemplate = 8
            SystemDeleteTemplate = 8
            ' Clients: view
            Can_view_clients = 9
            CLIENT = 9
            ClientTable = 9
            ReadAccess = 9
            Reporting_Access_Clients_List = 9
            ViewClients = 9
            ' Clients: modify
            AddClient = 10
            AddNewClients = 10
            AllowSaveClient = 10
            Can_modify_clients = 10
            canAddSearchesAndClients = 10
            CanManageClients = 10
            ClientAdd = 10
            ClientEdit = 10
            ClientEditStatus = 10
            ClientEditWebLogin = 10
            Create_New_Client = 10
            CreateClient = 10
            EditClient = 10
            LinkGroupsToClients = 10
            ManageClient = 10
            ModifyExistingClient = 10
            PermAddEditDeleteClients = 10
            ' Clients: delete
            Can_delete_clients = 11
            ClientDelete = 11
            DeleteClient = 11
            DeleteClientsLocationsComputers = 11
            ' Reports: view and print
            Can_view_reports = 12
            Dashtrend = 12
            KPIs = 12
            ltReports = 12
            rDashboard = 12
            Reporting = 12
            Reporting_Access_Extra_Data_Computers = 12
            Reporting_Access_Extra_Data_Location = 12
            ReportingAccess = 12
            ReportRun = 12
            Reports = 12
            ViewReports = 12
            ViewSystemWideReports = 12
            ViewValidationReport = 12
            ' Reports: modify
            allowModifyCrystalReports = 13
            Can_add_edit_reports = 13
            CanManageReports = 13
            PermEditRoleReportItem = 13
            ReportManager = 13
            Reports_Edit = 13
            ' Reports: delete
            allowDeleteCrystalReports = 14
            Can_delete_reports = 14
            ' Contacts: view
            CONTACT = 15
            Contact_Access = 15
            Contacts = 15
            Contacts_View = 15
            ContactsAccess = 15
            ContactsLocations_Read_permission = 15
            ContactsTable = 15
            ShowContacts = 15
            Ticketing_View_Contacts = 15
            ViewAllContacts = 15
            ViewContacts = 15
            ' Contacts: modify
            CanWrite = 16
            CONTACT_ADD = 16
            Contact_Modification = 16
            ContactEdit = 16
            CreateModifyDeleteContacts = 16
            CreateUpdateContacts = 16
            Edit_Contact = 16
            EditContact = 16
            ExecuteContactScripts = 16
            ItSystemContactAdd = 16
            LocationsContacts = 16
            ManageContacts = 16
            ReadWriteContact = 16
            UpdateContacts = 16
            ' Contacts: delete
            canRemoveComputersAndContacts = 17
            Contact_Deletion = 17
            ContactDelete = 17
            ItSystemContactDelete = 17
            ' Users: view
            BrowseUsers = 18
            MANAGEUSERS_VIEW = 18
            Read = 18
            Users = 18
            UsersAccess = 18
            UsersView = 18
            ' Users: modify
            AddUser = 19
            Can_add_remove_users = 19
            Can_Modify_Users = 19
            CanAddUsers = 19
            CanManageUsers = 19
            canSetPassword = 19
            CreateUpdateUsers = 19
            CreateUsers = 19
            Edit = 19
            EditUserImage = 19
            ltAdmin_SystemUsersTab = 19
            ManageWebUsers = 19
            ResetPassword = 19
            system_Users_edit = 19
            User_Edit = 19
            UserEdit = 19
            UserPasswords = 19
            UsersAdd = 19
            UsersEdit = 19
            ' Users: delete
            Can_delete_users = 20
            Delete = 20
            DeleteUser = 20
            DeleteUsers = 20
            MANAGEUSERS_DELETE = 20
            ' Tools and Tweaks: view
            AccessAppList = 21
            AppRegisters = 21
            Apps = 21
            Can_use_tools = 21
            canManageApplications = 21
            CanUseTools = 21
            ToolsApplications = 21
            ' Tools and Tweaks: modify
            AppEdit = 22
            Can_add_remove_tools = 22
            EditEvvaLinApps = 22
            ManageAppStore = 22
            ' Tools and Tweaks: delete
            Can_delete_tools = 23
            ' Scripts: view
            AccessAllFolders = 24
            AccessScripts = 24
            canViewScriptsAndTemplates = 24
            eScriptAccessEntryType = 24
            ltAdmin_ScriptsTab = 24
            OpenScripts = 24
            PerformScripts = 24
            RemoteControlScripting = 24
            RunScripts = 24
            Script = 24
            Script_Access = 24
            SCRIPT_DISPLAY = 24
            ScriptAccess_ViewOnly = 24
            ScriptFoldersAccess = 24
            Scripting = 24
            ScriptRun = 24
            ScriptRunNow = 24
            Scripts_Execute = 24
            TrayScripts = 24
            View = 24
            View_Scripts = 24
            Scripts = 24
            View_Tiles_Scripts_Registered = 24
            ' Scripts: modify
            AllowEditScript = 25
            AutomateControlCenterScriptEdit = 25
            CreateAndModifyScripts = 25
            CreateModifyScripts = 25
            CreateUpdateScripts = 25
            Edit_Scripts = 25
            EditAndPerformScripts = 25
            EditScript = 25
            Programming = 25
            ScriptLimited = 25
            EditScriptCommands = 25
            EditScripts = 25
            EditSystemScripts = 25
            eScriptEditUserEntryType = 25
            Macros = 25
            ManageScripts = 25
            PermAddEditDeleteScript = 25
            PermAddEditDeleteScriptGroup = 25
            PermAssignScriptToo = 25
            PermAutomation = 25
            SCRIPT_EDIT = 25
            Script_Modification = 25
            ScriptAccess_Full = 25
            ScriptAdministration = 25
            ScriptConfidentiality = 25
            ScriptEdit = 25
            ScriptManagement = 25
            ScriptsEditor = 25
            ' Scripts: delete
            DeleteScriptFolders = 26
            DeleteScripts = 26
            Script_Deletion = 26
            ScriptDelete = 26
            ' Groups: modify
            _EditGroupItems = 27
            canManageGroups = 27
            EditComputerGroupsSelectedComputers = 27
            EditGroups = 27
            Group = 27
            GROUP_CenterStage = 27
            GROUP_MANAGEMENT = 27
            GroupCenterEditGroups = 27
            Groups = 27
            GroupsUpdate = 27
            GroupUpdate = 27
            ltAdmin_SystemGroupsTab = 27
            ManageGroups = 27
            ManageHudGroupMemberships = 27
            PreventPropagate = 27
            RemoveComputersFromAGroup = 27
            UpdateGroups = 27
            ' System Dashboard: Tickets
            ControlCenterServiceDesk = 28
            Dispatch = 28
            Dispatching = 28
            IncidentManagement = 28
            ServiceDesk = 28
            ServiceTickets = 28
            TicketsTab = 28
            Use_Dispatch = 28
            ViewPartRequests = 28
            ' Timesheet Approval
            AddEditDeleteRunTimeSheets = 29
            Billing = 29
            EditTickets_AddSalesOrder = 29
            frmTimeSheet_Delete = 29
            frmTimeSheet_Edit = 29
            frmTimeSheet_New = 29
            Invoices = 29
            Modify_Add_Tickets_To_Closed_Invoices = 29
            rTimers = 29
            TimeAccess = 29
            TimeSheetOpen = 29
            TimeSheetOther = 29
            TimeSheetOwn = 29
            timeslips_record_deleted = 29
            TrayTimeClock = 29
            TrayTimeSheet = 29
            ' System Dashboard: Management
            Background = 30
            Dashboard = 30
            DashboardEdit = 30
            DataCenter = 30
            ImportLTSRecords = 30
            ' System Dashboard: Overview
            ControlCenter = 32
            TreeClickOpens = 32
            ' Heads Up Displays: modify
            EditHeadsUpDisplay = 33
            ManageHeadsUpDisplay = 33
            ' Heads Up Displays: view
            ElnoLin = 34
            ' Dataviews: modify
            AddModify_MyView_Condition = 35
            canCreateView = 35
            CanManageDataviews = 35
            DataViewManagement = 35
            ltOperations_Dataviews_Rename = 35
            ManageDataviews = 35
            ' Dataviews: delete
            ltOperations_Dataviews_Delete = 36
            RemoveDelete_MyView_Condition = 36
            ' Dataviews: show all
            Dataview = 37
            DataView_Visible = 37
            ' Users: show all
            Can_view_all_users = 39
            ' User Classes: add
            UserClassAdd = 40
            ' User Classes: modify
            UserClassModify = 41
            ' Reports: add
            CreateUpdateReports = 43
            ' Probe Templates
            CreateNewCollector = 46
            ProbeTemplates = 46
            rCDPTemplates = 46
            ' Scripts: schedule
            Can_modify_and_setup_schedules = 48
            Can_view_current_schedule = 48
            DeleteSchedules = 48
            EditSchedule = 48
            EditSchedules = 48
            Modify = 48
            Schedule_Enabled = 48
            ScheduleEdit = 48
            ScheduleManagement = 48
            ScheduleRunNow = 48
            Schedules = 48
            TaskScheduler = 48
            ' Clients: show all
            AllCustomers = 50
            Can_view_all_locs_clients = 50
            ' Clients: show/hide passwords
            LocalPasswords = 51
            ModuleAccess_ShowPasswords = 51
            Passwords = 51
            ViewDevicePasswords = 51
            ' Locations: show all
            ViewAllComputersInSubLocationsAndAddTheseToTickets = 52
            viewAllLocations = 52
            ' Computers: restore a retired asset
            DBRestoreAgentButton = 53
            RestoreAgent = 53
            RetiredAssets_Restore = 53
            ' Computers: modify
            AddNewComputers = 54
            Agent_Install = 54
            AgentDeployment_Add = 54
            CreateComputers = 54
            CreateDevices = 54
            CreateEditLocations = 54
            CreateEditScreenConnect = 54
            DeviceCreate = 54
            Edit_Location = 54
            EditAccess = 54
            Location_Assign_Computers = 54
            Locations_SetLoc = 54
            LocationsUpdate = 54
            ManageComputers = 54
            ManagedComputers = 54
            ManageLocations = 54
            ModifyAllComputers = 54
            PermAssignDeviceToo = 54
            PreventAddingAgents = 54
            PreventEdittingAgents = 54
            Retire = 54
            RetiredAssets_Manage = 54
            SwitchLocation = 54
            UpdateComputers = 54
            ' Computers: delete an agent
            ComputerDelete = 55
            DatabausDelete = 55
            DeleteData = 55
            DeleteItems = 55
            DeleteOfflineNetDeviceAgent = 55
            SystemDeleteDevice = 55
            ' Computers: show all
            All_Computers = 56
            Devices_View_All_Devices = 56
            SeeAllComputers = 56
            viewAssignedLocations = 56
            Viewing = 56
            ViewLocation = 56
            ' Computers: force update
            AutoUpdateAccess = 57
            DeployUpdate = 57
            ' Network Devices: modify
            ManageNetworkDevices = 59
            NetworkDiscovery = 59
            UpdateNetworkDevices = 59
            ' Network Devices: delete
            NetworkDevice_Delete = 60
            ' Network Devices: show all
            NetworkDevicesShowAll = 61
            ' Retired Assets: delete
            DeleteRetiredAssets = 62
            ' Groups: add
            AddDeleteGroups = 64
            CreateGroup = 64
            CreateGroups = 64
            CreateTreeGroup = 64
            CreateTreeNode = 64
            GROUP_ADD = 64
            ltAdmin_SystemGroupsTab_AddGroup = 64
            ClientsGroupsAdd = 64
            ' Groups: delete
            AllowGroupDelete = 65
            Can_delete_groups = 65
            canDeleteGroups = 65
            DeleteGroup = 65
            G_RECREATEDELETEOBJECT_TREEPROMPT = 65
            ltAdmin_SystemGroupsTab_DeleteGroup = 65
            ' Groups: show all
            AllGroups = 66
            Can_view_all_groups_clients = 66
            CanAccessAllGroups = 66
            ' Groups: scheduled scripts
            GroupScheduleScripts = 67
            UpdateGroupScripts = 67
            ' Groups: monitors
            Add_Edit_Delete_Monitors = 68
            Monitors_Write = 68
            ' Groups: info (EDFs)
            EditInfo = 69
            GroupInfoUpdate = 69
            ' Groups: managed services
            Groups_MngSrv_AddRem = 70
            Managed_Services = 70
            ' Remote Monitors: add
            OpenRemoteMonitorWizard = 71
            ' Remote Monitors: delete
            Delete_Remote_Monitors = 72
            ' Internal Monitors: add
            EventInternalMons = 74
            ' Internal Monitors: modify
            AlertAdmin = 75
            EDITOR = 75
            ManageAlertTemplates = 75
            UpdateAlertTemplates = 75
            ' Internal Monitors: delete
            Delete_Internal_Monitors = 76
            ' Alerts: ignore
            Alerts = 77
            AlertsTab = 77
            AlertsTechnicians_Read_permission = 77
            Can_view_all_net_monitors_for_comps_outside_groups = 77
            System_wide_monitors_only = 77
            TabToggleTechCenterAlarms = 77
            TrayMonitor = 77
            ViewAlerts = 77
            ViewMonitor = 77
            ViewMonitors = 77
            ' Alerts: delete all
            Can_Delete_Alerts = 79
            ' Tickets: view
            Assignments = 80
            BrowseTickets = 80
            frmTicket_OpenTicket = 80
            SeeOtherTechsTickets = 80
            TicketAccess = 80
            Ticketing_view_All_tickets = 80
            Tickets = 80
            TicketsAccessTakeTickets = 80
            TicketsAccessToolbarTakeTicket = 80
            TicketTable = 80
            ViewTickets = 80
            ' Tickets: modify
            AddEditDeleteTickets = 81
            AdministerTicketGroups = 81
            EditSentTickets = 81
            EditTickets = 81
            manageTickets = 81
            PerformMasterTicketing = 81
            TicketUpdate = 81
            UpdateTickets = 81
            ' Tickets: delete
            DeleteTickets = 82
            TicketDelete = 82
            ' Ticket Requests
            TicketRequests = 83
            ' Searches: send commands
            CanManageCommands = 85
            canSendCustomCommands = 85
            Commands = 85
            ComputerCommands_Searches = 85
            ComputerMaintenanceWindowSendToMonitorsAccessible = 85
            ComputerSendCommands = 85
            CustomCommands = 85
            CustomCommands_Access = 85
            EditCommands = 85
            mnuEditCommands = 85
            svcCreateEditDeleteCustomCommands = 85
            TrayControl = 85
            ' Searches: modify
            CanManageSearches = 86
            CanRenameSearches = 86
            CreateSearches = 86
            CreateUpdateSearches = 86
            DynamicSearch = 86
            ltAdmin_SearchDBTab_Rename = 86
            ManageSearches = 86
            ModifySearches = 86
            PermissionModifySearches = 86
            PermSearches = 86
            RunSearches = 86
            Search = 86
            SearchAddEditDelete = 86
            Searches = 86
            Searches_EditSystem = 86
            ' Searches: delete
            ltAdmin_SearchDBTab_Delete = 87
            Search_DeleteFolder = 87
            ' Patch Manager: view
            canViewPolicyAndPatching = 88
            LostPatchesAccess = 88
            PatchManager = 88
            ViewPatchManager = 88
            ' Patch Manager: modify
            AdminPatchSchedulesEdit = 89
            Can_Patch_Approve = 89
            ConfigurePatchingGroups = 89
            GroupPatchesAdmin = 89
            Patch_Management_Filter_Manage = 89
            Patch_Manager_Detail_Group_Approval_Policy_Overrides_Create = 89
            ' Language Pack Editor
            LanguagePackEditor = 90
            Languages = 90
            ' Managed Services Catalog
            Library_ManagedService_Create = 91
            LibraryAccess = 91
            ManagedServiceCatalog = 91
            ManagedServicesLibraryAccess = 91
            ' Navigation Menu: modify
            ConfigMenus = 92
            ' RSS Feed: view
            Messages = 94
            Messaging = 94
            ViewLTNews = 94
            ' RSS Feed: modify
            RSSFeedModify = 95
            ' Links: delete
            LinksDelete = 96
            ' Plugin Manager
            Marketplace = 97
            MarketplaceAccess = 97
            PluginManagerAccess = 97
            PluginManager = 97
            PurchaseAccess = 97
            ' Solution Center
            Start_the_Getting_Started_Wizard = 98
            SolutionCenter = 98
            ' Database (SQL debugger, import/export)
            Backup = 99
            Encryption = 99
            PrintSetup = 99
            SQLQuery = 99
            DBImport = 99
            DBModifyMaintenance = 99
            DBSaveMaintenance = 99
            Inventory = 99
            rDebug = 99
            SQL_Debug = 99
            ViewSQLDebug = 99
            ' Server Status
            eEditSystemServerStatus = 100
            ' Auditing
            DashboardAuditing = 102
            ' Remote Commands
            DashboardRemoteCommands = 103
            ' Service Logs
            DashboardServiceLogs = 104
            ' Out-Dated
            DashboardOutDated = 105
            ' Offline Computers
            canViewMaintenanceAndActions = 106
            ' Schedule Client Scripts
            DashboardScheduleClientScripts = 107
            ' System Dashboard: Config
            AppListCfg = 109
            ' Config: App Lists
            DashboardAppLists = 110
            CanManageSoftwareWhiteAndBlackLists = 110
            ' Config: Event Blacklist
            CanBlacklistServices = 111
            EditMasterBlacklistEvents = 111
            LogBlacklisting = 111
            ' Quick Connect
            ScratchPad = 112
            TabToggleTechCenter = 112
            ' User Classes: view (User Class Manager)
            UserClassManagerAccess = 114
            UserClassManager = 114
            ' User Classes: delete
            UserClassDelete = 115
        End Enum

        ''' <summary>
        ''' Rights on a client: bit indices into the 64-bit mask BIT_OR-ed from the permissions
        ''' rows of the client's PermID for the user's classes (the client form's permission
        ''' boxes, Tag = bit). Bits 0-17 are the client's default computer rights.
        ''' </summary>
        Public Enum ClientPermissions
            ' Edit Configuration
            ADD_EDIT_COMPUTER = 0
            Properties = 0
            ' Edit Information
            Insert = 1
            NameChange = 1
            ' Send Commands
            ClientCommands = 2
            Command = 2
            Commands = 2
            ComputersNetworksView = 2
            MaintenanceMode = 2
            Run = 2
            SendCommand = 2
            SendCommands = 2
            SetMaintenanceMode = 2
            ' Allow Redirector/Remote Control
            AccessRedirectorMenu = 3
            Remote = 3
            ' Allow Peer-to-Peer Tunnel
            AllowTunnels = 4
            ' Install Software and Tools
            PackageInstal = 9
            ' Access History
            View = 10
            ViewHistory = 10
            ' View Commands
            ScriptClient = 11
            ' Add Monitors
            AddMonitor = 13
            ' Edit Monitors
            Monitor_tab = 14
            ViewMonitors = 14
            ViewNetworkDevices = 14
            ' Schedule Scripts
            ScheduleScripts = 16
            Scripting = 16
            ' Locations: read
            Locations = 18
            Read_Location = 18
            ReadLocations = 18
            ' Locations: edit
            ADD_EDIT_LOCATION = 19
            AddLocations = 19
            CanManageLocations = 19
            Client_ManageLocation = 19
            clntGroupCreate = 19
            CreateLocation = 19
            Edit_Services = 19
            EditLocation = 19
            EditLocations = 19
            EmailAccess = 19
            Location_Modify = 19
            LocationAdd = 19
            LocationEdit = 19
            locationManServd = 19
            locationSettingsBackup = 19
            locationSettingsVisio = 19
            locationSettingsVisioEdit = 19
            locationSettingsVisioView = 19
            Upload_Visio_1 = 19
            Write_Location = 19
            ' Locations: delete
            Delete_Location = 20
            DeleteComputerLocation = 20
            LocationDelete = 20
            Remove_Visio_1 = 20
            ' Projects: read
            AllowViewProjects = 21
            Projects = 21
            Read_Projects = 21
            ViewClientProjects = 21
            ' Projects: edit
            AddProjectsToClient = 22
            EditProjectsOfClient = 22
            Write_Projects = 22
            ' Projects: delete
            Delete_Projects = 23
            ' Product Keys: read
            AllowViewProductKeys = 24
            Licenses = 24
            Read_Licenses = 24
            ViewClientProductKeys = 24
            ' Product Keys: edit
            AddKeysToClient = 25
            EditKeysOfClient = 25
            ManageClientProductKeys = 25
            Write_Licenses = 25
            ' Product Keys: delete
            Delete_Licenses = 26
            ' Documents: read
            AllowViewDocuments = 27
            Read_Documents = 27
            ViewClientDocuments = 27
            ' Documents: edit
            AddDocumentsToClient = 28
            EditDocumentsOfClient = 28
            Write_Documents = 28
            ' Documents: delete
            Delete_Documents = 29
            ' Passwords: read
            AllowViewPasswords = 30
            Passwords = 30
            Read_Passwords = 30
            ViewAdditionalInfoPassword = 30
            ViewClientPasswords = 30
            ViewLocationPasswords = 30
            ' Passwords: edit
            AddPasswordsToClient = 31
            Client_EditPasswords = 31
            EditAdditionalInfoPassword = 31
            EditPasswordsOfClient = 31
            locationSettingsPasswordEdit = 31
            Password_Add = 31
            Password_Modify = 31
            PasswordAdd = 31
            Write_Passwords = 31
            ' Passwords: delete
            Client_DeletePasswords = 32
            Delete_Passwords = 32
            PasswordDelete = 32
        End Enum

        ''' <summary>
        ''' Rights on a computer: the same bits as the client's default computer rights, checked
        ''' against the client's mask ORed with the user's usersec row for the computer.
        ''' </summary>
        Public Enum ComputerPermissions
            ' Edit Configuration
            Access = 0
            Build = 0
            Channels = 0
            Client_Modify = 0
            ComputerAdd = 0
            ComputerDelete = 0
            ComputerSetLocation = 0
            CreateAgents = 0
            DeviceAdd = 0
            Edit = 0
            Edit_Computer = 0
            Edit_Template = 0
            EditAccess = 0
            EditClient = 0
            EditPermissions = 0
            Modify_Network_Computer = 0
            Write = 0
            ' Edit Information
            AssetEdit = 1
            EditInfoTab = 1
            ' Send Commands
            Backup = 2
            CanPlaceInMaintenance = 2
            CanRunCommands = 2
            canViewCommandsMenu = 2
            Commands = 2
            ComputerCommands = 2
            ComputerFunctions = 2
            DiscoverNetworksView = 2
            DoCommand = 2
            Execute = 2
            ExecuteCommands = 2
            LAN_SCAN = 2
            MaintenanceMode = 2
            PC_Report = 2
            Run = 2
            SendCommand = 2
            SendCommands = 2
            tabCommands = 2
            Telnet = 2
            ViewProcesses = 2
            ' Allow Redirector/Remote Control
            AccessRedirectorMenu = 3
            canManageRedirectors = 3
            ComputerRemoteControl = 3
            Connect = 3
            Redirector = 3
            RedirectorAccess = 3
            Remote = 3
            Remote_Control = 3
            RemoteControl = 3
            RemoteControlAll = 3
            RemoteControlComputer = 3
            RemoteView = 3
            StartRedirectorSessions = 3
            Use_Redirector = 3
            Use_VNC = 3
            ' Allow File Explorer
            FileExplorer = 5
            FileMgr = 5
            Use_FileExplorer = 5
            ViewFiles = 5
            ' Allow Registry Editor
            Edit_Registry_by_using_Control_Center = 6
            RegEditor = 6
            RegistryEditor = 6
            Use_Regedit = 6
            ' Access Command Prompt
            DOS_Command_Prompt = 7
            Use_CMD = 7
            ' Sniff Network Traffic
            SnifferInit = 8
            SniffNetworkTraffic = 8
            Use_Sniffer = 8
            ' Install Software and Tools
            CanInstall = 9
            canManageApplications = 9
            Install_Tools = 9
            PackageInstal = 9
            ' Access History
            canViewHistory = 10
            History = 10
            OpenDetailedComputerView = 10
            Others_History = 10
            Read_History = 10
            ShowHistory = 10
            View = 10
            ' Delete Monitors
            Can_Remove_Network_Monitors = 12
            ComputerOther_DeleteSensor = 12
            DeleteMonitor = 12
            ' Add Monitors
            AddMonitor = 13
            ComputerOther_NewSensor = 13
            CreateMonitor = 13
            CreateMonitors = 13
            ' Edit Monitors
            Can_Add_and_Edit_Network_Monitors = 14
            CanManageMonitors = 14
            EditMonitor = 14
            EditMonitors = 14
            ManageMonitors = 14
            Monitors_Edit = 14
            Read_Network_Monitors = 14
            ' Clear Alerts
            Acknowledge = 15
            Alert_Remove = 15
            Clear_Alerts = 15
            ' Schedule Scripts
            canRunScripts = 16
            canViewSchedule = 16
            LabScripts = 16
            LaunchScripts = 16
            RunScript = 16
            RunScripts = 16
            Schedule_Scripts = 16
            ScheduledScripts = 16
            ScheduleScripts = 16
            Scripting = 16
            ' Delete Scheduled Scripts
            Remove_Scripts = 17
            RemoveScripts = 17
        End Enum

        ''' <summary>
        ''' Rights on a contact, checked against the mask of the contact's client.
        ''' </summary>
        Public Enum ContactPermissions
            ' Documents and passwords of the contact's client
            Read = 27
            Write = 28
            Delete = 29
        End Enum
    End Class
End Namespace

Namespace EvvaLinCommon
    Partial Public Class PermissionsManager
        ''' <summary>
        ''' Audit action ids of deletions (16, as AuditActions.Delete).
        ''' </summary>
        Public Enum AuditActionTypes
            Deleted_Agent = 16
        End Enum

        ''' <summary>
        ''' Audit action ids of adding and editing (see AuditManager).
        ''' </summary>
        Public Enum AuditEnums
            Add = 14
            Edit = 15
        End Enum
    End Class
End Namespace
