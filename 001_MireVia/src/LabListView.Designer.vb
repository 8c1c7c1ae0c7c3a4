Partial Class LabListView
    Inherits UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LabListView))
        Me.cmsColumnMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuArrangeBy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSortAssending = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSortDescending = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDisableSorting = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuGroupBy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoveGrouping = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFieldChooser = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoveColumn = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAlignment = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAlignLeft = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAlignCenter = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAlignRight = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBestFit = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsListMenu = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuRefreshColumn = New System.Windows.Forms.MenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.MenuItem
        Me.CopyTextToolStripMenuItem = New System.Windows.Forms.MenuItem
        Me.CopyRowToolStripMenuItem = New System.Windows.Forms.MenuItem
        Me.PrintSelectedListToolStripMenuItem = New System.Windows.Forms.MenuItem
        Me.ExportToExcelToolStripMenuItem = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuPerformSearch = New System.Windows.Forms.MenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.barProgress = New System.Windows.Forms.ToolStripProgressBar
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.bgwRefreshList = New System.ComponentModel.BackgroundWorker
        Me.tsClientWhere = New System.Windows.Forms.ToolStrip
        Me.btnActions = New System.Windows.Forms.ToolStripSplitButton
        Me.mnuRunScript = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRunScriptOnAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSendCommand = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSendCommandToAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCreateAnAlert = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCreateATicket = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.btnFilter = New System.Windows.Forms.ToolStripSplitButton
        Me.GgToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox
        Me.LocationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripComboBox2 = New System.Windows.Forms.ToolStripComboBox
        Me.SubjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripTextBox4 = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tslTotals = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tslPageCount = New System.Windows.Forms.ToolStripLabel
        Me.btnPageNext = New System.Windows.Forms.ToolStripButton
        Me.txtPageNumber = New System.Windows.Forms.ToolStripTextBox
        Me.btnPagePrevious = New System.Windows.Forms.ToolStripButton
        Me.lblPageCount = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.txtPageSize = New System.Windows.Forms.ToolStripTextBox
        Me.txtSearch = New System.Windows.Forms.ToolStripTextBox
        Me.btnSearch = New System.Windows.Forms.ToolStripSplitButton
        Me.WildCardSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchVisibleColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.btnResetFilter = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.btnOptions = New System.Windows.Forms.ToolStripDropDownButton
        Me.mnuAutoRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEnableAutoRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.cbxRefreshTime = New System.Windows.Forms.ToolStripComboBox
        Me.ListSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveSettingsOnExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RestoreDefaultSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportAllExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.lstMain = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.pnlMain = New MireVia.NoScrollPanel
        Me.tsFilter = New System.Windows.Forms.ToolStrip
        Me.tsListActions = New System.Windows.Forms.ToolStrip
        Me.tsListActionsExtra = New System.Windows.Forms.ToolStrip
        Me.cmsColumnMenu.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.tsClientWhere.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmsColumnMenu
        '
        Me.cmsColumnMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArrangeBy, Me.mnuSortAssending, Me.mnuSortDescending, Me.mnuDisableSorting, Me.ToolStripSeparator2, Me.mnuGroupBy, Me.mnuRemoveGrouping, Me.ToolStripSeparator3, Me.mnuFieldChooser, Me.mnuRemoveColumn, Me.ToolStripSeparator4, Me.mnuAlignment, Me.mnuBestFit})
        Me.cmsColumnMenu.Name = "ContextMenuStrip1"
        Me.cmsColumnMenu.Size = New System.Drawing.Size(174, 242)
        '
        'mnuArrangeBy
        '
        Me.mnuArrangeBy.Name = "mnuArrangeBy"
        Me.mnuArrangeBy.Size = New System.Drawing.Size(173, 22)
        Me.mnuArrangeBy.Text = "Arrange By"
        Me.mnuArrangeBy.ToolTipText = "Change the ordering of a specific column."
        '
        'mnuSortAssending
        '
        Me.mnuSortAssending.Name = "mnuSortAssending"
        Me.mnuSortAssending.Size = New System.Drawing.Size(173, 22)
        Me.mnuSortAssending.Text = "Sort Ascending"
        Me.mnuSortAssending.ToolTipText = "Sort the selected column"
        '
        'mnuSortDescending
        '
        Me.mnuSortDescending.Name = "mnuSortDescending"
        Me.mnuSortDescending.Size = New System.Drawing.Size(173, 22)
        Me.mnuSortDescending.Text = "Sort Descending"
        Me.mnuSortDescending.ToolTipText = "Sort the selected column"
        '
        'mnuDisableSorting
        '
        Me.mnuDisableSorting.Name = "mnuDisableSorting"
        Me.mnuDisableSorting.Size = New System.Drawing.Size(173, 22)
        Me.mnuDisableSorting.Text = "Remove Sorting"
        Me.mnuDisableSorting.ToolTipText = "Remove all sorting from the list."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(170, 6)
        '
        'mnuGroupBy
        '
        Me.mnuGroupBy.Name = "mnuGroupBy"
        Me.mnuGroupBy.Size = New System.Drawing.Size(173, 22)
        Me.mnuGroupBy.Text = "Group by this Field"
        Me.mnuGroupBy.ToolTipText = "Group all records by this field, grouping takes precedence over sorting."
        '
        'mnuRemoveGrouping
        '
        Me.mnuRemoveGrouping.Name = "mnuRemoveGrouping"
        Me.mnuRemoveGrouping.Size = New System.Drawing.Size(173, 22)
        Me.mnuRemoveGrouping.Text = "Remove Grouping"
        Me.mnuRemoveGrouping.ToolTipText = "Remove the grouping from the list."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(170, 6)
        '
        'mnuFieldChooser
        '
        Me.mnuFieldChooser.Name = "mnuFieldChooser"
        Me.mnuFieldChooser.Size = New System.Drawing.Size(173, 22)
        Me.mnuFieldChooser.Text = "Field Chooser"
        Me.mnuFieldChooser.ToolTipText = "Choose to add new fields or remove existing ones."
        '
        'mnuRemoveColumn
        '
        Me.mnuRemoveColumn.Name = "mnuRemoveColumn"
        Me.mnuRemoveColumn.Size = New System.Drawing.Size(173, 22)
        Me.mnuRemoveColumn.Text = "Remove Column"
        Me.mnuRemoveColumn.ToolTipText = "Remove the selected column from the list."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(170, 6)
        '
        'mnuAlignment
        '
        Me.mnuAlignment.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAlignLeft, Me.mnuAlignCenter, Me.mnuAlignRight})
        Me.mnuAlignment.Name = "mnuAlignment"
        Me.mnuAlignment.Size = New System.Drawing.Size(173, 22)
        Me.mnuAlignment.Text = "Alignment"
        Me.mnuAlignment.ToolTipText = "Set the columns alignment"
        '
        'mnuAlignLeft
        '
        Me.mnuAlignLeft.Name = "mnuAlignLeft"
        Me.mnuAlignLeft.Size = New System.Drawing.Size(140, 22)
        Me.mnuAlignLeft.Text = "Align Left"
        '
        'mnuAlignCenter
        '
        Me.mnuAlignCenter.Name = "mnuAlignCenter"
        Me.mnuAlignCenter.Size = New System.Drawing.Size(140, 22)
        Me.mnuAlignCenter.Text = "Align Center"
        '
        'mnuAlignRight
        '
        Me.mnuAlignRight.Name = "mnuAlignRight"
        Me.mnuAlignRight.Size = New System.Drawing.Size(140, 22)
        Me.mnuAlignRight.Text = "Align Right"
        '
        'mnuBestFit
        '
        Me.mnuBestFit.Name = "mnuBestFit"
        Me.mnuBestFit.Size = New System.Drawing.Size(173, 22)
        Me.mnuBestFit.Text = "Best Fit"
        Me.mnuBestFit.ToolTipText = "Make the columns width wide enough to show the longest value."
        '
        'cmsListMenu
        '
        Me.cmsListMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.mnuRefreshColumn, Me.ToolStripSeparator6, Me.CopyTextToolStripMenuItem, Me.CopyRowToolStripMenuItem, Me.PrintSelectedListToolStripMenuItem, Me.ExportToExcelToolStripMenuItem, Me.MenuItem2, Me.mnuPerformSearch})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "-"
        '
        'mnuRefreshColumn
        '
        Me.mnuRefreshColumn.Index = 1
        Me.mnuRefreshColumn.Text = "Refresh"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Index = 2
        Me.ToolStripSeparator6.Text = "-"
        '
        'CopyTextToolStripMenuItem
        '
        Me.CopyTextToolStripMenuItem.Index = 3
        Me.CopyTextToolStripMenuItem.Text = "Copy Text"
        '
        'CopyRowToolStripMenuItem
        '
        Me.CopyRowToolStripMenuItem.Index = 4
        Me.CopyRowToolStripMenuItem.Text = "Copy Row"
        '
        'PrintSelectedListToolStripMenuItem
        '
        Me.PrintSelectedListToolStripMenuItem.Index = 5
        Me.PrintSelectedListToolStripMenuItem.Text = "Print List"
        '
        'ExportToExcelToolStripMenuItem
        '
        Me.ExportToExcelToolStripMenuItem.Index = 6
        Me.ExportToExcelToolStripMenuItem.Text = "Export to Excel"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 7
        Me.MenuItem2.Text = "-"
        '
        'mnuPerformSearch
        '
        Me.mnuPerformSearch.Index = 8
        Me.mnuPerformSearch.Text = "Search this Item"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripLabel3, Me.ToolStripSeparator5, Me.ToolStripSeparator1, Me.barProgress})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 406)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(742, 25)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.AutoSize = False
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel1.Text = "Page"
        Me.ToolStripLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.AutoSize = False
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(10, 22)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'barProgress
        '
        Me.barProgress.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.barProgress.AutoSize = False
        Me.barProgress.Name = "barProgress"
        Me.barProgress.Size = New System.Drawing.Size(75, 18)
        Me.barProgress.Step = 5
        Me.barProgress.Value = 50
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Interval = 30000
        '
        'bgwRefreshList
        '
        Me.bgwRefreshList.WorkerReportsProgress = True
        Me.bgwRefreshList.WorkerSupportsCancellation = True
        '
        'tsClientWhere
        '
        Me.tsClientWhere.CanOverflow = False
        Me.tsClientWhere.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsClientWhere.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsClientWhere.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnActions, Me.ToolStripSeparator8, Me.btnFilter, Me.ToolStripSeparator9, Me.tslTotals, Me.ToolStripSeparator7, Me.tslPageCount, Me.btnPageNext, Me.txtPageNumber, Me.btnPagePrevious, Me.lblPageCount, Me.ToolStripSeparator12, Me.txtPageSize, Me.txtSearch, Me.btnSearch, Me.ToolStripSeparator10, Me.btnResetFilter, Me.ToolStripLabel2, Me.ToolStripSeparator14, Me.tsbRefresh, Me.ToolStripSeparator11, Me.btnOptions})
        Me.tsClientWhere.Location = New System.Drawing.Point(0, 0)
        Me.tsClientWhere.MinimumSize = New System.Drawing.Size(595, 0)
        Me.tsClientWhere.Name = "tsClientWhere"
        Me.tsClientWhere.Padding = New System.Windows.Forms.Padding(0)
        Me.tsClientWhere.Size = New System.Drawing.Size(742, 25)
        Me.tsClientWhere.TabIndex = 11
        '
        'btnActions
        '
        Me.btnActions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnActions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRunScript, Me.mnuRunScriptOnAll, Me.mnuSendCommand, Me.mnuSendCommandToAll, Me.ToolStripSeparator13, Me.mnuCreateAnAlert, Me.mnuCreateATicket})
        Me.btnActions.Image = CType(resources.GetObject("btnActions.Image"), System.Drawing.Image)
        Me.btnActions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnActions.Name = "btnActions"
        Me.btnActions.Size = New System.Drawing.Size(63, 22)
        Me.btnActions.Text = "Actions"
        Me.btnActions.Visible = False
        '
        'mnuRunScript
        '
        Me.mnuRunScript.Name = "mnuRunScript"
        Me.mnuRunScript.Size = New System.Drawing.Size(204, 22)
        Me.mnuRunScript.Text = "Run a Script"
        '
        'mnuRunScriptOnAll
        '
        Me.mnuRunScriptOnAll.Name = "mnuRunScriptOnAll"
        Me.mnuRunScriptOnAll.Size = New System.Drawing.Size(204, 22)
        Me.mnuRunScriptOnAll.Text = "Run a Script on all"
        '
        'mnuSendCommand
        '
        Me.mnuSendCommand.Name = "mnuSendCommand"
        Me.mnuSendCommand.Size = New System.Drawing.Size(204, 22)
        Me.mnuSendCommand.Text = "Send a Command"
        '
        'mnuSendCommandToAll
        '
        Me.mnuSendCommandToAll.Name = "mnuSendCommandToAll"
        Me.mnuSendCommandToAll.Size = New System.Drawing.Size(204, 22)
        Me.mnuSendCommandToAll.Text = "Send a Command to all"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(201, 6)
        '
        'mnuCreateAnAlert
        '
        Me.mnuCreateAnAlert.Name = "mnuCreateAnAlert"
        Me.mnuCreateAnAlert.Size = New System.Drawing.Size(204, 22)
        Me.mnuCreateAnAlert.Text = "Create an Alert"
        '
        'mnuCreateATicket
        '
        Me.mnuCreateATicket.Name = "mnuCreateATicket"
        Me.mnuCreateATicket.Size = New System.Drawing.Size(204, 22)
        Me.mnuCreateATicket.Text = "Create a Ticket"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator8.Visible = False
        '
        'btnFilter
        '
        Me.btnFilter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GgToolStripMenuItem, Me.LocationsToolStripMenuItem, Me.SubjectToolStripMenuItem})
        Me.btnFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(69, 22)
        Me.btnFilter.Text = "No Filter"
        Me.btnFilter.ToolTipText = "Click to set Filters to limit your results. "
        '
        'GgToolStripMenuItem
        '
        Me.GgToolStripMenuItem.Checked = True
        Me.GgToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GgToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox1})
        Me.GgToolStripMenuItem.Name = "GgToolStripMenuItem"
        Me.GgToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.GgToolStripMenuItem.Text = "Clients"
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(121, 23)
        '
        'LocationsToolStripMenuItem
        '
        Me.LocationsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox2})
        Me.LocationsToolStripMenuItem.Name = "LocationsToolStripMenuItem"
        Me.LocationsToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.LocationsToolStripMenuItem.Text = "Locations"
        '
        'ToolStripComboBox2
        '
        Me.ToolStripComboBox2.Name = "ToolStripComboBox2"
        Me.ToolStripComboBox2.Size = New System.Drawing.Size(121, 23)
        '
        'SubjectToolStripMenuItem
        '
        Me.SubjectToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox4})
        Me.SubjectToolStripMenuItem.Name = "SubjectToolStripMenuItem"
        Me.SubjectToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.SubjectToolStripMenuItem.Text = "Subject"
        '
        'ToolStripTextBox4
        '
        Me.ToolStripTextBox4.Name = "ToolStripTextBox4"
        Me.ToolStripTextBox4.Size = New System.Drawing.Size(100, 23)
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'tslTotals
        '
        Me.tslTotals.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tslTotals.Name = "tslTotals"
        Me.tslTotals.Size = New System.Drawing.Size(46, 22)
        Me.tslTotals.Text = "Total: 0"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'tslPageCount
        '
        Me.tslPageCount.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tslPageCount.AutoSize = False
        Me.tslPageCount.Name = "tslPageCount"
        Me.tslPageCount.Size = New System.Drawing.Size(50, 22)
        Me.tslPageCount.Text = "of 1"
        Me.tslPageCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tslPageCount.ToolTipText = "Total Number of pages found."
        '
        'btnPageNext
        '
        Me.btnPageNext.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnPageNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPageNext.Image = CType(resources.GetObject("btnPageNext.Image"), System.Drawing.Image)
        Me.btnPageNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPageNext.Name = "btnPageNext"
        Me.btnPageNext.Size = New System.Drawing.Size(23, 22)
        Me.btnPageNext.Text = "ToolStripButton3"
        Me.btnPageNext.ToolTipText = "Click to move to the next page."
        '
        'txtPageNumber
        '
        Me.txtPageNumber.AcceptsReturn = True
        Me.txtPageNumber.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txtPageNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPageNumber.Name = "txtPageNumber"
        Me.txtPageNumber.Size = New System.Drawing.Size(20, 25)
        Me.txtPageNumber.Text = "1"
        Me.txtPageNumber.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPageNumber.ToolTipText = "The current page number, enter a number and press enter to jump to a specific pa" & _
            "ge."
        '
        'btnPagePrevious
        '
        Me.btnPagePrevious.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnPagePrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPagePrevious.Image = CType(resources.GetObject("btnPagePrevious.Image"), System.Drawing.Image)
        Me.btnPagePrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPagePrevious.Name = "btnPagePrevious"
        Me.btnPagePrevious.Size = New System.Drawing.Size(23, 22)
        Me.btnPagePrevious.Text = "ToolStripButton2"
        Me.btnPagePrevious.ToolTipText = "Click to move to the previous page"
        '
        'lblPageCount
        '
        Me.lblPageCount.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lblPageCount.Name = "lblPageCount"
        Me.lblPageCount.Size = New System.Drawing.Size(46, 22)
        Me.lblPageCount.Text = "Page #"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'txtPageSize
        '
        Me.txtPageSize.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txtPageSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPageSize.Name = "txtPageSize"
        Me.txtPageSize.Size = New System.Drawing.Size(25, 25)
        Me.txtPageSize.Text = "30"
        Me.txtPageSize.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSearch
        '
        Me.txtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(100, 25)
        Me.txtSearch.ToolTipText = "Enter your Search term and press enter, use * or % for wildcards."
        '
        'btnSearch
        '
        Me.btnSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WildCardSearchToolStripMenuItem, Me.SearchVisibleColumnsToolStripMenuItem, Me.ClearSearchToolStripMenuItem})
        Me.btnSearch.Image = CType(resources.GetObject("btnSearch.Image"), System.Drawing.Image)
        Me.btnSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(78, 22)
        Me.btnSearch.Text = "Search"
        Me.btnSearch.ToolTipText = "Use the drop down menu for more search options."
        '
        'WildCardSearchToolStripMenuItem
        '
        Me.WildCardSearchToolStripMenuItem.Name = "WildCardSearchToolStripMenuItem"
        Me.WildCardSearchToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.WildCardSearchToolStripMenuItem.Text = "Wild Card Search  *...*"
        Me.WildCardSearchToolStripMenuItem.ToolTipText = "Automatically puts the * on the front and end of your search."
        '
        'SearchVisibleColumnsToolStripMenuItem
        '
        Me.SearchVisibleColumnsToolStripMenuItem.Name = "SearchVisibleColumnsToolStripMenuItem"
        Me.SearchVisibleColumnsToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.SearchVisibleColumnsToolStripMenuItem.Text = "Search All Available Columns"
        Me.SearchVisibleColumnsToolStripMenuItem.ToolTipText = "Search all the columns including the ones that are not shown to the user."
        '
        'ClearSearchToolStripMenuItem
        '
        Me.ClearSearchToolStripMenuItem.Name = "ClearSearchToolStripMenuItem"
        Me.ClearSearchToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.ClearSearchToolStripMenuItem.Text = "Clear Search When Finished"
        Me.ClearSearchToolStripMenuItem.ToolTipText = "Clears the search text after searching."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'btnResetFilter
        '
        Me.btnResetFilter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnResetFilter.Image = CType(resources.GetObject("btnResetFilter.Image"), System.Drawing.Image)
        Me.btnResetFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnResetFilter.Name = "btnResetFilter"
        Me.btnResetFilter.Size = New System.Drawing.Size(41, 22)
        Me.btnResetFilter.Text = "Clear"
        Me.btnResetFilter.ToolTipText = "Clear" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to reset the search criteria."
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(62, 22)
        Me.ToolStripLabel2.Text = "Page Size"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'tsbRefresh
        '
        Me.tsbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRefresh.Image = CType(resources.GetObject("tsbRefresh.Image"), System.Drawing.Image)
        Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Size = New System.Drawing.Size(23, 22)
        Me.tsbRefresh.Text = "RefreshButton"
        Me.tsbRefresh.ToolTipText = "Refresh List"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'btnOptions
        '
        Me.btnOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAutoRefresh, Me.ListSettingsToolStripMenuItem, Me.mnuExportAllExcel})
        Me.btnOptions.Image = CType(resources.GetObject("btnOptions.Image"), System.Drawing.Image)
        Me.btnOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(79, 22)
        Me.btnOptions.Text = "Options"
        Me.btnOptions.ToolTipText = "Select an option to control the way the list functions."
        '
        'mnuAutoRefresh
        '
        Me.mnuAutoRefresh.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEnableAutoRefresh, Me.cbxRefreshTime})
        Me.mnuAutoRefresh.Name = "mnuAutoRefresh"
        Me.mnuAutoRefresh.Size = New System.Drawing.Size(169, 22)
        Me.mnuAutoRefresh.Text = "Auto Refresh"
        '
        'mnuEnableAutoRefresh
        '
        Me.mnuEnableAutoRefresh.Name = "mnuEnableAutoRefresh"
        Me.mnuEnableAutoRefresh.Size = New System.Drawing.Size(186, 22)
        Me.mnuEnableAutoRefresh.Text = "Enable Auto Refresh"
        Me.mnuEnableAutoRefresh.ToolTipText = "Turns on the Auto Refresh"
        '
        'cbxRefreshTime
        '
        Me.cbxRefreshTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxRefreshTime.Items.AddRange(New Object() {"30 Seconds", "60 Seconds", "90 Seconds", "2 Minutes", "5 Minutes", "10 Minutes"})
        Me.cbxRefreshTime.Name = "cbxRefreshTime"
        Me.cbxRefreshTime.Size = New System.Drawing.Size(121, 23)
        Me.cbxRefreshTime.ToolTipText = "Number in seconds to wait before refreshing the screen."
        '
        'ListSettingsToolStripMenuItem
        '
        Me.ListSettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveSettingsOnExitToolStripMenuItem, Me.RestoreDefaultSettingsToolStripMenuItem})
        Me.ListSettingsToolStripMenuItem.Name = "ListSettingsToolStripMenuItem"
        Me.ListSettingsToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ListSettingsToolStripMenuItem.Text = "List Settings"
        '
        'SaveSettingsOnExitToolStripMenuItem
        '
        Me.SaveSettingsOnExitToolStripMenuItem.Checked = True
        Me.SaveSettingsOnExitToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SaveSettingsOnExitToolStripMenuItem.Name = "SaveSettingsOnExitToolStripMenuItem"
        Me.SaveSettingsOnExitToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.SaveSettingsOnExitToolStripMenuItem.Text = "Save Custom Settings on Close"
        Me.SaveSettingsOnExitToolStripMenuItem.ToolTipText = "This will save all settings you have chosen, filters, column order/size and sorti" & _
            "ng on exit to be used when you reopen.."
        '
        'RestoreDefaultSettingsToolStripMenuItem
        '
        Me.RestoreDefaultSettingsToolStripMenuItem.Name = "RestoreDefaultSettingsToolStripMenuItem"
        Me.RestoreDefaultSettingsToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.RestoreDefaultSettingsToolStripMenuItem.Text = "Clear Custom Settings on Close"
        Me.RestoreDefaultSettingsToolStripMenuItem.ToolTipText = "Select This to clear the saved settings when you close the list."
        '
        'mnuExportAllExcel
        '
        Me.mnuExportAllExcel.Name = "mnuExportAllExcel"
        Me.mnuExportAllExcel.Size = New System.Drawing.Size(169, 22)
        Me.mnuExportAllExcel.Text = "Export all to Excel"
        Me.mnuExportAllExcel.ToolTipText = "Export the entire list, all pages, to Excel"
        '
        'lstMain
        '
        Me.lstMain.AllowColumnReorder = True
        Me.lstMain.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstMain.ContextMenuStrip = Me.cmsColumnMenu
        Me.lstMain.FullRowSelect = True
        Me.lstMain.GridLines = True
        Me.lstMain.HideSelection = False
        Me.lstMain.LabelWrap = False
        Me.lstMain.Location = New System.Drawing.Point(0, 27)
        Me.lstMain.Name = "lstMain"
        Me.lstMain.Scrollable = False
        Me.lstMain.ShowGroups = False
        Me.lstMain.ShowItemToolTips = True
        Me.lstMain.Size = New System.Drawing.Size(739, 377)
        Me.lstMain.TabIndex = 0
        Me.lstMain.UseCompatibleStateImageBehavior = False
        Me.lstMain.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        '
        'pnlMain
        '
        Me.pnlMain.AutoScroll = True
        Me.pnlMain.Controls.Add(Me.tsFilter)
        Me.pnlMain.Controls.Add(Me.lstMain)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 25)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(742, 406)
        Me.pnlMain.TabIndex = 13
        '
        'tsFilter
        '
        Me.tsFilter.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsFilter.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsFilter.Location = New System.Drawing.Point(0, 0)
        Me.tsFilter.Name = "tsFilter"
        Me.tsFilter.Size = New System.Drawing.Size(742, 25)
        Me.tsFilter.TabIndex = 13
        '
        'tsListActions
        '
        Me.tsListActions.Enabled = False
        Me.tsListActions.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsListActions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsListActions.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.tsListActions.Location = New System.Drawing.Point(0, 25)
        Me.tsListActions.Name = "tsListActions"
        Me.tsListActions.Size = New System.Drawing.Size(742, 0)
        Me.tsListActions.TabIndex = 14
        Me.tsListActions.Text = "ToolStrip2"
        '
        'tsListActionsExtra
        '
        Me.tsListActionsExtra.Enabled = False
        Me.tsListActionsExtra.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsListActionsExtra.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsListActionsExtra.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.tsListActionsExtra.Location = New System.Drawing.Point(0, 25)
        Me.tsListActionsExtra.Name = "tsListActionsExtra"
        Me.tsListActionsExtra.Size = New System.Drawing.Size(742, 0)
        Me.tsListActionsExtra.TabIndex = 15
        Me.tsListActionsExtra.Text = "ToolStrip2"
        '
        'LabListView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.tsListActionsExtra)
        Me.Controls.Add(Me.tsListActions)
        Me.Controls.Add(Me.tsClientWhere)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "LabListView"
        Me.Size = New System.Drawing.Size(742, 431)
        Me.cmsColumnMenu.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.tsClientWhere.ResumeLayout(False)
        Me.tsClientWhere.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
