Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' The designer code of the main window: this builds the controls that frmMain.vb and
    ' frmMain.PropertiesAndShutdown.vb declare, laid out plainly (tool bar and menus on top, navigation bar on the left,
    ' the MDI area filling the rest, the status bar at the bottom).

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainMainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.MainMenu = New System.Windows.Forms.MenuItem()
        Me.MainMenu_Dashboard = New System.Windows.Forms.MenuItem()
        Me.MainMenu_TechCenter = New System.Windows.Forms.MenuItem()
        Me.MainMenu_Tickets = New System.Windows.Forms.MenuItem()
        Me.MainMenu_TicketWizard = New System.Windows.Forms.MenuItem()
        Me.MainMenu_Messages = New System.Windows.Forms.MenuItem()
        Me.MainMenu_Timesheet = New System.Windows.Forms.MenuItem()
        Me.MainMenu_Search = New System.Windows.Forms.MenuItem()
        Me.MainMenu_ClientSummary = New System.Windows.Forms.MenuItem()
        Me.MainMenu_PatchManager = New System.Windows.Forms.MenuItem()
        Me.MainMenu_ScriptManager = New System.Windows.Forms.MenuItem()
        Me.MainMenu_ProbeTemplates = New System.Windows.Forms.MenuItem()
        Me.MainMenu_Quotes = New System.Windows.Forms.MenuItem()
        Me.MainMenu_PartsOrder = New System.Windows.Forms.MenuItem()
        Me.MainMenu_Import = New System.Windows.Forms.MenuItem()
        Me.ImportMenu_SQLFile = New System.Windows.Forms.MenuItem()
        Me.ImportMenu_Contacts = New System.Windows.Forms.MenuItem()
        Me.ImportMenu_Clients = New System.Windows.Forms.MenuItem()
        Me.ImportMenu_Links = New System.Windows.Forms.MenuItem()
        Me.MenuTools_Import_XMLExpansion = New System.Windows.Forms.MenuItem()
        Me.MainMenu_PrinterSetup = New System.Windows.Forms.MenuItem()
        Me.MainMenu_Divider1 = New System.Windows.Forms.MenuItem()
        Me.MainMenu_LogOff = New System.Windows.Forms.MenuItem()
        Me.MainMenu_Exit = New System.Windows.Forms.MenuItem()
        Me.ViewMenu = New System.Windows.Forms.MenuItem()
        Me.ViewMenu_NavigationMenu = New System.Windows.Forms.MenuItem()
        Me.ViewMenu_Console = New System.Windows.Forms.MenuItem()
        Me.ViewMenu_Divider1 = New System.Windows.Forms.MenuItem()
        Me.ViewMenu_Alerts = New System.Windows.Forms.MenuItem()
        Me.ViewMenu_MonitoringAgents = New System.Windows.Forms.MenuItem()
        Me.ViewMenu_NetworkMap = New System.Windows.Forms.MenuItem()
        Me.ViewMenu_Divider2 = New System.Windows.Forms.MenuItem()
        Me.ViewMenu_RefreshClients = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_Options = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_ShowIDs = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_Divider1 = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_QuickConnect = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_Reporting = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_Reporting_ReportManager = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_CrystalReports = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_Access = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_Excel = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_Scribes = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_DataviewCreator = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_URLLinkBuilder = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_Divider2 = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_ChangePassword = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_ChangeSystemPassword = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_PermissionsManager = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_Divider3 = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_UploadsDirectory = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_TransferDirectory = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_SnifferLogs = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_Divider4 = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_RefreshNavigationTree = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_ReloadNavigationTree = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_ReloadSystemCache = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_Divider5 = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_Marketplace = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_ManagedServiceCatalog = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_LanguagePackEditor = New System.Windows.Forms.MenuItem()
        Me.ToolsMenu_DatabaseRestoreUtility = New System.Windows.Forms.MenuItem()
        Me.DashboardsMenu = New System.Windows.Forms.MenuItem()
        Me.LinksMenu = New System.Windows.Forms.MenuItem()
        Me.TimersMenu = New System.Windows.Forms.MenuItem()
        Me.TimersMenu_AddTimer = New System.Windows.Forms.MenuItem()
        Me.TimersMenu_Divider1 = New System.Windows.Forms.MenuItem()
        Me.StatusMenu = New System.Windows.Forms.MenuItem()
        Me.StatusMenu_InTheOffice = New System.Windows.Forms.MenuItem()
        Me.StatusMenu_DoNotDisturb = New System.Windows.Forms.MenuItem()
        Me.StatusMenu_OutOffice = New System.Windows.Forms.MenuItem()
        Me.StatusMenu_OutOffice_AF = New System.Windows.Forms.MenuItem()
        Me.StatusMenu_OutOffice_GM = New System.Windows.Forms.MenuItem()
        Me.StatusMenu_OutOffice_NS = New System.Windows.Forms.MenuItem()
        Me.StatusMenu_OutOffice_TZ = New System.Windows.Forms.MenuItem()
        Me.WindowMenu = New System.Windows.Forms.MenuItem()
        Me.WindowMenu_Cascade = New System.Windows.Forms.MenuItem()
        Me.WindowMenu_TileHorizontally = New System.Windows.Forms.MenuItem()
        Me.WindowMenu_TileVertically = New System.Windows.Forms.MenuItem()
        Me.HelpMenu = New System.Windows.Forms.MenuItem()
        Me.HelpMenu_HelpDocs = New System.Windows.Forms.MenuItem()
        Me.HelpMenu_OnlineManual = New System.Windows.Forms.MenuItem()
        Me.HelpMenu_ShowTips = New System.Windows.Forms.MenuItem()
        Me.HelpMenu_GettingStartedWizard = New System.Windows.Forms.MenuItem()
        Me.HelpMenu_Divider1 = New System.Windows.Forms.MenuItem()
        Me.HelpMenu_ServerStatus = New System.Windows.Forms.MenuItem()
        Me.HelpMenu_CheckForUpdates = New System.Windows.Forms.MenuItem()
        Me.HelpMenu_PluginManager = New System.Windows.Forms.MenuItem()
        Me.HelpMenu_Divider2 = New System.Windows.Forms.MenuItem()
        Me.HelpMenu_SubmitBug = New System.Windows.Forms.MenuItem()
        Me.HelpMenu_SubmitLogs = New System.Windows.Forms.MenuItem()
        Me.HelpMenu_Divider3 = New System.Windows.Forms.MenuItem()
        Me.HelpMenu_About = New System.Windows.Forms.MenuItem()
        Me.treeMain = New System.Windows.Forms.TreeView()
        Me.imgListNav = New System.Windows.Forms.ImageList(Me.components)
        Me.imgListMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.imgListExtensions = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlTaskBar = New System.Windows.Forms.Panel()
        Me.pnlTunnels = New System.Windows.Forms.Panel()
        Me.pnlTree = New System.Windows.Forms.Panel()
        Me.btnTreeClose = New System.Windows.Forms.Button()
        Me.pnlFill = New System.Windows.Forms.Panel()
        Me.NavSplitter = New System.Windows.Forms.Splitter()
        Me.pnlNavTitle = New System.Windows.Forms.Panel()
        Me.lblNavTitle = New System.Windows.Forms.Label()
        Me.pnlNav = New System.Windows.Forms.Panel()
        Me.navMain = New MireVia.ucNavigation()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.labelSearch = New System.Windows.Forms.Label()
        Me.mnuNew = New System.Windows.Forms.ContextMenu()
        Me.tmrTreeClick = New System.Windows.Forms.Timer(Me.components)
        Me.tmMail = New System.Timers.Timer()
        Me.tmRefresh = New System.Timers.Timer()
        Me.prnDialog = New System.Windows.Forms.PrintDialog()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.btnNOC = New System.Windows.Forms.ToolStripButton()
        Me.btnDashboard = New System.Windows.Forms.ToolStripButton()
        Me.btnTechCenter = New System.Windows.Forms.ToolStripButton()
        Me.btnMonitors = New System.Windows.Forms.ToolStripButton()
        Me.btnAlerts = New System.Windows.Forms.ToolStripButton()
        Me.btnTimesheet = New System.Windows.Forms.ToolStripButton()
        Me.btnTickets = New System.Windows.Forms.ToolStripButton()
        Me.btnSearch = New System.Windows.Forms.ToolStripButton()
        Me.btnMessages = New System.Windows.Forms.ToolStripButton()
        Me.btnPatchManager = New System.Windows.Forms.ToolStripButton()
        Me.btnMyTickets = New System.Windows.Forms.ToolStripSplitButton()
        Me.btnMyTimers = New System.Windows.Forms.ToolStripSplitButton()
        Me.btnMyMessages = New System.Windows.Forms.ToolStripSplitButton()
        Me.btnLTNews = New MireVia.ucLTNewsButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pbMain = New System.Windows.Forms.ToolStripProgressBar()
        Me.mnuTask = New System.Windows.Forms.ContextMenu()
        Me.mnuTreeMain = New System.Windows.Forms.ContextMenu()
        Me.mnuAgents = New System.Windows.Forms.MenuItem()
        Me.mnuComputerScripts = New System.Windows.Forms.MenuItem()
        Me.mnuNetDeviceScripts = New System.Windows.Forms.MenuItem()
        Me.mnuContactScripts = New System.Windows.Forms.MenuItem()
        Me.mnuClientScripts = New System.Windows.Forms.MenuItem()
        Me.mnuReports = New System.Windows.Forms.MenuItem()
        Me.mnuClients = New System.Windows.Forms.MenuItem()
        Me.mnuLocations = New System.Windows.Forms.MenuItem()
        Me.mnuRouterConfig = New System.Windows.Forms.MenuItem()
        Me.mnuCCommands = New System.Windows.Forms.MenuItem()
        Me.mnuCMenus = New System.Windows.Forms.MenuItem()
        Me.mnuCommands = New System.Windows.Forms.MenuItem()
        Me.mnuInstallApp = New System.Windows.Forms.MenuItem()
        Me.mnuProbeCommands = New System.Windows.Forms.MenuItem()
        Me.mnuReportGen = New System.Windows.Forms.MenuItem()
        Me.mnuAdmin = New System.Windows.Forms.MenuItem()
        Me.mnuApps = New System.Windows.Forms.MenuItem()
        Me.mnuTemplates = New System.Windows.Forms.MenuItem()
        Me.mnuScripts = New System.Windows.Forms.MenuItem()
        Me.mnuCMDs = New System.Windows.Forms.MenuItem()
        Me.mnuContacts = New System.Windows.Forms.MenuItem()
        Me.mnuUsers = New System.Windows.Forms.MenuItem()
        Me.mnuSchedules = New System.Windows.Forms.MenuItem()
        Me.mnuServerPass = New System.Windows.Forms.MenuItem()
        Me.mnuPCDelete = New System.Windows.Forms.MenuItem()
        Me.mnuLocationList = New System.Windows.Forms.MenuItem()
        Me.mnuRequestSS = New System.Windows.Forms.MenuItem()
        Me.mnuBlank01 = New System.Windows.Forms.MenuItem()
        Me.mnuBlank02 = New System.Windows.Forms.MenuItem()
        Me.mnuBlank03 = New System.Windows.Forms.MenuItem()
        CType(Me.tmMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNav.SuspendLayout()
        Me.pnlNavTitle.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMainMenu
        '
        Me.MainMainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenu, Me.ViewMenu, Me.ToolsMenu, Me.DashboardsMenu, Me.LinksMenu, Me.TimersMenu, Me.StatusMenu, Me.WindowMenu, Me.HelpMenu})
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MainMenu_Dashboard, Me.MainMenu_TechCenter, Me.MainMenu_Tickets, Me.MainMenu_TicketWizard, Me.MainMenu_Messages, Me.MainMenu_Timesheet, Me.MainMenu_Search, Me.MainMenu_ClientSummary, Me.MainMenu_PatchManager, Me.MainMenu_ScriptManager, Me.MainMenu_ProbeTemplates, Me.MainMenu_Quotes, Me.MainMenu_PartsOrder, Me.MainMenu_Import, Me.MainMenu_PrinterSetup, Me.MainMenu_Divider1, Me.MainMenu_LogOff, Me.MainMenu_Exit})
        Me.MainMenu_Import.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ImportMenu_SQLFile, Me.ImportMenu_Contacts, Me.ImportMenu_Clients, Me.ImportMenu_Links, Me.MenuTools_Import_XMLExpansion})
        Me.ViewMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ViewMenu_NavigationMenu, Me.ViewMenu_Console, Me.ViewMenu_Divider1, Me.ViewMenu_Alerts, Me.ViewMenu_MonitoringAgents, Me.ViewMenu_NetworkMap, Me.ViewMenu_Divider2, Me.ViewMenu_RefreshClients})
        Me.ToolsMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ToolsMenu_Options, Me.ToolsMenu_ShowIDs, Me.ToolsMenu_Divider1, Me.ToolsMenu_QuickConnect, Me.ToolsMenu_Reporting, Me.ToolsMenu_DataviewCreator, Me.ToolsMenu_URLLinkBuilder, Me.ToolsMenu_Divider2, Me.ToolsMenu_ChangePassword, Me.ToolsMenu_ChangeSystemPassword, Me.ToolsMenu_PermissionsManager, Me.ToolsMenu_Divider3, Me.ToolsMenu_UploadsDirectory, Me.ToolsMenu_TransferDirectory, Me.ToolsMenu_SnifferLogs, Me.ToolsMenu_Divider4, Me.ToolsMenu_RefreshNavigationTree, Me.ToolsMenu_ReloadNavigationTree, Me.ToolsMenu_ReloadSystemCache, Me.ToolsMenu_Divider5, Me.ToolsMenu_Marketplace, Me.ToolsMenu_ManagedServiceCatalog, Me.ToolsMenu_LanguagePackEditor, Me.ToolsMenu_DatabaseRestoreUtility})
        Me.ToolsMenu_Reporting.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ToolsMenu_Reporting_ReportManager, Me.ToolsMenu_CrystalReports, Me.ToolsMenu_Access, Me.ToolsMenu_Excel, Me.ToolsMenu_Scribes})
        Me.TimersMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.TimersMenu_AddTimer, Me.TimersMenu_Divider1})
        Me.StatusMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.StatusMenu_InTheOffice, Me.StatusMenu_DoNotDisturb, Me.StatusMenu_OutOffice})
        Me.StatusMenu_OutOffice.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.StatusMenu_OutOffice_AF, Me.StatusMenu_OutOffice_GM, Me.StatusMenu_OutOffice_NS, Me.StatusMenu_OutOffice_TZ})
        Me.WindowMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.WindowMenu_Cascade, Me.WindowMenu_TileHorizontally, Me.WindowMenu_TileVertically})
        Me.HelpMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.HelpMenu_HelpDocs, Me.HelpMenu_OnlineManual, Me.HelpMenu_ShowTips, Me.HelpMenu_GettingStartedWizard, Me.HelpMenu_Divider1, Me.HelpMenu_ServerStatus, Me.HelpMenu_CheckForUpdates, Me.HelpMenu_PluginManager, Me.HelpMenu_Divider2, Me.HelpMenu_SubmitBug, Me.HelpMenu_SubmitLogs, Me.HelpMenu_Divider3, Me.HelpMenu_About})
        Me.MainMenu.Index = 0
        Me.MainMenu.Text = "&Main"
        Me.MainMenu_Dashboard.Index = 0
        Me.MainMenu_Dashboard.Text = "Dashboard"
        Me.MainMenu_TechCenter.Index = 1
        Me.MainMenu_TechCenter.Text = "Tech Center"
        Me.MainMenu_Tickets.Index = 2
        Me.MainMenu_Tickets.Text = "Tickets"
        Me.MainMenu_TicketWizard.Index = 3
        Me.MainMenu_TicketWizard.Text = "Ticket Wizard"
        Me.MainMenu_Messages.Index = 4
        Me.MainMenu_Messages.Text = "Messages"
        Me.MainMenu_Timesheet.Index = 5
        Me.MainMenu_Timesheet.Text = "Timesheet"
        Me.MainMenu_Search.Index = 6
        Me.MainMenu_Search.Text = "Search"
        Me.MainMenu_ClientSummary.Index = 7
        Me.MainMenu_ClientSummary.Text = "Client Summary"
        Me.MainMenu_PatchManager.Index = 8
        Me.MainMenu_PatchManager.Text = "Patch Manager"
        Me.MainMenu_ScriptManager.Index = 9
        Me.MainMenu_ScriptManager.Text = "Script Manager"
        Me.MainMenu_ProbeTemplates.Index = 10
        Me.MainMenu_ProbeTemplates.Text = "Probe Templates"
        Me.MainMenu_Quotes.Index = 11
        Me.MainMenu_Quotes.Text = "Quotes"
        Me.MainMenu_PartsOrder.Index = 12
        Me.MainMenu_PartsOrder.Text = "Parts Order"
        Me.MainMenu_Import.Index = 13
        Me.MainMenu_Import.Text = "Import"
        Me.ImportMenu_SQLFile.Index = 0
        Me.ImportMenu_SQLFile.Text = "SQL File"
        Me.ImportMenu_Contacts.Index = 1
        Me.ImportMenu_Contacts.Text = "Contacts"
        Me.ImportMenu_Clients.Index = 2
        Me.ImportMenu_Clients.Text = "Clients"
        Me.ImportMenu_Links.Index = 3
        Me.ImportMenu_Links.Text = "Links"
        Me.MenuTools_Import_XMLExpansion.Index = 4
        Me.MenuTools_Import_XMLExpansion.Text = "XML Expansion"
        Me.MainMenu_PrinterSetup.Index = 14
        Me.MainMenu_PrinterSetup.Text = "Printer Setup"
        Me.MainMenu_Divider1.Index = 15
        Me.MainMenu_Divider1.Text = "-"
        Me.MainMenu_LogOff.Index = 16
        Me.MainMenu_LogOff.Text = "Log Off"
        Me.MainMenu_Exit.Index = 17
        Me.MainMenu_Exit.Text = "E&xit"
        Me.ViewMenu.Index = 1
        Me.ViewMenu.Text = "&View"
        Me.ViewMenu_NavigationMenu.Index = 0
        Me.ViewMenu_NavigationMenu.Text = "Navigation Menu"
        Me.ViewMenu_Console.Index = 1
        Me.ViewMenu_Console.Text = "Console"
        Me.ViewMenu_Divider1.Index = 2
        Me.ViewMenu_Divider1.Text = "-"
        Me.ViewMenu_Alerts.Index = 3
        Me.ViewMenu_Alerts.Text = "Alerts"
        Me.ViewMenu_MonitoringAgents.Index = 4
        Me.ViewMenu_MonitoringAgents.Text = "Monitoring Agents"
        Me.ViewMenu_NetworkMap.Index = 5
        Me.ViewMenu_NetworkMap.Text = "Network Map"
        Me.ViewMenu_Divider2.Index = 6
        Me.ViewMenu_Divider2.Text = "-"
        Me.ViewMenu_RefreshClients.Index = 7
        Me.ViewMenu_RefreshClients.Text = "Refresh Clients"
        Me.ToolsMenu.Index = 2
        Me.ToolsMenu.Text = "&Tools"
        Me.ToolsMenu_Options.Index = 0
        Me.ToolsMenu_Options.Text = "Options"
        Me.ToolsMenu_ShowIDs.Index = 1
        Me.ToolsMenu_ShowIDs.Text = "Show IDs"
        Me.ToolsMenu_Divider1.Index = 2
        Me.ToolsMenu_Divider1.Text = "-"
        Me.ToolsMenu_QuickConnect.Index = 3
        Me.ToolsMenu_QuickConnect.Text = "Quick Connect"
        Me.ToolsMenu_Reporting.Index = 4
        Me.ToolsMenu_Reporting.Text = "Reporting"
        Me.ToolsMenu_Reporting_ReportManager.Index = 0
        Me.ToolsMenu_Reporting_ReportManager.Text = "Report Manager"
        Me.ToolsMenu_CrystalReports.Index = 1
        Me.ToolsMenu_CrystalReports.Text = "Crystal Reports"
        Me.ToolsMenu_Access.Index = 2
        Me.ToolsMenu_Access.Text = "Access"
        Me.ToolsMenu_Excel.Index = 3
        Me.ToolsMenu_Excel.Text = "Excel"
        Me.ToolsMenu_Scribes.Index = 4
        Me.ToolsMenu_Scribes.Text = "Scribes"
        Me.ToolsMenu_DataviewCreator.Index = 5
        Me.ToolsMenu_DataviewCreator.Text = "Dataview Creator"
        Me.ToolsMenu_URLLinkBuilder.Index = 6
        Me.ToolsMenu_URLLinkBuilder.Text = "URL Link Builder"
        Me.ToolsMenu_Divider2.Index = 7
        Me.ToolsMenu_Divider2.Text = "-"
        Me.ToolsMenu_ChangePassword.Index = 8
        Me.ToolsMenu_ChangePassword.Text = "Change Password"
        Me.ToolsMenu_ChangeSystemPassword.Index = 9
        Me.ToolsMenu_ChangeSystemPassword.Text = "Change System Password"
        Me.ToolsMenu_PermissionsManager.Index = 10
        Me.ToolsMenu_PermissionsManager.Text = "Permissions Manager"
        Me.ToolsMenu_Divider3.Index = 11
        Me.ToolsMenu_Divider3.Text = "-"
        Me.ToolsMenu_UploadsDirectory.Index = 12
        Me.ToolsMenu_UploadsDirectory.Text = "Uploads Directory"
        Me.ToolsMenu_TransferDirectory.Index = 13
        Me.ToolsMenu_TransferDirectory.Text = "Transfer Directory"
        Me.ToolsMenu_SnifferLogs.Index = 14
        Me.ToolsMenu_SnifferLogs.Text = "Sniffer Logs"
        Me.ToolsMenu_Divider4.Index = 15
        Me.ToolsMenu_Divider4.Text = "-"
        Me.ToolsMenu_RefreshNavigationTree.Index = 16
        Me.ToolsMenu_RefreshNavigationTree.Text = "Refresh Navigation Tree"
        Me.ToolsMenu_ReloadNavigationTree.Index = 17
        Me.ToolsMenu_ReloadNavigationTree.Text = "Reload Navigation Tree"
        Me.ToolsMenu_ReloadSystemCache.Index = 18
        Me.ToolsMenu_ReloadSystemCache.Text = "Reload System Cache"
        Me.ToolsMenu_Divider5.Index = 19
        Me.ToolsMenu_Divider5.Text = "-"
        Me.ToolsMenu_Marketplace.Index = 20
        Me.ToolsMenu_Marketplace.Text = "Marketplace"
        Me.ToolsMenu_ManagedServiceCatalog.Index = 21
        Me.ToolsMenu_ManagedServiceCatalog.Text = "Managed Service Catalog"
        Me.ToolsMenu_LanguagePackEditor.Index = 22
        Me.ToolsMenu_LanguagePackEditor.Text = "Language Pack Editor"
        Me.ToolsMenu_DatabaseRestoreUtility.Index = 23
        Me.ToolsMenu_DatabaseRestoreUtility.Text = "Database Restore Utility"
        Me.DashboardsMenu.Index = 3
        Me.DashboardsMenu.Text = "&Dashboards"
        Me.LinksMenu.Index = 4
        Me.LinksMenu.Text = "&Links"
        Me.TimersMenu.Index = 5
        Me.TimersMenu.Text = "Ti&mers"
        Me.TimersMenu_AddTimer.Index = 0
        Me.TimersMenu_AddTimer.Text = "Add Timer"
        Me.TimersMenu_Divider1.Index = 1
        Me.TimersMenu_Divider1.Text = "-"
        Me.StatusMenu.Index = 6
        Me.StatusMenu.Text = "&Status"
        Me.StatusMenu_InTheOffice.Index = 0
        Me.StatusMenu_InTheOffice.Text = "In the Office"
        Me.StatusMenu_DoNotDisturb.Index = 1
        Me.StatusMenu_DoNotDisturb.Text = "Do Not Disturb"
        Me.StatusMenu_OutOffice.Index = 2
        Me.StatusMenu_OutOffice.Text = "Out of the Office"
        Me.StatusMenu_OutOffice_AF.Index = 0
        Me.StatusMenu_OutOffice_AF.Text = "A - F"
        Me.StatusMenu_OutOffice_GM.Index = 1
        Me.StatusMenu_OutOffice_GM.Text = "G - M"
        Me.StatusMenu_OutOffice_NS.Index = 2
        Me.StatusMenu_OutOffice_NS.Text = "N - S"
        Me.StatusMenu_OutOffice_TZ.Index = 3
        Me.StatusMenu_OutOffice_TZ.Text = "T - Z"
        Me.WindowMenu.Index = 7
        Me.WindowMenu.Text = "&Window"
        Me.WindowMenu_Cascade.Index = 0
        Me.WindowMenu_Cascade.Text = "Cascade"
        Me.WindowMenu_TileHorizontally.Index = 1
        Me.WindowMenu_TileHorizontally.Text = "Tile Horizontally"
        Me.WindowMenu_TileVertically.Index = 2
        Me.WindowMenu_TileVertically.Text = "Tile Vertically"
        Me.HelpMenu.Index = 8
        Me.HelpMenu.Text = "&Help"
        Me.HelpMenu_HelpDocs.Index = 0
        Me.HelpMenu_HelpDocs.Text = "Help Docs"
        Me.HelpMenu_OnlineManual.Index = 1
        Me.HelpMenu_OnlineManual.Text = "Online Manual"
        Me.HelpMenu_ShowTips.Index = 2
        Me.HelpMenu_ShowTips.Text = "Show Tips"
        Me.HelpMenu_GettingStartedWizard.Index = 3
        Me.HelpMenu_GettingStartedWizard.Text = "Getting Started Wizard"
        Me.HelpMenu_Divider1.Index = 4
        Me.HelpMenu_Divider1.Text = "-"
        Me.HelpMenu_ServerStatus.Index = 5
        Me.HelpMenu_ServerStatus.Text = "Server Status"
        Me.HelpMenu_CheckForUpdates.Index = 6
        Me.HelpMenu_CheckForUpdates.Text = "Check For Updates"
        Me.HelpMenu_PluginManager.Index = 7
        Me.HelpMenu_PluginManager.Text = "Plugin Manager"
        Me.HelpMenu_Divider2.Index = 8
        Me.HelpMenu_Divider2.Text = "-"
        Me.HelpMenu_SubmitBug.Index = 9
        Me.HelpMenu_SubmitBug.Text = "Submit Bug"
        Me.HelpMenu_SubmitLogs.Index = 10
        Me.HelpMenu_SubmitLogs.Text = "Submit Logs"
        Me.HelpMenu_Divider3.Index = 11
        Me.HelpMenu_Divider3.Text = "-"
        Me.HelpMenu_About.Index = 12
        Me.HelpMenu_About.Text = "About"
        Me.WindowMenu.MdiList = True
        '
        'imgListNav, imgListMenu, imgListExtensions
        '
        ' The original image strips are missing: each list holds blank 16x16 placeholders, as many
        ' as the highest image index the navigation tree and the menus use.
        Me.imgListNav.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgListNav.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgListMenu.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgListMenu.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgListExtensions.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgListExtensions.ImageSize = New System.Drawing.Size(16, 16)
        For i As Integer = 0 To 199
            Me.imgListNav.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        For i As Integer = 0 To 19
            Me.imgListMenu.Images.Add(New System.Drawing.Bitmap(16, 16))
            Me.imgListExtensions.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        '
        'Tree context menus: MenuHandler routes their items by the parent's text and the item's
        'index, so the order of the items below is the order MenuHandler expects.
        '
        Me.mnuAgents.Text = "Monitors"
        Me.mnuAgents.MenuItems.Add("View Monitors", AddressOf MenuHandler)
        Me.mnuAgents.MenuItems.Add("Add Monitor", AddressOf MenuHandler)
        Me.mnuAgents.MenuItems.Add("Edit Monitor", AddressOf MenuHandler)
        Me.mnuAgents.MenuItems.Add("Delete Monitor", AddressOf MenuHandler)
        Me.mnuApps.Text = "Tools"
        Me.mnuApps.MenuItems.Add("Add Tool", AddressOf MenuHandler)
        Me.mnuApps.MenuItems.Add("Edit Tool", AddressOf MenuHandler)
        Me.mnuApps.MenuItems.Add("Delete Tool", AddressOf MenuHandler)
        Me.mnuCMDs.Text = "Commands"
        Me.mnuCMDs.MenuItems.Add("Add Command", AddressOf MenuHandler)
        Me.mnuCMDs.MenuItems.Add("Edit Command", AddressOf MenuHandler)
        Me.mnuCMDs.MenuItems.Add("Delete Command", AddressOf MenuHandler)
        Me.mnuTemplates.Text = "Templates"
        Me.mnuTemplates.MenuItems.Add("Add Template", AddressOf MenuHandler)
        Me.mnuTemplates.MenuItems.Add("Edit Template", AddressOf MenuHandler)
        Me.mnuTemplates.MenuItems.Add("Delete Template", AddressOf MenuHandler)
        Me.mnuScripts.Text = "Scripts"
        Me.mnuScripts.MenuItems.Add("Add Script", AddressOf MenuHandler)
        Me.mnuScripts.MenuItems.Add("Edit Script", AddressOf MenuHandler)
        Me.mnuScripts.MenuItems.Add("Delete Script", AddressOf MenuHandler)
        Me.mnuContacts.Text = "Contacts"
        Me.mnuContacts.MenuItems.Add("Add Contact", AddressOf MenuHandler)
        Me.mnuContacts.MenuItems.Add("Edit Contact", AddressOf MenuHandler)
        Me.mnuContacts.MenuItems.Add("Delete Contact", AddressOf MenuHandler)
        Me.mnuContacts.MenuItems.Add("Send Web Password Email", AddressOf MenuHandler)
        Me.mnuUsers.Text = "Users"
        Me.mnuUsers.MenuItems.Add("Add User", AddressOf MenuHandler)
        Me.mnuUsers.MenuItems.Add("Edit User", AddressOf MenuHandler)
        Me.mnuUsers.MenuItems.Add("Change Password", AddressOf MenuHandler)
        Me.mnuUsers.MenuItems.Add("Timesheet", AddressOf MenuHandler)
        Me.mnuUsers.MenuItems.Add("Tickets", AddressOf MenuHandler)
        Me.mnuUsers.MenuItems.Add("Reset Password", AddressOf MenuHandler)
        Me.mnuUsers.MenuItems.Add("User Permissions", AddressOf MenuHandler)
        Me.mnuUsers.MenuItems.Add("Copy User", AddressOf MenuHandler)
        Me.mnuSchedules.Text = "Schedules"
        Me.mnuSchedules.MenuItems.Add("Add Schedule", AddressOf MenuHandler)
        Me.mnuSchedules.MenuItems.Add("Edit Schedule", AddressOf MenuHandler)
        Me.mnuSchedules.MenuItems.Add("Delete Schedule", AddressOf MenuHandler)
        Me.mnuReports.Text = "Reports"
        Me.mnuReports.MenuItems.Add("View Reports", AddressOf MenuHandler)
        Me.mnuReports.MenuItems.Add("Report Manager", AddressOf MenuHandler)
        Me.mnuReports.MenuItems.Add("Delete Report", AddressOf MenuHandler)
        ' The Clients menu is routed by its localized text and its items by their lower-case text.
        Me.mnuClients.Text = EvvaLin.Interfaces.Localization.FormLocalizer.GetString("Global.Clients")
        Me.mnuClients.MenuItems.Add("Add New Client", AddressOf MenuHandler)
        Me.mnuClients.MenuItems.Add("Modify Client", AddressOf MenuHandler)
        Me.mnuClients.MenuItems.Add("Delete Client", AddressOf MenuHandler)
        Me.mnuClients.MenuItems.Add("Network Map", AddressOf MenuHandler)
        Me.mnuClients.MenuItems.Add("Send Web Password Email", AddressOf MenuHandler)
        Me.mnuClients.MenuItems.Add("Link to Groups", AddressOf MenuHandler).Name = "Client_LinkToGroups"
        Me.mnuLocations.Text = "Locations"
        Me.mnuLocations.MenuItems.Add("Add Location", AddressOf MenuHandler)
        Me.mnuLocations.MenuItems.Add("Edit Location", AddressOf MenuHandler)
        Me.mnuLocations.MenuItems.Add("Delete Location", AddressOf MenuHandler)
        Me.mnuLocations.MenuItems.Add("Link to Groups", AddressOf MenuHandler).Name = "Location_LinkToGroups"
        Me.mnuAdmin.Text = "Admin"
        Me.mnuComputerScripts.Text = "Scripts"
        Me.mnuNetDeviceScripts.Text = "Scripts"
        Me.mnuContactScripts.Text = "Scripts"
        Me.mnuClientScripts.Text = "Scripts"
        Me.mnuRouterConfig.Text = "Router Config"
        Me.mnuCCommands.Text = "Custom Commands"
        Me.mnuCMenus.Text = "Custom Menus"
        ' The agent commands, in sections whose items the tree's menus enable by position
        ' (frmMain.TreeContextMenu.vb, frmMain.GroupsContextMenu.vb, frmOutput.RefreshDisplay.vb): (1)(1) FasTalk, (1)(9) a divider, (5) the
        ' shutdown commands; custom commands of Local 6 to 11 join sections 0 to 5, add-ons join
        ' Patching (6) and Remote Control (7).
        Me.mnuCommands.Text = "Commands"
        Me.mnuCommands.MenuItems.Add(CommandSection("Inventory", "Resend Events", modEnums.RemoteCommandIDs.getEvents, "Resend Hardware", modEnums.RemoteCommandIDs.getHardware, "Resend Printers", modEnums.RemoteCommandIDs.getPrinters, "Resend Processes", modEnums.RemoteCommandIDs.getProcesses, "Resend Services", modEnums.RemoteCommandIDs.getServices, "Resend Disk Info", modEnums.RemoteCommandIDs.getDiskInfo, "Resend Software", modEnums.RemoteCommandIDs.getSoftware, "Resend System Info", modEnums.RemoteCommandIDs.SendSystemInfo, "Resend Network Info", modEnums.RemoteCommandIDs.SendNetworkInventory))
        Me.mnuCommands.MenuItems.Add(CommandSection("Remote Agent", "Request Screenshot", modEnums.RemoteCommandIDs.GET_ScreenShot, "FasTalk", modEnums.RemoteCommandIDs.FastTalk, "Send Message", modEnums.RemoteCommandIDs.Message, "Run a Program", modEnums.RemoteCommandIDs.RunProgram, "Open Internet Explorer", modEnums.RemoteCommandIDs.IEOpenPage, "Identify OS", modEnums.RemoteCommandIDs.Identify_OS, "Update Config", modEnums.RemoteCommandIDs.Update, "Update Plugins", modEnums.RemoteCommandIDs.UpdatePlugins, "Test Connection Speed", modEnums.RemoteCommandIDs.TestCPS, "-", 0, "Update Remote Evvalin", modEnums.RemoteCommandIDs.LocalEvvaLin, "Load Monitors", modEnums.RemoteCommandIDs.LocalAgentMon, "Remove Monitors", modEnums.RemoteCommandIDs.LocalAgentMonRemove))
        Me.mnuCommands.MenuItems.Add(CommandSection("System Tools", "Schedule Task", modEnums.RemoteCommandIDs.ScheduleTask, "Defrag", modEnums.RemoteCommandIDs.Defrag, "Scan Disk", modEnums.RemoteCommandIDs.ScanDisk, "Run EXE", modEnums.RemoteCommandIDs.Execute, "Find a File", modEnums.RemoteCommandIDs.FindFile, "Download File From Address", modEnums.RemoteCommandIDs.DownLoad, "Eject CD", modEnums.RemoteCommandIDs.EjectCD))
        Me.mnuCommands.MenuItems.Add(CommandSection("Backup", "Backup System", modEnums.RemoteCommandIDs.BackupSystem, "Get Backup Jobs", modEnums.RemoteCommandIDs.GetBackupJobs, "Create Backup", modEnums.RemoteCommandIDs.ShadowProtectCreate, "Edit Backup", modEnums.RemoteCommandIDs.ShadowProtectEdit))
        Me.mnuCommands.MenuItems.Add(CommandSection("Network", "Quick Ping", modEnums.RemoteCommandIDs.qPing, "Resolve Hostname (DNS)", modEnums.RemoteCommandIDs.DnsLookup, "Scan for Hosts", modEnums.RemoteCommandIDs.Scan4Hosts, "Port Scan", modEnums.RemoteCommandIDs.PortScan, "IP Config", modEnums.RemoteCommandIDs.ipConfig, "IP Renew", modEnums.RemoteCommandIDs.ipRenew, "Start Sniffer", modEnums.RemoteCommandIDs.Sniff, "Map Network Drive", modEnums.RemoteCommandIDs.MapDrive, "Ping Server", modEnums.RemoteCommandIDs.PingLTS))
        Me.mnuCommands.MenuItems.Add(CommandSection("Shutdown", "Hibernate", modEnums.RemoteCommandIDs.Hibernate, "Logoff", modEnums.RemoteCommandIDs.Logoff, "Reboot", modEnums.RemoteCommandIDs.Reboot, "Suspend", modEnums.RemoteCommandIDs.Suspend, "Shutdown", modEnums.RemoteCommandIDs.Shutdown, "Wake on LAN", modEnums.RemoteCommandIDs.WakeOnLan))
        Me.mnuCommands.MenuItems.Add(CommandSection("Patching", "Scan for Patches", modEnums.RemoteCommandIDs.ScanForHotFixes, "Deploy Approved Patches", modEnums.RemoteCommandIDs.InstallHotFix, "Force Windows Update", modEnums.RemoteCommandIDs.WindowsUpdate))
        Me.mnuCommands.MenuItems.Add(CommandSection("Remote Control", "LabVNC", modEnums.RemoteCommandIDs.LabVNC))
        Me.mnuInstallApp.Text = "Install Tool"
        Me.mnuProbeCommands.Text = "Probe Commands"
        ' The probe computer's commands: the last item of the Commands menu (after the sections the
        ' tree enables by position), shown by buildMenu for a computer the cache lists as a probe.
        Me.mnuProbeCommands.MenuItems.Add("Purge Network Devices", AddressOf mnuPurgeNetwork_Click)
        Me.mnuProbeCommands.MenuItems.Add("Agent Tracing", AddressOf mnuAgentTracing)
        Me.mnuCommands.MenuItems.Add(Me.mnuProbeCommands)
        Me.mnuReportGen.Text = "View Report"
        Me.mnuServerPass.Text = "Server Pass"
        Me.mnuPCDelete.Text = "Delete PC"
        Me.mnuLocationList.Text = "Locations"
        Me.mnuRequestSS.Text = "Request Screenshot"
        Me.mnuBlank01.Text = "-"
        Me.mnuBlank02.Text = "-"
        Me.mnuBlank03.Text = "-"
        '
        'tsMain
        '
        Me.tsMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(16, 16)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRefresh, Me.btnNOC, Me.btnDashboard, Me.btnTechCenter, Me.btnMonitors, Me.btnAlerts, Me.btnTimesheet, Me.btnTickets, Me.btnSearch, Me.btnMessages, Me.btnPatchManager, Me.btnMyTickets, Me.btnMyTimers, Me.btnMyMessages, Me.btnLTNews})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(900, 25)
        Me.tsMain.TabIndex = 0
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Text = "Refresh"
        Me.btnNOC.Name = "btnNOC"
        Me.btnNOC.Text = "NOC"
        Me.btnDashboard.Name = "btnDashboard"
        Me.btnDashboard.Text = "Dashboard"
        Me.btnTechCenter.Name = "btnTechCenter"
        Me.btnTechCenter.Text = "Tech Center"
        Me.btnMonitors.Name = "btnMonitors"
        Me.btnMonitors.Text = "Monitors"
        Me.btnAlerts.Name = "btnAlerts"
        Me.btnAlerts.Text = "Alerts"
        Me.btnTimesheet.Name = "btnTimesheet"
        Me.btnTimesheet.Text = "Timesheet"
        Me.btnTickets.Name = "btnTickets"
        Me.btnTickets.Text = "Tickets"
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Text = "Search"
        Me.btnMessages.Name = "btnMessages"
        Me.btnMessages.Text = "Messages"
        Me.btnPatchManager.Name = "btnPatchManager"
        Me.btnPatchManager.Text = "Patch Manager"
        Me.btnMyTickets.Name = "btnMyTickets"
        Me.btnMyTickets.Text = "My Tickets"
        Me.btnMyTimers.Name = "btnMyTimers"
        Me.btnMyTimers.Text = "My Timers"
        Me.btnMyMessages.Name = "btnMyMessages"
        Me.btnMyMessages.Text = "My Messages"
        Me.btnLTNews.Name = "btnLTNews"
        Me.btnLTNews.Text = "News"
        Me.btnLTNews.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.pbMain})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 678)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(900, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Spring = True
        Me.lblStatus.Text = "Ready"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(150, 16)
        Me.pbMain.Visible = False
        '
        'pnlNavTitle
        '
        Me.pnlNavTitle.Controls.Add(Me.lblNavTitle)
        Me.pnlNavTitle.Controls.Add(Me.btnTreeClose)
        Me.pnlNavTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNavTitle.Name = "pnlNavTitle"
        Me.pnlNavTitle.Size = New System.Drawing.Size(250, 22)
        Me.lblNavTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNavTitle.Name = "lblNavTitle"
        Me.lblNavTitle.Text = "Navigation"
        Me.lblNavTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTreeClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnTreeClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTreeClose.Name = "btnTreeClose"
        Me.btnTreeClose.Size = New System.Drawing.Size(22, 22)
        Me.btnTreeClose.Text = "X"
        '
        'pnlTree: the search box over the navigation bar
        '
        Me.pnlTree.Controls.Add(Me.txtSearch)
        Me.pnlTree.Controls.Add(Me.labelSearch)
        Me.pnlTree.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTree.Name = "pnlTree"
        Me.pnlTree.Size = New System.Drawing.Size(250, 22)
        Me.labelSearch.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelSearch.Name = "labelSearch"
        Me.labelSearch.Size = New System.Drawing.Size(50, 22)
        Me.labelSearch.Text = "Search"
        Me.labelSearch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSearch.Name = "txtSearch"
        '
        'treeMain (the form's Load puts it into navMain's "View All" panel)
        '
        Me.treeMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeMain.HideSelection = False
        Me.treeMain.ImageList = Me.imgListNav
        Me.treeMain.AllowDrop = True
        Me.treeMain.Name = "treeMain"
        Me.treeMain.ContextMenu = Me.mnuTreeMain
        '
        'navMain
        '
        Me.navMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.navMain.Name = "navMain"
        '
        'pnlNav
        '
        Me.pnlNav.Controls.Add(Me.navMain)
        Me.pnlNav.Controls.Add(Me.pnlTree)
        Me.pnlNav.Controls.Add(Me.pnlNavTitle)
        Me.pnlNav.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlNav.Name = "pnlNav"
        Me.pnlNav.Size = New System.Drawing.Size(250, 600)
        '
        'NavSplitter
        '
        Me.NavSplitter.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavSplitter.Name = "NavSplitter"
        Me.NavSplitter.Size = New System.Drawing.Size(4, 600)
        '
        'pnlTaskBar (a button per open window) and pnlTunnels (a button per open tunnel)
        '
        Me.pnlTaskBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTaskBar.Name = "pnlTaskBar"
        Me.pnlTaskBar.Size = New System.Drawing.Size(900, 24)
        Me.pnlTunnels.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTunnels.Name = "pnlTunnels"
        Me.pnlTunnels.Size = New System.Drawing.Size(900, 0)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Visible = False
        '
        'Timers
        '
        Me.tmrTreeClick.Interval = 500
        Me.tmMail.Interval = 1000
        Me.tmMail.SynchronizingObject = Me
        Me.tmRefresh.Interval = 300000
        Me.tmRefresh.SynchronizingObject = Me
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(900, 700)
        Me.Controls.Add(Me.NavSplitter)
        Me.Controls.Add(Me.pnlNav)
        Me.Controls.Add(Me.pnlTaskBar)
        Me.Controls.Add(Me.pnlTunnels)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.tsMain)
        Me.Menu = Me.MainMainMenu
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EvvaLin Control Center"
        CType(Me.tmMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNavTitle.ResumeLayout(False)
        Me.pnlNav.ResumeLayout(False)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
