Partial Class frmAgentsList
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            Dim tab As EvvaLin.Interfaces.ITabs
            For Each tab In objPlugin.TabPlugin
                tab.MonitorsClose()
            Next tab
        Catch ex As Exception
        End Try
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents tabAlerts As System.Windows.Forms.TabControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tabAlerts_Alerts As System.Windows.Forms.TabPage
    Friend WithEvents tabAlerts_Agents As System.Windows.Forms.TabPage
    Friend WithEvents tabAlerts_Tech As System.Windows.Forms.TabPage
    Friend WithEvents tabAlerts_Locations As System.Windows.Forms.TabPage
    Friend WithEvents mnuAgents As System.Windows.Forms.ContextMenu
    Friend WithEvents mitmRefresh As MenuItem
    Friend WithEvents mitmOpen As MenuItem
    Friend WithEvents MenuItem1 As MenuItem
    Friend WithEvents MenuItem2 As MenuItem
    Friend WithEvents lstNetworkMonitors As LabListView
    Friend WithEvents lstSystemMonitors As LabListView
    Friend WithEvents lstDatabaseMonitors As LabListView
    Friend WithEvents lstLocationsDisplay As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader29 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader31 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tabRemoteNetworkMonitors As System.Windows.Forms.TabPage
    Friend WithEvents RemoteNetworkMonitorsLabListView As LabListView
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tmRefresh As System.Timers.Timer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgentsList))
        Me.tabAlerts = New System.Windows.Forms.TabControl()
        Me.tabAlerts_Alerts = New System.Windows.Forms.TabPage()
        Me.lstNetworkMonitors = New MireVia.LabListView()
        Me.tabRemoteNetworkMonitors = New System.Windows.Forms.TabPage()
        Me.RemoteNetworkMonitorsLabListView = New MireVia.LabListView()
        Me.tabAlerts_Tech = New System.Windows.Forms.TabPage()
        Me.lstSystemMonitors = New MireVia.LabListView()
        Me.tabAlerts_Locations = New System.Windows.Forms.TabPage()
        Me.lstLocationsDisplay = New System.Windows.Forms.ListView()
        Me.ColumnHeader25 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader26 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader27 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader28 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader29 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader31 = New System.Windows.Forms.ColumnHeader()
        Me.tabAlerts_Agents = New System.Windows.Forms.TabPage()
        Me.lstDatabaseMonitors = New MireVia.LabListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuAgents = New System.Windows.Forms.ContextMenu()
        Me.mitmRefresh = New System.Windows.Forms.MenuItem()
        Me.mitmOpen = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.tmRefresh = New System.Timers.Timer()
        Me.tabAlerts.SuspendLayout()
        Me.tabAlerts_Alerts.SuspendLayout()
        Me.tabRemoteNetworkMonitors.SuspendLayout()
        Me.tabAlerts_Tech.SuspendLayout()
        Me.tabAlerts_Locations.SuspendLayout()
        Me.tabAlerts_Agents.SuspendLayout()
        CType(Me.tmRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabAlerts
        '
        Me.tabAlerts.Controls.Add(Me.tabAlerts_Alerts)
        Me.tabAlerts.Controls.Add(Me.tabRemoteNetworkMonitors)
        Me.tabAlerts.Controls.Add(Me.tabAlerts_Tech)
        Me.tabAlerts.Controls.Add(Me.tabAlerts_Locations)
        Me.tabAlerts.Controls.Add(Me.tabAlerts_Agents)
        Me.tabAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabAlerts.ImageList = Me.ImageList1
        Me.tabAlerts.Location = New System.Drawing.Point(0, 0)
        Me.tabAlerts.Name = "tabAlerts"
        Me.tabAlerts.SelectedIndex = 0
        Me.tabAlerts.Size = New System.Drawing.Size(859, 394)
        Me.tabAlerts.TabIndex = 1
        '
        'tabAlerts_Alerts
        '
        Me.tabAlerts_Alerts.BackColor = System.Drawing.SystemColors.Control
        Me.tabAlerts_Alerts.Controls.Add(Me.lstNetworkMonitors)
        Me.tabAlerts_Alerts.Location = New System.Drawing.Point(4, 23)
        Me.tabAlerts_Alerts.Name = "tabAlerts_Alerts"
        Me.tabAlerts_Alerts.Size = New System.Drawing.Size(851, 367)
        Me.tabAlerts_Alerts.TabIndex = 0
        Me.tabAlerts_Alerts.Tag = "Active Alerts"
        Me.tabAlerts_Alerts.Text = "Remote Agent Monitors"
        Me.tabAlerts_Alerts.ToolTipText = "Remote Agent Monitors"
        '
        'lstNetworkMonitors
        '
        Me.lstNetworkMonitors.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstNetworkMonitors.AutoRefresh = False
        Me.lstNetworkMonitors.AutoRefreshTime = -1
        Me.lstNetworkMonitors.ClientList = Nothing
        Me.lstNetworkMonitors.ColumnList = Nothing
        Me.lstNetworkMonitors.ComputersList = Nothing
        Me.lstNetworkMonitors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstNetworkMonitors.FieldList = Nothing
        Me.lstNetworkMonitors.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstNetworkMonitors.GroupField = ""
        Me.lstNetworkMonitors.HiddenList = Nothing
        Me.lstNetworkMonitors.IDColumn = ""
        Me.lstNetworkMonitors.ImageList = Nothing
        Me.lstNetworkMonitors.LabListName = "LabListView"
        Me.lstNetworkMonitors.ListTag = Nothing
        Me.lstNetworkMonitors.Location = New System.Drawing.Point(0, 0)
        Me.lstNetworkMonitors.LocationsList = Nothing
        Me.lstNetworkMonitors.Name = "lstNetworkMonitors"
        Me.lstNetworkMonitors.objDB = Nothing
        Me.lstNetworkMonitors.PageNumber = 1
        Me.lstNetworkMonitors.PageSize = 30
        Me.lstNetworkMonitors.SettingsName = "Generic"
        Me.lstNetworkMonitors.ShowFilterMenu = True
        Me.lstNetworkMonitors.ShowOptionsMenu = True
        Me.lstNetworkMonitors.Size = New System.Drawing.Size(851, 367)
        Me.lstNetworkMonitors.SortField = ""
        Me.lstNetworkMonitors.SortOrder = 0
        Me.lstNetworkMonitors.SQLBody = ""
        Me.lstNetworkMonitors.SQLWhere = ""
        Me.lstNetworkMonitors.TabIndex = 4
        Me.lstNetworkMonitors.UsersList = Nothing
        '
        'tabRemoteNetworkMonitors
        '
        Me.tabRemoteNetworkMonitors.Controls.Add(Me.RemoteNetworkMonitorsLabListView)
        Me.tabRemoteNetworkMonitors.Location = New System.Drawing.Point(4, 23)
        Me.tabRemoteNetworkMonitors.Name = "tabRemoteNetworkMonitors"
        Me.tabRemoteNetworkMonitors.Size = New System.Drawing.Size(851, 367)
        Me.tabRemoteNetworkMonitors.TabIndex = 6
        Me.tabRemoteNetworkMonitors.Text = "Remote Network Monitors"
        Me.tabRemoteNetworkMonitors.UseVisualStyleBackColor = True
        '
        'RemoteNetworkMonitorsLabListView
        '
        Me.RemoteNetworkMonitorsLabListView.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.RemoteNetworkMonitorsLabListView.AutoRefresh = False
        Me.RemoteNetworkMonitorsLabListView.AutoRefreshTime = -1
        Me.RemoteNetworkMonitorsLabListView.ClientList = Nothing
        Me.RemoteNetworkMonitorsLabListView.ColumnList = Nothing
        Me.RemoteNetworkMonitorsLabListView.ComputersList = Nothing
        Me.RemoteNetworkMonitorsLabListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RemoteNetworkMonitorsLabListView.FieldList = Nothing
        Me.RemoteNetworkMonitorsLabListView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RemoteNetworkMonitorsLabListView.GroupField = ""
        Me.RemoteNetworkMonitorsLabListView.HiddenList = Nothing
        Me.RemoteNetworkMonitorsLabListView.IDColumn = ""
        Me.RemoteNetworkMonitorsLabListView.ImageList = Nothing
        Me.RemoteNetworkMonitorsLabListView.LabListName = "LabListView"
        Me.RemoteNetworkMonitorsLabListView.ListTag = Nothing
        Me.RemoteNetworkMonitorsLabListView.Location = New System.Drawing.Point(0, 0)
        Me.RemoteNetworkMonitorsLabListView.LocationsList = Nothing
        Me.RemoteNetworkMonitorsLabListView.Name = "RemoteNetworkMonitorsLabListView"
        Me.RemoteNetworkMonitorsLabListView.objDB = Nothing
        Me.RemoteNetworkMonitorsLabListView.PageNumber = 1
        Me.RemoteNetworkMonitorsLabListView.PageSize = 30
        Me.RemoteNetworkMonitorsLabListView.SettingsName = "Generic1"
        Me.RemoteNetworkMonitorsLabListView.ShowFilterMenu = True
        Me.RemoteNetworkMonitorsLabListView.ShowOptionsMenu = True
        Me.RemoteNetworkMonitorsLabListView.Size = New System.Drawing.Size(851, 367)
        Me.RemoteNetworkMonitorsLabListView.SortField = ""
        Me.RemoteNetworkMonitorsLabListView.SortOrder = 1
        Me.RemoteNetworkMonitorsLabListView.SQLBody = ""
        Me.RemoteNetworkMonitorsLabListView.SQLWhere = ""
        Me.RemoteNetworkMonitorsLabListView.TabIndex = 0
        Me.RemoteNetworkMonitorsLabListView.UsersList = Nothing
        '
        'tabAlerts_Tech
        '
        Me.tabAlerts_Tech.Controls.Add(Me.lstSystemMonitors)
        Me.tabAlerts_Tech.Location = New System.Drawing.Point(4, 23)
        Me.tabAlerts_Tech.Name = "tabAlerts_Tech"
        Me.tabAlerts_Tech.Size = New System.Drawing.Size(851, 367)
        Me.tabAlerts_Tech.TabIndex = 4
        Me.tabAlerts_Tech.Text = "System Monitors"
        Me.tabAlerts_Tech.ToolTipText = "Local System Agents"
        '
        'lstSystemMonitors
        '
        Me.lstSystemMonitors.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstSystemMonitors.AutoRefresh = False
        Me.lstSystemMonitors.AutoRefreshTime = -1
        Me.lstSystemMonitors.ClientList = Nothing
        Me.lstSystemMonitors.ColumnList = Nothing
        Me.lstSystemMonitors.ComputersList = Nothing
        Me.lstSystemMonitors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSystemMonitors.FieldList = Nothing
        Me.lstSystemMonitors.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSystemMonitors.GroupField = ""
        Me.lstSystemMonitors.HiddenList = Nothing
        Me.lstSystemMonitors.IDColumn = ""
        Me.lstSystemMonitors.ImageList = Nothing
        Me.lstSystemMonitors.LabListName = "LabListView"
        Me.lstSystemMonitors.ListTag = Nothing
        Me.lstSystemMonitors.Location = New System.Drawing.Point(0, 0)
        Me.lstSystemMonitors.LocationsList = Nothing
        Me.lstSystemMonitors.Name = "lstSystemMonitors"
        Me.lstSystemMonitors.objDB = Nothing
        Me.lstSystemMonitors.PageNumber = 1
        Me.lstSystemMonitors.PageSize = 30
        Me.lstSystemMonitors.SettingsName = "Generic"
        Me.lstSystemMonitors.ShowFilterMenu = True
        Me.lstSystemMonitors.ShowOptionsMenu = True
        Me.lstSystemMonitors.Size = New System.Drawing.Size(851, 367)
        Me.lstSystemMonitors.SortField = ""
        Me.lstSystemMonitors.SortOrder = 0
        Me.lstSystemMonitors.SQLBody = ""
        Me.lstSystemMonitors.SQLWhere = ""
        Me.lstSystemMonitors.TabIndex = 5
        Me.lstSystemMonitors.UsersList = Nothing
        '
        'tabAlerts_Locations
        '
        Me.tabAlerts_Locations.Controls.Add(Me.lstLocationsDisplay)
        Me.tabAlerts_Locations.Location = New System.Drawing.Point(4, 23)
        Me.tabAlerts_Locations.Name = "tabAlerts_Locations"
        Me.tabAlerts_Locations.Size = New System.Drawing.Size(851, 367)
        Me.tabAlerts_Locations.TabIndex = 5
        Me.tabAlerts_Locations.Text = "Locations"
        Me.tabAlerts_Locations.ToolTipText = "Location Statuses"
        '
        'lstLocationsDisplay
        '
        Me.lstLocationsDisplay.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader25, Me.ColumnHeader26, Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29, Me.ColumnHeader31})
        Me.lstLocationsDisplay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstLocationsDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLocationsDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLocationsDisplay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstLocationsDisplay.FullRowSelect = True
        Me.lstLocationsDisplay.GridLines = True
        Me.lstLocationsDisplay.Location = New System.Drawing.Point(0, 0)
        Me.lstLocationsDisplay.Name = "lstLocationsDisplay"
        Me.lstLocationsDisplay.Size = New System.Drawing.Size(851, 367)
        Me.lstLocationsDisplay.TabIndex = 3
        Me.lstLocationsDisplay.Tag = "1"
        Me.lstLocationsDisplay.UseCompatibleStateImageBehavior = False
        Me.lstLocationsDisplay.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "Location"
        Me.ColumnHeader25.Width = 163
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "Router IP"
        Me.ColumnHeader26.Width = 56
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "Status"
        Me.ColumnHeader27.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader27.Width = 43
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Text = "Last Contact"
        Me.ColumnHeader28.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader28.Width = 113
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "Last Computer"
        Me.ColumnHeader29.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader29.Width = 141
        '
        'ColumnHeader31
        '
        Me.ColumnHeader31.Text = "Reliablity"
        Me.ColumnHeader31.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader31.Width = 58
        '
        'tabAlerts_Agents
        '
        Me.tabAlerts_Agents.BackColor = System.Drawing.SystemColors.Control
        Me.tabAlerts_Agents.Controls.Add(Me.lstDatabaseMonitors)
        Me.tabAlerts_Agents.Location = New System.Drawing.Point(4, 23)
        Me.tabAlerts_Agents.Name = "tabAlerts_Agents"
        Me.tabAlerts_Agents.Size = New System.Drawing.Size(851, 367)
        Me.tabAlerts_Agents.TabIndex = 3
        Me.tabAlerts_Agents.Tag = "Agents"
        Me.tabAlerts_Agents.Text = "Internal Monitors"
        Me.tabAlerts_Agents.ToolTipText = "Internal Agents that monitor the local data in the database"
        '
        'lstDatabaseMonitors
        '
        Me.lstDatabaseMonitors.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstDatabaseMonitors.AutoRefresh = False
        Me.lstDatabaseMonitors.AutoRefreshTime = -1
        Me.lstDatabaseMonitors.ClientList = Nothing
        Me.lstDatabaseMonitors.ColumnList = Nothing
        Me.lstDatabaseMonitors.ComputersList = Nothing
        Me.lstDatabaseMonitors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDatabaseMonitors.FieldList = Nothing
        Me.lstDatabaseMonitors.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDatabaseMonitors.GroupField = ""
        Me.lstDatabaseMonitors.HiddenList = Nothing
        Me.lstDatabaseMonitors.IDColumn = ""
        Me.lstDatabaseMonitors.ImageList = Nothing
        Me.lstDatabaseMonitors.LabListName = "LabListView"
        Me.lstDatabaseMonitors.ListTag = Nothing
        Me.lstDatabaseMonitors.Location = New System.Drawing.Point(0, 0)
        Me.lstDatabaseMonitors.LocationsList = Nothing
        Me.lstDatabaseMonitors.Name = "lstDatabaseMonitors"
        Me.lstDatabaseMonitors.objDB = Nothing
        Me.lstDatabaseMonitors.PageNumber = 1
        Me.lstDatabaseMonitors.PageSize = 30
        Me.lstDatabaseMonitors.SettingsName = "Generic"
        Me.lstDatabaseMonitors.ShowFilterMenu = True
        Me.lstDatabaseMonitors.ShowOptionsMenu = True
        Me.lstDatabaseMonitors.Size = New System.Drawing.Size(851, 367)
        Me.lstDatabaseMonitors.SortField = ""
        Me.lstDatabaseMonitors.SortOrder = 0
        Me.lstDatabaseMonitors.SQLBody = ""
        Me.lstDatabaseMonitors.SQLWhere = ""
        Me.lstDatabaseMonitors.TabIndex = 5
        Me.lstDatabaseMonitors.UsersList = Nothing
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        '
        'mnuAgents
        '
        Me.mnuAgents.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mitmRefresh, Me.mitmOpen, Me.MenuItem1, Me.MenuItem2})
        '
        'mitmRefresh
        '
        Me.mitmRefresh.Index = 0
        Me.mitmRefresh.Text = "Refresh"
        '
        'mitmOpen
        '
        Me.mitmOpen.Index = 1
        Me.mitmOpen.Text = "Open"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "Delete"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "Open Computer"
        '
        'tmRefresh
        '
        Me.tmRefresh.Enabled = True
        Me.tmRefresh.Interval = 240000.0R
        Me.tmRefresh.SynchronizingObject = Me
        '
        'frmAgentsList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(859, 394)
        Me.Controls.Add(Me.tabAlerts)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmAgentsList"
        Me.Tag = "Agents"
        Me.Text = "Monitors"
        Me.tabAlerts.ResumeLayout(False)
        Me.tabAlerts_Alerts.ResumeLayout(False)
        Me.tabRemoteNetworkMonitors.ResumeLayout(False)
        Me.tabAlerts_Tech.ResumeLayout(False)
        Me.tabAlerts_Locations.ResumeLayout(False)
        Me.tabAlerts_Agents.ResumeLayout(False)
        CType(Me.tmRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
