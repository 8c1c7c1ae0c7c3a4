Partial Class frmDataMine
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataSourceColumnBinder1 As XPTable.Models.DataSourceColumnBinder = New XPTable.Models.DataSourceColumnBinder
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataMine))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Keyword = New System.Windows.Forms.TabPage
        Me.Label31 = New System.Windows.Forms.Label
        Me.txtPageSize = New System.Windows.Forms.TextBox
        Me.cboCategory = New System.Windows.Forms.ComboBox
        Me.cmdGlobalSearch = New System.Windows.Forms.Button
        Me.txtKeyword = New System.Windows.Forms.TextBox
        Me.TabAdvancedSearch = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.lblReport = New System.Windows.Forms.Label
        Me.SavedSearchesComboBox = New System.Windows.Forms.ComboBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnExportSearch = New System.Windows.Forms.Button
        Me.btnDel = New System.Windows.Forms.Button
        Me.cmdSQL = New System.Windows.Forms.Button
        Me.btnGroupFilter = New System.Windows.Forms.Button
        Me.currentFilterLabel = New System.Windows.Forms.Label
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.Label33 = New System.Windows.Forms.Label
        Me.TypeOfSearchComboBox = New System.Windows.Forms.ComboBox
        Me.btnHardSearch = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.lblResults = New System.Windows.Forms.Label
        Me.table = New XPTable.Models.Table
        Me.ColumnModel1 = New XPTable.Models.ColumnModel
        Me.SearchFieldsTableContextMenu = New System.Windows.Forms.ContextMenu
        Me.DeleteSelectedRowsMenuItem = New System.Windows.Forms.MenuItem
        Me.AddRowToSearchTableMenuItem = New System.Windows.Forms.MenuItem
        Me.TableModel1 = New XPTable.Models.TableModel
        Me.TabTickets = New System.Windows.Forms.TabPage
        Me.Button2 = New System.Windows.Forms.Button
        Me.chkReading = New System.Windows.Forms.CheckBox
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.Panel45 = New System.Windows.Forms.Panel
        Me.Panel44 = New System.Windows.Forms.Panel
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.cbxRequestor = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.chkLimit = New System.Windows.Forms.CheckBox
        Me.Panel23 = New System.Windows.Forms.Panel
        Me.Panel24 = New System.Windows.Forms.Panel
        Me.cbxComputer = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.cbxClient = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.Panel21 = New System.Windows.Forms.Panel
        Me.cbxStatus = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel22 = New System.Windows.Forms.Panel
        Me.cbxOwner = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Panel20 = New System.Windows.Forms.Panel
        Me.cbxSubject = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Panel25 = New System.Windows.Forms.Panel
        Me.txtData = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Panel36 = New System.Windows.Forms.Panel
        Me.dtTo = New System.Windows.Forms.DateTimePicker
        Me.Label26 = New System.Windows.Forms.Label
        Me.dtFrom = New System.Windows.Forms.DateTimePicker
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkDateLimit = New System.Windows.Forms.CheckBox
        Me.txtTicketID = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.btnTikSearch = New System.Windows.Forms.Button
        Me.tabDrives = New System.Windows.Forms.TabPage
        Me.Panel32 = New System.Windows.Forms.Panel
        Me.Panel28 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnDriveSearch = New System.Windows.Forms.Button
        Me.Panel34 = New System.Windows.Forms.Panel
        Me.cbxFree = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Panel29 = New System.Windows.Forms.Panel
        Me.cbxMFT = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel35 = New System.Windows.Forms.Panel
        Me.cbxSize = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Panel27 = New System.Windows.Forms.Panel
        Me.cbxFrag = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Panel31 = New System.Windows.Forms.Panel
        Me.cbxModel = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.tabClients = New System.Windows.Forms.TabPage
        Me.Panel42 = New System.Windows.Forms.Panel
        Me.chkInHouse = New System.Windows.Forms.CheckBox
        Me.pnlSupportMins = New System.Windows.Forms.Panel
        Me.txtSupportmin = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Panel46 = New System.Windows.Forms.Panel
        Me.txtFax = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Panel47 = New System.Windows.Forms.Panel
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Panel33 = New System.Windows.Forms.Panel
        Me.Panel41 = New System.Windows.Forms.Panel
        Me.txtZip = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Panel40 = New System.Windows.Forms.Panel
        Me.txtState = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Panel39 = New System.Windows.Forms.Panel
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Panel37 = New System.Windows.Forms.Panel
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Panel38 = New System.Windows.Forms.Panel
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.cbxWhat = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnClientSearch = New System.Windows.Forms.Button
        Me.tabInfo = New System.Windows.Forms.TabPage
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.cbxISubCat = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cbxICat = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.cbxIClient = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.cbxIAuthor = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.btnISearch = New System.Windows.Forms.Button
        Me.chkILimit = New System.Windows.Forms.CheckBox
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.chkIDateLimit = New System.Windows.Forms.CheckBox
        Me.dtpITo = New System.Windows.Forms.DateTimePicker
        Me.Label34 = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.dtpIFrom = New System.Windows.Forms.DateTimePicker
        Me.Label35 = New System.Windows.Forms.Label
        Me.Panel50 = New System.Windows.Forms.Panel
        Me.txtITicketID = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Panel51 = New System.Windows.Forms.Panel
        Me.txtIKeyword = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.lvMain = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.mnuTickets = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuGroups = New System.Windows.Forms.ContextMenu
        Me.mnuKeyword = New System.Windows.Forms.ContextMenu
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.pnlReading = New System.Windows.Forms.Panel
        Me.wbReading = New System.Windows.Forms.WebBrowser
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.mnuGroupFilter = New System.Windows.Forms.ContextMenu
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.resultsLabListView = New MireVia.LabListView
        Me.TabControl1.SuspendLayout()
        Me.Keyword.SuspendLayout()
        Me.TabAdvancedSearch.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.table, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabTickets.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.tabDrives.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.tabClients.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.pnlSupportMins.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.Panel47.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.tabInfo.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel50.SuspendLayout()
        Me.Panel51.SuspendLayout()
        Me.pnlReading.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Keyword)
        Me.TabControl1.Controls.Add(Me.TabAdvancedSearch)
        Me.TabControl1.Controls.Add(Me.TabTickets)
        Me.TabControl1.Controls.Add(Me.tabDrives)
        Me.TabControl1.Controls.Add(Me.tabClients)
        Me.TabControl1.Controls.Add(Me.tabInfo)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1077, 181)
        Me.TabControl1.TabIndex = 1
        '
        'Keyword
        '
        Me.Keyword.Controls.Add(Me.Label31)
        Me.Keyword.Controls.Add(Me.txtPageSize)
        Me.Keyword.Controls.Add(Me.cboCategory)
        Me.Keyword.Controls.Add(Me.cmdGlobalSearch)
        Me.Keyword.Controls.Add(Me.txtKeyword)
        Me.Keyword.Location = New System.Drawing.Point(4, 22)
        Me.Keyword.Name = "Keyword"
        Me.Keyword.Size = New System.Drawing.Size(1069, 155)
        Me.Keyword.TabIndex = 4
        Me.Keyword.Text = "Keyword"
        Me.Keyword.ToolTipText = "Search a Keyword through all areas of Evvalin"
        Me.Keyword.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(437, 19)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(57, 13)
        Me.Label31.TabIndex = 4
        Me.Label31.Text = "Page Size:"
        '
        'txtPageSize
        '
        Me.txtPageSize.Location = New System.Drawing.Point(501, 17)
        Me.txtPageSize.Name = "txtPageSize"
        Me.txtPageSize.Size = New System.Drawing.Size(40, 21)
        Me.txtPageSize.TabIndex = 3
        Me.txtPageSize.Text = "10"
        '
        'cboCategory
        '
        Me.cboCategory.Items.AddRange(New Object() {"Computers Fast", "ALL", "Clients", "Locations", "Computers", "Contacts", "Tickets", "Product Keys", "Passwords", "Network Devices"})
        Me.cboCategory.Location = New System.Drawing.Point(224, 16)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(112, 21)
        Me.cboCategory.TabIndex = 1
        Me.cboCategory.Text = "Computers Fast"
        '
        'cmdGlobalSearch
        '
        Me.cmdGlobalSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdGlobalSearch.Location = New System.Drawing.Point(344, 16)
        Me.cmdGlobalSearch.Name = "cmdGlobalSearch"
        Me.cmdGlobalSearch.Size = New System.Drawing.Size(75, 19)
        Me.cmdGlobalSearch.TabIndex = 2
        Me.cmdGlobalSearch.Text = "Search"
        '
        'txtKeyword
        '
        Me.txtKeyword.Location = New System.Drawing.Point(8, 16)
        Me.txtKeyword.Name = "txtKeyword"
        Me.txtKeyword.Size = New System.Drawing.Size(200, 21)
        Me.txtKeyword.TabIndex = 0
        Me.txtKeyword.Text = "Keyword Goes Here!"
        '
        'TabAdvancedSearch
        '
        Me.TabAdvancedSearch.Controls.Add(Me.TableLayoutPanel1)
        Me.TabAdvancedSearch.Location = New System.Drawing.Point(4, 22)
        Me.TabAdvancedSearch.Name = "TabAdvancedSearch"
        Me.TabAdvancedSearch.Size = New System.Drawing.Size(1069, 155)
        Me.TabAdvancedSearch.TabIndex = 0
        Me.TabAdvancedSearch.Text = "Advanced"
        Me.TabAdvancedSearch.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.table, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1069, 155)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'FlowLayoutPanel2
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel2, 2)
        Me.FlowLayoutPanel2.Controls.Add(Me.lblReport)
        Me.FlowLayoutPanel2.Controls.Add(Me.SavedSearchesComboBox)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnSave)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnExportSearch)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnDel)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmdSQL)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnGroupFilter)
        Me.FlowLayoutPanel2.Controls.Add(Me.currentFilterLabel)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(0, 127)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(1069, 28)
        Me.FlowLayoutPanel2.TabIndex = 20
        '
        'lblReport
        '
        Me.lblReport.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblReport.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblReport.Location = New System.Drawing.Point(3, 3)
        Me.lblReport.Margin = New System.Windows.Forms.Padding(3)
        Me.lblReport.Name = "lblReport"
        Me.lblReport.Size = New System.Drawing.Size(141, 23)
        Me.lblReport.TabIndex = 2
        Me.lblReport.Text = "Right Click to Run Report"
        Me.lblReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SavedSearchesComboBox
        '
        Me.SavedSearchesComboBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SavedSearchesComboBox.DropDownWidth = 500
        Me.SavedSearchesComboBox.Location = New System.Drawing.Point(150, 4)
        Me.SavedSearchesComboBox.Margin = New System.Windows.Forms.Padding(3, 3, 3, 4)
        Me.SavedSearchesComboBox.Name = "SavedSearchesComboBox"
        Me.SavedSearchesComboBox.Size = New System.Drawing.Size(362, 21)
        Me.SavedSearchesComboBox.TabIndex = 4
        Me.SavedSearchesComboBox.Text = "SavedSearchesComboBox"
        '
        'btnSave
        '
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(518, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(73, 23)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Save"
        '
        'btnExportSearch
        '
        Me.btnExportSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnExportSearch.Location = New System.Drawing.Point(597, 3)
        Me.btnExportSearch.Name = "btnExportSearch"
        Me.btnExportSearch.Size = New System.Drawing.Size(73, 23)
        Me.btnExportSearch.TabIndex = 6
        Me.btnExportSearch.Text = "Export"
        '
        'btnDel
        '
        Me.btnDel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDel.Location = New System.Drawing.Point(676, 3)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(73, 23)
        Me.btnDel.TabIndex = 7
        Me.btnDel.Text = "Delete"
        '
        'cmdSQL
        '
        Me.cmdSQL.Location = New System.Drawing.Point(755, 3)
        Me.cmdSQL.Name = "cmdSQL"
        Me.cmdSQL.Size = New System.Drawing.Size(73, 23)
        Me.cmdSQL.TabIndex = 8
        Me.cmdSQL.Text = "Show SQL"
        Me.cmdSQL.UseVisualStyleBackColor = True
        '
        'btnGroupFilter
        '
        Me.btnGroupFilter.BackColor = System.Drawing.SystemColors.Control
        Me.btnGroupFilter.Location = New System.Drawing.Point(834, 3)
        Me.btnGroupFilter.Name = "btnGroupFilter"
        Me.btnGroupFilter.Size = New System.Drawing.Size(73, 23)
        Me.btnGroupFilter.TabIndex = 9
        Me.btnGroupFilter.Text = "Group Filter"
        Me.btnGroupFilter.UseVisualStyleBackColor = True
        '
        'currentFilterLabel
        '
        Me.currentFilterLabel.AutoSize = True
        Me.currentFilterLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.currentFilterLabel.Location = New System.Drawing.Point(913, 0)
        Me.currentFilterLabel.Name = "currentFilterLabel"
        Me.currentFilterLabel.Size = New System.Drawing.Size(100, 29)
        Me.currentFilterLabel.TabIndex = 10
        Me.currentFilterLabel.Text = "(No Filter In Effect)"
        Me.currentFilterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlowLayoutPanel1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 2)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label33)
        Me.FlowLayoutPanel1.Controls.Add(Me.TypeOfSearchComboBox)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnHardSearch)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnClear)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblResults)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1069, 28)
        Me.FlowLayoutPanel1.TabIndex = 20
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label33.Location = New System.Drawing.Point(3, 3)
        Me.Label33.Margin = New System.Windows.Forms.Padding(3)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(63, 23)
        Me.Label33.TabIndex = 4
        Me.Label33.Text = "Search For:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TypeOfSearchComboBox
        '
        Me.TypeOfSearchComboBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TypeOfSearchComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeOfSearchComboBox.Items.AddRange(New Object() {"Computers", "Network Devices", "Contacts", "Mobile Devices"})
        Me.TypeOfSearchComboBox.Location = New System.Drawing.Point(72, 4)
        Me.TypeOfSearchComboBox.Margin = New System.Windows.Forms.Padding(3, 3, 3, 4)
        Me.TypeOfSearchComboBox.Name = "TypeOfSearchComboBox"
        Me.TypeOfSearchComboBox.Size = New System.Drawing.Size(162, 21)
        Me.TypeOfSearchComboBox.TabIndex = 1
        '
        'btnHardSearch
        '
        Me.btnHardSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHardSearch.Location = New System.Drawing.Point(240, 3)
        Me.btnHardSearch.Name = "btnHardSearch"
        Me.btnHardSearch.Size = New System.Drawing.Size(73, 23)
        Me.btnHardSearch.TabIndex = 2
        Me.btnHardSearch.Text = "Search"
        '
        'btnClear
        '
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClear.Location = New System.Drawing.Point(319, 3)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(73, 23)
        Me.btnClear.TabIndex = 3
        Me.btnClear.Text = "Clear"
        '
        'lblResults
        '
        Me.lblResults.AutoSize = True
        Me.lblResults.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblResults.Location = New System.Drawing.Point(398, 3)
        Me.lblResults.Margin = New System.Windows.Forms.Padding(3)
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(79, 23)
        Me.lblResults.TabIndex = 7
        Me.lblResults.Text = "Search Totals: "
        Me.lblResults.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblResults.Visible = False
        '
        'table
        '
        Me.table.ColumnModel = Me.ColumnModel1
        Me.TableLayoutPanel1.SetColumnSpan(Me.table, 2)
        Me.table.ContextMenu = Me.SearchFieldsTableContextMenu
        Me.table.DataMember = Nothing
        Me.table.DataSourceColumnBinder = DataSourceColumnBinder1
        Me.table.Dock = System.Windows.Forms.DockStyle.Fill
        Me.table.EnableWordWrap = True
        Me.table.FullRowSelect = True
        Me.table.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.table.Location = New System.Drawing.Point(3, 31)
        Me.table.MultiSelect = True
        Me.table.Name = "table"
        Me.table.Size = New System.Drawing.Size(1063, 93)
        Me.table.TabIndex = 3
        Me.table.TableModel = Me.TableModel1
        Me.table.Text = "6"
        '
        'SearchFieldsTableContextMenu
        '
        Me.SearchFieldsTableContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.DeleteSelectedRowsMenuItem, Me.AddRowToSearchTableMenuItem})
        '
        'DeleteSelectedRowsMenuItem
        '
        Me.DeleteSelectedRowsMenuItem.Index = 0
        Me.DeleteSelectedRowsMenuItem.Text = "Remove Row"
        '
        'AddRowToSearchTableMenuItem
        '
        Me.AddRowToSearchTableMenuItem.Index = 1
        Me.AddRowToSearchTableMenuItem.Text = "Add a Row"
        '
        'TabTickets
        '
        Me.TabTickets.Controls.Add(Me.Button2)
        Me.TabTickets.Controls.Add(Me.chkReading)
        Me.TabTickets.Controls.Add(Me.Panel16)
        Me.TabTickets.Controls.Add(Me.btnTikSearch)
        Me.TabTickets.Location = New System.Drawing.Point(4, 22)
        Me.TabTickets.Name = "TabTickets"
        Me.TabTickets.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.TabTickets.Size = New System.Drawing.Size(1069, 155)
        Me.TabTickets.TabIndex = 1
        Me.TabTickets.Text = "Tickets"
        Me.TabTickets.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Location = New System.Drawing.Point(141, 128)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(63, 19)
        Me.Button2.TabIndex = 21
        Me.Button2.Text = "Clear"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'chkReading
        '
        Me.chkReading.Location = New System.Drawing.Point(8, 128)
        Me.chkReading.Name = "chkReading"
        Me.chkReading.Size = New System.Drawing.Size(105, 21)
        Me.chkReading.TabIndex = 1
        Me.chkReading.Text = "Reading View"
        Me.chkReading.UseVisualStyleBackColor = True
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.Panel45)
        Me.Panel16.Controls.Add(Me.Panel20)
        Me.Panel16.Controls.Add(Me.Panel25)
        Me.Panel16.Controls.Add(Me.Panel36)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 5)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1069, 117)
        Me.Panel16.TabIndex = 2
        '
        'Panel45
        '
        Me.Panel45.Controls.Add(Me.Panel44)
        Me.Panel45.Controls.Add(Me.Panel23)
        Me.Panel45.Controls.Add(Me.Panel17)
        Me.Panel45.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel45.Location = New System.Drawing.Point(0, 69)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(1069, 46)
        Me.Panel45.TabIndex = 0
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.Panel18)
        Me.Panel44.Controls.Add(Me.chkLimit)
        Me.Panel44.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel44.Location = New System.Drawing.Point(613, 0)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(456, 46)
        Me.Panel44.TabIndex = 2
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.cbxRequestor)
        Me.Panel18.Controls.Add(Me.Label10)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(456, 21)
        Me.Panel18.TabIndex = 0
        '
        'cbxRequestor
        '
        Me.cbxRequestor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxRequestor.Location = New System.Drawing.Point(69, 0)
        Me.cbxRequestor.Name = "cbxRequestor"
        Me.cbxRequestor.Size = New System.Drawing.Size(387, 21)
        Me.cbxRequestor.TabIndex = 0
        Me.cbxRequestor.Tag = "Computers.OS"
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 21)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Requestor:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkLimit
        '
        Me.chkLimit.Checked = True
        Me.chkLimit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLimit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLimit.Location = New System.Drawing.Point(100, 21)
        Me.chkLimit.Name = "chkLimit"
        Me.chkLimit.Size = New System.Drawing.Size(128, 24)
        Me.chkLimit.TabIndex = 0
        Me.chkLimit.Text = "Limit to 250 results"
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.Panel24)
        Me.Panel23.Controls.Add(Me.Panel19)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel23.Location = New System.Drawing.Point(285, 0)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Panel23.Size = New System.Drawing.Size(328, 46)
        Me.Panel23.TabIndex = 1
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.cbxComputer)
        Me.Panel24.Controls.Add(Me.Label15)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(5, 21)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(323, 21)
        Me.Panel24.TabIndex = 2
        '
        'cbxComputer
        '
        Me.cbxComputer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxComputer.Location = New System.Drawing.Point(74, 0)
        Me.cbxComputer.Name = "cbxComputer"
        Me.cbxComputer.Size = New System.Drawing.Size(249, 21)
        Me.cbxComputer.TabIndex = 0
        Me.cbxComputer.Tag = "Computers.TotalMemory"
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(74, 21)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Computer:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.cbxClient)
        Me.Panel19.Controls.Add(Me.Label11)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(5, 0)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(323, 21)
        Me.Panel19.TabIndex = 1
        '
        'cbxClient
        '
        Me.cbxClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxClient.Items.AddRange(New Object() {"64", "128", "256", "512", "1024", "2048"})
        Me.cbxClient.Location = New System.Drawing.Point(74, 0)
        Me.cbxClient.Name = "cbxClient"
        Me.cbxClient.Size = New System.Drawing.Size(249, 21)
        Me.cbxClient.TabIndex = 0
        Me.cbxClient.Tag = "Computers.TotalMemory"
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(74, 21)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Client:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.Panel21)
        Me.Panel17.Controls.Add(Me.Panel22)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel17.Location = New System.Drawing.Point(0, 0)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(285, 46)
        Me.Panel17.TabIndex = 0
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.cbxStatus)
        Me.Panel21.Controls.Add(Me.Label13)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 21)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(285, 21)
        Me.Panel21.TabIndex = 1
        '
        'cbxStatus
        '
        Me.cbxStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxStatus.Location = New System.Drawing.Point(100, 0)
        Me.cbxStatus.Name = "cbxStatus"
        Me.cbxStatus.Size = New System.Drawing.Size(185, 21)
        Me.cbxStatus.TabIndex = 0
        Me.cbxStatus.Tag = "v_processors.Bits"
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 21)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Status:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.cbxOwner)
        Me.Panel22.Controls.Add(Me.Label14)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 0)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(285, 21)
        Me.Panel22.TabIndex = 0
        '
        'cbxOwner
        '
        Me.cbxOwner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxOwner.Location = New System.Drawing.Point(100, 0)
        Me.cbxOwner.Name = "cbxOwner"
        Me.cbxOwner.Size = New System.Drawing.Size(185, 21)
        Me.cbxOwner.TabIndex = 0
        Me.cbxOwner.Tag = "v_processors.clockspeed"
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 21)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Owner:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.cbxSubject)
        Me.Panel20.Controls.Add(Me.Label12)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 48)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1069, 21)
        Me.Panel20.TabIndex = 2
        '
        'cbxSubject
        '
        Me.cbxSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSubject.Location = New System.Drawing.Point(100, 0)
        Me.cbxSubject.Name = "cbxSubject"
        Me.cbxSubject.Size = New System.Drawing.Size(969, 21)
        Me.cbxSubject.TabIndex = 0
        Me.cbxSubject.Tag = "v_processors.Manufacturer"
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 21)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Subject"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.txtData)
        Me.Panel25.Controls.Add(Me.Label16)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 24)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(1069, 24)
        Me.Panel25.TabIndex = 1
        '
        'txtData
        '
        Me.txtData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtData.Location = New System.Drawing.Point(100, 0)
        Me.txtData.Name = "txtData"
        Me.txtData.Size = New System.Drawing.Size(969, 21)
        Me.txtData.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 24)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Ticket Body:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.dtTo)
        Me.Panel36.Controls.Add(Me.Label26)
        Me.Panel36.Controls.Add(Me.dtFrom)
        Me.Panel36.Controls.Add(Me.Label27)
        Me.Panel36.Controls.Add(Me.Label7)
        Me.Panel36.Controls.Add(Me.chkDateLimit)
        Me.Panel36.Controls.Add(Me.txtTicketID)
        Me.Panel36.Controls.Add(Me.Label22)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(0, 0)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(1069, 24)
        Me.Panel36.TabIndex = 0
        '
        'dtTo
        '
        Me.dtTo.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtTo.Location = New System.Drawing.Point(501, 0)
        Me.dtTo.Name = "dtTo"
        Me.dtTo.Size = New System.Drawing.Size(85, 21)
        Me.dtTo.TabIndex = 0
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label26.Location = New System.Drawing.Point(452, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(49, 24)
        Me.Label26.TabIndex = 19
        Me.Label26.Text = "To:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtFrom
        '
        Me.dtFrom.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFrom.Location = New System.Drawing.Point(352, 0)
        Me.dtFrom.Name = "dtFrom"
        Me.dtFrom.Size = New System.Drawing.Size(100, 21)
        Me.dtFrom.TabIndex = 0
        '
        'Label27
        '
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label27.Location = New System.Drawing.Point(314, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(38, 24)
        Me.Label27.TabIndex = 18
        Me.Label27.Text = "From:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Location = New System.Drawing.Point(297, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 24)
        Me.Label7.TabIndex = 1
        '
        'chkDateLimit
        '
        Me.chkDateLimit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDateLimit.Checked = True
        Me.chkDateLimit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDateLimit.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDateLimit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDateLimit.Location = New System.Drawing.Point(184, 0)
        Me.chkDateLimit.Name = "chkDateLimit"
        Me.chkDateLimit.Size = New System.Drawing.Size(113, 24)
        Me.chkDateLimit.TabIndex = 0
        Me.chkDateLimit.Text = "Date Limit"
        Me.chkDateLimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTicketID
        '
        Me.txtTicketID.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtTicketID.Location = New System.Drawing.Point(100, 0)
        Me.txtTicketID.Name = "txtTicketID"
        Me.txtTicketID.Size = New System.Drawing.Size(84, 21)
        Me.txtTicketID.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(100, 24)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Ticket ID:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnTikSearch
        '
        Me.btnTikSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTikSearch.Location = New System.Drawing.Point(210, 128)
        Me.btnTikSearch.Name = "btnTikSearch"
        Me.btnTikSearch.Size = New System.Drawing.Size(62, 19)
        Me.btnTikSearch.TabIndex = 0
        Me.btnTikSearch.Text = "Search"
        '
        'tabDrives
        '
        Me.tabDrives.Controls.Add(Me.Panel32)
        Me.tabDrives.Controls.Add(Me.Panel28)
        Me.tabDrives.Location = New System.Drawing.Point(4, 22)
        Me.tabDrives.Name = "tabDrives"
        Me.tabDrives.Size = New System.Drawing.Size(1069, 155)
        Me.tabDrives.TabIndex = 2
        Me.tabDrives.Text = "Drives"
        Me.tabDrives.UseVisualStyleBackColor = True
        '
        'Panel32
        '
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel32.Location = New System.Drawing.Point(381, 0)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Panel32.Size = New System.Drawing.Size(688, 155)
        Me.Panel32.TabIndex = 21
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.Button1)
        Me.Panel28.Controls.Add(Me.btnDriveSearch)
        Me.Panel28.Controls.Add(Me.Panel34)
        Me.Panel28.Controls.Add(Me.Panel29)
        Me.Panel28.Controls.Add(Me.Panel35)
        Me.Panel28.Controls.Add(Me.Panel27)
        Me.Panel28.Controls.Add(Me.Panel31)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel28.Location = New System.Drawing.Point(0, 0)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Panel28.Size = New System.Drawing.Size(381, 155)
        Me.Panel28.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(209, 111)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(63, 19)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "Clear"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnDriveSearch
        '
        Me.btnDriveSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDriveSearch.Location = New System.Drawing.Point(290, 111)
        Me.btnDriveSearch.Name = "btnDriveSearch"
        Me.btnDriveSearch.Size = New System.Drawing.Size(63, 19)
        Me.btnDriveSearch.TabIndex = 0
        Me.btnDriveSearch.Text = "Search"
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.cbxFree)
        Me.Panel34.Controls.Add(Me.Label20)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(5, 84)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(376, 21)
        Me.Panel34.TabIndex = 4
        '
        'cbxFree
        '
        Me.cbxFree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxFree.Items.AddRange(New Object() {"64", "128", "256", "512", "1024", "2048"})
        Me.cbxFree.Location = New System.Drawing.Point(144, 0)
        Me.cbxFree.Name = "cbxFree"
        Me.cbxFree.Size = New System.Drawing.Size(232, 21)
        Me.cbxFree.TabIndex = 0
        Me.cbxFree.Tag = "Computers.TotalMemory"
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(144, 21)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Free"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.cbxMFT)
        Me.Panel29.Controls.Add(Me.Label9)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(5, 63)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(376, 21)
        Me.Panel29.TabIndex = 3
        '
        'cbxMFT
        '
        Me.cbxMFT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxMFT.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "10", "15", "20", "30", "50"})
        Me.cbxMFT.Location = New System.Drawing.Point(144, 0)
        Me.cbxMFT.Name = "cbxMFT"
        Me.cbxMFT.Size = New System.Drawing.Size(232, 21)
        Me.cbxMFT.TabIndex = 0
        Me.cbxMFT.Tag = "Computers.TotalMemory"
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(144, 21)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "MFT Fragments"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.cbxSize)
        Me.Panel35.Controls.Add(Me.Label21)
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel35.Location = New System.Drawing.Point(5, 42)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(376, 21)
        Me.Panel35.TabIndex = 2
        '
        'cbxSize
        '
        Me.cbxSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSize.Items.AddRange(New Object() {"2000", "10000", "20000", "50000", "80000"})
        Me.cbxSize.Location = New System.Drawing.Point(144, 0)
        Me.cbxSize.Name = "cbxSize"
        Me.cbxSize.Size = New System.Drawing.Size(232, 21)
        Me.cbxSize.TabIndex = 0
        Me.cbxSize.Tag = "Computers.OS"
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(144, 21)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Size"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.cbxFrag)
        Me.Panel27.Controls.Add(Me.Label8)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(5, 21)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(376, 21)
        Me.Panel27.TabIndex = 1
        '
        'cbxFrag
        '
        Me.cbxFrag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxFrag.Items.AddRange(New Object() {"5", "10", "15", "20", "25", "30"})
        Me.cbxFrag.Location = New System.Drawing.Point(144, 0)
        Me.cbxFrag.Name = "cbxFrag"
        Me.cbxFrag.Size = New System.Drawing.Size(232, 21)
        Me.cbxFrag.TabIndex = 0
        Me.cbxFrag.Tag = "Computers.TotalMemory"
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 21)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Fragmentation"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.cbxModel)
        Me.Panel31.Controls.Add(Me.Label18)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(5, 0)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(376, 21)
        Me.Panel31.TabIndex = 0
        '
        'cbxModel
        '
        Me.cbxModel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxModel.Items.AddRange(New Object() {"SEAGATE", "WDC", "SAMSUNG", "MAXTOR", "QUANTUM", "FUJITSU"})
        Me.cbxModel.Location = New System.Drawing.Point(144, 0)
        Me.cbxModel.Name = "cbxModel"
        Me.cbxModel.Size = New System.Drawing.Size(232, 21)
        Me.cbxModel.TabIndex = 0
        Me.cbxModel.Tag = "Computers.OS"
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(144, 21)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Model"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabClients
        '
        Me.tabClients.Controls.Add(Me.Panel42)
        Me.tabClients.Controls.Add(Me.Panel33)
        Me.tabClients.Controls.Add(Me.Panel30)
        Me.tabClients.Location = New System.Drawing.Point(4, 22)
        Me.tabClients.Name = "tabClients"
        Me.tabClients.Size = New System.Drawing.Size(1069, 155)
        Me.tabClients.TabIndex = 3
        Me.tabClients.Text = "People"
        Me.tabClients.UseVisualStyleBackColor = True
        '
        'Panel42
        '
        Me.Panel42.Controls.Add(Me.chkInHouse)
        Me.Panel42.Controls.Add(Me.pnlSupportMins)
        Me.Panel42.Controls.Add(Me.Panel46)
        Me.Panel42.Controls.Add(Me.Panel47)
        Me.Panel42.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel42.Location = New System.Drawing.Point(288, 0)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Panel42.Size = New System.Drawing.Size(781, 123)
        Me.Panel42.TabIndex = 23
        '
        'chkInHouse
        '
        Me.chkInHouse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkInHouse.Location = New System.Drawing.Point(16, 72)
        Me.chkInHouse.Name = "chkInHouse"
        Me.chkInHouse.Size = New System.Drawing.Size(120, 24)
        Me.chkInHouse.TabIndex = 19
        Me.chkInHouse.Text = "In House Support"
        '
        'pnlSupportMins
        '
        Me.pnlSupportMins.Controls.Add(Me.txtSupportmin)
        Me.pnlSupportMins.Controls.Add(Me.Label28)
        Me.pnlSupportMins.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSupportMins.Location = New System.Drawing.Point(5, 42)
        Me.pnlSupportMins.Name = "pnlSupportMins"
        Me.pnlSupportMins.Size = New System.Drawing.Size(776, 21)
        Me.pnlSupportMins.TabIndex = 18
        '
        'txtSupportmin
        '
        Me.txtSupportmin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSupportmin.Location = New System.Drawing.Point(100, 0)
        Me.txtSupportmin.Name = "txtSupportmin"
        Me.txtSupportmin.Size = New System.Drawing.Size(676, 21)
        Me.txtSupportmin.TabIndex = 2
        '
        'Label28
        '
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label28.Location = New System.Drawing.Point(0, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(100, 21)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "Support Mins"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel46
        '
        Me.Panel46.Controls.Add(Me.txtFax)
        Me.Panel46.Controls.Add(Me.Label29)
        Me.Panel46.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel46.Location = New System.Drawing.Point(5, 21)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(776, 21)
        Me.Panel46.TabIndex = 17
        '
        'txtFax
        '
        Me.txtFax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFax.Location = New System.Drawing.Point(100, 0)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(676, 21)
        Me.txtFax.TabIndex = 2
        '
        'Label29
        '
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label29.Location = New System.Drawing.Point(0, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(100, 21)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "Fax"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel47
        '
        Me.Panel47.Controls.Add(Me.txtPhone)
        Me.Panel47.Controls.Add(Me.Label30)
        Me.Panel47.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel47.Location = New System.Drawing.Point(5, 0)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(776, 21)
        Me.Panel47.TabIndex = 16
        '
        'txtPhone
        '
        Me.txtPhone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPhone.Location = New System.Drawing.Point(100, 0)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(676, 21)
        Me.txtPhone.TabIndex = 2
        '
        'Label30
        '
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label30.Location = New System.Drawing.Point(0, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(100, 21)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "Phone"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.Panel41)
        Me.Panel33.Controls.Add(Me.Panel40)
        Me.Panel33.Controls.Add(Me.Panel39)
        Me.Panel33.Controls.Add(Me.Panel37)
        Me.Panel33.Controls.Add(Me.Panel38)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel33.Location = New System.Drawing.Point(0, 0)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Panel33.Size = New System.Drawing.Size(288, 123)
        Me.Panel33.TabIndex = 22
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.txtZip)
        Me.Panel41.Controls.Add(Me.Label25)
        Me.Panel41.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel41.Location = New System.Drawing.Point(5, 84)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(283, 21)
        Me.Panel41.TabIndex = 20
        '
        'txtZip
        '
        Me.txtZip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtZip.Location = New System.Drawing.Point(100, 0)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(183, 21)
        Me.txtZip.TabIndex = 2
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label25.Location = New System.Drawing.Point(0, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(100, 21)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "Zip"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.txtState)
        Me.Panel40.Controls.Add(Me.Label24)
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel40.Location = New System.Drawing.Point(5, 63)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(283, 21)
        Me.Panel40.TabIndex = 19
        '
        'txtState
        '
        Me.txtState.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtState.Location = New System.Drawing.Point(100, 0)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(183, 21)
        Me.txtState.TabIndex = 2
        '
        'Label24
        '
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label24.Location = New System.Drawing.Point(0, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(100, 21)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "State"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.txtCity)
        Me.Panel39.Controls.Add(Me.Label23)
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel39.Location = New System.Drawing.Point(5, 42)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(283, 21)
        Me.Panel39.TabIndex = 18
        '
        'txtCity
        '
        Me.txtCity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCity.Location = New System.Drawing.Point(100, 0)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(183, 21)
        Me.txtCity.TabIndex = 2
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label23.Location = New System.Drawing.Point(0, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(100, 21)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "City"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.txtAddress)
        Me.Panel37.Controls.Add(Me.Label17)
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel37.Location = New System.Drawing.Point(5, 21)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(283, 21)
        Me.Panel37.TabIndex = 17
        '
        'txtAddress
        '
        Me.txtAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAddress.Location = New System.Drawing.Point(100, 0)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(183, 21)
        Me.txtAddress.TabIndex = 2
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label17.Location = New System.Drawing.Point(0, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(100, 21)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "Address"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.txtName)
        Me.Panel38.Controls.Add(Me.Label19)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel38.Location = New System.Drawing.Point(5, 0)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(283, 21)
        Me.Panel38.TabIndex = 16
        '
        'txtName
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(100, 0)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(183, 21)
        Me.txtName.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 21)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "Name"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.cbxWhat)
        Me.Panel30.Controls.Add(Me.Label5)
        Me.Panel30.Controls.Add(Me.btnClientSearch)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel30.Location = New System.Drawing.Point(0, 123)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(1069, 32)
        Me.Panel30.TabIndex = 4
        '
        'cbxWhat
        '
        Me.cbxWhat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxWhat.Items.AddRange(New Object() {"Computers", "Clients", "Locations", "Contacts"})
        Me.cbxWhat.Location = New System.Drawing.Point(344, 8)
        Me.cbxWhat.Name = "cbxWhat"
        Me.cbxWhat.Size = New System.Drawing.Size(121, 21)
        Me.cbxWhat.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(244, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "What To Look For:"
        '
        'btnClientSearch
        '
        Me.btnClientSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClientSearch.Location = New System.Drawing.Point(480, 8)
        Me.btnClientSearch.Name = "btnClientSearch"
        Me.btnClientSearch.Size = New System.Drawing.Size(75, 19)
        Me.btnClientSearch.TabIndex = 0
        Me.btnClientSearch.Text = "Search"
        '
        'tabInfo
        '
        Me.tabInfo.Controls.Add(Me.Panel6)
        Me.tabInfo.Location = New System.Drawing.Point(4, 22)
        Me.tabInfo.Name = "tabInfo"
        Me.tabInfo.Size = New System.Drawing.Size(1069, 155)
        Me.tabInfo.TabIndex = 5
        Me.tabInfo.Text = "Information Base"
        Me.tabInfo.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Panel2)
        Me.Panel6.Controls.Add(Me.Panel7)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1069, 155)
        Me.Panel6.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel9)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(335, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Panel2.Size = New System.Drawing.Size(417, 155)
        Me.Panel2.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cbxISubCat)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(5, 63)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(412, 21)
        Me.Panel3.TabIndex = 3
        '
        'cbxISubCat
        '
        Me.cbxISubCat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxISubCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxISubCat.Location = New System.Drawing.Point(100, 0)
        Me.cbxISubCat.Name = "cbxISubCat"
        Me.cbxISubCat.Size = New System.Drawing.Size(312, 21)
        Me.cbxISubCat.TabIndex = 0
        Me.cbxISubCat.Tag = "v_processors.Manufacturer"
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 21)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Subcategory"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cbxICat)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(5, 42)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(412, 21)
        Me.Panel4.TabIndex = 2
        '
        'cbxICat
        '
        Me.cbxICat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxICat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxICat.Location = New System.Drawing.Point(100, 0)
        Me.cbxICat.Name = "cbxICat"
        Me.cbxICat.Size = New System.Drawing.Size(312, 21)
        Me.cbxICat.TabIndex = 0
        Me.cbxICat.Tag = "v_processors.Bits"
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 21)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Category"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.cbxIClient)
        Me.Panel9.Controls.Add(Me.Label6)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(5, 21)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(412, 21)
        Me.Panel9.TabIndex = 1
        '
        'cbxIClient
        '
        Me.cbxIClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxIClient.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxIClient.Location = New System.Drawing.Point(100, 0)
        Me.cbxIClient.Name = "cbxIClient"
        Me.cbxIClient.Size = New System.Drawing.Size(312, 21)
        Me.cbxIClient.TabIndex = 0
        Me.cbxIClient.Tag = "Computers.TotalMemory"
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 21)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Client"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.cbxIAuthor)
        Me.Panel5.Controls.Add(Me.Label4)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(5, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(412, 21)
        Me.Panel5.TabIndex = 0
        '
        'cbxIAuthor
        '
        Me.cbxIAuthor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxIAuthor.Location = New System.Drawing.Point(100, 0)
        Me.cbxIAuthor.Name = "cbxIAuthor"
        Me.cbxIAuthor.Size = New System.Drawing.Size(312, 21)
        Me.cbxIAuthor.TabIndex = 0
        Me.cbxIAuthor.Tag = "v_processors.clockspeed"
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 21)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Author"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Panel11)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Panel7.Size = New System.Drawing.Size(335, 155)
        Me.Panel7.TabIndex = 0
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Panel10)
        Me.Panel11.Controls.Add(Me.Panel12)
        Me.Panel11.Controls.Add(Me.Panel8)
        Me.Panel11.Controls.Add(Me.Panel50)
        Me.Panel11.Controls.Add(Me.Panel51)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(5, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(330, 120)
        Me.Panel11.TabIndex = 0
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.btnISearch)
        Me.Panel10.Controls.Add(Me.chkILimit)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 96)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Panel10.Size = New System.Drawing.Size(330, 19)
        Me.Panel10.TabIndex = 4
        '
        'btnISearch
        '
        Me.btnISearch.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnISearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnISearch.Location = New System.Drawing.Point(270, 0)
        Me.btnISearch.Name = "btnISearch"
        Me.btnISearch.Size = New System.Drawing.Size(60, 19)
        Me.btnISearch.TabIndex = 1
        Me.btnISearch.Text = "Search"
        '
        'chkILimit
        '
        Me.chkILimit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkILimit.Checked = True
        Me.chkILimit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkILimit.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkILimit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkILimit.Location = New System.Drawing.Point(10, 0)
        Me.chkILimit.Name = "chkILimit"
        Me.chkILimit.Size = New System.Drawing.Size(153, 19)
        Me.chkILimit.TabIndex = 0
        Me.chkILimit.Text = "Limit to 250 results"
        Me.chkILimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.chkIDateLimit)
        Me.Panel12.Controls.Add(Me.dtpITo)
        Me.Panel12.Controls.Add(Me.Label34)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 72)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(330, 24)
        Me.Panel12.TabIndex = 3
        '
        'chkIDateLimit
        '
        Me.chkIDateLimit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIDateLimit.Checked = True
        Me.chkIDateLimit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIDateLimit.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkIDateLimit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkIDateLimit.Location = New System.Drawing.Point(163, 0)
        Me.chkIDateLimit.Name = "chkIDateLimit"
        Me.chkIDateLimit.Size = New System.Drawing.Size(85, 24)
        Me.chkIDateLimit.TabIndex = 1
        Me.chkIDateLimit.Text = "Date Limit"
        Me.chkIDateLimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtpITo
        '
        Me.dtpITo.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpITo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpITo.Location = New System.Drawing.Point(60, 0)
        Me.dtpITo.Name = "dtpITo"
        Me.dtpITo.Size = New System.Drawing.Size(103, 21)
        Me.dtpITo.TabIndex = 0
        '
        'Label34
        '
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label34.Location = New System.Drawing.Point(0, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(60, 24)
        Me.Label34.TabIndex = 26
        Me.Label34.Text = "To:"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.dtpIFrom)
        Me.Panel8.Controls.Add(Me.Label35)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 48)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(330, 24)
        Me.Panel8.TabIndex = 2
        '
        'dtpIFrom
        '
        Me.dtpIFrom.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpIFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpIFrom.Location = New System.Drawing.Point(60, 0)
        Me.dtpIFrom.Name = "dtpIFrom"
        Me.dtpIFrom.Size = New System.Drawing.Size(103, 21)
        Me.dtpIFrom.TabIndex = 0
        '
        'Label35
        '
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label35.Location = New System.Drawing.Point(0, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(60, 24)
        Me.Label35.TabIndex = 22
        Me.Label35.Text = "From:"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel50
        '
        Me.Panel50.Controls.Add(Me.txtITicketID)
        Me.Panel50.Controls.Add(Me.Label36)
        Me.Panel50.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel50.Location = New System.Drawing.Point(0, 24)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(330, 24)
        Me.Panel50.TabIndex = 1
        '
        'txtITicketID
        '
        Me.txtITicketID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtITicketID.Location = New System.Drawing.Point(60, 0)
        Me.txtITicketID.Name = "txtITicketID"
        Me.txtITicketID.Size = New System.Drawing.Size(270, 21)
        Me.txtITicketID.TabIndex = 0
        '
        'Label36
        '
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label36.Location = New System.Drawing.Point(0, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(60, 24)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Ticket ID"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel51
        '
        Me.Panel51.Controls.Add(Me.txtIKeyword)
        Me.Panel51.Controls.Add(Me.Label37)
        Me.Panel51.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel51.Location = New System.Drawing.Point(0, 0)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(330, 24)
        Me.Panel51.TabIndex = 0
        '
        'txtIKeyword
        '
        Me.txtIKeyword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtIKeyword.Location = New System.Drawing.Point(60, 0)
        Me.txtIKeyword.Name = "txtIKeyword"
        Me.txtIKeyword.Size = New System.Drawing.Size(270, 21)
        Me.txtIKeyword.TabIndex = 0
        '
        'Label37
        '
        Me.Label37.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label37.Location = New System.Drawing.Point(0, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(60, 24)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Keyword"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lvMain
        '
        Me.lvMain.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvMain.FullRowSelect = True
        Me.lvMain.GridLines = True
        Me.lvMain.Location = New System.Drawing.Point(0, 189)
        Me.lvMain.Name = "lvMain"
        Me.lvMain.Size = New System.Drawing.Size(1077, 254)
        Me.lvMain.TabIndex = 3
        Me.lvMain.UseCompatibleStateImageBehavior = False
        Me.lvMain.View = System.Windows.Forms.View.Details
        Me.lvMain.Visible = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ID"
        Me.ColumnHeader1.Width = 85
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Name"
        Me.ColumnHeader2.Width = 110
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Username"
        Me.ColumnHeader3.Width = 162
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = LocalizationResources.frmMain_WindowsUpdateLog
        Me.ColumnHeader4.Width = 213
        '
        'mnuTickets
        '
        Me.mnuTickets.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem7})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Reply"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "Comment"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "View Ticket"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 3
        Me.MenuItem7.Text = "Print"
        '
        'mnuKeyword
        '
        Me.mnuKeyword.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4, Me.MenuItem13, Me.MenuItem15, Me.MenuItem14})
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 0
        Me.MenuItem4.Text = "Prev Page"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 1
        Me.MenuItem13.Text = "Next Page"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 2
        Me.MenuItem15.Text = "-"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 3
        Me.MenuItem14.Text = "GoTo Item"
        '
        'pnlReading
        '
        Me.pnlReading.Controls.Add(Me.wbReading)
        Me.pnlReading.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlReading.Location = New System.Drawing.Point(0, 453)
        Me.pnlReading.Name = "pnlReading"
        Me.pnlReading.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlReading.Size = New System.Drawing.Size(1077, 247)
        Me.pnlReading.TabIndex = 4
        Me.pnlReading.Visible = False
        '
        'wbReading
        '
        Me.wbReading.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbReading.Location = New System.Drawing.Point(5, 5)
        Me.wbReading.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbReading.Name = "wbReading"
        Me.wbReading.Size = New System.Drawing.Size(1067, 237)
        Me.wbReading.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 443)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(1077, 10)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 181)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(1077, 8)
        Me.Splitter2.TabIndex = 6
        Me.Splitter2.TabStop = False
        '
        'mnuGroupFilter
        '
        Me.mnuGroupFilter.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem6, Me.MenuItem8})
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 0
        Me.MenuItem6.Text = "Remove Row"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 1
        Me.MenuItem8.Text = "Add a Row"
        '
        'resultsLabListView
        '
        Me.resultsLabListView.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.resultsLabListView.AutoRefresh = False
        Me.resultsLabListView.AutoRefreshTime = -1
        Me.resultsLabListView.ClientList = Nothing
        Me.resultsLabListView.ColumnList = Nothing
        Me.resultsLabListView.ComputersList = Nothing
        Me.resultsLabListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.resultsLabListView.FieldList = Nothing
        Me.resultsLabListView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.resultsLabListView.GroupField = ""
        Me.resultsLabListView.HiddenList = Nothing
        Me.resultsLabListView.IDColumn = ""
        Me.resultsLabListView.ImageList = Nothing
        Me.resultsLabListView.LabListName = "LabListView"
        Me.resultsLabListView.ListTag = Nothing
        Me.resultsLabListView.Location = New System.Drawing.Point(0, 189)
        Me.resultsLabListView.LocationsList = Nothing
        Me.resultsLabListView.Name = "resultsLabListView"
        Me.resultsLabListView.objDB = Nothing
        Me.resultsLabListView.PageNumber = 1
        Me.resultsLabListView.PageSize = 30
        Me.resultsLabListView.SettingsName = "Generic1"
        Me.resultsLabListView.ShowFilterMenu = True
        Me.resultsLabListView.ShowOptionsMenu = True
        Me.resultsLabListView.Size = New System.Drawing.Size(1077, 254)
        Me.resultsLabListView.SortField = ""
        Me.resultsLabListView.SortOrder = MireVia.LabListView.ListSortOrder.Ascending
        Me.resultsLabListView.SQLBody = ""
        Me.resultsLabListView.SQLWhere = ""
        Me.resultsLabListView.TabIndex = 7
        Me.resultsLabListView.UsersList = Nothing
        '
        'frmDataMine
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(1077, 700)
        Me.Controls.Add(Me.resultsLabListView)
        Me.Controls.Add(Me.lvMain)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlReading)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmDataMine"
        Me.Text = "Search"
        Me.TabControl1.ResumeLayout(False)
        Me.Keyword.ResumeLayout(False)
        Me.Keyword.PerformLayout()
        Me.TabAdvancedSearch.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.table, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabTickets.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel45.ResumeLayout(False)
        Me.Panel44.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.Panel36.ResumeLayout(False)
        Me.Panel36.PerformLayout()
        Me.tabDrives.ResumeLayout(False)
        Me.Panel28.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel35.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.tabClients.ResumeLayout(False)
        Me.Panel42.ResumeLayout(False)
        Me.pnlSupportMins.ResumeLayout(False)
        Me.pnlSupportMins.PerformLayout()
        Me.Panel46.ResumeLayout(False)
        Me.Panel46.PerformLayout()
        Me.Panel47.ResumeLayout(False)
        Me.Panel47.PerformLayout()
        Me.Panel33.ResumeLayout(False)
        Me.Panel41.ResumeLayout(False)
        Me.Panel41.PerformLayout()
        Me.Panel40.ResumeLayout(False)
        Me.Panel40.PerformLayout()
        Me.Panel39.ResumeLayout(False)
        Me.Panel39.PerformLayout()
        Me.Panel37.ResumeLayout(False)
        Me.Panel37.PerformLayout()
        Me.Panel38.ResumeLayout(False)
        Me.Panel38.PerformLayout()
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        Me.tabInfo.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel50.ResumeLayout(False)
        Me.Panel50.PerformLayout()
        Me.Panel51.ResumeLayout(False)
        Me.Panel51.PerformLayout()
        Me.pnlReading.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
