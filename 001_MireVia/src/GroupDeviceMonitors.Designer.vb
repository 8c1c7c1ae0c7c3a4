<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupDeviceMonitors
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GroupDeviceMonitors))
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"1", "1"}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"2", "2"}, -1)
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.RemoteMonSettingsGroupBox = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.UpperHorzSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.NetMonitorSettingsTabControl = New System.Windows.Forms.TabControl()
        Me.TabNetMonGeneralSettings = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.AlertScriptCheck = New System.Windows.Forms.CheckBox()
        Me.ReportCategoryCheck = New System.Windows.Forms.CheckBox()
        Me.TicketCategoryCheck = New System.Windows.Forms.CheckBox()
        Me.AlertStyleCheck = New System.Windows.Forms.CheckBox()
        Me.SearchCheck = New System.Windows.Forms.CheckBox()
        Me.MonitorNameLabel = New System.Windows.Forms.Label()
        Me.LimitToLabel = New System.Windows.Forms.Label()
        Me.AlertStyleLabel = New System.Windows.Forms.Label()
        Me.TicketCategoryLabel = New System.Windows.Forms.Label()
        Me.ReportCategoryLabel = New System.Windows.Forms.Label()
        Me.ScriptToRunLabel = New System.Windows.Forms.Label()
        Me.AgentNameTextBox = New System.Windows.Forms.TextBox()
        Me.SearchCombo = New System.Windows.Forms.ComboBox()
        Me.AlertStyleCombo = New System.Windows.Forms.ComboBox()
        Me.TicketCategoryCombo = New System.Windows.Forms.ComboBox()
        Me.ReportCategoryCombo = New System.Windows.Forms.ComboBox()
        Me.AlertScriptCombo = New System.Windows.Forms.ComboBox()
        Me.AgentNameCheck = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TabNetMonDetailSettings = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.CheckActionLabel = New System.Windows.Forms.Label()
        Me.WhatLabel = New System.Windows.Forms.Label()
        Me.DataOutLabel = New System.Windows.Forms.Label()
        Me.ConditionLabel = New System.Windows.Forms.Label()
        Me.IntervalLabel = New System.Windows.Forms.Label()
        Me.ResultLabel = New System.Windows.Forms.Label()
        Me.CheckActionCombo = New System.Windows.Forms.ComboBox()
        Me.ComparorCombo = New System.Windows.Forms.ComboBox()
        Me.WhatTextBox = New System.Windows.Forms.TextBox()
        Me.DataOutTextBox = New System.Windows.Forms.TextBox()
        Me.IntervalTextBox = New System.Windows.Forms.TextBox()
        Me.CheckActionCheck = New System.Windows.Forms.CheckBox()
        Me.WhatCheck = New System.Windows.Forms.CheckBox()
        Me.DataOutCheck = New System.Windows.Forms.CheckBox()
        Me.ComparorCheck = New System.Windows.Forms.CheckBox()
        Me.IntervalCheck = New System.Windows.Forms.CheckBox()
        Me.ComparorDataCheck = New System.Windows.Forms.CheckBox()
        Me.DataCollectorCheck = New System.Windows.Forms.CheckBox()
        Me.DataCollectorGroupBox = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.DataCollectorValueNameLabel = New System.Windows.Forms.Label()
        Me.DataCollectorUnitNameLabel = New System.Windows.Forms.Label()
        Me.DataCollectorMaxValueLabel = New System.Windows.Forms.Label()
        Me.DataCollectorValueTextBox = New System.Windows.Forms.TextBox()
        Me.DataCollectorUnitTextBox = New System.Windows.Forms.TextBox()
        Me.DataCollectorMaxValueTextBox = New System.Windows.Forms.TextBox()
        Me.ComparerData = New MireVia.ucComparerData()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.AlertTemplateCheck = New System.Windows.Forms.CheckBox()
        Me.AlertValuesTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.AlertMessageFailureTextBox = New System.Windows.Forms.TextBox()
        Me.AlertMessageOnFailureLabel = New System.Windows.Forms.Label()
        Me.AlertMessageSubjectFailureTextBox = New System.Windows.Forms.TextBox()
        Me.AlertMessageSubjectOnFailureLabel = New System.Windows.Forms.Label()
        Me.AlertMessageSuccessTextBox = New System.Windows.Forms.TextBox()
        Me.AlertMessageOnSuccessLabel = New System.Windows.Forms.Label()
        Me.AlertMessageSubjectSuccessTextBox = New System.Windows.Forms.TextBox()
        Me.AlertMessageSubjectOnSuccessLabel = New System.Windows.Forms.Label()
        Me.AlertValuesCheck = New System.Windows.Forms.CheckBox()
        Me.AlertTemplatePanel = New System.Windows.Forms.Panel()
        Me.AlertTemplateSelector = New MireVia.ucAlertTemplateSelector()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.AddUpdateButton = New System.Windows.Forms.Button()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.CheckTypeLabel = New System.Windows.Forms.Label()
        Me.CheckActionFilterCombo = New System.Windows.Forms.ComboBox()
        Me.AlertTemplateLabel = New System.Windows.Forms.Label()
        Me.AlertTemplateCombo = New System.Windows.Forms.ComboBox()
        Me.MonitorsListView = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.RemoteMonSettingsGroupBox.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.UpperHorzSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UpperHorzSplitContainer.Panel1.SuspendLayout()
        Me.UpperHorzSplitContainer.Panel2.SuspendLayout()
        Me.UpperHorzSplitContainer.SuspendLayout()
        Me.NetMonitorSettingsTabControl.SuspendLayout()
        Me.TabNetMonGeneralSettings.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabNetMonDetailSettings.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.DataCollectorGroupBox.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.AlertValuesTableLayoutPanel.SuspendLayout()
        Me.AlertTemplatePanel.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(5, 5)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.RemoteMonSettingsGroupBox)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.TableLayoutPanel4)
        Me.SplitContainer3.Size = New System.Drawing.Size(807, 668)
        Me.SplitContainer3.SplitterDistance = 485
        Me.SplitContainer3.SplitterWidth = 6
        Me.SplitContainer3.TabIndex = 1
        '
        'RemoteMonSettingsGroupBox
        '
        Me.RemoteMonSettingsGroupBox.Controls.Add(Me.TableLayoutPanel3)
        Me.RemoteMonSettingsGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RemoteMonSettingsGroupBox.Location = New System.Drawing.Point(0, 0)
        Me.RemoteMonSettingsGroupBox.Name = "RemoteMonSettingsGroupBox"
        Me.RemoteMonSettingsGroupBox.Size = New System.Drawing.Size(807, 485)
        Me.RemoteMonSettingsGroupBox.TabIndex = 0
        Me.RemoteMonSettingsGroupBox.TabStop = False
        Me.RemoteMonSettingsGroupBox.Text = "Monitor Settings"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.UpperHorzSplitContainer, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.RefreshButton, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ClearButton, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.AddUpdateButton, 3, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(801, 466)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        'UpperHorzSplitContainer
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.UpperHorzSplitContainer, 4)
        Me.UpperHorzSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UpperHorzSplitContainer.Location = New System.Drawing.Point(3, 3)
        Me.UpperHorzSplitContainer.Name = "UpperHorzSplitContainer"
        '
        'UpperHorzSplitContainer.Panel1
        '
        Me.UpperHorzSplitContainer.Panel1.Controls.Add(Me.NetMonitorSettingsTabControl)
        '
        'UpperHorzSplitContainer.Panel2
        '
        Me.UpperHorzSplitContainer.Panel2.Controls.Add(Me.TableLayoutPanel2)
        Me.UpperHorzSplitContainer.Size = New System.Drawing.Size(795, 425)
        Me.UpperHorzSplitContainer.SplitterDistance = 478
        Me.UpperHorzSplitContainer.SplitterWidth = 6
        Me.UpperHorzSplitContainer.TabIndex = 0
        '
        'NetMonitorSettingsTabControl
        '
        Me.NetMonitorSettingsTabControl.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.NetMonitorSettingsTabControl.Controls.Add(Me.TabNetMonGeneralSettings)
        Me.NetMonitorSettingsTabControl.Controls.Add(Me.TabNetMonDetailSettings)
        Me.NetMonitorSettingsTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NetMonitorSettingsTabControl.ItemSize = New System.Drawing.Size(96, 21)
        Me.NetMonitorSettingsTabControl.Location = New System.Drawing.Point(0, 0)
        Me.NetMonitorSettingsTabControl.Name = "NetMonitorSettingsTabControl"
        Me.NetMonitorSettingsTabControl.SelectedIndex = 0
        Me.NetMonitorSettingsTabControl.Size = New System.Drawing.Size(478, 425)
        Me.NetMonitorSettingsTabControl.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.NetMonitorSettingsTabControl.TabIndex = 0
        '
        'TabNetMonGeneralSettings
        '
        Me.TabNetMonGeneralSettings.Controls.Add(Me.TableLayoutPanel1)
        Me.TabNetMonGeneralSettings.Location = New System.Drawing.Point(4, 25)
        Me.TabNetMonGeneralSettings.Name = "TabNetMonGeneralSettings"
        Me.TabNetMonGeneralSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.TabNetMonGeneralSettings.Size = New System.Drawing.Size(470, 396)
        Me.TabNetMonGeneralSettings.TabIndex = 0
        Me.TabNetMonGeneralSettings.Text = "General"
        Me.TabNetMonGeneralSettings.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.AlertScriptCheck, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.ReportCategoryCheck, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TicketCategoryCheck, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.AlertStyleCheck, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.SearchCheck, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.MonitorNameLabel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LimitToLabel, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.AlertStyleLabel, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TicketCategoryLabel, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ReportCategoryLabel, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.ScriptToRunLabel, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.AgentNameTextBox, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SearchCombo, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.AlertStyleCombo, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TicketCategoryCombo, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ReportCategoryCombo, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.AlertScriptCombo, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.AgentNameCheck, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 6)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 262.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(464, 390)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'AlertScriptCheck
        '
        Me.AlertScriptCheck.AutoSize = True
        Me.AlertScriptCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertScriptCheck.Location = New System.Drawing.Point(446, 137)
        Me.AlertScriptCheck.Name = "AlertScriptCheck"
        Me.AlertScriptCheck.Size = New System.Drawing.Size(15, 21)
        Me.AlertScriptCheck.TabIndex = 17
        Me.AlertScriptCheck.UseVisualStyleBackColor = True
        '
        'ReportCategoryCheck
        '
        Me.ReportCategoryCheck.AutoSize = True
        Me.ReportCategoryCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportCategoryCheck.Location = New System.Drawing.Point(446, 110)
        Me.ReportCategoryCheck.Name = "ReportCategoryCheck"
        Me.ReportCategoryCheck.Size = New System.Drawing.Size(15, 21)
        Me.ReportCategoryCheck.TabIndex = 16
        Me.ReportCategoryCheck.UseVisualStyleBackColor = True
        '
        'TicketCategoryCheck
        '
        Me.TicketCategoryCheck.AutoSize = True
        Me.TicketCategoryCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TicketCategoryCheck.Location = New System.Drawing.Point(446, 83)
        Me.TicketCategoryCheck.Name = "TicketCategoryCheck"
        Me.TicketCategoryCheck.Size = New System.Drawing.Size(15, 21)
        Me.TicketCategoryCheck.TabIndex = 15
        Me.TicketCategoryCheck.UseVisualStyleBackColor = True
        '
        'AlertStyleCheck
        '
        Me.AlertStyleCheck.AutoSize = True
        Me.AlertStyleCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertStyleCheck.Location = New System.Drawing.Point(446, 56)
        Me.AlertStyleCheck.Name = "AlertStyleCheck"
        Me.AlertStyleCheck.Size = New System.Drawing.Size(15, 21)
        Me.AlertStyleCheck.TabIndex = 14
        Me.AlertStyleCheck.UseVisualStyleBackColor = True
        '
        'SearchCheck
        '
        Me.SearchCheck.AutoSize = True
        Me.SearchCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchCheck.Location = New System.Drawing.Point(446, 29)
        Me.SearchCheck.Name = "SearchCheck"
        Me.SearchCheck.Size = New System.Drawing.Size(15, 21)
        Me.SearchCheck.TabIndex = 13
        Me.SearchCheck.UseVisualStyleBackColor = True
        '
        'MonitorNameLabel
        '
        Me.MonitorNameLabel.AutoSize = True
        Me.MonitorNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MonitorNameLabel.Location = New System.Drawing.Point(3, 0)
        Me.MonitorNameLabel.Name = "MonitorNameLabel"
        Me.MonitorNameLabel.Size = New System.Drawing.Size(84, 26)
        Me.MonitorNameLabel.TabIndex = 0
        Me.MonitorNameLabel.Text = "Monitor Name"
        Me.MonitorNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LimitToLabel
        '
        Me.LimitToLabel.AutoSize = True
        Me.LimitToLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LimitToLabel.Location = New System.Drawing.Point(3, 26)
        Me.LimitToLabel.Name = "LimitToLabel"
        Me.LimitToLabel.Size = New System.Drawing.Size(84, 27)
        Me.LimitToLabel.TabIndex = 1
        Me.LimitToLabel.Text = "Limit to"
        Me.LimitToLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AlertStyleLabel
        '
        Me.AlertStyleLabel.AutoSize = True
        Me.AlertStyleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertStyleLabel.Location = New System.Drawing.Point(3, 53)
        Me.AlertStyleLabel.Name = "AlertStyleLabel"
        Me.AlertStyleLabel.Size = New System.Drawing.Size(84, 27)
        Me.AlertStyleLabel.TabIndex = 2
        Me.AlertStyleLabel.Text = "Alert Style"
        Me.AlertStyleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TicketCategoryLabel
        '
        Me.TicketCategoryLabel.AutoSize = True
        Me.TicketCategoryLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TicketCategoryLabel.Location = New System.Drawing.Point(3, 80)
        Me.TicketCategoryLabel.Name = "TicketCategoryLabel"
        Me.TicketCategoryLabel.Size = New System.Drawing.Size(84, 27)
        Me.TicketCategoryLabel.TabIndex = 3
        Me.TicketCategoryLabel.Text = "Ticket Category"
        Me.TicketCategoryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ReportCategoryLabel
        '
        Me.ReportCategoryLabel.AutoSize = True
        Me.ReportCategoryLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportCategoryLabel.Location = New System.Drawing.Point(3, 107)
        Me.ReportCategoryLabel.Name = "ReportCategoryLabel"
        Me.ReportCategoryLabel.Size = New System.Drawing.Size(84, 27)
        Me.ReportCategoryLabel.TabIndex = 4
        Me.ReportCategoryLabel.Text = "Report Category"
        Me.ReportCategoryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ScriptToRunLabel
        '
        Me.ScriptToRunLabel.AutoSize = True
        Me.ScriptToRunLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScriptToRunLabel.Location = New System.Drawing.Point(3, 134)
        Me.ScriptToRunLabel.Name = "ScriptToRunLabel"
        Me.ScriptToRunLabel.Size = New System.Drawing.Size(84, 27)
        Me.ScriptToRunLabel.TabIndex = 5
        Me.ScriptToRunLabel.Text = "Script To Run"
        Me.ScriptToRunLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AgentNameTextBox
        '
        Me.AgentNameTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AgentNameTextBox.Location = New System.Drawing.Point(93, 3)
        Me.AgentNameTextBox.Name = "AgentNameTextBox"
        Me.AgentNameTextBox.Size = New System.Drawing.Size(347, 20)
        Me.AgentNameTextBox.TabIndex = 6
        '
        'SearchCombo
        '
        Me.SearchCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SearchCombo.FormattingEnabled = True
        Me.SearchCombo.Location = New System.Drawing.Point(93, 29)
        Me.SearchCombo.Name = "SearchCombo"
        Me.SearchCombo.Size = New System.Drawing.Size(347, 21)
        Me.SearchCombo.TabIndex = 7
        '
        'AlertStyleCombo
        '
        Me.AlertStyleCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertStyleCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AlertStyleCombo.FormattingEnabled = True
        Me.AlertStyleCombo.Location = New System.Drawing.Point(93, 56)
        Me.AlertStyleCombo.Name = "AlertStyleCombo"
        Me.AlertStyleCombo.Size = New System.Drawing.Size(347, 21)
        Me.AlertStyleCombo.TabIndex = 8
        '
        'TicketCategoryCombo
        '
        Me.TicketCategoryCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TicketCategoryCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TicketCategoryCombo.FormattingEnabled = True
        Me.TicketCategoryCombo.Location = New System.Drawing.Point(93, 83)
        Me.TicketCategoryCombo.Name = "TicketCategoryCombo"
        Me.TicketCategoryCombo.Size = New System.Drawing.Size(347, 21)
        Me.TicketCategoryCombo.TabIndex = 9
        '
        'ReportCategoryCombo
        '
        Me.ReportCategoryCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportCategoryCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReportCategoryCombo.FormattingEnabled = True
        Me.ReportCategoryCombo.Location = New System.Drawing.Point(93, 110)
        Me.ReportCategoryCombo.Name = "ReportCategoryCombo"
        Me.ReportCategoryCombo.Size = New System.Drawing.Size(347, 21)
        Me.ReportCategoryCombo.TabIndex = 10
        '
        'AlertScriptCombo
        '
        Me.AlertScriptCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertScriptCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AlertScriptCombo.FormattingEnabled = True
        Me.AlertScriptCombo.Location = New System.Drawing.Point(93, 137)
        Me.AlertScriptCombo.Name = "AlertScriptCombo"
        Me.AlertScriptCombo.Size = New System.Drawing.Size(347, 21)
        Me.AlertScriptCombo.TabIndex = 11
        '
        'AgentNameCheck
        '
        Me.AgentNameCheck.AutoSize = True
        Me.AgentNameCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AgentNameCheck.Location = New System.Drawing.Point(446, 3)
        Me.AgentNameCheck.Name = "AgentNameCheck"
        Me.AgentNameCheck.Size = New System.Drawing.Size(15, 20)
        Me.AgentNameCheck.TabIndex = 12
        Me.AgentNameCheck.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label11, 2)
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 161)
        Me.Label11.Name = "Label11"
        Me.Label11.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.Label11.Size = New System.Drawing.Size(231, 123)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = resources.GetString("Label11.Text")
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabNetMonDetailSettings
        '
        Me.TabNetMonDetailSettings.AutoScroll = True
        Me.TabNetMonDetailSettings.Controls.Add(Me.TableLayoutPanel5)
        Me.TabNetMonDetailSettings.Location = New System.Drawing.Point(4, 25)
        Me.TabNetMonDetailSettings.Name = "TabNetMonDetailSettings"
        Me.TabNetMonDetailSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.TabNetMonDetailSettings.Size = New System.Drawing.Size(470, 396)
        Me.TabNetMonDetailSettings.TabIndex = 1
        Me.TabNetMonDetailSettings.Text = "Details"
        Me.TabNetMonDetailSettings.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.AutoScroll = True
        Me.TableLayoutPanel5.AutoScrollMargin = New System.Drawing.Size(20, 0)
        Me.TableLayoutPanel5.AutoScrollMinSize = New System.Drawing.Size(20, 0)
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.Controls.Add(Me.CheckActionLabel, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.WhatLabel, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.DataOutLabel, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.ConditionLabel, 0, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.IntervalLabel, 0, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.ResultLabel, 0, 5)
        Me.TableLayoutPanel5.Controls.Add(Me.CheckActionCombo, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.ComparorCombo, 1, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.WhatTextBox, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.DataOutTextBox, 1, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.IntervalTextBox, 1, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.CheckActionCheck, 2, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.WhatCheck, 2, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.DataOutCheck, 2, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.ComparorCheck, 2, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.IntervalCheck, 2, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.ComparorDataCheck, 2, 5)
        Me.TableLayoutPanel5.Controls.Add(Me.DataCollectorCheck, 2, 6)
        Me.TableLayoutPanel5.Controls.Add(Me.DataCollectorGroupBox, 0, 6)
        Me.TableLayoutPanel5.Controls.Add(Me.ComparerData, 1, 5)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 7
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(464, 390)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'CheckActionLabel
        '
        Me.CheckActionLabel.AutoSize = True
        Me.CheckActionLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckActionLabel.Location = New System.Drawing.Point(3, 0)
        Me.CheckActionLabel.Name = "CheckActionLabel"
        Me.CheckActionLabel.Size = New System.Drawing.Size(71, 27)
        Me.CheckActionLabel.TabIndex = 0
        Me.CheckActionLabel.Text = "Check Action"
        Me.CheckActionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'WhatLabel
        '
        Me.WhatLabel.AutoSize = True
        Me.WhatLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WhatLabel.Location = New System.Drawing.Point(3, 27)
        Me.WhatLabel.Name = "WhatLabel"
        Me.WhatLabel.Size = New System.Drawing.Size(71, 26)
        Me.WhatLabel.TabIndex = 2
        Me.WhatLabel.Text = "Port"
        Me.WhatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DataOutLabel
        '
        Me.DataOutLabel.AutoSize = True
        Me.DataOutLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataOutLabel.Location = New System.Drawing.Point(3, 53)
        Me.DataOutLabel.Name = "DataOutLabel"
        Me.DataOutLabel.Size = New System.Drawing.Size(71, 26)
        Me.DataOutLabel.TabIndex = 3
        Me.DataOutLabel.Text = "Data to Send"
        Me.DataOutLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ConditionLabel
        '
        Me.ConditionLabel.AutoSize = True
        Me.ConditionLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConditionLabel.Location = New System.Drawing.Point(3, 79)
        Me.ConditionLabel.Name = "ConditionLabel"
        Me.ConditionLabel.Size = New System.Drawing.Size(71, 27)
        Me.ConditionLabel.TabIndex = 4
        Me.ConditionLabel.Text = "Condition"
        Me.ConditionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IntervalLabel
        '
        Me.IntervalLabel.AutoSize = True
        Me.IntervalLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IntervalLabel.Location = New System.Drawing.Point(3, 106)
        Me.IntervalLabel.Name = "IntervalLabel"
        Me.IntervalLabel.Size = New System.Drawing.Size(71, 26)
        Me.IntervalLabel.TabIndex = 5
        Me.IntervalLabel.Text = "Interval"
        Me.IntervalLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ResultLabel
        '
        Me.ResultLabel.AutoSize = True
        Me.ResultLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultLabel.Location = New System.Drawing.Point(3, 132)
        Me.ResultLabel.Name = "ResultLabel"
        Me.ResultLabel.Size = New System.Drawing.Size(71, 107)
        Me.ResultLabel.TabIndex = 6
        Me.ResultLabel.Text = "Result"
        Me.ResultLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckActionCombo
        '
        Me.CheckActionCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckActionCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CheckActionCombo.FormattingEnabled = True
        Me.CheckActionCombo.Location = New System.Drawing.Point(80, 3)
        Me.CheckActionCombo.Name = "CheckActionCombo"
        Me.CheckActionCombo.Size = New System.Drawing.Size(360, 21)
        Me.CheckActionCombo.TabIndex = 7
        '
        'ComparorCombo
        '
        Me.ComparorCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComparorCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComparorCombo.FormattingEnabled = True
        Me.ComparorCombo.Location = New System.Drawing.Point(80, 82)
        Me.ComparorCombo.Name = "ComparorCombo"
        Me.ComparorCombo.Size = New System.Drawing.Size(360, 21)
        Me.ComparorCombo.TabIndex = 8
        '
        'WhatTextBox
        '
        Me.WhatTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WhatTextBox.Location = New System.Drawing.Point(80, 30)
        Me.WhatTextBox.Name = "WhatTextBox"
        Me.WhatTextBox.Size = New System.Drawing.Size(360, 20)
        Me.WhatTextBox.TabIndex = 11
        '
        'DataOutTextBox
        '
        Me.DataOutTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataOutTextBox.Location = New System.Drawing.Point(80, 56)
        Me.DataOutTextBox.Name = "DataOutTextBox"
        Me.DataOutTextBox.Size = New System.Drawing.Size(360, 20)
        Me.DataOutTextBox.TabIndex = 12
        '
        'IntervalTextBox
        '
        Me.IntervalTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IntervalTextBox.Location = New System.Drawing.Point(80, 109)
        Me.IntervalTextBox.Name = "IntervalTextBox"
        Me.IntervalTextBox.Size = New System.Drawing.Size(360, 20)
        Me.IntervalTextBox.TabIndex = 13
        '
        'CheckActionCheck
        '
        Me.CheckActionCheck.AutoSize = True
        Me.CheckActionCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckActionCheck.Location = New System.Drawing.Point(446, 3)
        Me.CheckActionCheck.Name = "CheckActionCheck"
        Me.CheckActionCheck.Size = New System.Drawing.Size(15, 21)
        Me.CheckActionCheck.TabIndex = 15
        Me.CheckActionCheck.UseVisualStyleBackColor = True
        '
        'WhatCheck
        '
        Me.WhatCheck.AutoSize = True
        Me.WhatCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WhatCheck.Location = New System.Drawing.Point(446, 30)
        Me.WhatCheck.Name = "WhatCheck"
        Me.WhatCheck.Size = New System.Drawing.Size(15, 20)
        Me.WhatCheck.TabIndex = 17
        Me.WhatCheck.UseVisualStyleBackColor = True
        '
        'DataOutCheck
        '
        Me.DataOutCheck.AutoSize = True
        Me.DataOutCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataOutCheck.Location = New System.Drawing.Point(446, 56)
        Me.DataOutCheck.Name = "DataOutCheck"
        Me.DataOutCheck.Size = New System.Drawing.Size(15, 20)
        Me.DataOutCheck.TabIndex = 18
        Me.DataOutCheck.UseVisualStyleBackColor = True
        '
        'ComparorCheck
        '
        Me.ComparorCheck.AutoSize = True
        Me.ComparorCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComparorCheck.Location = New System.Drawing.Point(446, 82)
        Me.ComparorCheck.Name = "ComparorCheck"
        Me.ComparorCheck.Size = New System.Drawing.Size(15, 21)
        Me.ComparorCheck.TabIndex = 19
        Me.ComparorCheck.UseVisualStyleBackColor = True
        '
        'IntervalCheck
        '
        Me.IntervalCheck.AutoSize = True
        Me.IntervalCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IntervalCheck.Location = New System.Drawing.Point(446, 109)
        Me.IntervalCheck.Name = "IntervalCheck"
        Me.IntervalCheck.Size = New System.Drawing.Size(15, 20)
        Me.IntervalCheck.TabIndex = 20
        Me.IntervalCheck.UseVisualStyleBackColor = True
        '
        'ComparorDataCheck
        '
        Me.ComparorDataCheck.AutoSize = True
        Me.ComparorDataCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComparorDataCheck.Location = New System.Drawing.Point(446, 135)
        Me.ComparorDataCheck.Name = "ComparorDataCheck"
        Me.ComparorDataCheck.Size = New System.Drawing.Size(15, 101)
        Me.ComparorDataCheck.TabIndex = 21
        Me.ComparorDataCheck.UseVisualStyleBackColor = True
        '
        'DataCollectorCheck
        '
        Me.DataCollectorCheck.AutoSize = True
        Me.DataCollectorCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataCollectorCheck.Location = New System.Drawing.Point(446, 242)
        Me.DataCollectorCheck.Name = "DataCollectorCheck"
        Me.DataCollectorCheck.Size = New System.Drawing.Size(15, 145)
        Me.DataCollectorCheck.TabIndex = 22
        Me.DataCollectorCheck.UseVisualStyleBackColor = True
        '
        'DataCollectorGroupBox
        '
        Me.DataCollectorGroupBox.AutoSize = True
        Me.DataCollectorGroupBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel5.SetColumnSpan(Me.DataCollectorGroupBox, 2)
        Me.DataCollectorGroupBox.Controls.Add(Me.TableLayoutPanel6)
        Me.DataCollectorGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataCollectorGroupBox.Location = New System.Drawing.Point(3, 242)
        Me.DataCollectorGroupBox.MinimumSize = New System.Drawing.Size(0, 99)
        Me.DataCollectorGroupBox.Name = "DataCollectorGroupBox"
        Me.DataCollectorGroupBox.Size = New System.Drawing.Size(437, 145)
        Me.DataCollectorGroupBox.TabIndex = 23
        Me.DataCollectorGroupBox.TabStop = False
        Me.DataCollectorGroupBox.Text = "Data Collector"
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.DataCollectorValueNameLabel, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.DataCollectorUnitNameLabel, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.DataCollectorMaxValueLabel, 0, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.DataCollectorValueTextBox, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.DataCollectorUnitTextBox, 1, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.DataCollectorMaxValueTextBox, 1, 2)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel6.MinimumSize = New System.Drawing.Size(0, 79)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 3
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(431, 126)
        Me.TableLayoutPanel6.TabIndex = 0
        '
        'DataCollectorValueNameLabel
        '
        Me.DataCollectorValueNameLabel.AutoSize = True
        Me.DataCollectorValueNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataCollectorValueNameLabel.Location = New System.Drawing.Point(10, 0)
        Me.DataCollectorValueNameLabel.Margin = New System.Windows.Forms.Padding(10, 0, 3, 0)
        Me.DataCollectorValueNameLabel.Name = "DataCollectorValueNameLabel"
        Me.DataCollectorValueNameLabel.Padding = New System.Windows.Forms.Padding(0, 7, 0, 0)
        Me.DataCollectorValueNameLabel.Size = New System.Drawing.Size(65, 26)
        Me.DataCollectorValueNameLabel.TabIndex = 0
        Me.DataCollectorValueNameLabel.Text = "Value Name"
        Me.DataCollectorValueNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DataCollectorUnitNameLabel
        '
        Me.DataCollectorUnitNameLabel.AutoSize = True
        Me.DataCollectorUnitNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataCollectorUnitNameLabel.Location = New System.Drawing.Point(3, 26)
        Me.DataCollectorUnitNameLabel.Name = "DataCollectorUnitNameLabel"
        Me.DataCollectorUnitNameLabel.Padding = New System.Windows.Forms.Padding(0, 7, 0, 0)
        Me.DataCollectorUnitNameLabel.Size = New System.Drawing.Size(72, 26)
        Me.DataCollectorUnitNameLabel.TabIndex = 1
        Me.DataCollectorUnitNameLabel.Text = "Unit Name"
        Me.DataCollectorUnitNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DataCollectorMaxValueLabel
        '
        Me.DataCollectorMaxValueLabel.AutoSize = True
        Me.DataCollectorMaxValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataCollectorMaxValueLabel.Location = New System.Drawing.Point(10, 52)
        Me.DataCollectorMaxValueLabel.Margin = New System.Windows.Forms.Padding(10, 0, 3, 0)
        Me.DataCollectorMaxValueLabel.Name = "DataCollectorMaxValueLabel"
        Me.DataCollectorMaxValueLabel.Padding = New System.Windows.Forms.Padding(0, 7, 0, 0)
        Me.DataCollectorMaxValueLabel.Size = New System.Drawing.Size(65, 74)
        Me.DataCollectorMaxValueLabel.TabIndex = 2
        Me.DataCollectorMaxValueLabel.Text = "Max Value"
        Me.DataCollectorMaxValueLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DataCollectorValueTextBox
        '
        Me.DataCollectorValueTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataCollectorValueTextBox.Location = New System.Drawing.Point(81, 3)
        Me.DataCollectorValueTextBox.Name = "DataCollectorValueTextBox"
        Me.DataCollectorValueTextBox.Size = New System.Drawing.Size(347, 20)
        Me.DataCollectorValueTextBox.TabIndex = 3
        '
        'DataCollectorUnitTextBox
        '
        Me.DataCollectorUnitTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataCollectorUnitTextBox.Location = New System.Drawing.Point(81, 29)
        Me.DataCollectorUnitTextBox.Name = "DataCollectorUnitTextBox"
        Me.DataCollectorUnitTextBox.Size = New System.Drawing.Size(347, 20)
        Me.DataCollectorUnitTextBox.TabIndex = 4
        '
        'DataCollectorMaxValueTextBox
        '
        Me.DataCollectorMaxValueTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataCollectorMaxValueTextBox.Location = New System.Drawing.Point(81, 55)
        Me.DataCollectorMaxValueTextBox.Name = "DataCollectorMaxValueTextBox"
        Me.DataCollectorMaxValueTextBox.Size = New System.Drawing.Size(347, 20)
        Me.DataCollectorMaxValueTextBox.TabIndex = 5
        '
        'ComparerData
        '
        Me.ComparerData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComparerData.Location = New System.Drawing.Point(80, 135)
        Me.ComparerData.Name = "ComparerData"
        Me.ComparerData.ReadOnly = False
        Me.ComparerData.Size = New System.Drawing.Size(360, 101)
        Me.ComparerData.TabIndex = 24
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.AlertTemplateCheck, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.AlertValuesTableLayoutPanel, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.AlertValuesCheck, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.AlertTemplatePanel, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.67857!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 72.32143!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(311, 425)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'AlertTemplateCheck
        '
        Me.AlertTemplateCheck.AutoSize = True
        Me.AlertTemplateCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertTemplateCheck.Location = New System.Drawing.Point(293, 3)
        Me.AlertTemplateCheck.Name = "AlertTemplateCheck"
        Me.AlertTemplateCheck.Size = New System.Drawing.Size(15, 110)
        Me.AlertTemplateCheck.TabIndex = 10
        Me.AlertTemplateCheck.UseVisualStyleBackColor = True
        '
        'AlertValuesTableLayoutPanel
        '
        Me.AlertValuesTableLayoutPanel.ColumnCount = 1
        Me.AlertValuesTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.AlertValuesTableLayoutPanel.Controls.Add(Me.AlertMessageFailureTextBox, 0, 7)
        Me.AlertValuesTableLayoutPanel.Controls.Add(Me.AlertMessageOnFailureLabel, 0, 6)
        Me.AlertValuesTableLayoutPanel.Controls.Add(Me.AlertMessageSubjectFailureTextBox, 0, 5)
        Me.AlertValuesTableLayoutPanel.Controls.Add(Me.AlertMessageSubjectOnFailureLabel, 0, 4)
        Me.AlertValuesTableLayoutPanel.Controls.Add(Me.AlertMessageSuccessTextBox, 0, 3)
        Me.AlertValuesTableLayoutPanel.Controls.Add(Me.AlertMessageOnSuccessLabel, 0, 2)
        Me.AlertValuesTableLayoutPanel.Controls.Add(Me.AlertMessageSubjectSuccessTextBox, 0, 1)
        Me.AlertValuesTableLayoutPanel.Controls.Add(Me.AlertMessageSubjectOnSuccessLabel, 0, 0)
        Me.AlertValuesTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertValuesTableLayoutPanel.Location = New System.Drawing.Point(3, 119)
        Me.AlertValuesTableLayoutPanel.Name = "AlertValuesTableLayoutPanel"
        Me.AlertValuesTableLayoutPanel.RowCount = 8
        Me.AlertValuesTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AlertValuesTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AlertValuesTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AlertValuesTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.AlertValuesTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AlertValuesTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AlertValuesTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AlertValuesTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.AlertValuesTableLayoutPanel.Size = New System.Drawing.Size(284, 298)
        Me.AlertValuesTableLayoutPanel.TabIndex = 12
        '
        'AlertMessageFailureTextBox
        '
        Me.AlertMessageFailureTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertMessageFailureTextBox.Location = New System.Drawing.Point(3, 220)
        Me.AlertMessageFailureTextBox.Multiline = True
        Me.AlertMessageFailureTextBox.Name = "AlertMessageFailureTextBox"
        Me.AlertMessageFailureTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.AlertMessageFailureTextBox.Size = New System.Drawing.Size(278, 75)
        Me.AlertMessageFailureTextBox.TabIndex = 7
        '
        'AlertMessageOnFailureLabel
        '
        Me.AlertMessageOnFailureLabel.AutoSize = True
        Me.AlertMessageOnFailureLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertMessageOnFailureLabel.Location = New System.Drawing.Point(3, 196)
        Me.AlertMessageOnFailureLabel.Name = "AlertMessageOnFailureLabel"
        Me.AlertMessageOnFailureLabel.Padding = New System.Windows.Forms.Padding(0, 8, 0, 0)
        Me.AlertMessageOnFailureLabel.Size = New System.Drawing.Size(278, 21)
        Me.AlertMessageOnFailureLabel.TabIndex = 6
        Me.AlertMessageOnFailureLabel.Text = "Alert Message on Failure:"
        Me.AlertMessageOnFailureLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'AlertMessageSubjectFailureTextBox
        '
        Me.AlertMessageSubjectFailureTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertMessageSubjectFailureTextBox.Location = New System.Drawing.Point(3, 173)
        Me.AlertMessageSubjectFailureTextBox.Name = "AlertMessageSubjectFailureTextBox"
        Me.AlertMessageSubjectFailureTextBox.Size = New System.Drawing.Size(278, 20)
        Me.AlertMessageSubjectFailureTextBox.TabIndex = 2
        '
        'AlertMessageSubjectOnFailureLabel
        '
        Me.AlertMessageSubjectOnFailureLabel.AutoSize = True
        Me.AlertMessageSubjectOnFailureLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertMessageSubjectOnFailureLabel.Location = New System.Drawing.Point(3, 149)
        Me.AlertMessageSubjectOnFailureLabel.Name = "AlertMessageSubjectOnFailureLabel"
        Me.AlertMessageSubjectOnFailureLabel.Padding = New System.Windows.Forms.Padding(0, 8, 0, 0)
        Me.AlertMessageSubjectOnFailureLabel.Size = New System.Drawing.Size(278, 21)
        Me.AlertMessageSubjectOnFailureLabel.TabIndex = 1
        Me.AlertMessageSubjectOnFailureLabel.Text = "Alert Message Subject on Failure:"
        Me.AlertMessageSubjectOnFailureLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'AlertMessageSuccessTextBox
        '
        Me.AlertMessageSuccessTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertMessageSuccessTextBox.Location = New System.Drawing.Point(3, 71)
        Me.AlertMessageSuccessTextBox.Multiline = True
        Me.AlertMessageSuccessTextBox.Name = "AlertMessageSuccessTextBox"
        Me.AlertMessageSuccessTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.AlertMessageSuccessTextBox.Size = New System.Drawing.Size(278, 75)
        Me.AlertMessageSuccessTextBox.TabIndex = 8
        '
        'AlertMessageOnSuccessLabel
        '
        Me.AlertMessageOnSuccessLabel.AutoSize = True
        Me.AlertMessageOnSuccessLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertMessageOnSuccessLabel.Location = New System.Drawing.Point(3, 47)
        Me.AlertMessageOnSuccessLabel.Name = "AlertMessageOnSuccessLabel"
        Me.AlertMessageOnSuccessLabel.Padding = New System.Windows.Forms.Padding(0, 8, 0, 0)
        Me.AlertMessageOnSuccessLabel.Size = New System.Drawing.Size(278, 21)
        Me.AlertMessageOnSuccessLabel.TabIndex = 3
        Me.AlertMessageOnSuccessLabel.Text = "Alert Message on Success:"
        Me.AlertMessageOnSuccessLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'AlertMessageSubjectSuccessTextBox
        '
        Me.AlertMessageSubjectSuccessTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertMessageSubjectSuccessTextBox.Location = New System.Drawing.Point(3, 24)
        Me.AlertMessageSubjectSuccessTextBox.Name = "AlertMessageSubjectSuccessTextBox"
        Me.AlertMessageSubjectSuccessTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.AlertMessageSubjectSuccessTextBox.Size = New System.Drawing.Size(278, 20)
        Me.AlertMessageSubjectSuccessTextBox.TabIndex = 4
        '
        'AlertMessageSubjectOnSuccessLabel
        '
        Me.AlertMessageSubjectOnSuccessLabel.AutoSize = True
        Me.AlertMessageSubjectOnSuccessLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertMessageSubjectOnSuccessLabel.Location = New System.Drawing.Point(3, 0)
        Me.AlertMessageSubjectOnSuccessLabel.Name = "AlertMessageSubjectOnSuccessLabel"
        Me.AlertMessageSubjectOnSuccessLabel.Padding = New System.Windows.Forms.Padding(0, 8, 0, 0)
        Me.AlertMessageSubjectOnSuccessLabel.Size = New System.Drawing.Size(278, 21)
        Me.AlertMessageSubjectOnSuccessLabel.TabIndex = 5
        Me.AlertMessageSubjectOnSuccessLabel.Text = "Alert Message Subject on Success:"
        Me.AlertMessageSubjectOnSuccessLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'AlertValuesCheck
        '
        Me.AlertValuesCheck.AutoSize = True
        Me.AlertValuesCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertValuesCheck.Location = New System.Drawing.Point(293, 119)
        Me.AlertValuesCheck.Name = "AlertValuesCheck"
        Me.AlertValuesCheck.Size = New System.Drawing.Size(15, 298)
        Me.AlertValuesCheck.TabIndex = 11
        Me.AlertValuesCheck.UseVisualStyleBackColor = True
        '
        'AlertTemplatePanel
        '
        Me.AlertTemplatePanel.Controls.Add(Me.AlertTemplateSelector)
        Me.AlertTemplatePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertTemplatePanel.Location = New System.Drawing.Point(3, 3)
        Me.AlertTemplatePanel.Name = "AlertTemplatePanel"
        Me.AlertTemplatePanel.Size = New System.Drawing.Size(284, 110)
        Me.AlertTemplatePanel.TabIndex = 13
        '
        'AlertTemplateSelector
        '
        Me.AlertTemplateSelector.AlertTemplateID = 0
        Me.AlertTemplateSelector.AlignComment = System.Drawing.ContentAlignment.TopLeft
        Me.AlertTemplateSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertTemplateSelector.Location = New System.Drawing.Point(0, 0)
        Me.AlertTemplateSelector.Name = "AlertTemplateSelector"
        Me.AlertTemplateSelector.Size = New System.Drawing.Size(284, 110)
        Me.AlertTemplateSelector.TabIndex = 13
        '
        'RefreshButton
        '
        Me.RefreshButton.AutoSize = True
        Me.RefreshButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RefreshButton.Location = New System.Drawing.Point(3, 434)
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Size = New System.Drawing.Size(114, 29)
        Me.RefreshButton.TabIndex = 1
        Me.RefreshButton.Text = "Refresh"
        Me.RefreshButton.UseVisualStyleBackColor = True
        '
        'ClearButton
        '
        Me.ClearButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ClearButton.Location = New System.Drawing.Point(609, 434)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(87, 29)
        Me.ClearButton.TabIndex = 2
        Me.ClearButton.Text = "Clear"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'AddUpdateButton
        '
        Me.AddUpdateButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddUpdateButton.Location = New System.Drawing.Point(702, 434)
        Me.AddUpdateButton.Name = "AddUpdateButton"
        Me.AddUpdateButton.Size = New System.Drawing.Size(96, 29)
        Me.AddUpdateButton.TabIndex = 3
        Me.AddUpdateButton.Text = "Add"
        Me.AddUpdateButton.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 6
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.18182!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 31.81818!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 7.175572!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 42.90076!))
        Me.TableLayoutPanel4.Controls.Add(Me.CheckTypeLabel, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.CheckActionFilterCombo, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.AlertTemplateLabel, 4, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.AlertTemplateCombo, 5, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.MonitorsListView, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(807, 177)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'CheckTypeLabel
        '
        Me.CheckTypeLabel.AutoSize = True
        Me.CheckTypeLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckTypeLabel.Location = New System.Drawing.Point(122, 150)
        Me.CheckTypeLabel.Name = "CheckTypeLabel"
        Me.CheckTypeLabel.Size = New System.Drawing.Size(65, 27)
        Me.CheckTypeLabel.TabIndex = 0
        Me.CheckTypeLabel.Text = "Check Type"
        Me.CheckTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckActionFilterCombo
        '
        Me.CheckActionFilterCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckActionFilterCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CheckActionFilterCombo.FormattingEnabled = True
        Me.CheckActionFilterCombo.Location = New System.Drawing.Point(193, 153)
        Me.CheckActionFilterCombo.Name = "CheckActionFilterCombo"
        Me.CheckActionFilterCombo.Size = New System.Drawing.Size(202, 21)
        Me.CheckActionFilterCombo.TabIndex = 1
        '
        'AlertTemplateLabel
        '
        Me.AlertTemplateLabel.AutoSize = True
        Me.AlertTemplateLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertTemplateLabel.Location = New System.Drawing.Point(447, 150)
        Me.AlertTemplateLabel.Name = "AlertTemplateLabel"
        Me.AlertTemplateLabel.Size = New System.Drawing.Size(75, 27)
        Me.AlertTemplateLabel.TabIndex = 2
        Me.AlertTemplateLabel.Text = "Alert Template"
        Me.AlertTemplateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AlertTemplateCombo
        '
        Me.AlertTemplateCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertTemplateCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AlertTemplateCombo.FormattingEnabled = True
        Me.AlertTemplateCombo.Location = New System.Drawing.Point(528, 153)
        Me.AlertTemplateCombo.Name = "AlertTemplateCombo"
        Me.AlertTemplateCombo.Size = New System.Drawing.Size(276, 21)
        Me.AlertTemplateCombo.TabIndex = 3
        '
        'MonitorsListView
        '
        Me.MonitorsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.TableLayoutPanel4.SetColumnSpan(Me.MonitorsListView, 6)
        Me.MonitorsListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MonitorsListView.FullRowSelect = True
        Me.MonitorsListView.GridLines = True
        Me.MonitorsListView.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2})
        Me.MonitorsListView.Location = New System.Drawing.Point(0, 3)
        Me.MonitorsListView.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.MonitorsListView.Name = "MonitorsListView"
        Me.MonitorsListView.Size = New System.Drawing.Size(807, 144)
        Me.MonitorsListView.TabIndex = 4
        Me.MonitorsListView.UseCompatibleStateImageBehavior = False
        Me.MonitorsListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Check Type"
        Me.ColumnHeader2.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Service"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Interval"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Limit To"
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Alert Template"
        Me.ColumnHeader6.Width = 90
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Alert Script"
        Me.ColumnHeader7.Width = 80
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Monitors Installed"
        Me.ColumnHeader8.Width = 110
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Ticket Category"
        Me.ColumnHeader9.Width = 110
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Report Category"
        Me.ColumnHeader10.Width = 110
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 150)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 27)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Filter List By:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupDeviceMonitors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.SplitContainer3)
        Me.Name = "GroupDeviceMonitors"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(817, 678)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.RemoteMonSettingsGroupBox.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.UpperHorzSplitContainer.Panel1.ResumeLayout(False)
        Me.UpperHorzSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.UpperHorzSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UpperHorzSplitContainer.ResumeLayout(False)
        Me.NetMonitorSettingsTabControl.ResumeLayout(False)
        Me.TabNetMonGeneralSettings.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabNetMonDetailSettings.ResumeLayout(False)
        Me.TabNetMonDetailSettings.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.DataCollectorGroupBox.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.AlertValuesTableLayoutPanel.ResumeLayout(False)
        Me.AlertValuesTableLayoutPanel.PerformLayout()
        Me.AlertTemplatePanel.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents RemoteMonSettingsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents UpperHorzSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents NetMonitorSettingsTabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabNetMonGeneralSettings As System.Windows.Forms.TabPage
    Friend WithEvents TabNetMonDetailSettings As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents AlertScriptCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ReportCategoryCheck As System.Windows.Forms.CheckBox
    Friend WithEvents TicketCategoryCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AlertStyleCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SearchCheck As System.Windows.Forms.CheckBox
    Friend WithEvents MonitorNameLabel As System.Windows.Forms.Label
    Friend WithEvents LimitToLabel As System.Windows.Forms.Label
    Friend WithEvents AlertStyleLabel As System.Windows.Forms.Label
    Friend WithEvents TicketCategoryLabel As System.Windows.Forms.Label
    Friend WithEvents ReportCategoryLabel As System.Windows.Forms.Label
    Friend WithEvents ScriptToRunLabel As System.Windows.Forms.Label
    Friend WithEvents AgentNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SearchCombo As System.Windows.Forms.ComboBox
    Friend WithEvents AlertStyleCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TicketCategoryCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ReportCategoryCombo As System.Windows.Forms.ComboBox
    Friend WithEvents AlertScriptCombo As System.Windows.Forms.ComboBox
    Friend WithEvents AgentNameCheck As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents AddUpdateButton As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents CheckTypeLabel As Label
    Friend WithEvents CheckActionFilterCombo As ComboBox
    Friend WithEvents AlertTemplateLabel As Label
    Friend WithEvents AlertTemplateCombo As ComboBox
    Friend WithEvents MonitorsListView As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents Label11 As Label
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents CheckActionLabel As Label
    Friend WithEvents WhatLabel As Label
    Friend WithEvents DataOutLabel As Label
    Friend WithEvents ConditionLabel As Label
    Friend WithEvents IntervalLabel As Label
    Friend WithEvents ResultLabel As Label
    Friend WithEvents CheckActionCombo As ComboBox
    Friend WithEvents ComparorCombo As ComboBox
    Friend WithEvents WhatTextBox As TextBox
    Friend WithEvents DataOutTextBox As TextBox
    Friend WithEvents IntervalTextBox As TextBox
    Friend WithEvents CheckActionCheck As CheckBox
    Friend WithEvents WhatCheck As CheckBox
    Friend WithEvents DataOutCheck As CheckBox
    Friend WithEvents ComparorCheck As CheckBox
    Friend WithEvents IntervalCheck As CheckBox
    Friend WithEvents ComparorDataCheck As CheckBox
    Friend WithEvents DataCollectorCheck As CheckBox
    Friend WithEvents DataCollectorGroupBox As GroupBox
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    Friend WithEvents DataCollectorValueNameLabel As Label
    Friend WithEvents DataCollectorUnitNameLabel As Label
    Friend WithEvents DataCollectorMaxValueLabel As Label
    Friend WithEvents DataCollectorValueTextBox As TextBox
    Friend WithEvents DataCollectorUnitTextBox As TextBox
    Friend WithEvents DataCollectorMaxValueTextBox As TextBox
    Friend WithEvents AlertTemplateCheck As CheckBox
    Friend WithEvents AlertValuesTableLayoutPanel As TableLayoutPanel
    Friend WithEvents AlertMessageFailureTextBox As TextBox
    Friend WithEvents AlertMessageOnFailureLabel As Label
    Friend WithEvents AlertMessageSubjectFailureTextBox As TextBox
    Friend WithEvents AlertMessageSubjectOnFailureLabel As Label
    Friend WithEvents AlertMessageSuccessTextBox As TextBox
    Friend WithEvents AlertMessageOnSuccessLabel As Label
    Friend WithEvents AlertMessageSubjectSuccessTextBox As TextBox
    Friend WithEvents AlertMessageSubjectOnSuccessLabel As Label
    Friend WithEvents AlertValuesCheck As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents AlertTemplateSelector As ucAlertTemplateSelector
    Friend WithEvents AlertTemplatePanel As Panel
    Friend WithEvents ComparerData As ucComparerData
End Class
