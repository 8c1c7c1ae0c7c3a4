Partial Class ucScriptManager
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Scripts List")
        Me.treeMain = New System.Windows.Forms.TreeView()
        Me.tcMain = New System.Windows.Forms.TabControl()
        Me.tpScheduled = New System.Windows.Forms.TabPage()
        Me.lstScheduledScripts = New MireVia.ucScheduledScripts()
        Me.lblScheduledScripts = New System.Windows.Forms.Label()
        Me.tpRunning = New System.Windows.Forms.TabPage()
        Me.lstRunningScripts = New MireVia.LabListView()
        Me.lblRunningScripts = New System.Windows.Forms.Label()
        Me.tpLogs = New System.Windows.Forms.TabPage()
        Me.lstScriptLogs = New MireVia.LabListView()
        Me.lblScriptLogs = New System.Windows.Forms.Label()
        Me.Splitter4 = New System.Windows.Forms.Splitter()
        Me.txtScriptLog = New System.Windows.Forms.TextBox()
        Me.tpStates = New System.Windows.Forms.TabPage()
        Me.lstScriptStates = New MireVia.LabListView()
        Me.lblScriptStates = New System.Windows.Forms.Label()
        Me.tpStats = New System.Windows.Forms.TabPage()
        Me.lstScriptStats = New MireVia.LabListView()
        Me.lblScriptStats = New System.Windows.Forms.Label()
        Me.tpLocator = New System.Windows.Forms.TabPage()
        Me.lstFindScript = New System.Windows.Forms.ListView()
        Me.colFindScript_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFindScript_Name = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFindScript_Type = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblScriptLocator = New System.Windows.Forms.Label()
        Me.tpDebug = New System.Windows.Forms.TabPage()
        Me.pnlDebug_Bottom = New System.Windows.Forms.Panel()
        Me.pnlDebug_ScriptLogs = New System.Windows.Forms.Panel()
        Me.lstDebug_ScriptLogs = New MireVia.LabListView()
        Me.lblDebug_Logs = New System.Windows.Forms.Label()
        Me.Splitter5 = New System.Windows.Forms.Splitter()
        Me.txtDebug_ScriptLog = New System.Windows.Forms.TextBox()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.pnlDebug_Top = New System.Windows.Forms.Panel()
        Me.pnlDebug_RunningScripts = New System.Windows.Forms.Panel()
        Me.lstDebug_RunningScripts = New MireVia.LabListView()
        Me.lblDebug_Running = New System.Windows.Forms.Label()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.pnlDebug_ScriptCommands = New System.Windows.Forms.Panel()
        Me.lstDebug_Commands = New MireVia.LabListView()
        Me.lblDebug_Commands = New System.Windows.Forms.Label()
        Me.tpNewDebug = New System.Windows.Forms.TabPage()
        Me.UcScriptDebug1 = New MireVia.ucScriptDebug()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.btnScheduleScript = New System.Windows.Forms.ToolStripButton()
        Me.btnOpenScript = New System.Windows.Forms.ToolStripButton()
        Me.btnNewScript = New System.Windows.Forms.ToolStripButton()
        Me.btnNewScriptFolder = New System.Windows.Forms.ToolStripButton()
        Me.btnDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnResetFilter = New System.Windows.Forms.ToolStripButton()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.pnlNavigation = New System.Windows.Forms.Panel()
        Me.pnlFilter = New System.Windows.Forms.Panel()
        Me.lblFilterScript = New System.Windows.Forms.Label()
        Me.pnlFilterItem = New System.Windows.Forms.Panel()
        Me.cbxFilterItem = New System.Windows.Forms.ComboBox()
        Me.lblFilterItem = New System.Windows.Forms.Label()
        Me.pnlFilterType = New System.Windows.Forms.Panel()
        Me.cbxFilterType = New System.Windows.Forms.ComboBox()
        Me.lblFilterType = New System.Windows.Forms.Label()
        Me.pnlNavTop = New System.Windows.Forms.Panel()
        Me.lblFilterInfo = New System.Windows.Forms.Label()
        Me.pbxIcon = New System.Windows.Forms.PictureBox()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.msMain = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewScriptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScriptFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenScriptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScheduleTheScriptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetFilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tcMain.SuspendLayout()
        Me.tpScheduled.SuspendLayout()
        Me.tpRunning.SuspendLayout()
        Me.tpLogs.SuspendLayout()
        Me.tpStates.SuspendLayout()
        Me.tpStats.SuspendLayout()
        Me.tpLocator.SuspendLayout()
        Me.tpDebug.SuspendLayout()
        Me.pnlDebug_Bottom.SuspendLayout()
        Me.pnlDebug_ScriptLogs.SuspendLayout()
        Me.pnlDebug_Top.SuspendLayout()
        Me.pnlDebug_RunningScripts.SuspendLayout()
        Me.pnlDebug_ScriptCommands.SuspendLayout()
        Me.tpNewDebug.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.pnlNavigation.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        Me.pnlFilterItem.SuspendLayout()
        Me.pnlFilterType.SuspendLayout()
        Me.pnlNavTop.SuspendLayout()
        CType(Me.pbxIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.msMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'treeMain
        '
        Me.treeMain.AllowDrop = True
        Me.treeMain.CheckBoxes = True
        Me.treeMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeMain.LabelEdit = True
        Me.treeMain.Location = New System.Drawing.Point(0, 162)
        Me.treeMain.Name = "treeMain"
        TreeNode1.Name = "nodeScripts"
        TreeNode1.Tag = "0"
        TreeNode1.Text = "Scripts List"
        Me.treeMain.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.treeMain.Size = New System.Drawing.Size(280, 368)
        Me.treeMain.TabIndex = 0
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.tpScheduled)
        Me.tcMain.Controls.Add(Me.tpRunning)
        Me.tcMain.Controls.Add(Me.tpLogs)
        Me.tcMain.Controls.Add(Me.tpStates)
        Me.tcMain.Controls.Add(Me.tpStats)
        Me.tcMain.Controls.Add(Me.tpLocator)
        Me.tcMain.Controls.Add(Me.tpDebug)
        Me.tcMain.Controls.Add(Me.tpNewDebug)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.HotTrack = True
        Me.tcMain.Location = New System.Drawing.Point(283, 24)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.Size = New System.Drawing.Size(738, 530)
        Me.tcMain.TabIndex = 1
        '
        'tpScheduled
        '
        Me.tpScheduled.Controls.Add(Me.lstScheduledScripts)
        Me.tpScheduled.Controls.Add(Me.lblScheduledScripts)
        Me.tpScheduled.Location = New System.Drawing.Point(4, 22)
        Me.tpScheduled.Name = "tpScheduled"
        Me.tpScheduled.Size = New System.Drawing.Size(730, 504)
        Me.tpScheduled.TabIndex = 0
        Me.tpScheduled.Text = "Scheduled"
        Me.tpScheduled.UseVisualStyleBackColor = True
        '
        'lstScheduledScripts
        '
        Me.lstScheduledScripts.AllowDrop = True
        Me.lstScheduledScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstScheduledScripts.Location = New System.Drawing.Point(0, 18)
        Me.lstScheduledScripts.Name = "lstScheduledScripts"
        Me.lstScheduledScripts.Size = New System.Drawing.Size(730, 486)
        Me.lstScheduledScripts.TabIndex = 0
        '
        'lblScheduledScripts
        '
        Me.lblScheduledScripts.BackColor = System.Drawing.SystemColors.Info
        Me.lblScheduledScripts.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblScheduledScripts.Location = New System.Drawing.Point(0, 0)
        Me.lblScheduledScripts.Name = "lblScheduledScripts"
        Me.lblScheduledScripts.Size = New System.Drawing.Size(730, 18)
        Me.lblScheduledScripts.TabIndex = 1
        Me.lblScheduledScripts.Text = "Scheduled Scripts - Displays Scheduled, Group and Queued Scripts"
        Me.lblScheduledScripts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpRunning
        '
        Me.tpRunning.Controls.Add(Me.lstRunningScripts)
        Me.tpRunning.Controls.Add(Me.lblRunningScripts)
        Me.tpRunning.Location = New System.Drawing.Point(4, 22)
        Me.tpRunning.Name = "tpRunning"
        Me.tpRunning.Size = New System.Drawing.Size(730, 504)
        Me.tpRunning.TabIndex = 1
        Me.tpRunning.Text = "Running"
        Me.tpRunning.UseVisualStyleBackColor = True
        '
        'lstRunningScripts
        '
        Me.lstRunningScripts.AllowDrop = True
        Me.lstRunningScripts.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstRunningScripts.AutoRefresh = False
        Me.lstRunningScripts.AutoRefreshTime = -1
        Me.lstRunningScripts.ColumnList = Nothing
        Me.lstRunningScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRunningScripts.FieldList = Nothing
        Me.lstRunningScripts.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstRunningScripts.GroupField = ""
        Me.lstRunningScripts.HiddenList = Nothing
        Me.lstRunningScripts.IDColumn = ""
        Me.lstRunningScripts.ImageList = Nothing
        Me.lstRunningScripts.LabListName = "LabListView"
        Me.lstRunningScripts.ListTag = Nothing
        Me.lstRunningScripts.Location = New System.Drawing.Point(0, 18)
        Me.lstRunningScripts.Name = "lstRunningScripts"
        Me.lstRunningScripts.PageNumber = 1
        Me.lstRunningScripts.PageSize = 30
        Me.lstRunningScripts.SettingsName = "Generic"
        Me.lstRunningScripts.ShowFilterMenu = False
        Me.lstRunningScripts.ShowOptionsMenu = True
        Me.lstRunningScripts.Size = New System.Drawing.Size(730, 486)
        Me.lstRunningScripts.SortField = ""
        Me.lstRunningScripts.SortOrder = 1
        Me.lstRunningScripts.SQLBody = ""
        Me.lstRunningScripts.SQLWhere = ""
        Me.lstRunningScripts.TabIndex = 0
        '
        'lblRunningScripts
        '
        Me.lblRunningScripts.BackColor = System.Drawing.SystemColors.Info
        Me.lblRunningScripts.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblRunningScripts.Location = New System.Drawing.Point(0, 0)
        Me.lblRunningScripts.Name = "lblRunningScripts"
        Me.lblRunningScripts.Size = New System.Drawing.Size(730, 18)
        Me.lblRunningScripts.TabIndex = 1
        Me.lblRunningScripts.Text = "Running Scripts"
        Me.lblRunningScripts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpLogs
        '
        Me.tpLogs.Controls.Add(Me.lstScriptLogs)
        Me.tpLogs.Controls.Add(Me.lblScriptLogs)
        Me.tpLogs.Controls.Add(Me.Splitter4)
        Me.tpLogs.Controls.Add(Me.txtScriptLog)
        Me.tpLogs.Location = New System.Drawing.Point(4, 22)
        Me.tpLogs.Name = "tpLogs"
        Me.tpLogs.Size = New System.Drawing.Size(730, 504)
        Me.tpLogs.TabIndex = 2
        Me.tpLogs.Text = "Logs"
        Me.tpLogs.UseVisualStyleBackColor = True
        '
        'lstScriptLogs
        '
        Me.lstScriptLogs.AllowDrop = True
        Me.lstScriptLogs.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstScriptLogs.AutoRefresh = False
        Me.lstScriptLogs.AutoRefreshTime = -1
        Me.lstScriptLogs.ColumnList = Nothing
        Me.lstScriptLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstScriptLogs.FieldList = Nothing
        Me.lstScriptLogs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstScriptLogs.GroupField = ""
        Me.lstScriptLogs.HiddenList = Nothing
        Me.lstScriptLogs.IDColumn = ""
        Me.lstScriptLogs.ImageList = Nothing
        Me.lstScriptLogs.LabListName = "LabListView"
        Me.lstScriptLogs.ListTag = Nothing
        Me.lstScriptLogs.Location = New System.Drawing.Point(0, 18)
        Me.lstScriptLogs.Name = "lstScriptLogs"
        Me.lstScriptLogs.PageNumber = 1
        Me.lstScriptLogs.PageSize = 30
        Me.lstScriptLogs.SettingsName = "Generic"
        Me.lstScriptLogs.ShowFilterMenu = False
        Me.lstScriptLogs.ShowOptionsMenu = True
        Me.lstScriptLogs.Size = New System.Drawing.Size(730, 357)
        Me.lstScriptLogs.SortField = ""
        Me.lstScriptLogs.SortOrder = 1
        Me.lstScriptLogs.SQLBody = ""
        Me.lstScriptLogs.SQLWhere = ""
        Me.lstScriptLogs.TabIndex = 0
        '
        'lblScriptLogs
        '
        Me.lblScriptLogs.BackColor = System.Drawing.SystemColors.Info
        Me.lblScriptLogs.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblScriptLogs.Location = New System.Drawing.Point(0, 0)
        Me.lblScriptLogs.Name = "lblScriptLogs"
        Me.lblScriptLogs.Size = New System.Drawing.Size(730, 18)
        Me.lblScriptLogs.TabIndex = 5
        Me.lblScriptLogs.Text = "Script Logs - Select a Log to view a more verbose message."
        Me.lblScriptLogs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter4
        '
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter4.Location = New System.Drawing.Point(0, 375)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(730, 3)
        Me.Splitter4.TabIndex = 3
        Me.Splitter4.TabStop = False
        '
        'txtScriptLog
        '
        Me.txtScriptLog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtScriptLog.Location = New System.Drawing.Point(0, 378)
        Me.txtScriptLog.Multiline = True
        Me.txtScriptLog.Name = "txtScriptLog"
        Me.txtScriptLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtScriptLog.Size = New System.Drawing.Size(730, 126)
        Me.txtScriptLog.TabIndex = 4
        '
        'tpStates
        '
        Me.tpStates.Controls.Add(Me.lstScriptStates)
        Me.tpStates.Controls.Add(Me.lblScriptStates)
        Me.tpStates.Location = New System.Drawing.Point(4, 22)
        Me.tpStates.Name = "tpStates"
        Me.tpStates.Size = New System.Drawing.Size(730, 504)
        Me.tpStates.TabIndex = 3
        Me.tpStates.Text = "States"
        Me.tpStates.UseVisualStyleBackColor = True
        '
        'lstScriptStates
        '
        Me.lstScriptStates.AllowDrop = True
        Me.lstScriptStates.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstScriptStates.AutoRefresh = False
        Me.lstScriptStates.AutoRefreshTime = -1
        Me.lstScriptStates.ColumnList = Nothing
        Me.lstScriptStates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstScriptStates.FieldList = Nothing
        Me.lstScriptStates.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstScriptStates.GroupField = ""
        Me.lstScriptStates.HiddenList = Nothing
        Me.lstScriptStates.IDColumn = ""
        Me.lstScriptStates.ImageList = Nothing
        Me.lstScriptStates.LabListName = "LabListView"
        Me.lstScriptStates.ListTag = Nothing
        Me.lstScriptStates.Location = New System.Drawing.Point(0, 18)
        Me.lstScriptStates.Name = "lstScriptStates"
        Me.lstScriptStates.PageNumber = 1
        Me.lstScriptStates.PageSize = 30
        Me.lstScriptStates.SettingsName = "Generic"
        Me.lstScriptStates.ShowFilterMenu = False
        Me.lstScriptStates.ShowOptionsMenu = True
        Me.lstScriptStates.Size = New System.Drawing.Size(730, 486)
        Me.lstScriptStates.SortField = ""
        Me.lstScriptStates.SortOrder = 1
        Me.lstScriptStates.SQLBody = ""
        Me.lstScriptStates.SQLWhere = ""
        Me.lstScriptStates.TabIndex = 0
        '
        'lblScriptStates
        '
        Me.lblScriptStates.BackColor = System.Drawing.SystemColors.Info
        Me.lblScriptStates.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblScriptStates.Location = New System.Drawing.Point(0, 0)
        Me.lblScriptStates.Name = "lblScriptStates"
        Me.lblScriptStates.Size = New System.Drawing.Size(730, 18)
        Me.lblScriptStates.TabIndex = 1
        Me.lblScriptStates.Text = "Script States"
        Me.lblScriptStates.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpStats
        '
        Me.tpStats.Controls.Add(Me.lstScriptStats)
        Me.tpStats.Controls.Add(Me.lblScriptStats)
        Me.tpStats.Location = New System.Drawing.Point(4, 22)
        Me.tpStats.Name = "tpStats"
        Me.tpStats.Size = New System.Drawing.Size(730, 504)
        Me.tpStats.TabIndex = 4
        Me.tpStats.Text = "Stats"
        Me.tpStats.UseVisualStyleBackColor = True
        '
        'lstScriptStats
        '
        Me.lstScriptStats.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstScriptStats.AutoRefresh = False
        Me.lstScriptStats.AutoRefreshTime = -1
        Me.lstScriptStats.ColumnList = Nothing
        Me.lstScriptStats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstScriptStats.FieldList = Nothing
        Me.lstScriptStats.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstScriptStats.GroupField = ""
        Me.lstScriptStats.HiddenList = Nothing
        Me.lstScriptStats.IDColumn = ""
        Me.lstScriptStats.ImageList = Nothing
        Me.lstScriptStats.LabListName = "LabListView"
        Me.lstScriptStats.ListTag = Nothing
        Me.lstScriptStats.Location = New System.Drawing.Point(0, 18)
        Me.lstScriptStats.Name = "lstScriptStats"
        Me.lstScriptStats.PageNumber = 1
        Me.lstScriptStats.PageSize = 30
        Me.lstScriptStats.SettingsName = "Generic"
        Me.lstScriptStats.ShowFilterMenu = False
        Me.lstScriptStats.ShowOptionsMenu = True
        Me.lstScriptStats.Size = New System.Drawing.Size(730, 486)
        Me.lstScriptStats.SortField = ""
        Me.lstScriptStats.SortOrder = 1
        Me.lstScriptStats.SQLBody = ""
        Me.lstScriptStats.SQLWhere = ""
        Me.lstScriptStats.TabIndex = 0
        '
        'lblScriptStats
        '
        Me.lblScriptStats.BackColor = System.Drawing.SystemColors.Info
        Me.lblScriptStats.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblScriptStats.Location = New System.Drawing.Point(0, 0)
        Me.lblScriptStats.Name = "lblScriptStats"
        Me.lblScriptStats.Size = New System.Drawing.Size(730, 18)
        Me.lblScriptStats.TabIndex = 1
        Me.lblScriptStats.Text = "Script Stat Records - This list does not use the Filters."
        Me.lblScriptStats.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpLocator
        '
        Me.tpLocator.Controls.Add(Me.lstFindScript)
        Me.tpLocator.Controls.Add(Me.lblScriptLocator)
        Me.tpLocator.Location = New System.Drawing.Point(4, 22)
        Me.tpLocator.Name = "tpLocator"
        Me.tpLocator.Size = New System.Drawing.Size(730, 504)
        Me.tpLocator.TabIndex = 5
        Me.tpLocator.Text = "Locator"
        Me.tpLocator.UseVisualStyleBackColor = True
        '
        'lstFindScript
        '
        Me.lstFindScript.AllowDrop = True
        Me.lstFindScript.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFindScript_ID, Me.colFindScript_Name, Me.colFindScript_Type})
        Me.lstFindScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFindScript.Location = New System.Drawing.Point(0, 18)
        Me.lstFindScript.Name = "lstFindScript"
        Me.lstFindScript.Size = New System.Drawing.Size(730, 486)
        Me.lstFindScript.TabIndex = 0
        Me.lstFindScript.UseCompatibleStateImageBehavior = False
        Me.lstFindScript.View = System.Windows.Forms.View.Details
        '
        'colFindScript_ID
        '
        Me.colFindScript_ID.Text = "ID"
        '
        'colFindScript_Name
        '
        Me.colFindScript_Name.Text = "Name"
        Me.colFindScript_Name.Width = 148
        '
        'colFindScript_Type
        '
        Me.colFindScript_Type.Text = "Type"
        Me.colFindScript_Type.Width = 210
        '
        'lblScriptLocator
        '
        Me.lblScriptLocator.BackColor = System.Drawing.SystemColors.Info
        Me.lblScriptLocator.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblScriptLocator.Location = New System.Drawing.Point(0, 0)
        Me.lblScriptLocator.Name = "lblScriptLocator"
        Me.lblScriptLocator.Size = New System.Drawing.Size(730, 18)
        Me.lblScriptLocator.TabIndex = 1
        Me.lblScriptLocator.Text = "Locate a Script - To locate a script, select one from the tree on the left."
        Me.lblScriptLocator.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpDebug
        '
        Me.tpDebug.Controls.Add(Me.pnlDebug_Bottom)
        Me.tpDebug.Controls.Add(Me.Splitter2)
        Me.tpDebug.Controls.Add(Me.pnlDebug_Top)
        Me.tpDebug.Location = New System.Drawing.Point(4, 22)
        Me.tpDebug.Name = "tpDebug"
        Me.tpDebug.Size = New System.Drawing.Size(730, 504)
        Me.tpDebug.TabIndex = 6
        Me.tpDebug.Text = "Debugging"
        Me.tpDebug.UseVisualStyleBackColor = True
        '
        'pnlDebug_Bottom
        '
        Me.pnlDebug_Bottom.Controls.Add(Me.pnlDebug_ScriptLogs)
        Me.pnlDebug_Bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDebug_Bottom.Location = New System.Drawing.Point(0, 286)
        Me.pnlDebug_Bottom.Name = "pnlDebug_Bottom"
        Me.pnlDebug_Bottom.Size = New System.Drawing.Size(730, 218)
        Me.pnlDebug_Bottom.TabIndex = 1
        '
        'pnlDebug_ScriptLogs
        '
        Me.pnlDebug_ScriptLogs.Controls.Add(Me.lstDebug_ScriptLogs)
        Me.pnlDebug_ScriptLogs.Controls.Add(Me.lblDebug_Logs)
        Me.pnlDebug_ScriptLogs.Controls.Add(Me.Splitter5)
        Me.pnlDebug_ScriptLogs.Controls.Add(Me.txtDebug_ScriptLog)
        Me.pnlDebug_ScriptLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDebug_ScriptLogs.Location = New System.Drawing.Point(0, 0)
        Me.pnlDebug_ScriptLogs.Name = "pnlDebug_ScriptLogs"
        Me.pnlDebug_ScriptLogs.Size = New System.Drawing.Size(730, 218)
        Me.pnlDebug_ScriptLogs.TabIndex = 2
        '
        'lstDebug_ScriptLogs
        '
        Me.lstDebug_ScriptLogs.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstDebug_ScriptLogs.AutoRefresh = True
        Me.lstDebug_ScriptLogs.AutoRefreshTime = 0
        Me.lstDebug_ScriptLogs.ColumnList = Nothing
        Me.lstDebug_ScriptLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDebug_ScriptLogs.FieldList = Nothing
        Me.lstDebug_ScriptLogs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDebug_ScriptLogs.GroupField = ""
        Me.lstDebug_ScriptLogs.HiddenList = Nothing
        Me.lstDebug_ScriptLogs.IDColumn = ""
        Me.lstDebug_ScriptLogs.ImageList = Nothing
        Me.lstDebug_ScriptLogs.LabListName = "LabListView"
        Me.lstDebug_ScriptLogs.ListTag = Nothing
        Me.lstDebug_ScriptLogs.Location = New System.Drawing.Point(0, 18)
        Me.lstDebug_ScriptLogs.Name = "lstDebug_ScriptLogs"
        Me.lstDebug_ScriptLogs.PageNumber = 1
        Me.lstDebug_ScriptLogs.PageSize = 30
        Me.lstDebug_ScriptLogs.SettingsName = "Generic"
        Me.lstDebug_ScriptLogs.ShowFilterMenu = False
        Me.lstDebug_ScriptLogs.ShowOptionsMenu = True
        Me.lstDebug_ScriptLogs.Size = New System.Drawing.Size(730, 45)
        Me.lstDebug_ScriptLogs.SortField = ""
        Me.lstDebug_ScriptLogs.SortOrder = 1
        Me.lstDebug_ScriptLogs.SQLBody = ""
        Me.lstDebug_ScriptLogs.SQLWhere = ""
        Me.lstDebug_ScriptLogs.TabIndex = 0
        '
        'lblDebug_Logs
        '
        Me.lblDebug_Logs.BackColor = System.Drawing.SystemColors.Info
        Me.lblDebug_Logs.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDebug_Logs.Location = New System.Drawing.Point(0, 0)
        Me.lblDebug_Logs.Name = "lblDebug_Logs"
        Me.lblDebug_Logs.Size = New System.Drawing.Size(730, 18)
        Me.lblDebug_Logs.TabIndex = 3
        Me.lblDebug_Logs.Text = "Active Script Logs"
        Me.lblDebug_Logs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter5
        '
        Me.Splitter5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter5.Location = New System.Drawing.Point(0, 63)
        Me.Splitter5.Name = "Splitter5"
        Me.Splitter5.Size = New System.Drawing.Size(730, 3)
        Me.Splitter5.TabIndex = 2
        Me.Splitter5.TabStop = False
        '
        'txtDebug_ScriptLog
        '
        Me.txtDebug_ScriptLog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtDebug_ScriptLog.Location = New System.Drawing.Point(0, 66)
        Me.txtDebug_ScriptLog.Multiline = True
        Me.txtDebug_ScriptLog.Name = "txtDebug_ScriptLog"
        Me.txtDebug_ScriptLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDebug_ScriptLog.Size = New System.Drawing.Size(730, 152)
        Me.txtDebug_ScriptLog.TabIndex = 1
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 283)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(730, 3)
        Me.Splitter2.TabIndex = 2
        Me.Splitter2.TabStop = False
        '
        'pnlDebug_Top
        '
        Me.pnlDebug_Top.Controls.Add(Me.pnlDebug_RunningScripts)
        Me.pnlDebug_Top.Controls.Add(Me.Splitter1)
        Me.pnlDebug_Top.Controls.Add(Me.pnlDebug_ScriptCommands)
        Me.pnlDebug_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDebug_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlDebug_Top.Name = "pnlDebug_Top"
        Me.pnlDebug_Top.Size = New System.Drawing.Size(730, 283)
        Me.pnlDebug_Top.TabIndex = 5
        '
        'pnlDebug_RunningScripts
        '
        Me.pnlDebug_RunningScripts.Controls.Add(Me.lstDebug_RunningScripts)
        Me.pnlDebug_RunningScripts.Controls.Add(Me.lblDebug_Running)
        Me.pnlDebug_RunningScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDebug_RunningScripts.Location = New System.Drawing.Point(0, 0)
        Me.pnlDebug_RunningScripts.Name = "pnlDebug_RunningScripts"
        Me.pnlDebug_RunningScripts.Size = New System.Drawing.Size(334, 283)
        Me.pnlDebug_RunningScripts.TabIndex = 4
        '
        'lstDebug_RunningScripts
        '
        Me.lstDebug_RunningScripts.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstDebug_RunningScripts.AutoRefresh = True
        Me.lstDebug_RunningScripts.AutoRefreshTime = 0
        Me.lstDebug_RunningScripts.ColumnList = Nothing
        Me.lstDebug_RunningScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDebug_RunningScripts.FieldList = Nothing
        Me.lstDebug_RunningScripts.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDebug_RunningScripts.GroupField = ""
        Me.lstDebug_RunningScripts.HiddenList = Nothing
        Me.lstDebug_RunningScripts.IDColumn = ""
        Me.lstDebug_RunningScripts.ImageList = Nothing
        Me.lstDebug_RunningScripts.LabListName = "LabListView"
        Me.lstDebug_RunningScripts.ListTag = Nothing
        Me.lstDebug_RunningScripts.Location = New System.Drawing.Point(0, 18)
        Me.lstDebug_RunningScripts.Name = "lstDebug_RunningScripts"
        Me.lstDebug_RunningScripts.PageNumber = 1
        Me.lstDebug_RunningScripts.PageSize = 30
        Me.lstDebug_RunningScripts.SettingsName = "Generic"
        Me.lstDebug_RunningScripts.ShowFilterMenu = False
        Me.lstDebug_RunningScripts.ShowOptionsMenu = True
        Me.lstDebug_RunningScripts.Size = New System.Drawing.Size(334, 265)
        Me.lstDebug_RunningScripts.SortField = ""
        Me.lstDebug_RunningScripts.SortOrder = 1
        Me.lstDebug_RunningScripts.SQLBody = ""
        Me.lstDebug_RunningScripts.SQLWhere = ""
        Me.lstDebug_RunningScripts.TabIndex = 3
        '
        'lblDebug_Running
        '
        Me.lblDebug_Running.BackColor = System.Drawing.SystemColors.Info
        Me.lblDebug_Running.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDebug_Running.Location = New System.Drawing.Point(0, 0)
        Me.lblDebug_Running.Name = "lblDebug_Running"
        Me.lblDebug_Running.Size = New System.Drawing.Size(334, 18)
        Me.lblDebug_Running.TabIndex = 4
        Me.lblDebug_Running.Text = "Running Scripts"
        Me.lblDebug_Running.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter1.Location = New System.Drawing.Point(334, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 283)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'pnlDebug_ScriptCommands
        '
        Me.pnlDebug_ScriptCommands.Controls.Add(Me.lstDebug_Commands)
        Me.pnlDebug_ScriptCommands.Controls.Add(Me.lblDebug_Commands)
        Me.pnlDebug_ScriptCommands.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDebug_ScriptCommands.Location = New System.Drawing.Point(337, 0)
        Me.pnlDebug_ScriptCommands.Name = "pnlDebug_ScriptCommands"
        Me.pnlDebug_ScriptCommands.Size = New System.Drawing.Size(393, 283)
        Me.pnlDebug_ScriptCommands.TabIndex = 3
        '
        'lstDebug_Commands
        '
        Me.lstDebug_Commands.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstDebug_Commands.AutoRefresh = True
        Me.lstDebug_Commands.AutoRefreshTime = 0
        Me.lstDebug_Commands.ColumnList = Nothing
        Me.lstDebug_Commands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDebug_Commands.FieldList = Nothing
        Me.lstDebug_Commands.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDebug_Commands.GroupField = ""
        Me.lstDebug_Commands.HiddenList = Nothing
        Me.lstDebug_Commands.IDColumn = ""
        Me.lstDebug_Commands.ImageList = Nothing
        Me.lstDebug_Commands.LabListName = "LabListView"
        Me.lstDebug_Commands.ListTag = Nothing
        Me.lstDebug_Commands.Location = New System.Drawing.Point(0, 18)
        Me.lstDebug_Commands.Name = "lstDebug_Commands"
        Me.lstDebug_Commands.PageNumber = 1
        Me.lstDebug_Commands.PageSize = 30
        Me.lstDebug_Commands.SettingsName = "Generic"
        Me.lstDebug_Commands.ShowFilterMenu = False
        Me.lstDebug_Commands.ShowOptionsMenu = True
        Me.lstDebug_Commands.Size = New System.Drawing.Size(393, 265)
        Me.lstDebug_Commands.SortField = ""
        Me.lstDebug_Commands.SortOrder = 1
        Me.lstDebug_Commands.SQLBody = ""
        Me.lstDebug_Commands.SQLWhere = ""
        Me.lstDebug_Commands.TabIndex = 0
        '
        'lblDebug_Commands
        '
        Me.lblDebug_Commands.BackColor = System.Drawing.SystemColors.Info
        Me.lblDebug_Commands.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDebug_Commands.Location = New System.Drawing.Point(0, 0)
        Me.lblDebug_Commands.Name = "lblDebug_Commands"
        Me.lblDebug_Commands.Size = New System.Drawing.Size(393, 18)
        Me.lblDebug_Commands.TabIndex = 3
        Me.lblDebug_Commands.Text = "Active Commands"
        Me.lblDebug_Commands.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpNewDebug
        '
        Me.tpNewDebug.Controls.Add(Me.UcScriptDebug1)
        Me.tpNewDebug.Location = New System.Drawing.Point(4, 22)
        Me.tpNewDebug.Name = "tpNewDebug"
        Me.tpNewDebug.Size = New System.Drawing.Size(730, 504)
        Me.tpNewDebug.TabIndex = 7
        Me.tpNewDebug.Text = "New Debug"
        Me.tpNewDebug.UseVisualStyleBackColor = True
        '
        'UcScriptDebug1
        '
        Me.UcScriptDebug1.BackColor = System.Drawing.Color.White
        Me.UcScriptDebug1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcScriptDebug1.Location = New System.Drawing.Point(0, 0)
        Me.UcScriptDebug1.Name = "UcScriptDebug1"
        Me.UcScriptDebug1.Size = New System.Drawing.Size(730, 504)
        Me.UcScriptDebug1.TabIndex = 0
        '
        'tsMain
        '
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnScheduleScript, Me.btnOpenScript, Me.btnNewScript, Me.btnNewScriptFolder, Me.btnDelete, Me.ToolStripSeparator1, Me.btnResetFilter, Me.btnRefresh})
        Me.tsMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(280, 46)
        Me.tsMain.TabIndex = 2
        '
        'btnScheduleScript
        '
        Me.btnScheduleScript.Enabled = False
        Me.btnScheduleScript.Image = Global.MireVia.My.Resources.Resources.Script_Schedule
        Me.btnScheduleScript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnScheduleScript.Name = "btnScheduleScript"
        Me.btnScheduleScript.Size = New System.Drawing.Size(108, 20)
        Me.btnScheduleScript.Text = "Schedule Script"
        Me.btnScheduleScript.ToolTipText = "Schedule the Script" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "A category item and a script mu" & _
    "st be selected to schedule a script."
        '
        'btnOpenScript
        '
        Me.btnOpenScript.Image = Global.MireVia.My.Resources.Resources.Script_Edit
        Me.btnOpenScript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOpenScript.Name = "btnOpenScript"
        Me.btnOpenScript.Size = New System.Drawing.Size(89, 20)
        Me.btnOpenScript.Text = "Open Script"
        Me.btnOpenScript.ToolTipText = "Open the Script" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to open the selected Script." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If no script is selected you w" & _
    "ill be prompted to open one."
        '
        'btnNewScript
        '
        Me.btnNewScript.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNewScript.Image = Global.MireVia.My.Resources.Resources.Script_New
        Me.btnNewScript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewScript.Name = "btnNewScript"
        Me.btnNewScript.Size = New System.Drawing.Size(23, 20)
        Me.btnNewScript.Text = "Add New Script"
        Me.btnNewScript.ToolTipText = "Add a New Script" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to create a new script." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You w" & _
    "ill be prompted for a script folder if none is selected."
        '
        'btnNewScriptFolder
        '
        Me.btnNewScriptFolder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNewScriptFolder.Image = Global.MireVia.My.Resources.Resources.ScriptFolder_New
        Me.btnNewScriptFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewScriptFolder.Name = "btnNewScriptFolder"
        Me.btnNewScriptFolder.Size = New System.Drawing.Size(23, 20)
        Me.btnNewScriptFolder.Text = "Add New Folder"
        Me.btnNewScriptFolder.ToolTipText = "Add a New Script Folder" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to add a new script Folder."
        '
        'btnDelete
        '
        Me.btnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDelete.Enabled = False
        Me.btnDelete.Image = Global.MireVia.My.Resources.Resources.Delete_002
        Me.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(23, 20)
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.ToolTipText = "Delete" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to delete the selected script or script " & _
    "folder."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'btnResetFilter
        '
        Me.btnResetFilter.Image = Global.MireVia.My.Resources.Resources.DeleteOption
        Me.btnResetFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnResetFilter.Name = "btnResetFilter"
        Me.btnResetFilter.Size = New System.Drawing.Size(84, 20)
        Me.btnResetFilter.Text = "Reset Filter"
        Me.btnResetFilter.ToolTipText = "Reset the Filter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to Clear the Selected Filters."
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = Global.MireVia.My.Resources.Resources.Refresh_16x16
        Me.btnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(101, 20)
        Me.btnRefresh.Text = "Reload Scripts"
        Me.btnRefresh.ToolTipText = "Reload the Scripts List" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to reload the scripts list."
        '
        'pnlNavigation
        '
        Me.pnlNavigation.BackColor = System.Drawing.SystemColors.Window
        Me.pnlNavigation.Controls.Add(Me.treeMain)
        Me.pnlNavigation.Controls.Add(Me.pnlFilter)
        Me.pnlNavigation.Controls.Add(Me.pnlNavTop)
        Me.pnlNavigation.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlNavigation.Location = New System.Drawing.Point(0, 24)
        Me.pnlNavigation.MinimumSize = New System.Drawing.Size(280, 0)
        Me.pnlNavigation.Name = "pnlNavigation"
        Me.pnlNavigation.Size = New System.Drawing.Size(280, 530)
        Me.pnlNavigation.TabIndex = 3
        '
        'pnlFilter
        '
        Me.pnlFilter.AutoSize = True
        Me.pnlFilter.BackColor = System.Drawing.SystemColors.Control
        Me.pnlFilter.Controls.Add(Me.lblFilterScript)
        Me.pnlFilter.Controls.Add(Me.pnlFilterItem)
        Me.pnlFilter.Controls.Add(Me.pnlFilterType)
        Me.pnlFilter.Controls.Add(Me.tsMain)
        Me.pnlFilter.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFilter.Location = New System.Drawing.Point(0, 34)
        Me.pnlFilter.Name = "pnlFilter"
        Me.pnlFilter.Size = New System.Drawing.Size(280, 128)
        Me.pnlFilter.TabIndex = 4
        '
        'lblFilterScript
        '
        Me.lblFilterScript.BackColor = System.Drawing.SystemColors.Info
        Me.lblFilterScript.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFilterScript.Location = New System.Drawing.Point(0, 96)
        Me.lblFilterScript.Name = "lblFilterScript"
        Me.lblFilterScript.Padding = New System.Windows.Forms.Padding(2)
        Me.lblFilterScript.Size = New System.Drawing.Size(280, 32)
        Me.lblFilterScript.TabIndex = 3
        Me.lblFilterScript.Text = "Check the box next to a script or folder to filter by it." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You may also drag them to the list" & _
    " on the right."
        Me.lblFilterScript.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'pnlFilterItem
        '
        Me.pnlFilterItem.Controls.Add(Me.cbxFilterItem)
        Me.pnlFilterItem.Controls.Add(Me.lblFilterItem)
        Me.pnlFilterItem.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFilterItem.Location = New System.Drawing.Point(0, 71)
        Me.pnlFilterItem.Name = "pnlFilterItem"
        Me.pnlFilterItem.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlFilterItem.Size = New System.Drawing.Size(280, 25)
        Me.pnlFilterItem.TabIndex = 6
        '
        'cbxFilterItem
        '
        Me.cbxFilterItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxFilterItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFilterItem.DropDownWidth = 300
        Me.cbxFilterItem.FormattingEnabled = True
        Me.cbxFilterItem.Location = New System.Drawing.Point(102, 2)
        Me.cbxFilterItem.Name = "cbxFilterItem"
        Me.cbxFilterItem.Size = New System.Drawing.Size(176, 21)
        Me.cbxFilterItem.TabIndex = 1
        '
        'lblFilterItem
        '
        Me.lblFilterItem.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFilterItem.Location = New System.Drawing.Point(2, 2)
        Me.lblFilterItem.Name = "lblFilterItem"
        Me.lblFilterItem.Size = New System.Drawing.Size(100, 21)
        Me.lblFilterItem.TabIndex = 0
        Me.lblFilterItem.Text = "Category Item :"
        Me.lblFilterItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFilterType
        '
        Me.pnlFilterType.Controls.Add(Me.cbxFilterType)
        Me.pnlFilterType.Controls.Add(Me.lblFilterType)
        Me.pnlFilterType.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFilterType.Location = New System.Drawing.Point(0, 46)
        Me.pnlFilterType.Name = "pnlFilterType"
        Me.pnlFilterType.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlFilterType.Size = New System.Drawing.Size(280, 25)
        Me.pnlFilterType.TabIndex = 5
        '
        'cbxFilterType
        '
        Me.cbxFilterType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxFilterType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFilterType.FormattingEnabled = True
        Me.cbxFilterType.Items.AddRange(New Object() {"Not Selected", "Group", "Client", "Location", "Agent"})
        Me.cbxFilterType.Location = New System.Drawing.Point(102, 2)
        Me.cbxFilterType.Name = "cbxFilterType"
        Me.cbxFilterType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbxFilterType.Size = New System.Drawing.Size(176, 21)
        Me.cbxFilterType.TabIndex = 1
        '
        'lblFilterType
        '
        Me.lblFilterType.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFilterType.Location = New System.Drawing.Point(2, 2)
        Me.lblFilterType.Name = "lblFilterType"
        Me.lblFilterType.Size = New System.Drawing.Size(100, 21)
        Me.lblFilterType.TabIndex = 0
        Me.lblFilterType.Text = "Category :"
        Me.lblFilterType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlNavTop
        '
        Me.pnlNavTop.Controls.Add(Me.lblFilterInfo)
        Me.pnlNavTop.Controls.Add(Me.pbxIcon)
        Me.pnlNavTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNavTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlNavTop.Name = "pnlNavTop"
        Me.pnlNavTop.Size = New System.Drawing.Size(280, 34)
        Me.pnlNavTop.TabIndex = 5
        '
        'lblFilterInfo
        '
        Me.lblFilterInfo.AutoEllipsis = True
        Me.lblFilterInfo.BackColor = System.Drawing.SystemColors.Window
        Me.lblFilterInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFilterInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblFilterInfo.Location = New System.Drawing.Point(34, 0)
        Me.lblFilterInfo.Name = "lblFilterInfo"
        Me.lblFilterInfo.Padding = New System.Windows.Forms.Padding(2)
        Me.lblFilterInfo.Size = New System.Drawing.Size(246, 34)
        Me.lblFilterInfo.TabIndex = 4
        Me.lblFilterInfo.Text = "Select a Category and an Item to limit the list to a particular Group, Client, L" & _
    "ocation or Agent."
        Me.lblFilterInfo.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'pbxIcon
        '
        Me.pbxIcon.BackColor = System.Drawing.SystemColors.Window
        Me.pbxIcon.Dock = System.Windows.Forms.DockStyle.Left
        Me.pbxIcon.Image = Global.MireVia.My.Resources.Resources.Script_Search_32x32
        Me.pbxIcon.Location = New System.Drawing.Point(0, 0)
        Me.pbxIcon.Margin = New System.Windows.Forms.Padding(0)
        Me.pbxIcon.Name = "pbxIcon"
        Me.pbxIcon.Size = New System.Drawing.Size(34, 34)
        Me.pbxIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbxIcon.TabIndex = 5
        Me.pbxIcon.TabStop = False
        '
        'Splitter3
        '
        Me.Splitter3.Location = New System.Drawing.Point(280, 24)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(3, 530)
        Me.Splitter3.TabIndex = 4
        Me.Splitter3.TabStop = False
        '
        'msMain
        '
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ViewToolStripMenuItem})
        Me.msMain.Location = New System.Drawing.Point(0, 0)
        Me.msMain.Name = "msMain"
        Me.msMain.Size = New System.Drawing.Size(1021, 24)
        Me.msMain.TabIndex = 5
        Me.msMain.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.ScheduleTheScriptToolStripMenuItem, Me.ToolStripMenuItem1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewScriptToolStripMenuItem, Me.ScriptFolderToolStripMenuItem})
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'NewScriptToolStripMenuItem
        '
        Me.NewScriptToolStripMenuItem.Image = Global.MireVia.My.Resources.Resources.Script_New
        Me.NewScriptToolStripMenuItem.Name = "NewScriptToolStripMenuItem"
        Me.NewScriptToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewScriptToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.NewScriptToolStripMenuItem.Text = "&Script..."
        '
        'ScriptFolderToolStripMenuItem
        '
        Me.ScriptFolderToolStripMenuItem.Image = Global.MireVia.My.Resources.Resources.ScriptFolder_New
        Me.ScriptFolderToolStripMenuItem.Name = "ScriptFolderToolStripMenuItem"
        Me.ScriptFolderToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.ScriptFolderToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ScriptFolderToolStripMenuItem.Text = "Script &Folder..."
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenScriptToolStripMenuItem})
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'OpenScriptToolStripMenuItem
        '
        Me.OpenScriptToolStripMenuItem.Image = Global.MireVia.My.Resources.Resources.Script_Edit
        Me.OpenScriptToolStripMenuItem.Name = "OpenScriptToolStripMenuItem"
        Me.OpenScriptToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenScriptToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.OpenScriptToolStripMenuItem.Text = "&Script..."
        '
        'ScheduleTheScriptToolStripMenuItem
        '
        Me.ScheduleTheScriptToolStripMenuItem.Enabled = False
        Me.ScheduleTheScriptToolStripMenuItem.Image = Global.MireVia.My.Resources.Resources.Script_Schedule
        Me.ScheduleTheScriptToolStripMenuItem.Name = "ScheduleTheScriptToolStripMenuItem"
        Me.ScheduleTheScriptToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.ScheduleTheScriptToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ScheduleTheScriptToolStripMenuItem.Text = "Schedule Script"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(192, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.DeleteToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Enabled = False
        Me.CopyToolStripMenuItem.Image = Global.MireVia.My.Resources.Resources.Script_Copy
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Enabled = False
        Me.PasteToolStripMenuItem.Image = Global.MireVia.My.Resources.Resources.Script_Paste
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Enabled = False
        Me.DeleteToolStripMenuItem.Image = Global.MireVia.My.Resources.Resources.Delete_002
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem, Me.ResetFilterToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "&View"
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Image = Global.MireVia.My.Resources.Resources.Refresh_16x16
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.RefreshToolStripMenuItem.Text = "Reload Scripts"
        '
        'ResetFilterToolStripMenuItem
        '
        Me.ResetFilterToolStripMenuItem.Image = Global.MireVia.My.Resources.Resources.DeleteOption
        Me.ResetFilterToolStripMenuItem.Name = "ResetFilterToolStripMenuItem"
        Me.ResetFilterToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.ResetFilterToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.ResetFilterToolStripMenuItem.Text = "Reset Filter"
        '
        'ucScriptManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tcMain)
        Me.Controls.Add(Me.Splitter3)
        Me.Controls.Add(Me.pnlNavigation)
        Me.Controls.Add(Me.msMain)
        Me.Name = "ucScriptManager"
        Me.Size = New System.Drawing.Size(1021, 554)
        Me.tcMain.ResumeLayout(False)
        Me.tpScheduled.ResumeLayout(False)
        Me.tpRunning.ResumeLayout(False)
        Me.tpLogs.ResumeLayout(False)
        Me.tpLogs.PerformLayout()
        Me.tpStates.ResumeLayout(False)
        Me.tpStats.ResumeLayout(False)
        Me.tpLocator.ResumeLayout(False)
        Me.tpDebug.ResumeLayout(False)
        Me.pnlDebug_Bottom.ResumeLayout(False)
        Me.pnlDebug_ScriptLogs.ResumeLayout(False)
        Me.pnlDebug_ScriptLogs.PerformLayout()
        Me.pnlDebug_Top.ResumeLayout(False)
        Me.pnlDebug_RunningScripts.ResumeLayout(False)
        Me.pnlDebug_ScriptCommands.ResumeLayout(False)
        Me.tpNewDebug.ResumeLayout(False)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.pnlNavigation.ResumeLayout(False)
        Me.pnlNavigation.PerformLayout()
        Me.pnlFilter.ResumeLayout(False)
        Me.pnlFilter.PerformLayout()
        Me.pnlFilterItem.ResumeLayout(False)
        Me.pnlFilterType.ResumeLayout(False)
        Me.pnlNavTop.ResumeLayout(False)
        CType(Me.pbxIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
