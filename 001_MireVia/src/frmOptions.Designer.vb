<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.grpMDI = New System.Windows.Forms.GroupBox()
        Me.pnlWinRight = New System.Windows.Forms.Panel()
        Me.cbxScheduledScripts = New System.Windows.Forms.CheckBox()
        Me.chkTimesheet = New System.Windows.Forms.CheckBox()
        Me.chkTickets = New System.Windows.Forms.CheckBox()
        Me.chkRouterList = New System.Windows.Forms.CheckBox()
        Me.chkLinks = New System.Windows.Forms.CheckBox()
        Me.pnlWinLeft = New System.Windows.Forms.Panel()
        Me.chkHUD = New System.Windows.Forms.CheckBox()
        Me.cbxSearch = New System.Windows.Forms.CheckBox()
        Me.chkQuotes = New System.Windows.Forms.CheckBox()
        Me.chkParts = New System.Windows.Forms.CheckBox()
        Me.chkAlerts = New System.Windows.Forms.CheckBox()
        Me.chkAgents = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.pnlWinHeader = New System.Windows.Forms.Panel()
        Me.lblWindow = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.chkSQLDebug = New System.Windows.Forms.CheckBox()
        Me.chkDisableClients = New System.Windows.Forms.CheckBox()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkEnableNewsFeed = New System.Windows.Forms.CheckBox()
        Me.chkAskAboutTips = New System.Windows.Forms.CheckBox()
        Me.chkEPanelHeaders = New System.Windows.Forms.CheckBox()
        Me.chkEPanelSizes = New System.Windows.Forms.CheckBox()
        Me.chkWebConnect = New System.Windows.Forms.CheckBox()
        Me.chkAutoRefresh = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabMain_General = New System.Windows.Forms.TabPage()
        Me.grpRefresh = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkOfflineRefresh = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpDebugging = New System.Windows.Forms.GroupBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.tabMain_MDI = New System.Windows.Forms.TabPage()
        Me.tabMain_VNC = New System.Windows.Forms.TabPage()
        Me.VnC_Options1 = New VNC_Options()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.grpMDI.SuspendLayout()
        Me.pnlWinRight.SuspendLayout()
        Me.pnlWinLeft.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlWinHeader.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tabMain_General.SuspendLayout()
        Me.grpRefresh.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.grpDebugging.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.tabMain_MDI.SuspendLayout()
        Me.tabMain_VNC.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpMDI
        '
        Me.grpMDI.Controls.Add(Me.pnlWinRight)
        Me.grpMDI.Controls.Add(Me.pnlWinLeft)
        Me.grpMDI.Controls.Add(Me.Panel2)
        Me.grpMDI.Controls.Add(Me.pnlWinHeader)
        Me.grpMDI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMDI.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpMDI.Location = New System.Drawing.Point(0, 0)
        Me.grpMDI.Name = "grpMDI"
        Me.grpMDI.Size = New System.Drawing.Size(367, 288)
        Me.grpMDI.TabIndex = 0
        Me.grpMDI.TabStop = False
        Me.grpMDI.Text = "MDI Window Control"
        '
        'pnlWinRight
        '
        Me.pnlWinRight.Controls.Add(Me.cbxScheduledScripts)
        Me.pnlWinRight.Controls.Add(Me.chkTimesheet)
        Me.pnlWinRight.Controls.Add(Me.chkTickets)
        Me.pnlWinRight.Controls.Add(Me.chkRouterList)
        Me.pnlWinRight.Controls.Add(Me.chkLinks)
        Me.pnlWinRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWinRight.Location = New System.Drawing.Point(180, 56)
        Me.pnlWinRight.Name = "pnlWinRight"
        Me.pnlWinRight.Padding = New System.Windows.Forms.Padding(5, 0, 10, 5)
        Me.pnlWinRight.Size = New System.Drawing.Size(184, 198)
        Me.pnlWinRight.TabIndex = 2
        '
        'cbxScheduledScripts
        '
        Me.cbxScheduledScripts.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxScheduledScripts.Location = New System.Drawing.Point(5, 84)
        Me.cbxScheduledScripts.Name = "cbxScheduledScripts"
        Me.cbxScheduledScripts.Size = New System.Drawing.Size(169, 21)
        Me.cbxScheduledScripts.TabIndex = 6
        Me.cbxScheduledScripts.Tag = "ScheduledScripts"
        Me.cbxScheduledScripts.Text = "     Scheduled Scripts"
        '
        'chkTimesheet
        '
        Me.chkTimesheet.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkTimesheet.Location = New System.Drawing.Point(5, 63)
        Me.chkTimesheet.Name = "chkTimesheet"
        Me.chkTimesheet.Size = New System.Drawing.Size(169, 21)
        Me.chkTimesheet.TabIndex = 5
        Me.chkTimesheet.Tag = "Timesheet"
        Me.chkTimesheet.Text = "     Timesheet"
        '
        'chkTickets
        '
        Me.chkTickets.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkTickets.Location = New System.Drawing.Point(5, 42)
        Me.chkTickets.Name = "chkTickets"
        Me.chkTickets.Size = New System.Drawing.Size(169, 21)
        Me.chkTickets.TabIndex = 4
        Me.chkTickets.Tag = "Tickets"
        Me.chkTickets.Text = "     Tickets"
        '
        'chkRouterList
        '
        Me.chkRouterList.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkRouterList.Location = New System.Drawing.Point(5, 21)
        Me.chkRouterList.Name = "chkRouterList"
        Me.chkRouterList.Size = New System.Drawing.Size(169, 21)
        Me.chkRouterList.TabIndex = 3
        Me.chkRouterList.Tag = "RouterList"
        Me.chkRouterList.Text = "     Routers List"
        '
        'chkLinks
        '
        Me.chkLinks.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkLinks.Location = New System.Drawing.Point(5, 0)
        Me.chkLinks.Name = "chkLinks"
        Me.chkLinks.Size = New System.Drawing.Size(169, 21)
        Me.chkLinks.TabIndex = 2
        Me.chkLinks.Tag = "Links"
        Me.chkLinks.Text = "     Links"
        '
        'pnlWinLeft
        '
        Me.pnlWinLeft.Controls.Add(Me.chkHUD)
        Me.pnlWinLeft.Controls.Add(Me.cbxSearch)
        Me.pnlWinLeft.Controls.Add(Me.chkQuotes)
        Me.pnlWinLeft.Controls.Add(Me.chkParts)
        Me.pnlWinLeft.Controls.Add(Me.chkAlerts)
        Me.pnlWinLeft.Controls.Add(Me.chkAgents)
        Me.pnlWinLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlWinLeft.Location = New System.Drawing.Point(3, 56)
        Me.pnlWinLeft.Name = "pnlWinLeft"
        Me.pnlWinLeft.Padding = New System.Windows.Forms.Padding(10, 0, 5, 5)
        Me.pnlWinLeft.Size = New System.Drawing.Size(177, 198)
        Me.pnlWinLeft.TabIndex = 1
        '
        'chkHUD
        '
        Me.chkHUD.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkHUD.Location = New System.Drawing.Point(10, 105)
        Me.chkHUD.Name = "chkHUD"
        Me.chkHUD.Size = New System.Drawing.Size(162, 21)
        Me.chkHUD.TabIndex = 6
        Me.chkHUD.Tag = "HUD"
        Me.chkHUD.Text = "     HUDs"
        '
        'cbxSearch
        '
        Me.cbxSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxSearch.Location = New System.Drawing.Point(10, 84)
        Me.cbxSearch.Name = "cbxSearch"
        Me.cbxSearch.Size = New System.Drawing.Size(162, 21)
        Me.cbxSearch.TabIndex = 5
        Me.cbxSearch.Tag = "Search"
        Me.cbxSearch.Text = "     Search"
        '
        'chkQuotes
        '
        Me.chkQuotes.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkQuotes.Location = New System.Drawing.Point(10, 63)
        Me.chkQuotes.Name = "chkQuotes"
        Me.chkQuotes.Size = New System.Drawing.Size(162, 21)
        Me.chkQuotes.TabIndex = 4
        Me.chkQuotes.Tag = "Quotes"
        Me.chkQuotes.Text = "     Quotes"
        '
        'chkParts
        '
        Me.chkParts.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkParts.Location = New System.Drawing.Point(10, 42)
        Me.chkParts.Name = "chkParts"
        Me.chkParts.Size = New System.Drawing.Size(162, 21)
        Me.chkParts.TabIndex = 3
        Me.chkParts.Tag = "Parts"
        Me.chkParts.Text = "     Parts On Order"
        '
        'chkAlerts
        '
        Me.chkAlerts.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkAlerts.Location = New System.Drawing.Point(10, 21)
        Me.chkAlerts.Name = "chkAlerts"
        Me.chkAlerts.Size = New System.Drawing.Size(162, 21)
        Me.chkAlerts.TabIndex = 2
        Me.chkAlerts.Tag = "Alerts"
        Me.chkAlerts.Text = "     Alerts"
        '
        'chkAgents
        '
        Me.chkAgents.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkAgents.Location = New System.Drawing.Point(10, 0)
        Me.chkAgents.Name = "chkAgents"
        Me.chkAgents.Size = New System.Drawing.Size(162, 21)
        Me.chkAgents.TabIndex = 0
        Me.chkAgents.Tag = "Monitors"
        Me.chkAgents.Text = "     Monitors Listing"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnClear)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(3, 254)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel2.Size = New System.Drawing.Size(361, 31)
        Me.Panel2.TabIndex = 3
        '
        'btnClear
        '
        Me.btnClear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClear.Location = New System.Drawing.Point(5, 5)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(351, 21)
        Me.btnClear.TabIndex = 0
        Me.btnClear.Text = "Clear Window Positions and Dataview Setting"
        '
        'pnlWinHeader
        '
        Me.pnlWinHeader.Controls.Add(Me.lblWindow)
        Me.pnlWinHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlWinHeader.Location = New System.Drawing.Point(3, 16)
        Me.pnlWinHeader.Name = "pnlWinHeader"
        Me.pnlWinHeader.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlWinHeader.Size = New System.Drawing.Size(361, 40)
        Me.pnlWinHeader.TabIndex = 0
        '
        'lblWindow
        '
        Me.lblWindow.BackColor = System.Drawing.SystemColors.Control
        Me.lblWindow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWindow.Location = New System.Drawing.Point(5, 5)
        Me.lblWindow.Name = "lblWindow"
        Me.lblWindow.Size = New System.Drawing.Size(351, 30)
        Me.lblWindow.TabIndex = 0
        Me.lblWindow.Text = "Uncheck the Related Box to Have That Type of Window Open on the Outside of the Main Window of the Control Center."
        Me.lblWindow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClose
        '
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.Location = New System.Drawing.Point(295, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 21)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        '
        'chkSQLDebug
        '
        Me.chkSQLDebug.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkSQLDebug.Location = New System.Drawing.Point(5, 5)
        Me.chkSQLDebug.Name = "chkSQLDebug"
        Me.chkSQLDebug.Size = New System.Drawing.Size(351, 18)
        Me.chkSQLDebug.TabIndex = 0
        Me.chkSQLDebug.Tag = "SQLDebug"
        Me.chkSQLDebug.Text = "     Display SQL Queries for development and debugging."
        '
        'chkDisableClients
        '
        Me.chkDisableClients.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDisableClients.Location = New System.Drawing.Point(5, 5)
        Me.chkDisableClients.Name = "chkDisableClients"
        Me.chkDisableClients.Size = New System.Drawing.Size(351, 18)
        Me.chkDisableClients.TabIndex = 0
        Me.chkDisableClients.Tag = "DisableClients"
        Me.chkDisableClients.Text = "     Show Disabled Clients (allows disabling)"
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.Panel1)
        Me.grpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpOptions.Location = New System.Drawing.Point(0, 0)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(367, 153)
        Me.grpOptions.TabIndex = 0
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Options"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkEnableNewsFeed)
        Me.Panel1.Controls.Add(Me.chkAskAboutTips)
        Me.Panel1.Controls.Add(Me.chkEPanelHeaders)
        Me.Panel1.Controls.Add(Me.chkEPanelSizes)
        Me.Panel1.Controls.Add(Me.chkDisableClients)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel1.Size = New System.Drawing.Size(361, 134)
        Me.Panel1.TabIndex = 0
        '
        'chkEnableNewsFeed
        '
        Me.chkEnableNewsFeed.AutoSize = True
        Me.chkEnableNewsFeed.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkEnableNewsFeed.Location = New System.Drawing.Point(5, 76)
        Me.chkEnableNewsFeed.Name = "chkEnableNewsFeed"
        Me.chkEnableNewsFeed.Size = New System.Drawing.Size(351, 17)
        Me.chkEnableNewsFeed.TabIndex = 6
        Me.chkEnableNewsFeed.Text = "     Enable RSS News Feed for Entire System."
        Me.chkEnableNewsFeed.UseVisualStyleBackColor = True
        '
        'chkAskAboutTips
        '
        Me.chkAskAboutTips.AutoSize = True
        Me.chkAskAboutTips.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkAskAboutTips.Location = New System.Drawing.Point(5, 59)
        Me.chkAskAboutTips.Name = "chkAskAboutTips"
        Me.chkAskAboutTips.Size = New System.Drawing.Size(351, 17)
        Me.chkAskAboutTips.TabIndex = 5
        Me.chkAskAboutTips.Text = "     Ask about Advanced Usage Tips at Startup."
        Me.chkAskAboutTips.UseVisualStyleBackColor = True
        '
        'chkEPanelHeaders
        '
        Me.chkEPanelHeaders.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkEPanelHeaders.Location = New System.Drawing.Point(5, 41)
        Me.chkEPanelHeaders.Name = "chkEPanelHeaders"
        Me.chkEPanelHeaders.Size = New System.Drawing.Size(351, 18)
        Me.chkEPanelHeaders.TabIndex = 2
        Me.chkEPanelHeaders.Tag = "EPanelHeaders"
        Me.chkEPanelHeaders.Text = "     Show Headers for Ungrouped Extra Fields"
        Me.chkEPanelHeaders.Visible = False
        '
        'chkEPanelSizes
        '
        Me.chkEPanelSizes.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkEPanelSizes.Location = New System.Drawing.Point(5, 23)
        Me.chkEPanelSizes.Name = "chkEPanelSizes"
        Me.chkEPanelSizes.Size = New System.Drawing.Size(351, 18)
        Me.chkEPanelSizes.TabIndex = 1
        Me.chkEPanelSizes.Tag = "EPanelSizes"
        Me.chkEPanelSizes.Text = "     Remember Extra Field Groups Expand/Collapse State."
        Me.chkEPanelSizes.Visible = False
        '
        'chkWebConnect
        '
        Me.chkWebConnect.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkWebConnect.Location = New System.Drawing.Point(5, 23)
        Me.chkWebConnect.Name = "chkWebConnect"
        Me.chkWebConnect.Size = New System.Drawing.Size(351, 18)
        Me.chkWebConnect.TabIndex = 1
        Me.chkWebConnect.Tag = "WebConnect"
        Me.chkWebConnect.Text = "     Submit bug reports automatically via the web."
        Me.chkWebConnect.Visible = False
        '
        'chkAutoRefresh
        '
        Me.chkAutoRefresh.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkAutoRefresh.Location = New System.Drawing.Point(5, 5)
        Me.chkAutoRefresh.Name = "chkAutoRefresh"
        Me.chkAutoRefresh.Size = New System.Drawing.Size(351, 18)
        Me.chkAutoRefresh.TabIndex = 0
        Me.chkAutoRefresh.Tag = "AutoRefresh"
        Me.chkAutoRefresh.Text = "     Refresh the Tree every 30secs."
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label1.Location = New System.Drawing.Point(0, 153)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(367, 5)
        Me.Label1.TabIndex = 1
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabMain_General)
        Me.tabMain.Controls.Add(Me.tabMain_MDI)
        Me.tabMain.Controls.Add(Me.tabMain_VNC)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(5, 5)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(375, 314)
        Me.tabMain.TabIndex = 0
        '
        'tabMain_General
        '
        Me.tabMain_General.Controls.Add(Me.grpOptions)
        Me.tabMain_General.Controls.Add(Me.Label1)
        Me.tabMain_General.Controls.Add(Me.grpRefresh)
        Me.tabMain_General.Controls.Add(Me.Label2)
        Me.tabMain_General.Controls.Add(Me.grpDebugging)
        Me.tabMain_General.Location = New System.Drawing.Point(4, 22)
        Me.tabMain_General.Name = "tabMain_General"
        Me.tabMain_General.Size = New System.Drawing.Size(367, 288)
        Me.tabMain_General.TabIndex = 1
        Me.tabMain_General.Text = "General"
        '
        'grpRefresh
        '
        Me.grpRefresh.Controls.Add(Me.Panel3)
        Me.grpRefresh.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpRefresh.Location = New System.Drawing.Point(0, 158)
        Me.grpRefresh.Name = "grpRefresh"
        Me.grpRefresh.Size = New System.Drawing.Size(367, 63)
        Me.grpRefresh.TabIndex = 2
        Me.grpRefresh.TabStop = False
        Me.grpRefresh.Text = "Refresh"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkOfflineRefresh)
        Me.Panel3.Controls.Add(Me.chkAutoRefresh)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 16)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel3.Size = New System.Drawing.Size(361, 44)
        Me.Panel3.TabIndex = 0
        '
        'chkOfflineRefresh
        '
        Me.chkOfflineRefresh.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkOfflineRefresh.Location = New System.Drawing.Point(5, 23)
        Me.chkOfflineRefresh.Name = "chkOfflineRefresh"
        Me.chkOfflineRefresh.Size = New System.Drawing.Size(351, 18)
        Me.chkOfflineRefresh.TabIndex = 1
        Me.chkOfflineRefresh.Tag = "OfflineRefresh"
        Me.chkOfflineRefresh.Text = "     Refresh Offline/Outdated every 30secs."
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label2.Location = New System.Drawing.Point(0, 221)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(367, 5)
        Me.Label2.TabIndex = 3
        '
        'grpDebugging
        '
        Me.grpDebugging.Controls.Add(Me.Panel4)
        Me.grpDebugging.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpDebugging.Location = New System.Drawing.Point(0, 226)
        Me.grpDebugging.Name = "grpDebugging"
        Me.grpDebugging.Size = New System.Drawing.Size(367, 62)
        Me.grpDebugging.TabIndex = 4
        Me.grpDebugging.TabStop = False
        Me.grpDebugging.Text = "Debugging"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.chkWebConnect)
        Me.Panel4.Controls.Add(Me.chkSQLDebug)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 16)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel4.Size = New System.Drawing.Size(361, 43)
        Me.Panel4.TabIndex = 0
        '
        'tabMain_MDI
        '
        Me.tabMain_MDI.Controls.Add(Me.grpMDI)
        Me.tabMain_MDI.Location = New System.Drawing.Point(4, 22)
        Me.tabMain_MDI.Name = "tabMain_MDI"
        Me.tabMain_MDI.Size = New System.Drawing.Size(367, 288)
        Me.tabMain_MDI.TabIndex = 0
        Me.tabMain_MDI.Text = "MDI"
        '
        'tabMain_VNC
        '
        Me.tabMain_VNC.Controls.Add(Me.VnC_Options1)
        Me.tabMain_VNC.Location = New System.Drawing.Point(4, 22)
        Me.tabMain_VNC.Name = "tabMain_VNC"
        Me.tabMain_VNC.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.tabMain_VNC.Size = New System.Drawing.Size(367, 288)
        Me.tabMain_VNC.TabIndex = 2
        Me.tabMain_VNC.Text = "VNC"
        '
        'VnC_Options1
        '
        Me.VnC_Options1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VnC_Options1.Location = New System.Drawing.Point(0, 5)
        Me.VnC_Options1.Name = "VnC_Options1"
        Me.VnC_Options1.Size = New System.Drawing.Size(367, 283)
        Me.VnC_Options1.TabIndex = 2
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnClose)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(5, 319)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlBottom.Size = New System.Drawing.Size(375, 31)
        Me.pnlBottom.TabIndex = 1
        '
        'frmOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(385, 355)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.grpMDI.ResumeLayout(False)
        Me.pnlWinRight.ResumeLayout(False)
        Me.pnlWinLeft.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlWinHeader.ResumeLayout(False)
        Me.grpOptions.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.tabMain_General.ResumeLayout(False)
        Me.grpRefresh.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.grpDebugging.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.tabMain_MDI.ResumeLayout(False)
        Me.tabMain_VNC.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkTimesheet As System.Windows.Forms.CheckBox
    Friend WithEvents chkTickets As System.Windows.Forms.CheckBox
    Friend WithEvents chkLinks As System.Windows.Forms.CheckBox
    Friend WithEvents chkQuotes As System.Windows.Forms.CheckBox
    Friend WithEvents chkParts As System.Windows.Forms.CheckBox
    Friend WithEvents chkAgents As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlerts As System.Windows.Forms.CheckBox
    Friend WithEvents pnlWinHeader As System.Windows.Forms.Panel
    Friend WithEvents lblWindow As System.Windows.Forms.Label
    Friend WithEvents chkRouterList As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisableClients As System.Windows.Forms.CheckBox
    Friend WithEvents chkSQLDebug As System.Windows.Forms.CheckBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkAutoRefresh As System.Windows.Forms.CheckBox
    Friend WithEvents chkWebConnect As System.Windows.Forms.CheckBox
    Friend WithEvents pnlWinLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlWinRight As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabMain_MDI As System.Windows.Forms.TabPage
    Friend WithEvents tabMain_General As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents grpMDI As System.Windows.Forms.GroupBox
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents grpRefresh As System.Windows.Forms.GroupBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents grpDebugging As System.Windows.Forms.GroupBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkOfflineRefresh As System.Windows.Forms.CheckBox
    Friend WithEvents chkEPanelSizes As System.Windows.Forms.CheckBox
    Friend WithEvents chkEPanelHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents tabMain_VNC As System.Windows.Forms.TabPage
    Friend WithEvents chkAskAboutTips As System.Windows.Forms.CheckBox
    Friend WithEvents cbxScheduledScripts As System.Windows.Forms.CheckBox
    Friend WithEvents cbxSearch As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableNewsFeed As System.Windows.Forms.CheckBox
    Friend WithEvents chkHUD As System.Windows.Forms.CheckBox
    Friend WithEvents VnC_Options1 As VNC_Options
End Class
