Partial Class frmDataviewCreator
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataviewCreator))
        Me.panelTables = New System.Windows.Forms.Panel()
        Me.panelTableJoin = New System.Windows.Forms.Panel()
        Me.panelTableListAndData = New System.Windows.Forms.Panel()
        Me.listViewTables = New System.Windows.Forms.ListView()
        Me.tableListTableNameColumnHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListTableJoinTypeColumnHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListTableJoinedColumnHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListTableSourceColumnColumnHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListTableJoinedColumnColumnHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.contextMenuTableListMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tableListMoveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tableListMoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tableListRemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.panelTableJoinModifiers = New System.Windows.Forms.Panel()
        Me.buttonTableCancel = New System.Windows.Forms.Button()
        Me.buttonTableApply = New System.Windows.Forms.Button()
        Me.comboBoxTableJoinedColumn = New System.Windows.Forms.ComboBox()
        Me.labelTableJoinedColumn = New System.Windows.Forms.Label()
        Me.comboBoxTableJoinedTable = New System.Windows.Forms.ComboBox()
        Me.labelTableJoinedTable = New System.Windows.Forms.Label()
        Me.comboBoxTableSourceColumn = New System.Windows.Forms.ComboBox()
        Me.labelTableSourceColumn = New System.Windows.Forms.Label()
        Me.comboBoxTableJoinType = New System.Windows.Forms.ComboBox()
        Me.labelTableJoinType = New System.Windows.Forms.Label()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.treeViewAvailableTables = New System.Windows.Forms.TreeView()
        Me.contextMenuTableTreeMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tableTreeRefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tableTreeAddTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.panelColumns = New System.Windows.Forms.Panel()
        Me.panelColumnListAndDetails = New System.Windows.Forms.Panel()
        Me.listViewFields = New System.Windows.Forms.ListView()
        Me.tableListFieldColumnNameHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldFieldHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldShowColumnHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldLinkingHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldSortHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldSortDirectionHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldGroupByHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldHiddenHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldIDColumnHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldConditionHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldCompareToHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldTableHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldFilterHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldFormatHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.contextMenuFieldListMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.fieldListRemoveColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.panelColumnDetails = New System.Windows.Forms.Panel()
        Me.groupBoxFieldFormatControl = New System.Windows.Forms.GroupBox()
        Me.pnlFCCondition = New System.Windows.Forms.Panel()
        Me.buttonFieldConditionCancel = New System.Windows.Forms.Button()
        Me.buttonFieldConditionApply = New System.Windows.Forms.Button()
        Me.checkBoxFieldConditionEffectsRow = New System.Windows.Forms.CheckBox()
        Me.buttonFieldConditionBackColorPick = New System.Windows.Forms.Button()
        Me.textBoxFieldConditionBackColor = New System.Windows.Forms.TextBox()
        Me.labelFieldConditionBackColor = New System.Windows.Forms.Label()
        Me.buttonFieldConditionForeColorPick = New System.Windows.Forms.Button()
        Me.textBoxFieldConditionForeColor = New System.Windows.Forms.TextBox()
        Me.labelFieldConditionForeColor = New System.Windows.Forms.Label()
        Me.comboBoxFieldConditionFontStyle = New System.Windows.Forms.ComboBox()
        Me.labelFieldConditionFontStyle = New System.Windows.Forms.Label()
        Me.textBoxFieldConditionValue = New System.Windows.Forms.TextBox()
        Me.labelFieldConditionValue = New System.Windows.Forms.Label()
        Me.comboBoxFieldConditionCondition = New System.Windows.Forms.ComboBox()
        Me.labelFieldConditionCondition = New System.Windows.Forms.Label()
        Me.listViewFieldConditions = New System.Windows.Forms.ListView()
        Me.tableListFieldConditionConditionHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldConditionValueHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldConditionFontStyleHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldConditionForeColorHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldConditionBackColorHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tableListFieldConditionAffectHeader = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.contextMenuConditionListMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.conditionListAddConditionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.conditionListRemoveConditionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.conditionListToolStripMenuItemSeperator = New System.Windows.Forms.ToolStripSeparator()
        Me.conditionListMoveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.conditionListMoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.textBoxFieldNullReplacement = New System.Windows.Forms.TextBox()
        Me.labelFieldNullReplacement = New System.Windows.Forms.Label()
        Me.textBoxFieldSuffix = New System.Windows.Forms.TextBox()
        Me.labelFieldSuffix = New System.Windows.Forms.Label()
        Me.textBoxFieldPrefix = New System.Windows.Forms.TextBox()
        Me.labelFieldPrefix = New System.Windows.Forms.Label()
        Me.textBoxFieldDivisor = New System.Windows.Forms.TextBox()
        Me.labelFieldDivisor = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.comboBoxFieldAlignment = New System.Windows.Forms.ComboBox()
        Me.labelFieldAlignment = New System.Windows.Forms.Label()
        Me.buttonFieldBackColorPick = New System.Windows.Forms.Button()
        Me.textBoxFieldBackColor = New System.Windows.Forms.TextBox()
        Me.labelFieldBackColor = New System.Windows.Forms.Label()
        Me.buttonFieldForeColorPick = New System.Windows.Forms.Button()
        Me.textBoxFieldForeColor = New System.Windows.Forms.TextBox()
        Me.labelFieldForeColor = New System.Windows.Forms.Label()
        Me.comboBoxFieldFontStyle = New System.Windows.Forms.ComboBox()
        Me.labelFieldFontStyle = New System.Windows.Forms.Label()
        Me.groupBoxFieldFilterControl = New System.Windows.Forms.GroupBox()
        Me.pnlFilterControl = New System.Windows.Forms.Panel()
        Me.comboBoxFieldSearchExclude = New System.Windows.Forms.CheckBox()
        Me.textBoxFieldFillInfo = New System.Windows.Forms.TextBox()
        Me.labelFieldListFillInfo = New System.Windows.Forms.Label()
        Me.comboBoxFieldCompareMode = New System.Windows.Forms.ComboBox()
        Me.labelFieldCompareMode = New System.Windows.Forms.Label()
        Me.comboBoxFieldFilterType = New System.Windows.Forms.ComboBox()
        Me.labelFieldFilterType = New System.Windows.Forms.Label()
        Me.groupBoxFieldWhereCondition = New System.Windows.Forms.GroupBox()
        Me.pnlWhere = New System.Windows.Forms.Panel()
        Me.textBoxFieldCompareTo = New System.Windows.Forms.TextBox()
        Me.labelFieldCompareTo = New System.Windows.Forms.Label()
        Me.comboBoxFieldComparor = New System.Windows.Forms.ComboBox()
        Me.labelFieldCondition = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.checkBoxFieldHasFilterControl = New System.Windows.Forms.CheckBox()
        Me.checkBoxFieldHasFormatControl = New System.Windows.Forms.CheckBox()
        Me.checkBoxFieldHasWhereConditions = New System.Windows.Forms.CheckBox()
        Me.checkBoxFieldSortDirection = New System.Windows.Forms.ComboBox()
        Me.checkBoxFieldSort = New System.Windows.Forms.CheckBox()
        Me.NumericUpDownShowOrder = New System.Windows.Forms.NumericUpDown()
        Me.checkBoxFieldShowColumn = New System.Windows.Forms.CheckBox()
        Me.checkBoxFieldGroupBy = New System.Windows.Forms.CheckBox()
        Me.checkBoxFieldIDColumn = New System.Windows.Forms.CheckBox()
        Me.checkBoxFieldHidden = New System.Windows.Forms.CheckBox()
        Me.panelFieldBasicInfo = New System.Windows.Forms.Panel()
        Me.buttonFieldCancel = New System.Windows.Forms.Button()
        Me.buttonFieldApply = New System.Windows.Forms.Button()
        Me.comboBoxFieldLinking = New System.Windows.Forms.ComboBox()
        Me.labelFieldLinking = New System.Windows.Forms.Label()
        Me.textBoxFieldField = New System.Windows.Forms.TextBox()
        Me.labelFieldField = New System.Windows.Forms.Label()
        Me.textBoxFieldColumnName = New System.Windows.Forms.TextBox()
        Me.labelFieldColumnName = New System.Windows.Forms.Label()
        Me.Splitter4 = New System.Windows.Forms.Splitter()
        Me.treeViewFields = New System.Windows.Forms.TreeView()
        Me.toolStripDataViewHeader = New System.Windows.Forms.ToolStrip()
        Me.toolStripLabelDataViewName = New System.Windows.Forms.ToolStripLabel()
        Me.textBoxDataviewName = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolStripLabelFolder = New System.Windows.Forms.ToolStripLabel()
        Me.comboBoxFolder = New System.Windows.Forms.ToolStripComboBox()
        Me.toolStripLabelAdditionalWhere = New System.Windows.Forms.ToolStripLabel()
        Me.textBoxAdditionalWhere = New System.Windows.Forms.ToolStripTextBox()
        Me.toolStripDropDownButtonIcon = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Splitter5 = New System.Windows.Forms.Splitter()
        Me.panelIconAndControls = New System.Windows.Forms.Panel()
        Me.panelBottom = New System.Windows.Forms.Panel()
        Me.panelIconConditions = New System.Windows.Forms.Panel()
        Me.listViewIconControl = New System.Windows.Forms.ListView()
        Me.ColumnHeader25 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.contextMenuIconConditionMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.iconConditionAddConditionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.iconConditionRemoveConditionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.iconConditionToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.iconConditionMoveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.iconConditionMoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.panelIconControl = New System.Windows.Forms.Panel()
        Me.toolStripIcon = New System.Windows.Forms.ToolStrip()
        Me.toolStripDropDownIconIcon = New System.Windows.Forms.ToolStripDropDownButton()
        Me.buttonIconCancel = New System.Windows.Forms.Button()
        Me.buttonIconApply = New System.Windows.Forms.Button()
        Me.labelIconIcon = New System.Windows.Forms.Label()
        Me.textBoxIconValue = New System.Windows.Forms.TextBox()
        Me.labelIconValue = New System.Windows.Forms.Label()
        Me.comboBoxIconCondition = New System.Windows.Forms.ComboBox()
        Me.labelIconCondition = New System.Windows.Forms.Label()
        Me.comboBoxIconColumn = New System.Windows.Forms.ComboBox()
        Me.labelIconColumn = New System.Windows.Forms.Label()
        Me.buttonSaveNew = New System.Windows.Forms.Button()
        Me.buttonSaveDataview = New System.Windows.Forms.Button()
        Me.buttonShowDev = New System.Windows.Forms.Button()
        Me.cbxDataviews = New System.Windows.Forms.ComboBox()
        Me.buttonLoadDataview = New System.Windows.Forms.Button()
        Me.buttonTest = New System.Windows.Forms.Button()
        Me.colorDialogPicker = New System.Windows.Forms.ColorDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PermissionsCheckedListBox = New System.Windows.Forms.CheckedListBox()
        Me.panelTables.SuspendLayout()
        Me.panelTableListAndData.SuspendLayout()
        Me.contextMenuTableListMenu.SuspendLayout()
        Me.panelTableJoinModifiers.SuspendLayout()
        Me.contextMenuTableTreeMenu.SuspendLayout()
        Me.panelColumns.SuspendLayout()
        Me.panelColumnListAndDetails.SuspendLayout()
        Me.contextMenuFieldListMenu.SuspendLayout()
        Me.panelColumnDetails.SuspendLayout()
        Me.groupBoxFieldFormatControl.SuspendLayout()
        Me.pnlFCCondition.SuspendLayout()
        Me.contextMenuConditionListMenu.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.groupBoxFieldFilterControl.SuspendLayout()
        Me.pnlFilterControl.SuspendLayout()
        Me.groupBoxFieldWhereCondition.SuspendLayout()
        Me.pnlWhere.SuspendLayout()
        Me.Panel10.SuspendLayout()
        CType(Me.NumericUpDownShowOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelFieldBasicInfo.SuspendLayout()
        Me.toolStripDataViewHeader.SuspendLayout()
        Me.panelIconAndControls.SuspendLayout()
        Me.panelBottom.SuspendLayout()
        Me.panelIconConditions.SuspendLayout()
        Me.contextMenuIconConditionMenu.SuspendLayout()
        Me.panelIconControl.SuspendLayout()
        Me.toolStripIcon.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelTables
        '
        Me.panelTables.Controls.Add(Me.SplitContainer1)
        Me.panelTables.Controls.Add(Me.panelTableJoin)
        Me.panelTables.Controls.Add(Me.Splitter3)
        Me.panelTables.Controls.Add(Me.treeViewAvailableTables)
        Me.panelTables.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelTables.Location = New System.Drawing.Point(0, 64)
        Me.panelTables.Name = "panelTables"
        Me.panelTables.Size = New System.Drawing.Size(1049, 113)
        Me.panelTables.TabIndex = 0
        '
        'panelTableJoin
        '
        Me.panelTableJoin.AutoSize = True
        Me.panelTableJoin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelTableJoin.Location = New System.Drawing.Point(124, 0)
        Me.panelTableJoin.Name = "panelTableJoin"
        Me.panelTableJoin.Size = New System.Drawing.Size(925, 113)
        Me.panelTableJoin.TabIndex = 1
        '
        'panelTableListAndData
        '
        Me.panelTableListAndData.Controls.Add(Me.listViewTables)
        Me.panelTableListAndData.Controls.Add(Me.panelTableJoinModifiers)
        Me.panelTableListAndData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelTableListAndData.Location = New System.Drawing.Point(0, 0)
        Me.panelTableListAndData.Name = "panelTableListAndData"
        Me.panelTableListAndData.Size = New System.Drawing.Size(807, 113)
        Me.panelTableListAndData.TabIndex = 3
        '
        'listViewTables
        '
        Me.listViewTables.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.tableListTableNameColumnHeader, Me.tableListTableJoinTypeColumnHeader, Me.tableListTableJoinedColumnHeader, Me.tableListTableSourceColumnColumnHeader, Me.tableListTableJoinedColumnColumnHeader})
        Me.listViewTables.ContextMenuStrip = Me.contextMenuTableListMenu
        Me.listViewTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listViewTables.FullRowSelect = True
        Me.listViewTables.GridLines = True
        Me.listViewTables.HideSelection = False
        Me.listViewTables.Location = New System.Drawing.Point(0, 0)
        Me.listViewTables.MultiSelect = False
        Me.listViewTables.Name = "listViewTables"
        Me.listViewTables.Size = New System.Drawing.Size(807, 88)
        Me.listViewTables.TabIndex = 1
        Me.listViewTables.UseCompatibleStateImageBehavior = False
        Me.listViewTables.View = System.Windows.Forms.View.Details
        '
        'tableListTableNameColumnHeader
        '
        Me.tableListTableNameColumnHeader.Text = "Table Name"
        Me.tableListTableNameColumnHeader.Width = 123
        '
        'tableListTableJoinTypeColumnHeader
        '
        Me.tableListTableJoinTypeColumnHeader.Text = "Join Type"
        Me.tableListTableJoinTypeColumnHeader.Width = 107
        '
        'tableListTableJoinedColumnHeader
        '
        Me.tableListTableJoinedColumnHeader.Text = "Joined Table"
        Me.tableListTableJoinedColumnHeader.Width = 137
        '
        'tableListTableSourceColumnColumnHeader
        '
        Me.tableListTableSourceColumnColumnHeader.Text = "Source Column"
        Me.tableListTableSourceColumnColumnHeader.Width = 134
        '
        'tableListTableJoinedColumnColumnHeader
        '
        Me.tableListTableJoinedColumnColumnHeader.Text = "Joined Column"
        Me.tableListTableJoinedColumnColumnHeader.Width = 140
        '
        'contextMenuTableListMenu
        '
        Me.contextMenuTableListMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tableListMoveUpToolStripMenuItem, Me.tableListMoveDownToolStripMenuItem, Me.tableListRemoveToolStripMenuItem})
        Me.contextMenuTableListMenu.Name = "cmxTableMenu"
        Me.contextMenuTableListMenu.Size = New System.Drawing.Size(150, 70)
        '
        'tableListMoveUpToolStripMenuItem
        '
        Me.tableListMoveUpToolStripMenuItem.Name = "tableListMoveUpToolStripMenuItem"
        Me.tableListMoveUpToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.tableListMoveUpToolStripMenuItem.Text = "Move Up"
        '
        'tableListMoveDownToolStripMenuItem
        '
        Me.tableListMoveDownToolStripMenuItem.Name = "tableListMoveDownToolStripMenuItem"
        Me.tableListMoveDownToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.tableListMoveDownToolStripMenuItem.Text = "Move Down"
        '
        'tableListRemoveToolStripMenuItem
        '
        Me.tableListRemoveToolStripMenuItem.Name = "tableListRemoveToolStripMenuItem"
        Me.tableListRemoveToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.tableListRemoveToolStripMenuItem.Text = "Remove Table"
        '
        'panelTableJoinModifiers
        '
        Me.panelTableJoinModifiers.Controls.Add(Me.buttonTableCancel)
        Me.panelTableJoinModifiers.Controls.Add(Me.buttonTableApply)
        Me.panelTableJoinModifiers.Controls.Add(Me.comboBoxTableJoinedColumn)
        Me.panelTableJoinModifiers.Controls.Add(Me.labelTableJoinedColumn)
        Me.panelTableJoinModifiers.Controls.Add(Me.comboBoxTableJoinedTable)
        Me.panelTableJoinModifiers.Controls.Add(Me.labelTableJoinedTable)
        Me.panelTableJoinModifiers.Controls.Add(Me.comboBoxTableSourceColumn)
        Me.panelTableJoinModifiers.Controls.Add(Me.labelTableSourceColumn)
        Me.panelTableJoinModifiers.Controls.Add(Me.comboBoxTableJoinType)
        Me.panelTableJoinModifiers.Controls.Add(Me.labelTableJoinType)
        Me.panelTableJoinModifiers.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelTableJoinModifiers.Location = New System.Drawing.Point(0, 88)
        Me.panelTableJoinModifiers.Name = "panelTableJoinModifiers"
        Me.panelTableJoinModifiers.Padding = New System.Windows.Forms.Padding(2)
        Me.panelTableJoinModifiers.Size = New System.Drawing.Size(807, 25)
        Me.panelTableJoinModifiers.TabIndex = 2
        Me.panelTableJoinModifiers.Visible = False
        '
        'buttonTableCancel
        '
        Me.buttonTableCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.buttonTableCancel.Enabled = False
        Me.buttonTableCancel.Location = New System.Drawing.Point(655, 2)
        Me.buttonTableCancel.Name = "buttonTableCancel"
        Me.buttonTableCancel.Size = New System.Drawing.Size(75, 21)
        Me.buttonTableCancel.TabIndex = 9
        Me.buttonTableCancel.Text = "Cancel"
        Me.buttonTableCancel.UseVisualStyleBackColor = True
        '
        'buttonTableApply
        '
        Me.buttonTableApply.Dock = System.Windows.Forms.DockStyle.Right
        Me.buttonTableApply.Enabled = False
        Me.buttonTableApply.Location = New System.Drawing.Point(730, 2)
        Me.buttonTableApply.Name = "buttonTableApply"
        Me.buttonTableApply.Size = New System.Drawing.Size(75, 21)
        Me.buttonTableApply.TabIndex = 8
        Me.buttonTableApply.Text = "Apply"
        Me.buttonTableApply.UseVisualStyleBackColor = True
        '
        'comboBoxTableJoinedColumn
        '
        Me.comboBoxTableJoinedColumn.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxTableJoinedColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxTableJoinedColumn.FormattingEnabled = True
        Me.comboBoxTableJoinedColumn.Location = New System.Drawing.Point(615, 2)
        Me.comboBoxTableJoinedColumn.Name = "comboBoxTableJoinedColumn"
        Me.comboBoxTableJoinedColumn.Size = New System.Drawing.Size(121, 21)
        Me.comboBoxTableJoinedColumn.TabIndex = 7
        '
        'labelTableJoinedColumn
        '
        Me.labelTableJoinedColumn.AutoSize = True
        Me.labelTableJoinedColumn.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelTableJoinedColumn.Location = New System.Drawing.Point(524, 2)
        Me.labelTableJoinedColumn.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelTableJoinedColumn.Name = "labelTableJoinedColumn"
        Me.labelTableJoinedColumn.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelTableJoinedColumn.Size = New System.Drawing.Size(91, 20)
        Me.labelTableJoinedColumn.TabIndex = 6
        Me.labelTableJoinedColumn.Text = "Joined Column:"
        Me.labelTableJoinedColumn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboBoxTableJoinedTable
        '
        Me.comboBoxTableJoinedTable.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxTableJoinedTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxTableJoinedTable.FormattingEnabled = True
        Me.comboBoxTableJoinedTable.Location = New System.Drawing.Point(422, 2)
        Me.comboBoxTableJoinedTable.Name = "comboBoxTableJoinedTable"
        Me.comboBoxTableJoinedTable.Size = New System.Drawing.Size(102, 21)
        Me.comboBoxTableJoinedTable.TabIndex = 5
        '
        'labelTableJoinedTable
        '
        Me.labelTableJoinedTable.AutoSize = True
        Me.labelTableJoinedTable.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelTableJoinedTable.Location = New System.Drawing.Point(339, 2)
        Me.labelTableJoinedTable.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelTableJoinedTable.Name = "labelTableJoinedTable"
        Me.labelTableJoinedTable.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelTableJoinedTable.Size = New System.Drawing.Size(83, 20)
        Me.labelTableJoinedTable.TabIndex = 4
        Me.labelTableJoinedTable.Text = "Joined Table:"
        Me.labelTableJoinedTable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboBoxTableSourceColumn
        '
        Me.comboBoxTableSourceColumn.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxTableSourceColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxTableSourceColumn.FormattingEnabled = True
        Me.comboBoxTableSourceColumn.Location = New System.Drawing.Point(236, 2)
        Me.comboBoxTableSourceColumn.Name = "comboBoxTableSourceColumn"
        Me.comboBoxTableSourceColumn.Size = New System.Drawing.Size(103, 21)
        Me.comboBoxTableSourceColumn.TabIndex = 3
        '
        'labelTableSourceColumn
        '
        Me.labelTableSourceColumn.AutoSize = True
        Me.labelTableSourceColumn.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelTableSourceColumn.Location = New System.Drawing.Point(142, 2)
        Me.labelTableSourceColumn.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelTableSourceColumn.Name = "labelTableSourceColumn"
        Me.labelTableSourceColumn.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelTableSourceColumn.Size = New System.Drawing.Size(94, 20)
        Me.labelTableSourceColumn.TabIndex = 2
        Me.labelTableSourceColumn.Text = "Source Column:"
        Me.labelTableSourceColumn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboBoxTableJoinType
        '
        Me.comboBoxTableJoinType.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxTableJoinType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxTableJoinType.FormattingEnabled = True
        Me.comboBoxTableJoinType.Items.AddRange(New Object() {"No Join", "Join", "Left Join", "Right Join", "Inner Join", "Outer Join", "Straight Join"})
        Me.comboBoxTableJoinType.Location = New System.Drawing.Point(58, 2)
        Me.comboBoxTableJoinType.Name = "comboBoxTableJoinType"
        Me.comboBoxTableJoinType.Size = New System.Drawing.Size(84, 21)
        Me.comboBoxTableJoinType.TabIndex = 1
        '
        'labelTableJoinType
        '
        Me.labelTableJoinType.AutoSize = True
        Me.labelTableJoinType.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelTableJoinType.Location = New System.Drawing.Point(2, 2)
        Me.labelTableJoinType.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelTableJoinType.Name = "labelTableJoinType"
        Me.labelTableJoinType.Size = New System.Drawing.Size(56, 20)
        Me.labelTableJoinType.TabIndex = 0
        Me.labelTableJoinType.Text = "Join Type:"
        Me.labelTableJoinType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Splitter3
        '
        Me.Splitter3.Location = New System.Drawing.Point(121, 0)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(3, 113)
        Me.Splitter3.TabIndex = 2
        Me.Splitter3.TabStop = False
        '
        'treeViewAvailableTables
        '
        Me.treeViewAvailableTables.ContextMenuStrip = Me.contextMenuTableTreeMenu
        Me.treeViewAvailableTables.Dock = System.Windows.Forms.DockStyle.Left
        Me.treeViewAvailableTables.Location = New System.Drawing.Point(0, 0)
        Me.treeViewAvailableTables.Name = "treeViewAvailableTables"
        Me.treeViewAvailableTables.Size = New System.Drawing.Size(121, 113)
        Me.treeViewAvailableTables.TabIndex = 0
        '
        'contextMenuTableTreeMenu
        '
        Me.contextMenuTableTreeMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tableTreeRefreshToolStripMenuItem, Me.tableTreeAddTableToolStripMenuItem})
        Me.contextMenuTableTreeMenu.Name = "ContextMenuStrip1"
        Me.contextMenuTableTreeMenu.Size = New System.Drawing.Size(129, 48)
        '
        'tableTreeRefreshToolStripMenuItem
        '
        Me.tableTreeRefreshToolStripMenuItem.Name = "tableTreeRefreshToolStripMenuItem"
        Me.tableTreeRefreshToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.tableTreeRefreshToolStripMenuItem.Text = "Refresh"
        '
        'tableTreeAddTableToolStripMenuItem
        '
        Me.tableTreeAddTableToolStripMenuItem.Name = "tableTreeAddTableToolStripMenuItem"
        Me.tableTreeAddTableToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.tableTreeAddTableToolStripMenuItem.Text = "Add Table"
        '
        'panelColumns
        '
        Me.panelColumns.Controls.Add(Me.panelColumnListAndDetails)
        Me.panelColumns.Controls.Add(Me.Splitter4)
        Me.panelColumns.Controls.Add(Me.treeViewFields)
        Me.panelColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelColumns.Location = New System.Drawing.Point(0, 180)
        Me.panelColumns.Name = "panelColumns"
        Me.panelColumns.Size = New System.Drawing.Size(1049, 421)
        Me.panelColumns.TabIndex = 1
        '
        'panelColumnListAndDetails
        '
        Me.panelColumnListAndDetails.Controls.Add(Me.listViewFields)
        Me.panelColumnListAndDetails.Controls.Add(Me.panelColumnDetails)
        Me.panelColumnListAndDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelColumnListAndDetails.Location = New System.Drawing.Point(124, 0)
        Me.panelColumnListAndDetails.Name = "panelColumnListAndDetails"
        Me.panelColumnListAndDetails.Size = New System.Drawing.Size(925, 421)
        Me.panelColumnListAndDetails.TabIndex = 1
        '
        'listViewFields
        '
        Me.listViewFields.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.tableListFieldColumnNameHeader, Me.tableListFieldFieldHeader, Me.tableListFieldShowColumnHeader, Me.tableListFieldLinkingHeader, Me.tableListFieldSortHeader, Me.tableListFieldSortDirectionHeader, Me.tableListFieldGroupByHeader, Me.tableListFieldHiddenHeader, Me.tableListFieldIDColumnHeader, Me.tableListFieldConditionHeader, Me.tableListFieldCompareToHeader, Me.tableListFieldTableHeader, Me.tableListFieldFilterHeader, Me.tableListFieldFormatHeader})
        Me.listViewFields.ContextMenuStrip = Me.contextMenuFieldListMenu
        Me.listViewFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listViewFields.FullRowSelect = True
        Me.listViewFields.GridLines = True
        Me.listViewFields.HideSelection = False
        Me.listViewFields.Location = New System.Drawing.Point(0, 0)
        Me.listViewFields.MultiSelect = False
        Me.listViewFields.Name = "listViewFields"
        Me.listViewFields.Size = New System.Drawing.Size(925, 128)
        Me.listViewFields.TabIndex = 3
        Me.listViewFields.UseCompatibleStateImageBehavior = False
        Me.listViewFields.View = System.Windows.Forms.View.Details
        '
        'tableListFieldColumnNameHeader
        '
        Me.tableListFieldColumnNameHeader.Text = "Column Name"
        Me.tableListFieldColumnNameHeader.Width = 123
        '
        'tableListFieldFieldHeader
        '
        Me.tableListFieldFieldHeader.Text = "Field"
        Me.tableListFieldFieldHeader.Width = 87
        '
        'tableListFieldShowColumnHeader
        '
        Me.tableListFieldShowColumnHeader.Text = "Show"
        Me.tableListFieldShowColumnHeader.Width = 44
        '
        'tableListFieldLinkingHeader
        '
        Me.tableListFieldLinkingHeader.Text = "Linking"
        Me.tableListFieldLinkingHeader.Width = 64
        '
        'tableListFieldSortHeader
        '
        Me.tableListFieldSortHeader.Text = "Sort"
        Me.tableListFieldSortHeader.Width = 39
        '
        'tableListFieldSortDirectionHeader
        '
        Me.tableListFieldSortDirectionHeader.Text = "Sort Direction"
        Me.tableListFieldSortDirectionHeader.Width = 77
        '
        'tableListFieldGroupByHeader
        '
        Me.tableListFieldGroupByHeader.Text = "Group by"
        '
        'tableListFieldHiddenHeader
        '
        Me.tableListFieldHiddenHeader.Text = "Hidden"
        Me.tableListFieldHiddenHeader.Width = 53
        '
        'tableListFieldIDColumnHeader
        '
        Me.tableListFieldIDColumnHeader.Text = "ID Column"
        Me.tableListFieldIDColumnHeader.Width = 61
        '
        'tableListFieldConditionHeader
        '
        Me.tableListFieldConditionHeader.Text = "Condition"
        '
        'tableListFieldCompareToHeader
        '
        Me.tableListFieldCompareToHeader.Text = "Compare To"
        Me.tableListFieldCompareToHeader.Width = 72
        '
        'tableListFieldTableHeader
        '
        Me.tableListFieldTableHeader.Text = "Table"
        '
        'tableListFieldFilterHeader
        '
        Me.tableListFieldFilterHeader.Text = "Filter"
        '
        'tableListFieldFormatHeader
        '
        Me.tableListFieldFormatHeader.Text = "Format"
        '
        'contextMenuFieldListMenu
        '
        Me.contextMenuFieldListMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.fieldListRemoveColumnToolStripMenuItem})
        Me.contextMenuFieldListMenu.Name = "cmxFormatMenu"
        Me.contextMenuFieldListMenu.Size = New System.Drawing.Size(164, 26)
        '
        'fieldListRemoveColumnToolStripMenuItem
        '
        Me.fieldListRemoveColumnToolStripMenuItem.Name = "fieldListRemoveColumnToolStripMenuItem"
        Me.fieldListRemoveColumnToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.fieldListRemoveColumnToolStripMenuItem.Text = "Remove Column"
        '
        'panelColumnDetails
        '
        Me.panelColumnDetails.AutoSize = True
        Me.panelColumnDetails.Controls.Add(Me.groupBoxFieldFormatControl)
        Me.panelColumnDetails.Controls.Add(Me.groupBoxFieldFilterControl)
        Me.panelColumnDetails.Controls.Add(Me.groupBoxFieldWhereCondition)
        Me.panelColumnDetails.Controls.Add(Me.Panel10)
        Me.panelColumnDetails.Controls.Add(Me.panelFieldBasicInfo)
        Me.panelColumnDetails.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelColumnDetails.Location = New System.Drawing.Point(0, 128)
        Me.panelColumnDetails.Name = "panelColumnDetails"
        Me.panelColumnDetails.Size = New System.Drawing.Size(925, 293)
        Me.panelColumnDetails.TabIndex = 1
        Me.panelColumnDetails.Visible = False
        '
        'groupBoxFieldFormatControl
        '
        Me.groupBoxFieldFormatControl.Controls.Add(Me.pnlFCCondition)
        Me.groupBoxFieldFormatControl.Controls.Add(Me.listViewFieldConditions)
        Me.groupBoxFieldFormatControl.Controls.Add(Me.Panel13)
        Me.groupBoxFieldFormatControl.Controls.Add(Me.Panel14)
        Me.groupBoxFieldFormatControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.groupBoxFieldFormatControl.Location = New System.Drawing.Point(0, 138)
        Me.groupBoxFieldFormatControl.Name = "groupBoxFieldFormatControl"
        Me.groupBoxFieldFormatControl.Size = New System.Drawing.Size(925, 155)
        Me.groupBoxFieldFormatControl.TabIndex = 14
        Me.groupBoxFieldFormatControl.TabStop = False
        Me.groupBoxFieldFormatControl.Text = "Format Control"
        '
        'pnlFCCondition
        '
        Me.pnlFCCondition.Controls.Add(Me.buttonFieldConditionCancel)
        Me.pnlFCCondition.Controls.Add(Me.buttonFieldConditionApply)
        Me.pnlFCCondition.Controls.Add(Me.checkBoxFieldConditionEffectsRow)
        Me.pnlFCCondition.Controls.Add(Me.buttonFieldConditionBackColorPick)
        Me.pnlFCCondition.Controls.Add(Me.textBoxFieldConditionBackColor)
        Me.pnlFCCondition.Controls.Add(Me.labelFieldConditionBackColor)
        Me.pnlFCCondition.Controls.Add(Me.buttonFieldConditionForeColorPick)
        Me.pnlFCCondition.Controls.Add(Me.textBoxFieldConditionForeColor)
        Me.pnlFCCondition.Controls.Add(Me.labelFieldConditionForeColor)
        Me.pnlFCCondition.Controls.Add(Me.comboBoxFieldConditionFontStyle)
        Me.pnlFCCondition.Controls.Add(Me.labelFieldConditionFontStyle)
        Me.pnlFCCondition.Controls.Add(Me.textBoxFieldConditionValue)
        Me.pnlFCCondition.Controls.Add(Me.labelFieldConditionValue)
        Me.pnlFCCondition.Controls.Add(Me.comboBoxFieldConditionCondition)
        Me.pnlFCCondition.Controls.Add(Me.labelFieldConditionCondition)
        Me.pnlFCCondition.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFCCondition.Location = New System.Drawing.Point(3, 129)
        Me.pnlFCCondition.Name = "pnlFCCondition"
        Me.pnlFCCondition.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlFCCondition.Size = New System.Drawing.Size(919, 25)
        Me.pnlFCCondition.TabIndex = 14
        Me.pnlFCCondition.Visible = False
        '
        'buttonFieldConditionCancel
        '
        Me.buttonFieldConditionCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.buttonFieldConditionCancel.Enabled = False
        Me.buttonFieldConditionCancel.Location = New System.Drawing.Point(767, 2)
        Me.buttonFieldConditionCancel.Name = "buttonFieldConditionCancel"
        Me.buttonFieldConditionCancel.Size = New System.Drawing.Size(75, 21)
        Me.buttonFieldConditionCancel.TabIndex = 28
        Me.buttonFieldConditionCancel.Text = "Cancel"
        Me.buttonFieldConditionCancel.UseVisualStyleBackColor = True
        '
        'buttonFieldConditionApply
        '
        Me.buttonFieldConditionApply.Dock = System.Windows.Forms.DockStyle.Right
        Me.buttonFieldConditionApply.Enabled = False
        Me.buttonFieldConditionApply.Location = New System.Drawing.Point(842, 2)
        Me.buttonFieldConditionApply.Name = "buttonFieldConditionApply"
        Me.buttonFieldConditionApply.Size = New System.Drawing.Size(75, 21)
        Me.buttonFieldConditionApply.TabIndex = 27
        Me.buttonFieldConditionApply.Text = "Apply"
        Me.buttonFieldConditionApply.UseVisualStyleBackColor = True
        '
        'checkBoxFieldConditionEffectsRow
        '
        Me.checkBoxFieldConditionEffectsRow.AutoSize = True
        Me.checkBoxFieldConditionEffectsRow.Dock = System.Windows.Forms.DockStyle.Left
        Me.checkBoxFieldConditionEffectsRow.Location = New System.Drawing.Point(704, 2)
        Me.checkBoxFieldConditionEffectsRow.MinimumSize = New System.Drawing.Size(0, 20)
        Me.checkBoxFieldConditionEffectsRow.Name = "checkBoxFieldConditionEffectsRow"
        Me.checkBoxFieldConditionEffectsRow.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.checkBoxFieldConditionEffectsRow.Size = New System.Drawing.Size(60, 21)
        Me.checkBoxFieldConditionEffectsRow.TabIndex = 26
        Me.checkBoxFieldConditionEffectsRow.Text = "Row"
        Me.checkBoxFieldConditionEffectsRow.UseVisualStyleBackColor = True
        '
        'buttonFieldConditionBackColorPick
        '
        Me.buttonFieldConditionBackColorPick.Dock = System.Windows.Forms.DockStyle.Left
        Me.buttonFieldConditionBackColorPick.Image = My.Resources.Resources.color_swatch
        Me.buttonFieldConditionBackColorPick.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.buttonFieldConditionBackColorPick.Location = New System.Drawing.Point(679, 2)
        Me.buttonFieldConditionBackColorPick.Name = "buttonFieldConditionBackColorPick"
        Me.buttonFieldConditionBackColorPick.Size = New System.Drawing.Size(25, 21)
        Me.buttonFieldConditionBackColorPick.TabIndex = 19
        Me.buttonFieldConditionBackColorPick.Tag = "textBoxFieldConditionBackColor"
        Me.buttonFieldConditionBackColorPick.UseVisualStyleBackColor = True
        '
        'textBoxFieldConditionBackColor
        '
        Me.textBoxFieldConditionBackColor.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxFieldConditionBackColor.Location = New System.Drawing.Point(615, 2)
        Me.textBoxFieldConditionBackColor.Name = "textBoxFieldConditionBackColor"
        Me.textBoxFieldConditionBackColor.Size = New System.Drawing.Size(64, 20)
        Me.textBoxFieldConditionBackColor.TabIndex = 18
        '
        'labelFieldConditionBackColor
        '
        Me.labelFieldConditionBackColor.AutoSize = True
        Me.labelFieldConditionBackColor.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldConditionBackColor.Location = New System.Drawing.Point(541, 2)
        Me.labelFieldConditionBackColor.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldConditionBackColor.Name = "labelFieldConditionBackColor"
        Me.labelFieldConditionBackColor.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldConditionBackColor.Size = New System.Drawing.Size(74, 20)
        Me.labelFieldConditionBackColor.TabIndex = 17
        Me.labelFieldConditionBackColor.Text = "Back Color:"
        Me.labelFieldConditionBackColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'buttonFieldConditionForeColorPick
        '
        Me.buttonFieldConditionForeColorPick.Dock = System.Windows.Forms.DockStyle.Left
        Me.buttonFieldConditionForeColorPick.Image = My.Resources.Resources.color_swatch
        Me.buttonFieldConditionForeColorPick.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.buttonFieldConditionForeColorPick.Location = New System.Drawing.Point(516, 2)
        Me.buttonFieldConditionForeColorPick.Name = "buttonFieldConditionForeColorPick"
        Me.buttonFieldConditionForeColorPick.Size = New System.Drawing.Size(25, 21)
        Me.buttonFieldConditionForeColorPick.TabIndex = 16
        Me.buttonFieldConditionForeColorPick.Tag = "textBoxFieldConditionForeColor"
        Me.buttonFieldConditionForeColorPick.UseVisualStyleBackColor = True
        '
        'textBoxFieldConditionForeColor
        '
        Me.textBoxFieldConditionForeColor.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxFieldConditionForeColor.Location = New System.Drawing.Point(452, 2)
        Me.textBoxFieldConditionForeColor.Name = "textBoxFieldConditionForeColor"
        Me.textBoxFieldConditionForeColor.Size = New System.Drawing.Size(64, 20)
        Me.textBoxFieldConditionForeColor.TabIndex = 15
        '
        'labelFieldConditionForeColor
        '
        Me.labelFieldConditionForeColor.AutoSize = True
        Me.labelFieldConditionForeColor.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldConditionForeColor.Location = New System.Drawing.Point(382, 2)
        Me.labelFieldConditionForeColor.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldConditionForeColor.Name = "labelFieldConditionForeColor"
        Me.labelFieldConditionForeColor.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldConditionForeColor.Size = New System.Drawing.Size(70, 20)
        Me.labelFieldConditionForeColor.TabIndex = 14
        Me.labelFieldConditionForeColor.Text = "Fore Color:"
        Me.labelFieldConditionForeColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboBoxFieldConditionFontStyle
        '
        Me.comboBoxFieldConditionFontStyle.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxFieldConditionFontStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxFieldConditionFontStyle.FormattingEnabled = True
        Me.comboBoxFieldConditionFontStyle.Items.AddRange(New Object() {"No Change", "Normal", "Bold", "Italics", "Bold and Italics", "UnderLine", "Underline and Bold", "Underline and Italics", "Underline, Bold and Italics", "StrikeOut", "StrikeOut and Bold", "StrikeOut and Italics", "StrikeOut , Bold and Italics", "StrikeOut and UnderLine", "StrikeOut, UnderLine and Bold", "StrikeOut, UnderLine and Italics", "StrikeOut, UnderLine, Italics and Bold"})
        Me.comboBoxFieldConditionFontStyle.Location = New System.Drawing.Point(298, 2)
        Me.comboBoxFieldConditionFontStyle.Name = "comboBoxFieldConditionFontStyle"
        Me.comboBoxFieldConditionFontStyle.Size = New System.Drawing.Size(84, 21)
        Me.comboBoxFieldConditionFontStyle.TabIndex = 9
        '
        'labelFieldConditionFontStyle
        '
        Me.labelFieldConditionFontStyle.AutoSize = True
        Me.labelFieldConditionFontStyle.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldConditionFontStyle.Location = New System.Drawing.Point(229, 2)
        Me.labelFieldConditionFontStyle.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldConditionFontStyle.Name = "labelFieldConditionFontStyle"
        Me.labelFieldConditionFontStyle.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldConditionFontStyle.Size = New System.Drawing.Size(69, 20)
        Me.labelFieldConditionFontStyle.TabIndex = 8
        Me.labelFieldConditionFontStyle.Text = "Font Style:"
        Me.labelFieldConditionFontStyle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textBoxFieldConditionValue
        '
        Me.textBoxFieldConditionValue.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxFieldConditionValue.Location = New System.Drawing.Point(175, 2)
        Me.textBoxFieldConditionValue.Name = "textBoxFieldConditionValue"
        Me.textBoxFieldConditionValue.Size = New System.Drawing.Size(54, 20)
        Me.textBoxFieldConditionValue.TabIndex = 25
        '
        'labelFieldConditionValue
        '
        Me.labelFieldConditionValue.AutoSize = True
        Me.labelFieldConditionValue.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldConditionValue.Location = New System.Drawing.Point(126, 2)
        Me.labelFieldConditionValue.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldConditionValue.Name = "labelFieldConditionValue"
        Me.labelFieldConditionValue.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldConditionValue.Size = New System.Drawing.Size(49, 20)
        Me.labelFieldConditionValue.TabIndex = 24
        Me.labelFieldConditionValue.Text = "Value:"
        Me.labelFieldConditionValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboBoxFieldConditionCondition
        '
        Me.comboBoxFieldConditionCondition.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxFieldConditionCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxFieldConditionCondition.FormattingEnabled = True
        Me.comboBoxFieldConditionCondition.Location = New System.Drawing.Point(56, 2)
        Me.comboBoxFieldConditionCondition.Name = "comboBoxFieldConditionCondition"
        Me.comboBoxFieldConditionCondition.Size = New System.Drawing.Size(70, 21)
        Me.comboBoxFieldConditionCondition.TabIndex = 23
        '
        'labelFieldConditionCondition
        '
        Me.labelFieldConditionCondition.AutoSize = True
        Me.labelFieldConditionCondition.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldConditionCondition.Location = New System.Drawing.Point(2, 2)
        Me.labelFieldConditionCondition.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldConditionCondition.Name = "labelFieldConditionCondition"
        Me.labelFieldConditionCondition.Size = New System.Drawing.Size(54, 20)
        Me.labelFieldConditionCondition.TabIndex = 22
        Me.labelFieldConditionCondition.Text = "Condition:"
        Me.labelFieldConditionCondition.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'listViewFieldConditions
        '
        Me.listViewFieldConditions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.tableListFieldConditionConditionHeader, Me.tableListFieldConditionValueHeader, Me.tableListFieldConditionFontStyleHeader, Me.tableListFieldConditionForeColorHeader, Me.tableListFieldConditionBackColorHeader, Me.tableListFieldConditionAffectHeader})
        Me.listViewFieldConditions.ContextMenuStrip = Me.contextMenuConditionListMenu
        Me.listViewFieldConditions.Dock = System.Windows.Forms.DockStyle.Top
        Me.listViewFieldConditions.FullRowSelect = True
        Me.listViewFieldConditions.GridLines = True
        Me.listViewFieldConditions.Location = New System.Drawing.Point(3, 66)
        Me.listViewFieldConditions.MultiSelect = False
        Me.listViewFieldConditions.Name = "listViewFieldConditions"
        Me.listViewFieldConditions.Size = New System.Drawing.Size(919, 63)
        Me.listViewFieldConditions.TabIndex = 4
        Me.listViewFieldConditions.UseCompatibleStateImageBehavior = False
        Me.listViewFieldConditions.View = System.Windows.Forms.View.Details
        '
        'tableListFieldConditionConditionHeader
        '
        Me.tableListFieldConditionConditionHeader.Text = "Condition"
        Me.tableListFieldConditionConditionHeader.Width = 78
        '
        'tableListFieldConditionValueHeader
        '
        Me.tableListFieldConditionValueHeader.Text = "Value"
        Me.tableListFieldConditionValueHeader.Width = 79
        '
        'tableListFieldConditionFontStyleHeader
        '
        Me.tableListFieldConditionFontStyleHeader.Text = "Font Style"
        Me.tableListFieldConditionFontStyleHeader.Width = 125
        '
        'tableListFieldConditionForeColorHeader
        '
        Me.tableListFieldConditionForeColorHeader.Text = "ForeColor"
        Me.tableListFieldConditionForeColorHeader.Width = 79
        '
        'tableListFieldConditionBackColorHeader
        '
        Me.tableListFieldConditionBackColorHeader.Text = "BackColor"
        Me.tableListFieldConditionBackColorHeader.Width = 83
        '
        'tableListFieldConditionAffectHeader
        '
        Me.tableListFieldConditionAffectHeader.Text = "Affect"
        Me.tableListFieldConditionAffectHeader.Width = 61
        '
        'contextMenuConditionListMenu
        '
        Me.contextMenuConditionListMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.conditionListAddConditionToolStripMenuItem, Me.conditionListRemoveConditionToolStripMenuItem, Me.conditionListToolStripMenuItemSeperator, Me.conditionListMoveUpToolStripMenuItem, Me.conditionListMoveDownToolStripMenuItem})
        Me.contextMenuConditionListMenu.Name = "cmxFormatMenu"
        Me.contextMenuConditionListMenu.Size = New System.Drawing.Size(174, 98)
        '
        'conditionListAddConditionToolStripMenuItem
        '
        Me.conditionListAddConditionToolStripMenuItem.Name = "conditionListAddConditionToolStripMenuItem"
        Me.conditionListAddConditionToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.conditionListAddConditionToolStripMenuItem.Text = "Add Condition"
        '
        'conditionListRemoveConditionToolStripMenuItem
        '
        Me.conditionListRemoveConditionToolStripMenuItem.Name = "conditionListRemoveConditionToolStripMenuItem"
        Me.conditionListRemoveConditionToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.conditionListRemoveConditionToolStripMenuItem.Text = "Remove Condition"
        '
        'conditionListToolStripMenuItemSeperator
        '
        Me.conditionListToolStripMenuItemSeperator.Name = "conditionListToolStripMenuItemSeperator"
        Me.conditionListToolStripMenuItemSeperator.Size = New System.Drawing.Size(170, 6)
        '
        'conditionListMoveUpToolStripMenuItem
        '
        Me.conditionListMoveUpToolStripMenuItem.Name = "conditionListMoveUpToolStripMenuItem"
        Me.conditionListMoveUpToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.conditionListMoveUpToolStripMenuItem.Text = "Move Up"
        '
        'conditionListMoveDownToolStripMenuItem
        '
        Me.conditionListMoveDownToolStripMenuItem.Name = "conditionListMoveDownToolStripMenuItem"
        Me.conditionListMoveDownToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.conditionListMoveDownToolStripMenuItem.Text = "Move Down"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.textBoxFieldNullReplacement)
        Me.Panel13.Controls.Add(Me.labelFieldNullReplacement)
        Me.Panel13.Controls.Add(Me.textBoxFieldSuffix)
        Me.Panel13.Controls.Add(Me.labelFieldSuffix)
        Me.Panel13.Controls.Add(Me.textBoxFieldPrefix)
        Me.Panel13.Controls.Add(Me.labelFieldPrefix)
        Me.Panel13.Controls.Add(Me.textBoxFieldDivisor)
        Me.Panel13.Controls.Add(Me.labelFieldDivisor)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(3, 41)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel13.Size = New System.Drawing.Size(919, 25)
        Me.Panel13.TabIndex = 13
        '
        'textBoxFieldNullReplacement
        '
        Me.textBoxFieldNullReplacement.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxFieldNullReplacement.Location = New System.Drawing.Point(478, 2)
        Me.textBoxFieldNullReplacement.Name = "textBoxFieldNullReplacement"
        Me.textBoxFieldNullReplacement.Size = New System.Drawing.Size(71, 20)
        Me.textBoxFieldNullReplacement.TabIndex = 15
        '
        'labelFieldNullReplacement
        '
        Me.labelFieldNullReplacement.AutoSize = True
        Me.labelFieldNullReplacement.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldNullReplacement.Location = New System.Drawing.Point(372, 2)
        Me.labelFieldNullReplacement.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldNullReplacement.Name = "labelFieldNullReplacement"
        Me.labelFieldNullReplacement.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldNullReplacement.Size = New System.Drawing.Size(106, 20)
        Me.labelFieldNullReplacement.TabIndex = 14
        Me.labelFieldNullReplacement.Text = "Null Replacement:"
        Me.labelFieldNullReplacement.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textBoxFieldSuffix
        '
        Me.textBoxFieldSuffix.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxFieldSuffix.Location = New System.Drawing.Point(301, 2)
        Me.textBoxFieldSuffix.Name = "textBoxFieldSuffix"
        Me.textBoxFieldSuffix.Size = New System.Drawing.Size(71, 20)
        Me.textBoxFieldSuffix.TabIndex = 22
        '
        'labelFieldSuffix
        '
        Me.labelFieldSuffix.AutoSize = True
        Me.labelFieldSuffix.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldSuffix.Location = New System.Drawing.Point(253, 2)
        Me.labelFieldSuffix.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldSuffix.Name = "labelFieldSuffix"
        Me.labelFieldSuffix.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldSuffix.Size = New System.Drawing.Size(48, 20)
        Me.labelFieldSuffix.TabIndex = 21
        Me.labelFieldSuffix.Text = "Suffix:"
        Me.labelFieldSuffix.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textBoxFieldPrefix
        '
        Me.textBoxFieldPrefix.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxFieldPrefix.Location = New System.Drawing.Point(182, 2)
        Me.textBoxFieldPrefix.Name = "textBoxFieldPrefix"
        Me.textBoxFieldPrefix.Size = New System.Drawing.Size(71, 20)
        Me.textBoxFieldPrefix.TabIndex = 20
        '
        'labelFieldPrefix
        '
        Me.labelFieldPrefix.AutoSize = True
        Me.labelFieldPrefix.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldPrefix.Location = New System.Drawing.Point(134, 2)
        Me.labelFieldPrefix.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldPrefix.Name = "labelFieldPrefix"
        Me.labelFieldPrefix.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldPrefix.Size = New System.Drawing.Size(48, 20)
        Me.labelFieldPrefix.TabIndex = 19
        Me.labelFieldPrefix.Text = "Prefix:"
        Me.labelFieldPrefix.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textBoxFieldDivisor
        '
        Me.textBoxFieldDivisor.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxFieldDivisor.Location = New System.Drawing.Point(69, 2)
        Me.textBoxFieldDivisor.Name = "textBoxFieldDivisor"
        Me.textBoxFieldDivisor.Size = New System.Drawing.Size(65, 20)
        Me.textBoxFieldDivisor.TabIndex = 18
        '
        'labelFieldDivisor
        '
        Me.labelFieldDivisor.AutoSize = True
        Me.labelFieldDivisor.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldDivisor.Location = New System.Drawing.Point(2, 2)
        Me.labelFieldDivisor.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldDivisor.Name = "labelFieldDivisor"
        Me.labelFieldDivisor.Size = New System.Drawing.Size(67, 20)
        Me.labelFieldDivisor.TabIndex = 17
        Me.labelFieldDivisor.Text = "Field Divisor:"
        Me.labelFieldDivisor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.comboBoxFieldAlignment)
        Me.Panel14.Controls.Add(Me.labelFieldAlignment)
        Me.Panel14.Controls.Add(Me.buttonFieldBackColorPick)
        Me.Panel14.Controls.Add(Me.textBoxFieldBackColor)
        Me.Panel14.Controls.Add(Me.labelFieldBackColor)
        Me.Panel14.Controls.Add(Me.buttonFieldForeColorPick)
        Me.Panel14.Controls.Add(Me.textBoxFieldForeColor)
        Me.Panel14.Controls.Add(Me.labelFieldForeColor)
        Me.Panel14.Controls.Add(Me.comboBoxFieldFontStyle)
        Me.Panel14.Controls.Add(Me.labelFieldFontStyle)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(3, 16)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(919, 25)
        Me.Panel14.TabIndex = 12
        '
        'comboBoxFieldAlignment
        '
        Me.comboBoxFieldAlignment.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxFieldAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxFieldAlignment.FormattingEnabled = True
        Me.comboBoxFieldAlignment.Items.AddRange(New Object() {"Left", "Right", "Center"})
        Me.comboBoxFieldAlignment.Location = New System.Drawing.Point(545, 0)
        Me.comboBoxFieldAlignment.Name = "comboBoxFieldAlignment"
        Me.comboBoxFieldAlignment.Size = New System.Drawing.Size(115, 21)
        Me.comboBoxFieldAlignment.TabIndex = 21
        '
        'labelFieldAlignment
        '
        Me.labelFieldAlignment.AutoSize = True
        Me.labelFieldAlignment.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldAlignment.Location = New System.Drawing.Point(477, 0)
        Me.labelFieldAlignment.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldAlignment.Name = "labelFieldAlignment"
        Me.labelFieldAlignment.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldAlignment.Size = New System.Drawing.Size(68, 20)
        Me.labelFieldAlignment.TabIndex = 20
        Me.labelFieldAlignment.Text = "Alignment:"
        Me.labelFieldAlignment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'buttonFieldBackColorPick
        '
        Me.buttonFieldBackColorPick.Dock = System.Windows.Forms.DockStyle.Left
        Me.buttonFieldBackColorPick.Image = My.Resources.Resources.color_swatch
        Me.buttonFieldBackColorPick.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.buttonFieldBackColorPick.Location = New System.Drawing.Point(452, 0)
        Me.buttonFieldBackColorPick.Name = "buttonFieldBackColorPick"
        Me.buttonFieldBackColorPick.Size = New System.Drawing.Size(25, 25)
        Me.buttonFieldBackColorPick.TabIndex = 19
        Me.buttonFieldBackColorPick.Tag = "textBoxFieldBackColor"
        Me.buttonFieldBackColorPick.UseVisualStyleBackColor = True
        '
        'textBoxFieldBackColor
        '
        Me.textBoxFieldBackColor.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxFieldBackColor.Location = New System.Drawing.Point(381, 0)
        Me.textBoxFieldBackColor.Name = "textBoxFieldBackColor"
        Me.textBoxFieldBackColor.Size = New System.Drawing.Size(71, 20)
        Me.textBoxFieldBackColor.TabIndex = 18
        '
        'labelFieldBackColor
        '
        Me.labelFieldBackColor.AutoSize = True
        Me.labelFieldBackColor.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldBackColor.Location = New System.Drawing.Point(307, 0)
        Me.labelFieldBackColor.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldBackColor.Name = "labelFieldBackColor"
        Me.labelFieldBackColor.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldBackColor.Size = New System.Drawing.Size(74, 20)
        Me.labelFieldBackColor.TabIndex = 17
        Me.labelFieldBackColor.Text = "Back Color:"
        Me.labelFieldBackColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'buttonFieldForeColorPick
        '
        Me.buttonFieldForeColorPick.Dock = System.Windows.Forms.DockStyle.Left
        Me.buttonFieldForeColorPick.Image = My.Resources.Resources.color_swatch
        Me.buttonFieldForeColorPick.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.buttonFieldForeColorPick.Location = New System.Drawing.Point(282, 0)
        Me.buttonFieldForeColorPick.Name = "buttonFieldForeColorPick"
        Me.buttonFieldForeColorPick.Size = New System.Drawing.Size(25, 25)
        Me.buttonFieldForeColorPick.TabIndex = 16
        Me.buttonFieldForeColorPick.Tag = "textBoxFieldForeColor"
        Me.buttonFieldForeColorPick.UseVisualStyleBackColor = True
        '
        'textBoxFieldForeColor
        '
        Me.textBoxFieldForeColor.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxFieldForeColor.Location = New System.Drawing.Point(211, 0)
        Me.textBoxFieldForeColor.Name = "textBoxFieldForeColor"
        Me.textBoxFieldForeColor.Size = New System.Drawing.Size(71, 20)
        Me.textBoxFieldForeColor.TabIndex = 15
        '
        'labelFieldForeColor
        '
        Me.labelFieldForeColor.AutoSize = True
        Me.labelFieldForeColor.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldForeColor.Location = New System.Drawing.Point(141, 0)
        Me.labelFieldForeColor.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldForeColor.Name = "labelFieldForeColor"
        Me.labelFieldForeColor.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldForeColor.Size = New System.Drawing.Size(70, 20)
        Me.labelFieldForeColor.TabIndex = 14
        Me.labelFieldForeColor.Text = "Fore Color:"
        Me.labelFieldForeColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboBoxFieldFontStyle
        '
        Me.comboBoxFieldFontStyle.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxFieldFontStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxFieldFontStyle.FormattingEnabled = True
        Me.comboBoxFieldFontStyle.Items.AddRange(New Object() {"No Change", "Bold", "Italics", "Bold and Italics", "UnderLine", "Underline and Bold", "Underline and Italics", "Underline, Bold and Italics", "StrikeOut", "StrikeOut and Bold", "StrikeOut and Italics", "StrikeOut , Bold and Italics", "StrikeOut and UnderLine", "StrikeOut, UnderLine and Bold", "StrikeOut, UnderLine and Italics", "StrikeOut, UnderLine, Italics and Bold"})
        Me.comboBoxFieldFontStyle.Location = New System.Drawing.Point(57, 0)
        Me.comboBoxFieldFontStyle.Name = "comboBoxFieldFontStyle"
        Me.comboBoxFieldFontStyle.Size = New System.Drawing.Size(84, 21)
        Me.comboBoxFieldFontStyle.TabIndex = 9
        '
        'labelFieldFontStyle
        '
        Me.labelFieldFontStyle.AutoSize = True
        Me.labelFieldFontStyle.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldFontStyle.Location = New System.Drawing.Point(0, 0)
        Me.labelFieldFontStyle.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldFontStyle.Name = "labelFieldFontStyle"
        Me.labelFieldFontStyle.Size = New System.Drawing.Size(57, 20)
        Me.labelFieldFontStyle.TabIndex = 8
        Me.labelFieldFontStyle.Text = "Font Style:"
        Me.labelFieldFontStyle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'groupBoxFieldFilterControl
        '
        Me.groupBoxFieldFilterControl.Controls.Add(Me.pnlFilterControl)
        Me.groupBoxFieldFilterControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.groupBoxFieldFilterControl.Location = New System.Drawing.Point(0, 94)
        Me.groupBoxFieldFilterControl.Name = "groupBoxFieldFilterControl"
        Me.groupBoxFieldFilterControl.Size = New System.Drawing.Size(925, 44)
        Me.groupBoxFieldFilterControl.TabIndex = 13
        Me.groupBoxFieldFilterControl.TabStop = False
        Me.groupBoxFieldFilterControl.Text = "Filter Control"
        Me.groupBoxFieldFilterControl.Visible = False
        '
        'pnlFilterControl
        '
        Me.pnlFilterControl.Controls.Add(Me.comboBoxFieldSearchExclude)
        Me.pnlFilterControl.Controls.Add(Me.textBoxFieldFillInfo)
        Me.pnlFilterControl.Controls.Add(Me.labelFieldListFillInfo)
        Me.pnlFilterControl.Controls.Add(Me.comboBoxFieldCompareMode)
        Me.pnlFilterControl.Controls.Add(Me.labelFieldCompareMode)
        Me.pnlFilterControl.Controls.Add(Me.comboBoxFieldFilterType)
        Me.pnlFilterControl.Controls.Add(Me.labelFieldFilterType)
        Me.pnlFilterControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFilterControl.Location = New System.Drawing.Point(3, 16)
        Me.pnlFilterControl.Name = "pnlFilterControl"
        Me.pnlFilterControl.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlFilterControl.Size = New System.Drawing.Size(919, 25)
        Me.pnlFilterControl.TabIndex = 11
        '
        'comboBoxFieldSearchExclude
        '
        Me.comboBoxFieldSearchExclude.AutoSize = True
        Me.comboBoxFieldSearchExclude.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxFieldSearchExclude.Location = New System.Drawing.Point(646, 2)
        Me.comboBoxFieldSearchExclude.MinimumSize = New System.Drawing.Size(0, 20)
        Me.comboBoxFieldSearchExclude.Name = "comboBoxFieldSearchExclude"
        Me.comboBoxFieldSearchExclude.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.comboBoxFieldSearchExclude.Size = New System.Drawing.Size(113, 21)
        Me.comboBoxFieldSearchExclude.TabIndex = 10
        Me.comboBoxFieldSearchExclude.Text = "Search Exclude"
        Me.comboBoxFieldSearchExclude.UseVisualStyleBackColor = True
        '
        'textBoxFieldFillInfo
        '
        Me.textBoxFieldFillInfo.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxFieldFillInfo.Location = New System.Drawing.Point(507, 2)
        Me.textBoxFieldFillInfo.Name = "textBoxFieldFillInfo"
        Me.textBoxFieldFillInfo.Size = New System.Drawing.Size(139, 20)
        Me.textBoxFieldFillInfo.TabIndex = 13
        '
        'labelFieldListFillInfo
        '
        Me.labelFieldListFillInfo.AutoSize = True
        Me.labelFieldListFillInfo.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldListFillInfo.Location = New System.Drawing.Point(433, 2)
        Me.labelFieldListFillInfo.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldListFillInfo.Name = "labelFieldListFillInfo"
        Me.labelFieldListFillInfo.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldListFillInfo.Size = New System.Drawing.Size(74, 20)
        Me.labelFieldListFillInfo.TabIndex = 12
        Me.labelFieldListFillInfo.Text = "List Fill Info:"
        Me.labelFieldListFillInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboBoxFieldCompareMode
        '
        Me.comboBoxFieldCompareMode.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxFieldCompareMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxFieldCompareMode.FormattingEnabled = True
        Me.comboBoxFieldCompareMode.Items.AddRange(New Object() {"Numeric", "Strings", "Dates"})
        Me.comboBoxFieldCompareMode.Location = New System.Drawing.Point(294, 2)
        Me.comboBoxFieldCompareMode.Name = "comboBoxFieldCompareMode"
        Me.comboBoxFieldCompareMode.Size = New System.Drawing.Size(139, 21)
        Me.comboBoxFieldCompareMode.TabIndex = 9
        '
        'labelFieldCompareMode
        '
        Me.labelFieldCompareMode.AutoSize = True
        Me.labelFieldCompareMode.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldCompareMode.Location = New System.Drawing.Point(200, 2)
        Me.labelFieldCompareMode.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldCompareMode.Name = "labelFieldCompareMode"
        Me.labelFieldCompareMode.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldCompareMode.Size = New System.Drawing.Size(94, 20)
        Me.labelFieldCompareMode.TabIndex = 8
        Me.labelFieldCompareMode.Text = "Compare Mode:"
        Me.labelFieldCompareMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboBoxFieldFilterType
        '
        Me.comboBoxFieldFilterType.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxFieldFilterType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxFieldFilterType.FormattingEnabled = True
        Me.comboBoxFieldFilterType.Items.AddRange(New Object() {"Date", "Number", "Combo", "Limited Combo", "Textbox"})
        Me.comboBoxFieldFilterType.Location = New System.Drawing.Point(61, 2)
        Me.comboBoxFieldFilterType.Name = "comboBoxFieldFilterType"
        Me.comboBoxFieldFilterType.Size = New System.Drawing.Size(139, 21)
        Me.comboBoxFieldFilterType.TabIndex = 7
        '
        'labelFieldFilterType
        '
        Me.labelFieldFilterType.AutoSize = True
        Me.labelFieldFilterType.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldFilterType.Location = New System.Drawing.Point(2, 2)
        Me.labelFieldFilterType.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldFilterType.Name = "labelFieldFilterType"
        Me.labelFieldFilterType.Size = New System.Drawing.Size(59, 20)
        Me.labelFieldFilterType.TabIndex = 6
        Me.labelFieldFilterType.Text = "Filter Type:"
        Me.labelFieldFilterType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'groupBoxFieldWhereCondition
        '
        Me.groupBoxFieldWhereCondition.Controls.Add(Me.pnlWhere)
        Me.groupBoxFieldWhereCondition.Dock = System.Windows.Forms.DockStyle.Top
        Me.groupBoxFieldWhereCondition.Location = New System.Drawing.Point(0, 50)
        Me.groupBoxFieldWhereCondition.Name = "groupBoxFieldWhereCondition"
        Me.groupBoxFieldWhereCondition.Size = New System.Drawing.Size(925, 44)
        Me.groupBoxFieldWhereCondition.TabIndex = 15
        Me.groupBoxFieldWhereCondition.TabStop = False
        Me.groupBoxFieldWhereCondition.Text = "Where Condition"
        '
        'pnlWhere
        '
        Me.pnlWhere.Controls.Add(Me.textBoxFieldCompareTo)
        Me.pnlWhere.Controls.Add(Me.labelFieldCompareTo)
        Me.pnlWhere.Controls.Add(Me.comboBoxFieldComparor)
        Me.pnlWhere.Controls.Add(Me.labelFieldCondition)
        Me.pnlWhere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWhere.Location = New System.Drawing.Point(3, 16)
        Me.pnlWhere.Name = "pnlWhere"
        Me.pnlWhere.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlWhere.Size = New System.Drawing.Size(919, 25)
        Me.pnlWhere.TabIndex = 8
        '
        'textBoxFieldCompareTo
        '
        Me.textBoxFieldCompareTo.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxFieldCompareTo.Location = New System.Drawing.Point(275, 2)
        Me.textBoxFieldCompareTo.Name = "textBoxFieldCompareTo"
        Me.textBoxFieldCompareTo.Size = New System.Drawing.Size(472, 20)
        Me.textBoxFieldCompareTo.TabIndex = 3
        '
        'labelFieldCompareTo
        '
        Me.labelFieldCompareTo.AutoSize = True
        Me.labelFieldCompareTo.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldCompareTo.Location = New System.Drawing.Point(195, 2)
        Me.labelFieldCompareTo.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldCompareTo.Name = "labelFieldCompareTo"
        Me.labelFieldCompareTo.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldCompareTo.Size = New System.Drawing.Size(80, 20)
        Me.labelFieldCompareTo.TabIndex = 2
        Me.labelFieldCompareTo.Text = "Compare To:"
        Me.labelFieldCompareTo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboBoxFieldComparor
        '
        Me.comboBoxFieldComparor.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxFieldComparor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxFieldComparor.FormattingEnabled = True
        Me.comboBoxFieldComparor.Location = New System.Drawing.Point(56, 2)
        Me.comboBoxFieldComparor.Name = "comboBoxFieldComparor"
        Me.comboBoxFieldComparor.Size = New System.Drawing.Size(139, 21)
        Me.comboBoxFieldComparor.TabIndex = 5
        '
        'labelFieldCondition
        '
        Me.labelFieldCondition.AutoSize = True
        Me.labelFieldCondition.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldCondition.Location = New System.Drawing.Point(2, 2)
        Me.labelFieldCondition.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldCondition.Name = "labelFieldCondition"
        Me.labelFieldCondition.Size = New System.Drawing.Size(54, 20)
        Me.labelFieldCondition.TabIndex = 4
        Me.labelFieldCondition.Text = "Condition:"
        Me.labelFieldCondition.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.checkBoxFieldHasFilterControl)
        Me.Panel10.Controls.Add(Me.checkBoxFieldHasFormatControl)
        Me.Panel10.Controls.Add(Me.checkBoxFieldHasWhereConditions)
        Me.Panel10.Controls.Add(Me.checkBoxFieldSortDirection)
        Me.Panel10.Controls.Add(Me.checkBoxFieldSort)
        Me.Panel10.Controls.Add(Me.NumericUpDownShowOrder)
        Me.Panel10.Controls.Add(Me.checkBoxFieldShowColumn)
        Me.Panel10.Controls.Add(Me.checkBoxFieldGroupBy)
        Me.Panel10.Controls.Add(Me.checkBoxFieldIDColumn)
        Me.Panel10.Controls.Add(Me.checkBoxFieldHidden)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 25)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel10.Size = New System.Drawing.Size(925, 25)
        Me.Panel10.TabIndex = 9
        '
        'checkBoxFieldHasFilterControl
        '
        Me.checkBoxFieldHasFilterControl.AutoSize = True
        Me.checkBoxFieldHasFilterControl.Dock = System.Windows.Forms.DockStyle.Left
        Me.checkBoxFieldHasFilterControl.Location = New System.Drawing.Point(670, 2)
        Me.checkBoxFieldHasFilterControl.MinimumSize = New System.Drawing.Size(0, 20)
        Me.checkBoxFieldHasFilterControl.Name = "checkBoxFieldHasFilterControl"
        Me.checkBoxFieldHasFilterControl.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.checkBoxFieldHasFilterControl.Size = New System.Drawing.Size(60, 21)
        Me.checkBoxFieldHasFilterControl.TabIndex = 11
        Me.checkBoxFieldHasFilterControl.Text = "Filter"
        Me.checkBoxFieldHasFilterControl.UseVisualStyleBackColor = True
        '
        'checkBoxFieldHasFormatControl
        '
        Me.checkBoxFieldHasFormatControl.AutoSize = True
        Me.checkBoxFieldHasFormatControl.Dock = System.Windows.Forms.DockStyle.Left
        Me.checkBoxFieldHasFormatControl.Location = New System.Drawing.Point(600, 2)
        Me.checkBoxFieldHasFormatControl.MinimumSize = New System.Drawing.Size(0, 20)
        Me.checkBoxFieldHasFormatControl.Name = "checkBoxFieldHasFormatControl"
        Me.checkBoxFieldHasFormatControl.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.checkBoxFieldHasFormatControl.Size = New System.Drawing.Size(70, 21)
        Me.checkBoxFieldHasFormatControl.TabIndex = 22
        Me.checkBoxFieldHasFormatControl.Text = "Format"
        Me.checkBoxFieldHasFormatControl.UseVisualStyleBackColor = True
        '
        'checkBoxFieldHasWhereConditions
        '
        Me.checkBoxFieldHasWhereConditions.AutoSize = True
        Me.checkBoxFieldHasWhereConditions.Dock = System.Windows.Forms.DockStyle.Left
        Me.checkBoxFieldHasWhereConditions.Location = New System.Drawing.Point(513, 2)
        Me.checkBoxFieldHasWhereConditions.MinimumSize = New System.Drawing.Size(0, 20)
        Me.checkBoxFieldHasWhereConditions.Name = "checkBoxFieldHasWhereConditions"
        Me.checkBoxFieldHasWhereConditions.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.checkBoxFieldHasWhereConditions.Size = New System.Drawing.Size(87, 21)
        Me.checkBoxFieldHasWhereConditions.TabIndex = 6
        Me.checkBoxFieldHasWhereConditions.Text = "Conditions"
        Me.checkBoxFieldHasWhereConditions.UseVisualStyleBackColor = True
        '
        'checkBoxFieldSortDirection
        '
        Me.checkBoxFieldSortDirection.Dock = System.Windows.Forms.DockStyle.Left
        Me.checkBoxFieldSortDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.checkBoxFieldSortDirection.FormattingEnabled = True
        Me.checkBoxFieldSortDirection.Items.AddRange(New Object() {"Ascending", "Descending"})
        Me.checkBoxFieldSortDirection.Location = New System.Drawing.Point(415, 2)
        Me.checkBoxFieldSortDirection.Name = "checkBoxFieldSortDirection"
        Me.checkBoxFieldSortDirection.Size = New System.Drawing.Size(98, 21)
        Me.checkBoxFieldSortDirection.TabIndex = 23
        '
        'checkBoxFieldSort
        '
        Me.checkBoxFieldSort.AutoSize = True
        Me.checkBoxFieldSort.Dock = System.Windows.Forms.DockStyle.Left
        Me.checkBoxFieldSort.Location = New System.Drawing.Point(358, 2)
        Me.checkBoxFieldSort.MinimumSize = New System.Drawing.Size(0, 20)
        Me.checkBoxFieldSort.Name = "checkBoxFieldSort"
        Me.checkBoxFieldSort.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.checkBoxFieldSort.Size = New System.Drawing.Size(57, 21)
        Me.checkBoxFieldSort.TabIndex = 2
        Me.checkBoxFieldSort.Text = "Sort"
        Me.checkBoxFieldSort.UseVisualStyleBackColor = True
        '
        'NumericUpDownShowOrder
        '
        Me.NumericUpDownShowOrder.AutoSize = True
        Me.NumericUpDownShowOrder.Dock = System.Windows.Forms.DockStyle.Left
        Me.NumericUpDownShowOrder.Enabled = False
        Me.NumericUpDownShowOrder.Location = New System.Drawing.Point(311, 2)
        Me.NumericUpDownShowOrder.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.NumericUpDownShowOrder.Name = "NumericUpDownShowOrder"
        Me.NumericUpDownShowOrder.Size = New System.Drawing.Size(47, 20)
        Me.NumericUpDownShowOrder.TabIndex = 20
        '
        'checkBoxFieldShowColumn
        '
        Me.checkBoxFieldShowColumn.AutoSize = True
        Me.checkBoxFieldShowColumn.Dock = System.Windows.Forms.DockStyle.Left
        Me.checkBoxFieldShowColumn.Location = New System.Drawing.Point(243, 2)
        Me.checkBoxFieldShowColumn.MinimumSize = New System.Drawing.Size(0, 20)
        Me.checkBoxFieldShowColumn.Name = "checkBoxFieldShowColumn"
        Me.checkBoxFieldShowColumn.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.checkBoxFieldShowColumn.Size = New System.Drawing.Size(68, 21)
        Me.checkBoxFieldShowColumn.TabIndex = 1
        Me.checkBoxFieldShowColumn.Text = "Show:"
        Me.checkBoxFieldShowColumn.UseVisualStyleBackColor = True
        '
        'checkBoxFieldGroupBy
        '
        Me.checkBoxFieldGroupBy.AutoSize = True
        Me.checkBoxFieldGroupBy.Dock = System.Windows.Forms.DockStyle.Left
        Me.checkBoxFieldGroupBy.Location = New System.Drawing.Point(161, 2)
        Me.checkBoxFieldGroupBy.MinimumSize = New System.Drawing.Size(0, 20)
        Me.checkBoxFieldGroupBy.Name = "checkBoxFieldGroupBy"
        Me.checkBoxFieldGroupBy.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.checkBoxFieldGroupBy.Size = New System.Drawing.Size(82, 21)
        Me.checkBoxFieldGroupBy.TabIndex = 4
        Me.checkBoxFieldGroupBy.Text = "Group By"
        Me.checkBoxFieldGroupBy.UseVisualStyleBackColor = True
        '
        'checkBoxFieldIDColumn
        '
        Me.checkBoxFieldIDColumn.AutoSize = True
        Me.checkBoxFieldIDColumn.Dock = System.Windows.Forms.DockStyle.Left
        Me.checkBoxFieldIDColumn.Location = New System.Drawing.Point(74, 2)
        Me.checkBoxFieldIDColumn.MinimumSize = New System.Drawing.Size(0, 20)
        Me.checkBoxFieldIDColumn.Name = "checkBoxFieldIDColumn"
        Me.checkBoxFieldIDColumn.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.checkBoxFieldIDColumn.Size = New System.Drawing.Size(87, 21)
        Me.checkBoxFieldIDColumn.TabIndex = 11
        Me.checkBoxFieldIDColumn.Text = "ID Column"
        Me.checkBoxFieldIDColumn.UseVisualStyleBackColor = True
        '
        'checkBoxFieldHidden
        '
        Me.checkBoxFieldHidden.AutoSize = True
        Me.checkBoxFieldHidden.Dock = System.Windows.Forms.DockStyle.Left
        Me.checkBoxFieldHidden.Location = New System.Drawing.Point(2, 2)
        Me.checkBoxFieldHidden.MinimumSize = New System.Drawing.Size(0, 20)
        Me.checkBoxFieldHidden.Name = "checkBoxFieldHidden"
        Me.checkBoxFieldHidden.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.checkBoxFieldHidden.Size = New System.Drawing.Size(72, 21)
        Me.checkBoxFieldHidden.TabIndex = 3
        Me.checkBoxFieldHidden.Text = "Hidden"
        Me.checkBoxFieldHidden.UseVisualStyleBackColor = True
        '
        'panelFieldBasicInfo
        '
        Me.panelFieldBasicInfo.Controls.Add(Me.buttonFieldCancel)
        Me.panelFieldBasicInfo.Controls.Add(Me.buttonFieldApply)
        Me.panelFieldBasicInfo.Controls.Add(Me.comboBoxFieldLinking)
        Me.panelFieldBasicInfo.Controls.Add(Me.labelFieldLinking)
        Me.panelFieldBasicInfo.Controls.Add(Me.textBoxFieldField)
        Me.panelFieldBasicInfo.Controls.Add(Me.labelFieldField)
        Me.panelFieldBasicInfo.Controls.Add(Me.textBoxFieldColumnName)
        Me.panelFieldBasicInfo.Controls.Add(Me.labelFieldColumnName)
        Me.panelFieldBasicInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelFieldBasicInfo.Location = New System.Drawing.Point(0, 0)
        Me.panelFieldBasicInfo.Name = "panelFieldBasicInfo"
        Me.panelFieldBasicInfo.Padding = New System.Windows.Forms.Padding(2)
        Me.panelFieldBasicInfo.Size = New System.Drawing.Size(925, 25)
        Me.panelFieldBasicInfo.TabIndex = 0
        '
        'buttonFieldCancel
        '
        Me.buttonFieldCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.buttonFieldCancel.Enabled = False
        Me.buttonFieldCancel.Location = New System.Drawing.Point(773, 2)
        Me.buttonFieldCancel.Name = "buttonFieldCancel"
        Me.buttonFieldCancel.Size = New System.Drawing.Size(75, 21)
        Me.buttonFieldCancel.TabIndex = 30
        Me.buttonFieldCancel.Text = "Cancel"
        Me.buttonFieldCancel.UseVisualStyleBackColor = True
        '
        'buttonFieldApply
        '
        Me.buttonFieldApply.Dock = System.Windows.Forms.DockStyle.Right
        Me.buttonFieldApply.Enabled = False
        Me.buttonFieldApply.Location = New System.Drawing.Point(848, 2)
        Me.buttonFieldApply.Name = "buttonFieldApply"
        Me.buttonFieldApply.Size = New System.Drawing.Size(75, 21)
        Me.buttonFieldApply.TabIndex = 29
        Me.buttonFieldApply.Text = "Apply"
        Me.buttonFieldApply.UseVisualStyleBackColor = True
        '
        'comboBoxFieldLinking
        '
        Me.comboBoxFieldLinking.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxFieldLinking.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxFieldLinking.FormattingEnabled = True
        Me.comboBoxFieldLinking.Items.AddRange(New Object() {"No Linking", "Computer Link", "Location Link", "Client Link"})
        Me.comboBoxFieldLinking.Location = New System.Drawing.Point(446, 2)
        Me.comboBoxFieldLinking.Name = "comboBoxFieldLinking"
        Me.comboBoxFieldLinking.Size = New System.Drawing.Size(139, 21)
        Me.comboBoxFieldLinking.TabIndex = 5
        '
        'labelFieldLinking
        '
        Me.labelFieldLinking.AutoSize = True
        Me.labelFieldLinking.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldLinking.Location = New System.Drawing.Point(390, 2)
        Me.labelFieldLinking.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldLinking.Name = "labelFieldLinking"
        Me.labelFieldLinking.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldLinking.Size = New System.Drawing.Size(56, 20)
        Me.labelFieldLinking.TabIndex = 4
        Me.labelFieldLinking.Text = "Linking:"
        Me.labelFieldLinking.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textBoxFieldField
        '
        Me.textBoxFieldField.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxFieldField.Location = New System.Drawing.Point(258, 2)
        Me.textBoxFieldField.Name = "textBoxFieldField"
        Me.textBoxFieldField.Size = New System.Drawing.Size(132, 20)
        Me.textBoxFieldField.TabIndex = 3
        '
        'labelFieldField
        '
        Me.labelFieldField.AutoSize = True
        Me.labelFieldField.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldField.Location = New System.Drawing.Point(214, 2)
        Me.labelFieldField.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldField.Name = "labelFieldField"
        Me.labelFieldField.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelFieldField.Size = New System.Drawing.Size(44, 20)
        Me.labelFieldField.TabIndex = 2
        Me.labelFieldField.Text = "Field:"
        Me.labelFieldField.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textBoxFieldColumnName
        '
        Me.textBoxFieldColumnName.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxFieldColumnName.Location = New System.Drawing.Point(78, 2)
        Me.textBoxFieldColumnName.Name = "textBoxFieldColumnName"
        Me.textBoxFieldColumnName.Size = New System.Drawing.Size(136, 20)
        Me.textBoxFieldColumnName.TabIndex = 1
        '
        'labelFieldColumnName
        '
        Me.labelFieldColumnName.AutoSize = True
        Me.labelFieldColumnName.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelFieldColumnName.Location = New System.Drawing.Point(2, 2)
        Me.labelFieldColumnName.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelFieldColumnName.Name = "labelFieldColumnName"
        Me.labelFieldColumnName.Size = New System.Drawing.Size(76, 20)
        Me.labelFieldColumnName.TabIndex = 0
        Me.labelFieldColumnName.Text = "Column Name:"
        Me.labelFieldColumnName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Splitter4
        '
        Me.Splitter4.Location = New System.Drawing.Point(121, 0)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(3, 421)
        Me.Splitter4.TabIndex = 2
        Me.Splitter4.TabStop = False
        '
        'treeViewFields
        '
        Me.treeViewFields.ContextMenuStrip = Me.contextMenuTableTreeMenu
        Me.treeViewFields.Dock = System.Windows.Forms.DockStyle.Left
        Me.treeViewFields.Location = New System.Drawing.Point(0, 0)
        Me.treeViewFields.Name = "treeViewFields"
        Me.treeViewFields.Size = New System.Drawing.Size(121, 421)
        Me.treeViewFields.TabIndex = 0
        '
        'toolStripDataViewHeader
        '
        Me.toolStripDataViewHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripLabelDataViewName, Me.textBoxDataviewName, Me.ToolStripSeparator1, Me.toolStripLabelFolder, Me.comboBoxFolder, Me.toolStripLabelAdditionalWhere, Me.textBoxAdditionalWhere, Me.toolStripDropDownButtonIcon})
        Me.toolStripDataViewHeader.Location = New System.Drawing.Point(0, 39)
        Me.toolStripDataViewHeader.Name = "toolStripDataViewHeader"
        Me.toolStripDataViewHeader.Size = New System.Drawing.Size(1049, 25)
        Me.toolStripDataViewHeader.TabIndex = 2
        Me.toolStripDataViewHeader.Text = "ToolStrip1"
        '
        'toolStripLabelDataViewName
        '
        Me.toolStripLabelDataViewName.Name = "toolStripLabelDataViewName"
        Me.toolStripLabelDataViewName.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.toolStripLabelDataViewName.Size = New System.Drawing.Size(102, 22)
        Me.toolStripLabelDataViewName.Text = "Dataview Name"
        '
        'textBoxDataviewName
        '
        Me.textBoxDataviewName.Name = "textBoxDataviewName"
        Me.textBoxDataviewName.Size = New System.Drawing.Size(100, 25)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'toolStripLabelFolder
        '
        Me.toolStripLabelFolder.Name = "toolStripLabelFolder"
        Me.toolStripLabelFolder.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.toolStripLabelFolder.Size = New System.Drawing.Size(52, 22)
        Me.toolStripLabelFolder.Text = "Folder"
        '
        'comboBoxFolder
        '
        Me.comboBoxFolder.Name = "comboBoxFolder"
        Me.comboBoxFolder.Size = New System.Drawing.Size(92, 25)
        '
        'toolStripLabelAdditionalWhere
        '
        Me.toolStripLabelAdditionalWhere.Name = "toolStripLabelAdditionalWhere"
        Me.toolStripLabelAdditionalWhere.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.toolStripLabelAdditionalWhere.Size = New System.Drawing.Size(111, 22)
        Me.toolStripLabelAdditionalWhere.Text = "Additional Where"
        '
        'textBoxAdditionalWhere
        '
        Me.textBoxAdditionalWhere.Name = "textBoxAdditionalWhere"
        Me.textBoxAdditionalWhere.Size = New System.Drawing.Size(132, 25)
        '
        'toolStripDropDownButtonIcon
        '
        Me.toolStripDropDownButtonIcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripDropDownButtonIcon.Name = "toolStripDropDownButtonIcon"
        Me.toolStripDropDownButtonIcon.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.toolStripDropDownButtonIcon.Size = New System.Drawing.Size(55, 22)
        Me.toolStripDropDownButtonIcon.Text = "Icon"
        '
        'Splitter5
        '
        Me.Splitter5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter5.Location = New System.Drawing.Point(0, 177)
        Me.Splitter5.Name = "Splitter5"
        Me.Splitter5.Size = New System.Drawing.Size(1049, 3)
        Me.Splitter5.TabIndex = 3
        Me.Splitter5.TabStop = False
        '
        'panelIconAndControls
        '
        Me.panelIconAndControls.Controls.Add(Me.panelBottom)
        Me.panelIconAndControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelIconAndControls.Location = New System.Drawing.Point(0, 601)
        Me.panelIconAndControls.Name = "panelIconAndControls"
        Me.panelIconAndControls.Size = New System.Drawing.Size(1049, 102)
        Me.panelIconAndControls.TabIndex = 4
        '
        'panelBottom
        '
        Me.panelBottom.Controls.Add(Me.panelIconConditions)
        Me.panelBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelBottom.Location = New System.Drawing.Point(0, 0)
        Me.panelBottom.Name = "panelBottom"
        Me.panelBottom.Size = New System.Drawing.Size(1049, 102)
        Me.panelBottom.TabIndex = 1
        '
        'panelIconConditions
        '
        Me.panelIconConditions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelIconConditions.Controls.Add(Me.listViewIconControl)
        Me.panelIconConditions.Controls.Add(Me.panelIconControl)
        Me.panelIconConditions.Location = New System.Drawing.Point(127, 0)
        Me.panelIconConditions.Name = "panelIconConditions"
        Me.panelIconConditions.Size = New System.Drawing.Size(922, 100)
        Me.panelIconConditions.TabIndex = 0
        '
        'listViewIconControl
        '
        Me.listViewIconControl.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader25, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24})
        Me.listViewIconControl.ContextMenuStrip = Me.contextMenuIconConditionMenu
        Me.listViewIconControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listViewIconControl.FullRowSelect = True
        Me.listViewIconControl.GridLines = True
        Me.listViewIconControl.Location = New System.Drawing.Point(0, 0)
        Me.listViewIconControl.MultiSelect = False
        Me.listViewIconControl.Name = "listViewIconControl"
        Me.listViewIconControl.Size = New System.Drawing.Size(922, 75)
        Me.listViewIconControl.TabIndex = 5
        Me.listViewIconControl.UseCompatibleStateImageBehavior = False
        Me.listViewIconControl.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "Column"
        Me.ColumnHeader25.Width = 213
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Condition"
        Me.ColumnHeader22.Width = 106
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "Value"
        Me.ColumnHeader23.Width = 194
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "Icon Number"
        Me.ColumnHeader24.Width = 117
        '
        'contextMenuIconConditionMenu
        '
        Me.contextMenuIconConditionMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.iconConditionAddConditionToolStripMenuItem, Me.iconConditionRemoveConditionToolStripMenuItem, Me.iconConditionToolStripSeparator, Me.iconConditionMoveUpToolStripMenuItem, Me.iconConditionMoveDownToolStripMenuItem})
        Me.contextMenuIconConditionMenu.Name = "cmxFormatMenu"
        Me.contextMenuIconConditionMenu.Size = New System.Drawing.Size(174, 98)
        '
        'iconConditionAddConditionToolStripMenuItem
        '
        Me.iconConditionAddConditionToolStripMenuItem.Name = "iconConditionAddConditionToolStripMenuItem"
        Me.iconConditionAddConditionToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.iconConditionAddConditionToolStripMenuItem.Text = "Add Condition"
        '
        'iconConditionRemoveConditionToolStripMenuItem
        '
        Me.iconConditionRemoveConditionToolStripMenuItem.Name = "iconConditionRemoveConditionToolStripMenuItem"
        Me.iconConditionRemoveConditionToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.iconConditionRemoveConditionToolStripMenuItem.Text = "Remove Condition"
        '
        'iconConditionToolStripSeparator
        '
        Me.iconConditionToolStripSeparator.Name = "iconConditionToolStripSeparator"
        Me.iconConditionToolStripSeparator.Size = New System.Drawing.Size(170, 6)
        '
        'iconConditionMoveUpToolStripMenuItem
        '
        Me.iconConditionMoveUpToolStripMenuItem.Name = "iconConditionMoveUpToolStripMenuItem"
        Me.iconConditionMoveUpToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.iconConditionMoveUpToolStripMenuItem.Text = "Move Up"
        '
        'iconConditionMoveDownToolStripMenuItem
        '
        Me.iconConditionMoveDownToolStripMenuItem.Name = "iconConditionMoveDownToolStripMenuItem"
        Me.iconConditionMoveDownToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.iconConditionMoveDownToolStripMenuItem.Text = "Move Down"
        '
        'panelIconControl
        '
        Me.panelIconControl.Controls.Add(Me.toolStripIcon)
        Me.panelIconControl.Controls.Add(Me.buttonIconCancel)
        Me.panelIconControl.Controls.Add(Me.buttonIconApply)
        Me.panelIconControl.Controls.Add(Me.labelIconIcon)
        Me.panelIconControl.Controls.Add(Me.textBoxIconValue)
        Me.panelIconControl.Controls.Add(Me.labelIconValue)
        Me.panelIconControl.Controls.Add(Me.comboBoxIconCondition)
        Me.panelIconControl.Controls.Add(Me.labelIconCondition)
        Me.panelIconControl.Controls.Add(Me.comboBoxIconColumn)
        Me.panelIconControl.Controls.Add(Me.labelIconColumn)
        Me.panelIconControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelIconControl.Location = New System.Drawing.Point(0, 75)
        Me.panelIconControl.Name = "panelIconControl"
        Me.panelIconControl.Padding = New System.Windows.Forms.Padding(2)
        Me.panelIconControl.Size = New System.Drawing.Size(922, 25)
        Me.panelIconControl.TabIndex = 15
        Me.panelIconControl.Visible = False
        '
        'toolStripIcon
        '
        Me.toolStripIcon.AutoSize = False
        Me.toolStripIcon.Dock = System.Windows.Forms.DockStyle.Left
        Me.toolStripIcon.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStripIcon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripDropDownIconIcon})
        Me.toolStripIcon.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.toolStripIcon.Location = New System.Drawing.Point(470, 2)
        Me.toolStripIcon.Name = "toolStripIcon"
        Me.toolStripIcon.Size = New System.Drawing.Size(77, 21)
        Me.toolStripIcon.TabIndex = 29
        Me.toolStripIcon.Text = "ToolStrip2"
        '
        'toolStripDropDownIconIcon
        '
        Me.toolStripDropDownIconIcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripDropDownIconIcon.Name = "toolStripDropDownIconIcon"
        Me.toolStripDropDownIconIcon.Size = New System.Drawing.Size(43, 18)
        Me.toolStripDropDownIconIcon.Text = "Icon"
        '
        'buttonIconCancel
        '
        Me.buttonIconCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.buttonIconCancel.Enabled = False
        Me.buttonIconCancel.Location = New System.Drawing.Point(770, 2)
        Me.buttonIconCancel.Name = "buttonIconCancel"
        Me.buttonIconCancel.Size = New System.Drawing.Size(75, 21)
        Me.buttonIconCancel.TabIndex = 28
        Me.buttonIconCancel.Text = "Cancel"
        Me.buttonIconCancel.UseVisualStyleBackColor = True
        '
        'buttonIconApply
        '
        Me.buttonIconApply.Dock = System.Windows.Forms.DockStyle.Right
        Me.buttonIconApply.Enabled = False
        Me.buttonIconApply.Location = New System.Drawing.Point(845, 2)
        Me.buttonIconApply.Name = "buttonIconApply"
        Me.buttonIconApply.Size = New System.Drawing.Size(75, 21)
        Me.buttonIconApply.TabIndex = 27
        Me.buttonIconApply.Text = "Apply"
        Me.buttonIconApply.UseVisualStyleBackColor = True
        '
        'labelIconIcon
        '
        Me.labelIconIcon.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelIconIcon.Location = New System.Drawing.Point(441, 2)
        Me.labelIconIcon.Name = "labelIconIcon"
        Me.labelIconIcon.Size = New System.Drawing.Size(29, 21)
        Me.labelIconIcon.TabIndex = 8
        Me.labelIconIcon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textBoxIconValue
        '
        Me.textBoxIconValue.Dock = System.Windows.Forms.DockStyle.Left
        Me.textBoxIconValue.Location = New System.Drawing.Point(372, 2)
        Me.textBoxIconValue.Name = "textBoxIconValue"
        Me.textBoxIconValue.Size = New System.Drawing.Size(69, 20)
        Me.textBoxIconValue.TabIndex = 25
        '
        'labelIconValue
        '
        Me.labelIconValue.AutoSize = True
        Me.labelIconValue.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelIconValue.Location = New System.Drawing.Point(323, 2)
        Me.labelIconValue.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelIconValue.Name = "labelIconValue"
        Me.labelIconValue.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelIconValue.Size = New System.Drawing.Size(49, 20)
        Me.labelIconValue.TabIndex = 24
        Me.labelIconValue.Text = "Value:"
        Me.labelIconValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboBoxIconCondition
        '
        Me.comboBoxIconCondition.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxIconCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxIconCondition.FormattingEnabled = True
        Me.comboBoxIconCondition.Location = New System.Drawing.Point(227, 2)
        Me.comboBoxIconCondition.Name = "comboBoxIconCondition"
        Me.comboBoxIconCondition.Size = New System.Drawing.Size(96, 21)
        Me.comboBoxIconCondition.TabIndex = 23
        '
        'labelIconCondition
        '
        Me.labelIconCondition.AutoSize = True
        Me.labelIconCondition.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelIconCondition.Location = New System.Drawing.Point(161, 2)
        Me.labelIconCondition.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelIconCondition.Name = "labelIconCondition"
        Me.labelIconCondition.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.labelIconCondition.Size = New System.Drawing.Size(66, 20)
        Me.labelIconCondition.TabIndex = 22
        Me.labelIconCondition.Text = "Condition:"
        Me.labelIconCondition.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboBoxIconColumn
        '
        Me.comboBoxIconColumn.Dock = System.Windows.Forms.DockStyle.Left
        Me.comboBoxIconColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxIconColumn.FormattingEnabled = True
        Me.comboBoxIconColumn.Location = New System.Drawing.Point(47, 2)
        Me.comboBoxIconColumn.Name = "comboBoxIconColumn"
        Me.comboBoxIconColumn.Size = New System.Drawing.Size(114, 21)
        Me.comboBoxIconColumn.TabIndex = 31
        '
        'labelIconColumn
        '
        Me.labelIconColumn.AutoSize = True
        Me.labelIconColumn.Dock = System.Windows.Forms.DockStyle.Left
        Me.labelIconColumn.Location = New System.Drawing.Point(2, 2)
        Me.labelIconColumn.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labelIconColumn.Name = "labelIconColumn"
        Me.labelIconColumn.Size = New System.Drawing.Size(45, 20)
        Me.labelIconColumn.TabIndex = 30
        Me.labelIconColumn.Text = "Column:"
        Me.labelIconColumn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'buttonSaveNew
        '
        Me.buttonSaveNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buttonSaveNew.Location = New System.Drawing.Point(558, 5)
        Me.buttonSaveNew.Name = "buttonSaveNew"
        Me.buttonSaveNew.Size = New System.Drawing.Size(134, 22)
        Me.buttonSaveNew.TabIndex = 6
        Me.buttonSaveNew.Text = "Save as New Dataview"
        Me.buttonSaveNew.UseVisualStyleBackColor = True
        '
        'buttonSaveDataview
        '
        Me.buttonSaveDataview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buttonSaveDataview.Location = New System.Drawing.Point(454, 5)
        Me.buttonSaveDataview.Name = "buttonSaveDataview"
        Me.buttonSaveDataview.Size = New System.Drawing.Size(99, 22)
        Me.buttonSaveDataview.TabIndex = 5
        Me.buttonSaveDataview.Text = "Save Dataview"
        Me.buttonSaveDataview.UseVisualStyleBackColor = True
        '
        'buttonShowDev
        '
        Me.buttonShowDev.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buttonShowDev.Location = New System.Drawing.Point(919, 5)
        Me.buttonShowDev.Name = "buttonShowDev"
        Me.buttonShowDev.Size = New System.Drawing.Size(115, 22)
        Me.buttonShowDev.TabIndex = 4
        Me.buttonShowDev.Text = "Show Dev Code"
        Me.buttonShowDev.UseVisualStyleBackColor = True
        '
        'cbxDataviews
        '
        Me.cbxDataviews.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbxDataviews.FormattingEnabled = True
        Me.cbxDataviews.Location = New System.Drawing.Point(13, 5)
        Me.cbxDataviews.Name = "cbxDataviews"
        Me.cbxDataviews.Size = New System.Drawing.Size(254, 21)
        Me.cbxDataviews.TabIndex = 3
        '
        'buttonLoadDataview
        '
        Me.buttonLoadDataview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buttonLoadDataview.Location = New System.Drawing.Point(272, 5)
        Me.buttonLoadDataview.Name = "buttonLoadDataview"
        Me.buttonLoadDataview.Size = New System.Drawing.Size(99, 22)
        Me.buttonLoadDataview.TabIndex = 2
        Me.buttonLoadDataview.Text = "Load Dataview"
        Me.buttonLoadDataview.UseVisualStyleBackColor = True
        '
        'buttonTest
        '
        Me.buttonTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buttonTest.Location = New System.Drawing.Point(795, 5)
        Me.buttonTest.Name = "buttonTest"
        Me.buttonTest.Size = New System.Drawing.Size(115, 22)
        Me.buttonTest.TabIndex = 1
        Me.buttonTest.Text = "Test Dataview"
        Me.buttonTest.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.cbxDataviews)
        Me.Panel1.Controls.Add(Me.buttonSaveDataview)
        Me.Panel1.Controls.Add(Me.buttonLoadDataview)
        Me.Panel1.Controls.Add(Me.buttonSaveNew)
        Me.Panel1.Controls.Add(Me.buttonShowDev)
        Me.Panel1.Controls.Add(Me.buttonTest)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1049, 39)
        Me.Panel1.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(699, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(64, 22)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Export"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(124, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.PermissionsCheckedListBox)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.panelTableListAndData)
        Me.SplitContainer1.Size = New System.Drawing.Size(925, 113)
        Me.SplitContainer1.SplitterDistance = 114
        Me.SplitContainer1.TabIndex = 4
        '
        'PermissionsCheckedListBox
        '
        Me.PermissionsCheckedListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PermissionsCheckedListBox.FormattingEnabled = True
        Me.PermissionsCheckedListBox.Location = New System.Drawing.Point(0, 0)
        Me.PermissionsCheckedListBox.Name = "PermissionsCheckedListBox"
        Me.PermissionsCheckedListBox.Size = New System.Drawing.Size(114, 113)
        Me.PermissionsCheckedListBox.TabIndex = 0
        '
        'frmDataviewCreator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1049, 703)
        Me.Controls.Add(Me.panelColumns)
        Me.Controls.Add(Me.panelIconAndControls)
        Me.Controls.Add(Me.Splitter5)
        Me.Controls.Add(Me.panelTables)
        Me.Controls.Add(Me.toolStripDataViewHeader)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDataviewCreator"
        Me.Text = "Dataview Creator"
        Me.panelTables.ResumeLayout(False)
        Me.panelTables.PerformLayout()
        Me.panelTableListAndData.ResumeLayout(False)
        Me.contextMenuTableListMenu.ResumeLayout(False)
        Me.panelTableJoinModifiers.ResumeLayout(False)
        Me.panelTableJoinModifiers.PerformLayout()
        Me.contextMenuTableTreeMenu.ResumeLayout(False)
        Me.panelColumns.ResumeLayout(False)
        Me.panelColumnListAndDetails.ResumeLayout(False)
        Me.panelColumnListAndDetails.PerformLayout()
        Me.contextMenuFieldListMenu.ResumeLayout(False)
        Me.panelColumnDetails.ResumeLayout(False)
        Me.groupBoxFieldFormatControl.ResumeLayout(False)
        Me.pnlFCCondition.ResumeLayout(False)
        Me.pnlFCCondition.PerformLayout()
        Me.contextMenuConditionListMenu.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.groupBoxFieldFilterControl.ResumeLayout(False)
        Me.pnlFilterControl.ResumeLayout(False)
        Me.pnlFilterControl.PerformLayout()
        Me.groupBoxFieldWhereCondition.ResumeLayout(False)
        Me.pnlWhere.ResumeLayout(False)
        Me.pnlWhere.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        CType(Me.NumericUpDownShowOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelFieldBasicInfo.ResumeLayout(False)
        Me.panelFieldBasicInfo.PerformLayout()
        Me.toolStripDataViewHeader.ResumeLayout(False)
        Me.toolStripDataViewHeader.PerformLayout()
        Me.panelIconAndControls.ResumeLayout(False)
        Me.panelBottom.ResumeLayout(False)
        Me.panelIconConditions.ResumeLayout(False)
        Me.contextMenuIconConditionMenu.ResumeLayout(False)
        Me.panelIconControl.ResumeLayout(False)
        Me.panelIconControl.PerformLayout()
        Me.toolStripIcon.ResumeLayout(False)
        Me.toolStripIcon.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
