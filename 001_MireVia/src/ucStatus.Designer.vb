<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucStatus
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
        Me.components = New System.ComponentModel.Container()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.cmsStatus = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackGroundColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackGroundImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.pnlConfig = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lstItems = New System.Windows.Forms.ListBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.pnlSettings = New System.Windows.Forms.Panel()
        Me.gbxSettings = New System.Windows.Forms.GroupBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.txtAlertThreshold = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.txtWarnThreshold = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.cbxThresholdStyle = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.cbxGaugeStyle = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.cbxGaugeType = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnAddSaveItem = New System.Windows.Forms.Button()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.cbxSelection = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.cbxItemType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtItemText = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmsStatus.SuspendLayout()
        Me.pnlConfig.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlSettings.SuspendLayout()
        Me.gbxSettings.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlMain.ContextMenuStrip = Me.cmsStatus
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(646, 538)
        Me.pnlMain.TabIndex = 0
        '
        'cmsStatus
        '
        Me.cmsStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem, Me.ConfigureToolStripMenuItem, Me.BackGroundColorToolStripMenuItem, Me.BackGroundImageToolStripMenuItem, Me.SaveConfigToolStripMenuItem})
        Me.cmsStatus.Name = "cmsStatus"
        Me.cmsStatus.Size = New System.Drawing.Size(176, 114)
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.RefreshToolStripMenuItem.Text = "Refresh"
        '
        'ConfigureToolStripMenuItem
        '
        Me.ConfigureToolStripMenuItem.Name = "ConfigureToolStripMenuItem"
        Me.ConfigureToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ConfigureToolStripMenuItem.Text = "Configure"
        Me.ConfigureToolStripMenuItem.Visible = False
        '
        'BackGroundColorToolStripMenuItem
        '
        Me.BackGroundColorToolStripMenuItem.Name = "BackGroundColorToolStripMenuItem"
        Me.BackGroundColorToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.BackGroundColorToolStripMenuItem.Text = "BackGround Color"
        Me.BackGroundColorToolStripMenuItem.Visible = False
        '
        'BackGroundImageToolStripMenuItem
        '
        Me.BackGroundImageToolStripMenuItem.Name = "BackGroundImageToolStripMenuItem"
        Me.BackGroundImageToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.BackGroundImageToolStripMenuItem.Text = "BackGround Image"
        Me.BackGroundImageToolStripMenuItem.Visible = False
        '
        'SaveConfigToolStripMenuItem
        '
        Me.SaveConfigToolStripMenuItem.Name = "SaveConfigToolStripMenuItem"
        Me.SaveConfigToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.SaveConfigToolStripMenuItem.Text = "Save Config"
        Me.SaveConfigToolStripMenuItem.Visible = False
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Interval = 30000
        '
        'pnlConfig
        '
        Me.pnlConfig.BackColor = System.Drawing.SystemColors.Control
        Me.pnlConfig.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlConfig.Controls.Add(Me.GroupBox1)
        Me.pnlConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlConfig.Location = New System.Drawing.Point(0, 0)
        Me.pnlConfig.Name = "pnlConfig"
        Me.pnlConfig.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlConfig.Size = New System.Drawing.Size(646, 538)
        Me.pnlConfig.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.pnlSettings)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(632, 524)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lstItems)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 17)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(314, 504)
        Me.Panel1.TabIndex = 1
        '
        'lstItems
        '
        Me.lstItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstItems.FormattingEnabled = True
        Me.lstItems.Location = New System.Drawing.Point(0, 22)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(314, 460)
        Me.lstItems.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnExit)
        Me.Panel3.Controls.Add(Me.btnDelete)
        Me.Panel3.Controls.Add(Me.btnAdd)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(314, 22)
        Me.Panel3.TabIndex = 3
        '
        'btnExit
        '
        Me.btnExit.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExit.Location = New System.Drawing.Point(271, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(43, 22)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnDelete.Location = New System.Drawing.Point(40, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(43, 22)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "Del"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAdd.Location = New System.Drawing.Point(0, 0)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(40, 22)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnMoveDown)
        Me.Panel2.Controls.Add(Me.btnMoveUp)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 482)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(314, 22)
        Me.Panel2.TabIndex = 2
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMoveDown.Location = New System.Drawing.Point(247, 0)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(67, 22)
        Me.btnMoveDown.TabIndex = 1
        Me.btnMoveDown.Text = "Down"
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnMoveUp.Location = New System.Drawing.Point(0, 0)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(67, 22)
        Me.btnMoveUp.TabIndex = 0
        Me.btnMoveUp.Text = "Up"
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'pnlSettings
        '
        Me.pnlSettings.Controls.Add(Me.gbxSettings)
        Me.pnlSettings.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSettings.Location = New System.Drawing.Point(317, 17)
        Me.pnlSettings.Name = "pnlSettings"
        Me.pnlSettings.Padding = New System.Windows.Forms.Padding(10, 20, 5, 20)
        Me.pnlSettings.Size = New System.Drawing.Size(312, 504)
        Me.pnlSettings.TabIndex = 4
        '
        'gbxSettings
        '
        Me.gbxSettings.Controls.Add(Me.Panel8)
        Me.gbxSettings.Controls.Add(Me.Panel13)
        Me.gbxSettings.Controls.Add(Me.Panel11)
        Me.gbxSettings.Controls.Add(Me.Label9)
        Me.gbxSettings.Controls.Add(Me.Panel10)
        Me.gbxSettings.Controls.Add(Me.Panel9)
        Me.gbxSettings.Controls.Add(Me.Label10)
        Me.gbxSettings.Controls.Add(Me.btnAddSaveItem)
        Me.gbxSettings.Controls.Add(Me.Panel7)
        Me.gbxSettings.Controls.Add(Me.Panel6)
        Me.gbxSettings.Controls.Add(Me.Panel4)
        Me.gbxSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxSettings.Location = New System.Drawing.Point(10, 20)
        Me.gbxSettings.Name = "gbxSettings"
        Me.gbxSettings.Padding = New System.Windows.Forms.Padding(10)
        Me.gbxSettings.Size = New System.Drawing.Size(297, 464)
        Me.gbxSettings.TabIndex = 0
        Me.gbxSettings.TabStop = False
        Me.gbxSettings.Text = "Status Item Settings"
        Me.gbxSettings.Visible = False
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txtAlertThreshold)
        Me.Panel8.Controls.Add(Me.Label2)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(10, 216)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(277, 23)
        Me.Panel8.TabIndex = 2
        '
        'txtAlertThreshold
        '
        Me.txtAlertThreshold.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAlertThreshold.Location = New System.Drawing.Point(99, 0)
        Me.txtAlertThreshold.Name = "txtAlertThreshold"
        Me.txtAlertThreshold.Size = New System.Drawing.Size(178, 21)
        Me.txtAlertThreshold.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 23)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Error Threshold"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txtWarnThreshold)
        Me.Panel13.Controls.Add(Me.Label8)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(10, 193)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(277, 23)
        Me.Panel13.TabIndex = 2
        '
        'txtWarnThreshold
        '
        Me.txtWarnThreshold.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWarnThreshold.Location = New System.Drawing.Point(99, 0)
        Me.txtWarnThreshold.Name = "txtWarnThreshold"
        Me.txtWarnThreshold.Size = New System.Drawing.Size(178, 21)
        Me.txtWarnThreshold.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(99, 23)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Warning Threshold"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.cbxThresholdStyle)
        Me.Panel11.Controls.Add(Me.Label7)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(10, 170)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(277, 23)
        Me.Panel11.TabIndex = 9
        '
        'cbxThresholdStyle
        '
        Me.cbxThresholdStyle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxThresholdStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxThresholdStyle.FormattingEnabled = True
        Me.cbxThresholdStyle.Items.AddRange(New Object() {"Absolute Value", "Multiplier of Total", "Percentage of Total", "Percentage of 100", "Percentage of 1000", "Percentage of 10000", ""})
        Me.cbxThresholdStyle.Location = New System.Drawing.Point(99, 0)
        Me.cbxThresholdStyle.Name = "cbxThresholdStyle"
        Me.cbxThresholdStyle.Size = New System.Drawing.Size(178, 21)
        Me.cbxThresholdStyle.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(99, 23)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Threshold Style"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label9.Location = New System.Drawing.Point(10, 157)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(277, 13)
        Me.Label9.TabIndex = 10
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.cbxGaugeStyle)
        Me.Panel10.Controls.Add(Me.Label6)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(10, 134)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(277, 23)
        Me.Panel10.TabIndex = 8
        '
        'cbxGaugeStyle
        '
        Me.cbxGaugeStyle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxGaugeStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxGaugeStyle.FormattingEnabled = True
        Me.cbxGaugeStyle.Items.AddRange(New Object() {"Default", "Africa Sunset", "Yellow Submarine", "Deep Fire", "Eco", "Progressive"})
        Me.cbxGaugeStyle.Location = New System.Drawing.Point(99, 0)
        Me.cbxGaugeStyle.Name = "cbxGaugeStyle"
        Me.cbxGaugeStyle.Size = New System.Drawing.Size(178, 21)
        Me.cbxGaugeStyle.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 23)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Gauge Style"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.cbxGaugeType)
        Me.Panel9.Controls.Add(Me.Label5)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(10, 110)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(277, 24)
        Me.Panel9.TabIndex = 7
        '
        'cbxGaugeType
        '
        Me.cbxGaugeType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxGaugeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxGaugeType.FormattingEnabled = True
        Me.cbxGaugeType.Items.AddRange(New Object() {"Circular", "Digital", "Linear"})
        Me.cbxGaugeType.Location = New System.Drawing.Point(99, 0)
        Me.cbxGaugeType.Name = "cbxGaugeType"
        Me.cbxGaugeType.Size = New System.Drawing.Size(178, 21)
        Me.cbxGaugeType.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(99, 24)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Gauge Type"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.Location = New System.Drawing.Point(10, 97)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(277, 13)
        Me.Label10.TabIndex = 11
        '
        'btnAddSaveItem
        '
        Me.btnAddSaveItem.Enabled = False
        Me.btnAddSaveItem.Location = New System.Drawing.Point(213, 245)
        Me.btnAddSaveItem.Name = "btnAddSaveItem"
        Me.btnAddSaveItem.Size = New System.Drawing.Size(56, 21)
        Me.btnAddSaveItem.TabIndex = 6
        Me.btnAddSaveItem.Text = "Save"
        Me.btnAddSaveItem.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.cbxSelection)
        Me.Panel7.Controls.Add(Me.Label4)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(10, 73)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(277, 24)
        Me.Panel7.TabIndex = 3
        '
        'cbxSelection
        '
        Me.cbxSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSelection.FormattingEnabled = True
        Me.cbxSelection.Location = New System.Drawing.Point(99, 0)
        Me.cbxSelection.Name = "cbxSelection"
        Me.cbxSelection.Size = New System.Drawing.Size(178, 21)
        Me.cbxSelection.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 24)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Selection"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.cbxItemType)
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(10, 48)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(277, 25)
        Me.Panel6.TabIndex = 2
        '
        'cbxItemType
        '
        Me.cbxItemType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxItemType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxItemType.FormattingEnabled = True
        Me.cbxItemType.Items.AddRange(New Object() {"Remote Monitor", "Internal Monitor", "Custom Alert"})
        Me.cbxItemType.Location = New System.Drawing.Point(99, 0)
        Me.cbxItemType.Name = "cbxItemType"
        Me.cbxItemType.Size = New System.Drawing.Size(178, 21)
        Me.cbxItemType.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 25)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Item Type"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtItemText)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(10, 24)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(277, 24)
        Me.Panel4.TabIndex = 0
        '
        'txtItemText
        '
        Me.txtItemText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtItemText.Location = New System.Drawing.Point(99, 0)
        Me.txtItemText.Name = "txtItemText"
        Me.txtItemText.Size = New System.Drawing.Size(178, 21)
        Me.txtItemText.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Title Text"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlConfig)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ucStatus"
        Me.Size = New System.Drawing.Size(646, 538)
        Me.cmsStatus.ResumeLayout(False)
        Me.pnlConfig.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlSettings.ResumeLayout(False)
        Me.gbxSettings.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents pnlConfig As System.Windows.Forms.Panel
    Friend WithEvents gbxSettings As System.Windows.Forms.GroupBox
    Friend WithEvents txtAlertThreshold As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents txtItemText As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lstItems As System.Windows.Forms.ListBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents pnlSettings As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents cbxSelection As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents cbxItemType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnAddSaveItem As System.Windows.Forms.Button
    Friend WithEvents cmsStatus As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConfigureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents SaveConfigToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents cbxGaugeStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents cbxGaugeType As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents txtWarnThreshold As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents cbxThresholdStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents BackGroundColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackGroundImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
