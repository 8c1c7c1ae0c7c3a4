Partial Public Class frmOutput
Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart6()
        '
        'Label75
        '
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label75.Location = New System.Drawing.Point(15, 2)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(79, 17)
        Me.Label75.TabIndex = 1
        Me.Label75.Text = "Destination:"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel81
        '
        Me.Panel81.Controls.Add(Me.lbldSource)
        Me.Panel81.Controls.Add(Me.Label77)
        Me.Panel81.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel81.Location = New System.Drawing.Point(15, 15)
        Me.Panel81.Name = "Panel81"
        Me.Panel81.Padding = New System.Windows.Forms.Padding(15, 2, 0, 2)
        Me.Panel81.Size = New System.Drawing.Size(1038, 21)
        Me.Panel81.TabIndex = 3
        '
        'lbldSource
        '
        Me.lbldSource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbldSource.Location = New System.Drawing.Point(67, 2)
        Me.lbldSource.Name = "lbldSource"
        Me.lbldSource.Size = New System.Drawing.Size(971, 17)
        Me.lbldSource.TabIndex = 3
        Me.lbldSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label77
        '
        Me.Label77.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label77.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label77.Location = New System.Drawing.Point(15, 2)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(52, 17)
        Me.Label77.TabIndex = 1
        Me.Label77.Text = "Source:"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstSPJobs
        '
        Me.lstSPJobs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader103, Me.ColumnHeader104, Me.ColumnHeader39, Me.ColumnHeader105, Me.ColumnHeader41})
        Me.lstSPJobs.ContextMenu = Me.SPMenu
        Me.lstSPJobs.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstSPJobs.FullRowSelect = True
        Me.lstSPJobs.Location = New System.Drawing.Point(0, 50)
        Me.lstSPJobs.Name = "lstSPJobs"
        Me.lstSPJobs.Size = New System.Drawing.Size(1061, 97)
        Me.lstSPJobs.SmallImageList = Me.SPImgs
        Me.lstSPJobs.TabIndex = 1
        Me.lstSPJobs.UseCompatibleStateImageBehavior = False
        Me.lstSPJobs.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader103
        '
        Me.ColumnHeader103.Text = "Type"
        Me.ColumnHeader103.Width = 162
        '
        'ColumnHeader104
        '
        Me.ColumnHeader104.Text = "Status"
        Me.ColumnHeader104.Width = 99
        '
        'ColumnHeader39
        '
        Me.ColumnHeader39.Text = "Last Status"
        '
        'ColumnHeader105
        '
        Me.ColumnHeader105.Text = "Next Run Time"
        Me.ColumnHeader105.Width = 144
        '
        'ColumnHeader41
        '
        Me.ColumnHeader41.Text = "Job ID"
        Me.ColumnHeader41.Width = 304
        '
        'SPMenu
        '
        Me.SPMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6, Me.mnuDisable, Me.mnuEnable, Me.MenuItem8})
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "Execute"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "Execute Full"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.Text = "-"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.Text = "Edit Schedule"
        Me.MenuItem5.Visible = False
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 4
        Me.MenuItem6.Text = "-"
        '
        'mnuDisable
        '
        Me.mnuDisable.Index = 5
        Me.mnuDisable.Text = "Disable"
        '
        'mnuEnable
        '
        Me.mnuEnable.Index = 6
        Me.mnuEnable.Text = "Enable"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 7
        Me.MenuItem8.Text = "Delete"
        '
        'ToolBar2
        '
        Me.ToolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton5, Me.ToolBarButton6, Me.ToolBarButton7, Me.ToolBarButton8, Me.ToolBarButton9, Me.ToolBarButton10, Me.ToolBarButton12, Me.ToolBarButton11})
        Me.ToolBar2.DropDownArrows = True
        Me.ToolBar2.ImageList = Me.SPImgs
        Me.ToolBar2.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar2.Name = "ToolBar2"
        Me.ToolBar2.ShowToolTips = True
        Me.ToolBar2.Size = New System.Drawing.Size(1061, 50)
        Me.ToolBar2.TabIndex = 0
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.DropDownMenu = Me.SPExecuteMenu
        Me.ToolBarButton3.ImageIndex = 13
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.ToolBarButton3.Text = "Run"
        '
        'SPExecuteMenu
        '
        Me.SPExecuteMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem7, Me.MenuItem10, Me.MenuItem9})
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 0
        Me.MenuItem7.Text = "Execute Incremental"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 1
        Me.MenuItem10.Text = "Execute Differential"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 2
        Me.MenuItem9.Text = "Execute Full"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 9
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Text = "Cancel"
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.ImageIndex = 12
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Text = "New"
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.ImageIndex = 11
        Me.ToolBarButton7.Name = "ToolBarButton7"
        Me.ToolBarButton7.Text = "Delete"
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.ImageIndex = 7
        Me.ToolBarButton8.Name = "ToolBarButton8"
        Me.ToolBarButton8.Text = "Edit"
        Me.ToolBarButton8.Visible = False
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.Name = "ToolBarButton9"
        Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton10
        '
        Me.ToolBarButton10.ImageIndex = 8
        Me.ToolBarButton10.Name = "ToolBarButton10"
        Me.ToolBarButton10.Text = "Details"
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.Name = "ToolBarButton12"
        Me.ToolBarButton12.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.ImageIndex = 10
        Me.ToolBarButton11.Name = "ToolBarButton11"
        Me.ToolBarButton11.Text = "Refresh"
        '
        'tabHistory
        '
        Me.tabHistory.Controls.Add(Me.lstSPHistory)
        Me.tabHistory.Controls.Add(Me.lstSPDetails)
        Me.tabHistory.Controls.Add(Me.Splitter23)
        Me.tabHistory.Controls.Add(Me.ToolBar1)
        Me.tabHistory.ImageIndex = 3
        Me.tabHistory.Location = New System.Drawing.Point(4, 23)
        Me.tabHistory.Name = "tabHistory"
        Me.tabHistory.Size = New System.Drawing.Size(1061, 606)
        Me.tabHistory.TabIndex = 1
        Me.tabHistory.Text = "Backup History"
        '
        'lstSPHistory
        '
        Me.lstSPHistory.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader93, Me.ColumnHeader94, Me.ColumnHeader95, Me.ColumnHeader96, Me.ColumnHeader97, Me.ColumnHeader98})
        Me.lstSPHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSPHistory.FullRowSelect = True
        Me.lstSPHistory.Location = New System.Drawing.Point(0, 45)
        Me.lstSPHistory.Name = "lstSPHistory"
        Me.lstSPHistory.Size = New System.Drawing.Size(1061, 385)
        Me.lstSPHistory.SmallImageList = Me.SPImgs
        Me.lstSPHistory.TabIndex = 1
        Me.lstSPHistory.UseCompatibleStateImageBehavior = False
        Me.lstSPHistory.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader93
        '
        Me.ColumnHeader93.Text = "Start Time"
        '
        'ColumnHeader94
        '
        Me.ColumnHeader94.Text = "End Time"
        '
        'ColumnHeader95
        '
        Me.ColumnHeader95.Text = "Type"
        '
        'ColumnHeader96
        '
        Me.ColumnHeader96.Text = "Source"
        '
        'ColumnHeader97
        '
        Me.ColumnHeader97.Text = "Destination"
        '
        'ColumnHeader98
        '
        Me.ColumnHeader98.Text = "Status"
        '
        'lstSPDetails
        '
        Me.lstSPDetails.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader99, Me.ColumnHeader100, Me.ColumnHeader101, Me.ColumnHeader102})
        Me.lstSPDetails.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstSPDetails.FullRowSelect = True
        Me.lstSPDetails.GridLines = True
        Me.lstSPDetails.Location = New System.Drawing.Point(0, 430)
        Me.lstSPDetails.Name = "lstSPDetails"
        Me.lstSPDetails.Size = New System.Drawing.Size(1061, 176)
        Me.lstSPDetails.SmallImageList = Me.SPImgs
        Me.lstSPDetails.TabIndex = 3
        Me.lstSPDetails.UseCompatibleStateImageBehavior = False
        Me.lstSPDetails.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader99
        '
        Me.ColumnHeader99.Text = "Timing"
        '
        'ColumnHeader100
        '
        Me.ColumnHeader100.Text = "Module"
        '
        'ColumnHeader101
        '
        Me.ColumnHeader101.Text = "Code"
        '
        'ColumnHeader102
        '
        Me.ColumnHeader102.Text = "Message"
        '
        'Splitter23
        '
        Me.Splitter23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter23.Location = New System.Drawing.Point(0, 42)
        Me.Splitter23.Name = "Splitter23"
        Me.Splitter23.Size = New System.Drawing.Size(1061, 3)
        Me.Splitter23.TabIndex = 2
        Me.Splitter23.TabStop = False
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2})
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.SPImgs
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(1061, 42)
        Me.ToolBar1.TabIndex = 0
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 11
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Text = "Delete All"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 8
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Pushed = True
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton2.Text = "Details"
        '
        'tabHardware
        '
        Me.tabHardware.AutoScroll = True
        Me.tabHardware.BackColor = System.Drawing.Color.Gray
        Me.tabHardware.Controls.Add(Me.Panel5)
        Me.tabHardware.Controls.Add(Me.Splitter38)
        Me.tabHardware.Controls.Add(Me.Panel4)
        Me.tabHardware.Controls.Add(Me.Splitter8)
        Me.tabHardware.Controls.Add(Me.pnlOsBios)
        Me.tabHardware.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tabHardware.ImageIndex = 7
        Me.tabHardware.Location = New System.Drawing.Point(4, 22)
        Me.tabHardware.Name = "tabHardware"
        Me.tabHardware.Size = New System.Drawing.Size(1069, 651)
        Me.tabHardware.TabIndex = 0
        Me.tabHardware.Tag = "General"
        Me.tabHardware.Text = "Hardware"
        Me.tabHardware.ToolTipText = "Physical Hardware and Comments For the Computer"
        Me.tabHardware.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Panel9)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 365)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel5.Size = New System.Drawing.Size(1069, 286)
        Me.Panel5.TabIndex = 21
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.GroupBox1)
        Me.Panel9.Controls.Add(Me.Splitter18)
        Me.Panel9.Controls.Add(Me.GroupBox2)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(5, 5)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1059, 276)
        Me.Panel9.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Gray
        Me.GroupBox1.Controls.Add(Me.lstUsers)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(405, 276)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "User Accounts"
        '
        'lstUsers
        '
        Me.lstUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUsers.Location = New System.Drawing.Point(3, 17)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.Size = New System.Drawing.Size(399, 256)
        Me.lstUsers.TabIndex = 0
        Me.lstUsers.TabStop = False
        '
        'Splitter18
        '
        Me.Splitter18.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter18.Location = New System.Drawing.Point(405, 0)
        Me.Splitter18.Name = "Splitter18"
        Me.Splitter18.Size = New System.Drawing.Size(7, 276)
        Me.Splitter18.TabIndex = 21
        Me.Splitter18.TabStop = False
        Me.Splitter18.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Gray
        Me.GroupBox2.Controls.Add(Me.lvLicenses)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Right
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(412, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(647, 276)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Licensing Information"
        Me.GroupBox2.Visible = False
        '
        'lvLicenses
        '
        Me.lvLicenses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader69, Me.ColumnHeader70, Me.ColumnHeader71})
        Me.lvLicenses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvLicenses.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvLicenses.Location = New System.Drawing.Point(3, 17)
        Me.lvLicenses.Name = "lvLicenses"
        Me.lvLicenses.Size = New System.Drawing.Size(641, 256)
        Me.lvLicenses.TabIndex = 18
        Me.lvLicenses.TabStop = False
        Me.lvLicenses.UseCompatibleStateImageBehavior = False
        Me.lvLicenses.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader69
        '
        Me.ColumnHeader69.Text = "Product"
        Me.ColumnHeader69.Width = 160
        '
        'ColumnHeader70
        '
        Me.ColumnHeader70.Text = "Max"
        Me.ColumnHeader70.Width = 32
        '
        'ColumnHeader71
        '
        Me.ColumnHeader71.Text = "Tot"
        Me.ColumnHeader71.Width = 70
        '
        'Splitter38
        '
        Me.Splitter38.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter38.Location = New System.Drawing.Point(0, 362)
        Me.Splitter38.Name = "Splitter38"
        Me.Splitter38.Size = New System.Drawing.Size(1069, 3)
        Me.Splitter38.TabIndex = 22
        Me.Splitter38.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.boxCPU)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 219)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel4.Size = New System.Drawing.Size(1069, 143)
        Me.Panel4.TabIndex = 20
        '
        'boxCPU
        '
        Me.boxCPU.BackColor = System.Drawing.Color.Gray
        Me.boxCPU.ContextMenu = Me.DAgentMnu
        Me.boxCPU.Controls.Add(Me.pnlProcessors)
        Me.boxCPU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxCPU.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxCPU.Location = New System.Drawing.Point(5, 5)
        Me.boxCPU.Name = "boxCPU"
        Me.boxCPU.Size = New System.Drawing.Size(1059, 133)
        Me.boxCPU.TabIndex = 16
        Me.boxCPU.TabStop = False
        Me.boxCPU.Tag = "v_Processors||||Computers.Name||1"
        Me.boxCPU.Text = "Processors"
        '
        'pnlProcessors
        '
        Me.pnlProcessors.Controls.Add(Me.lstProcessors)
        Me.pnlProcessors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProcessors.Location = New System.Drawing.Point(3, 17)
        Me.pnlProcessors.Name = "pnlProcessors"
        Me.pnlProcessors.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlProcessors.Size = New System.Drawing.Size(1053, 113)
        Me.pnlProcessors.TabIndex = 1
        '
        'lstProcessors
        '
        Me.lstProcessors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProcessors.FullRowSelect = True
        Me.lstProcessors.Location = New System.Drawing.Point(5, 5)
        Me.lstProcessors.Name = "lstProcessors"
        Me.lstProcessors.Size = New System.Drawing.Size(1043, 103)
        Me.lstProcessors.SmallImageList = Me.imgHardware
        Me.lstProcessors.TabIndex = 0
        Me.lstProcessors.TabStop = False
        Me.lstProcessors.UseCompatibleStateImageBehavior = False
        Me.lstProcessors.View = System.Windows.Forms.View.Details
        '
        'Splitter8
        '
        Me.Splitter8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter8.Location = New System.Drawing.Point(0, 216)
        Me.Splitter8.Name = "Splitter8"
        Me.Splitter8.Size = New System.Drawing.Size(1069, 3)
        Me.Splitter8.TabIndex = 18
        Me.Splitter8.TabStop = False
        '
        'pnlOsBios
        '
        Me.pnlOsBios.Controls.Add(Me.Panel1)
        Me.pnlOsBios.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOsBios.Location = New System.Drawing.Point(0, 0)
        Me.pnlOsBios.Name = "pnlOsBios"
        Me.pnlOsBios.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlOsBios.Size = New System.Drawing.Size(1069, 216)
        Me.pnlOsBios.TabIndex = 17
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.boxMemory)
        Me.Panel1.Controls.Add(Me.Splitter3)
        Me.Panel1.Controls.Add(Me.boxIRQ)
        Me.Panel1.Controls.Add(Me.Splitter4)
        Me.Panel1.Controls.Add(Me.boxAddress)
        Me.Panel1.Controls.Add(Me.Splitter5)
        Me.Panel1.Controls.Add(Me.boxDMA)
        Me.Panel1.Controls.Add(Me.Splitter6)
        Me.Panel1.Controls.Add(Me.boxCOMPorts)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(5, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1059, 206)
        Me.Panel1.TabIndex = 11
        '
        'boxMemory
        '
        Me.boxMemory.BackColor = System.Drawing.Color.Gray
        Me.boxMemory.ContextMenu = Me.DAgentMnu
        Me.boxMemory.Controls.Add(Me.lstMemory)
        Me.boxMemory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxMemory.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxMemory.Location = New System.Drawing.Point(0, 0)
        Me.boxMemory.Name = "boxMemory"
        Me.boxMemory.Size = New System.Drawing.Size(661, 206)
        Me.boxMemory.TabIndex = 10
        Me.boxMemory.TabStop = False
        Me.boxMemory.Tag = "v_memoryboards||||Computers.Name||1"
        Me.boxMemory.Text = "Memory"
        '
        'lstMemory
        '
        Me.lstMemory.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colMemory_Size, Me.colMemory_Type, Me.colMemory_Details, Me.colMemory_Speed, Me.colMemory_Width, Me.colMemory_Form})
        Me.lstMemory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMemory.FullRowSelect = True
        Me.lstMemory.Location = New System.Drawing.Point(3, 17)
        Me.lstMemory.Name = "lstMemory"
        Me.lstMemory.Size = New System.Drawing.Size(655, 186)
        Me.lstMemory.SmallImageList = Me.imgHardware
        Me.lstMemory.TabIndex = 1
        Me.lstMemory.TabStop = False
        Me.lstMemory.UseCompatibleStateImageBehavior = False
        Me.lstMemory.View = System.Windows.Forms.View.Details
        '
        'colMemory_Size
        '
        Me.colMemory_Size.Text = "Size"
        Me.colMemory_Size.Width = 87
        '
        'colMemory_Type
        '
        Me.colMemory_Type.Text = "Type"
        Me.colMemory_Type.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colMemory_Type.Width = 87
        '
        'colMemory_Details
        '
        Me.colMemory_Details.Text = "Details"
        Me.colMemory_Details.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colMemory_Details.Width = 93
        '
        'colMemory_Speed
        '
        Me.colMemory_Speed.Text = "Speed"
        Me.colMemory_Speed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colMemory_Width
        '
        Me.colMemory_Width.Text = "Bit"
        Me.colMemory_Width.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'colMemory_Form
        '
        Me.colMemory_Form.Text = "Form Factor"
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter3.Location = New System.Drawing.Point(661, 0)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(5, 206)
        Me.Splitter3.TabIndex = 19
        Me.Splitter3.TabStop = False
        '
        'boxIRQ
        '
        Me.boxIRQ.BackColor = System.Drawing.Color.Gray
        Me.boxIRQ.ContextMenu = Me.DAgentMnu
        Me.boxIRQ.Controls.Add(Me.lstIRQ)
        Me.boxIRQ.Dock = System.Windows.Forms.DockStyle.Right
        Me.boxIRQ.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxIRQ.Location = New System.Drawing.Point(666, 0)
        Me.boxIRQ.Name = "boxIRQ"
        Me.boxIRQ.Size = New System.Drawing.Size(78, 206)
        Me.boxIRQ.TabIndex = 15
        Me.boxIRQ.TabStop = False
        Me.boxIRQ.Tag = "computers|IRQ|||Computers.Name||1"
        Me.boxIRQ.Text = "IRQs"
        '
        'lstIRQ
        '
        Me.lstIRQ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstIRQ.IntegralHeight = False
        Me.lstIRQ.Location = New System.Drawing.Point(3, 17)
        Me.lstIRQ.Name = "lstIRQ"
        Me.lstIRQ.Size = New System.Drawing.Size(72, 186)
        Me.lstIRQ.Sorted = True
        Me.lstIRQ.TabIndex = 3
        Me.lstIRQ.TabStop = False
        '
        'Splitter4
        '
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter4.Location = New System.Drawing.Point(744, 0)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(5, 206)
        Me.Splitter4.TabIndex = 16
        Me.Splitter4.TabStop = False
        '
        'boxAddress
        '
        Me.boxAddress.BackColor = System.Drawing.Color.Gray
        Me.boxAddress.ContextMenu = Me.DAgentMnu
        Me.boxAddress.Controls.Add(Me.lstAddresses)
        Me.boxAddress.Dock = System.Windows.Forms.DockStyle.Right
        Me.boxAddress.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxAddress.Location = New System.Drawing.Point(749, 0)
        Me.boxAddress.Name = "boxAddress"
        Me.boxAddress.Size = New System.Drawing.Size(87, 206)
        Me.boxAddress.TabIndex = 14
        Me.boxAddress.TabStop = False
        Me.boxAddress.Tag = "computers|Address|||Computers.Name||1"
        Me.boxAddress.Text = "Addresses"
        '
        'lstAddresses
        '
        Me.lstAddresses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAddresses.IntegralHeight = False
        Me.lstAddresses.Location = New System.Drawing.Point(3, 17)
        Me.lstAddresses.Name = "lstAddresses"
        Me.lstAddresses.Size = New System.Drawing.Size(81, 186)
        Me.lstAddresses.Sorted = True
        Me.lstAddresses.TabIndex = 3
        Me.lstAddresses.TabStop = False
        '
        'Splitter5
        '
        Me.Splitter5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter5.Location = New System.Drawing.Point(836, 0)
        Me.Splitter5.Name = "Splitter5"
        Me.Splitter5.Size = New System.Drawing.Size(5, 206)
        Me.Splitter5.TabIndex = 17
        Me.Splitter5.TabStop = False
        '
        'boxDMA
        '
        Me.boxDMA.BackColor = System.Drawing.Color.Gray
        Me.boxDMA.ContextMenu = Me.DAgentMnu
        Me.boxDMA.Controls.Add(Me.lstDMA)
        Me.boxDMA.Dock = System.Windows.Forms.DockStyle.Right
        Me.boxDMA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxDMA.Location = New System.Drawing.Point(841, 0)
        Me.boxDMA.Name = "boxDMA"
        Me.boxDMA.Size = New System.Drawing.Size(54, 206)
        Me.boxDMA.TabIndex = 13
        Me.boxDMA.TabStop = False
        Me.boxDMA.Tag = "computers|DMA|||Computers.Name||1"
        Me.boxDMA.Text = "DMAs"
        '
        'lstDMA
        '
        Me.lstDMA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDMA.IntegralHeight = False
        Me.lstDMA.Location = New System.Drawing.Point(3, 17)
        Me.lstDMA.Name = "lstDMA"
        Me.lstDMA.Size = New System.Drawing.Size(48, 186)
        Me.lstDMA.Sorted = True
        Me.lstDMA.TabIndex = 3
        Me.lstDMA.TabStop = False
        '
        'Splitter6
        '
        Me.Splitter6.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter6.Location = New System.Drawing.Point(895, 0)
        Me.Splitter6.Name = "Splitter6"
        Me.Splitter6.Size = New System.Drawing.Size(5, 206)
        Me.Splitter6.TabIndex = 18
        Me.Splitter6.TabStop = False
        '
        'boxCOMPorts
        '
        Me.boxCOMPorts.BackColor = System.Drawing.Color.Gray
        Me.boxCOMPorts.ContextMenu = Me.DAgentMnu
        Me.boxCOMPorts.Controls.Add(Me.lstCOMPorts)
        Me.boxCOMPorts.Dock = System.Windows.Forms.DockStyle.Right
        Me.boxCOMPorts.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxCOMPorts.Location = New System.Drawing.Point(900, 0)
        Me.boxCOMPorts.Name = "boxCOMPorts"
        Me.boxCOMPorts.Size = New System.Drawing.Size(159, 206)
        Me.boxCOMPorts.TabIndex = 12
        Me.boxCOMPorts.TabStop = False
        Me.boxCOMPorts.Tag = "computers|Ports|||Computers.Name||1"
        Me.boxCOMPorts.Text = "Ports"
        '
        'lstCOMPorts
        '
        Me.lstCOMPorts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader37})
        Me.lstCOMPorts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCOMPorts.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstCOMPorts.Location = New System.Drawing.Point(3, 17)
        Me.lstCOMPorts.Name = "lstCOMPorts"
        Me.lstCOMPorts.Size = New System.Drawing.Size(153, 186)
        Me.lstCOMPorts.SmallImageList = Me.imgHardware
        Me.lstCOMPorts.TabIndex = 3
        Me.lstCOMPorts.TabStop = False
        Me.lstCOMPorts.UseCompatibleStateImageBehavior = False
        Me.lstCOMPorts.View = System.Windows.Forms.View.Details
        '
        'tabDevices
        '
        Me.tabDevices.AutoScroll = True
        Me.tabDevices.BackColor = System.Drawing.Color.Gray
        Me.tabDevices.Controls.Add(Me.tabDevices_Sub)
        Me.tabDevices.ImageIndex = 79
        Me.tabDevices.Location = New System.Drawing.Point(4, 22)
        Me.tabDevices.Name = "tabDevices"
        Me.tabDevices.Size = New System.Drawing.Size(1069, 651)
        Me.tabDevices.TabIndex = 2
        Me.tabDevices.Tag = "System"
        Me.tabDevices.Text = "Devices"
        Me.tabDevices.ToolTipText = "Hardware Devices"
        Me.tabDevices.UseVisualStyleBackColor = True
        Me.tabDevices.Visible = False
        '
        'tabDevices_Sub
        '
        Me.tabDevices_Sub.Controls.Add(Me.tabDevice_Video)
        Me.tabDevices_Sub.Controls.Add(Me.tabDevice_SCSI)
        Me.tabDevices_Sub.Controls.Add(Me.tabDevice_Tape)
        Me.tabDevices_Sub.Controls.Add(Me.tabDevice_USB)
        Me.tabDevices_Sub.Controls.Add(Me.tabDevice_Audio)
        Me.tabDevices_Sub.Controls.Add(Me.tabDevice_Modem)
        Me.tabDevices_Sub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabDevices_Sub.ImageList = Me.imgHardware
        Me.tabDevices_Sub.Location = New System.Drawing.Point(0, 0)
        Me.tabDevices_Sub.Name = "tabDevices_Sub"
        Me.tabDevices_Sub.SelectedIndex = 0
        Me.tabDevices_Sub.Size = New System.Drawing.Size(1069, 651)
        Me.tabDevices_Sub.TabIndex = 13
        '
        'tabDevice_Video
        '
        Me.tabDevice_Video.Controls.Add(Me.pnlVideo)
        Me.tabDevice_Video.ImageIndex = 21
        Me.tabDevice_Video.Location = New System.Drawing.Point(4, 23)
        Me.tabDevice_Video.Name = "tabDevice_Video"
        Me.tabDevice_Video.Size = New System.Drawing.Size(1061, 624)
        Me.tabDevice_Video.TabIndex = 4
        Me.tabDevice_Video.Text = "Video"
        '
        'pnlVideo
        '
        Me.pnlVideo.Controls.Add(Me.boxVideo)
        Me.pnlVideo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVideo.Location = New System.Drawing.Point(0, 0)
        Me.pnlVideo.Name = "pnlVideo"
        Me.pnlVideo.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlVideo.Size = New System.Drawing.Size(1061, 624)
        Me.pnlVideo.TabIndex = 11
        '
        'boxVideo
        '
        Me.boxVideo.ContextMenu = Me.DAgentMnu
        Me.boxVideo.Controls.Add(Me.SplitContainer2)
        Me.boxVideo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxVideo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxVideo.Location = New System.Drawing.Point(5, 5)
        Me.boxVideo.Name = "boxVideo"
        Me.boxVideo.Size = New System.Drawing.Size(1051, 614)
        Me.boxVideo.TabIndex = 3
        Me.boxVideo.TabStop = False
        Me.boxVideo.Tag = "v_videocards||||Computers.Name||1"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 17)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.lstVideo)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.lstVideoDetails)
        Me.SplitContainer2.Size = New System.Drawing.Size(1045, 594)
        Me.SplitContainer2.SplitterDistance = 318
        Me.SplitContainer2.TabIndex = 4
        '
        'lstVideo
        '
        Me.lstVideo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader29, Me.ColumnHeader30, Me.ColumnHeader31, Me.ColumnHeader32})
        Me.lstVideo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstVideo.FullRowSelect = True
        Me.lstVideo.Location = New System.Drawing.Point(0, 0)
        Me.lstVideo.Name = "lstVideo"
        Me.lstVideo.Size = New System.Drawing.Size(1045, 318)
        Me.lstVideo.SmallImageList = Me.imgHardware
        Me.lstVideo.TabIndex = 3
        Me.lstVideo.TabStop = False
        Me.lstVideo.UseCompatibleStateImageBehavior = False
        Me.lstVideo.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "Name"
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Chip"
        '
        'ColumnHeader31
        '
        Me.ColumnHeader31.Text = "Resolution"
        '
        'ColumnHeader32
        '
        Me.ColumnHeader32.Text = "Memory"
        '
        'lstVideoDetails
        '
        Me.lstVideoDetails.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader20, Me.ColumnHeader21})
        Me.lstVideoDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstVideoDetails.FullRowSelect = True
        Me.lstVideoDetails.Location = New System.Drawing.Point(0, 0)
        Me.lstVideoDetails.Name = "lstVideoDetails"
        Me.lstVideoDetails.Size = New System.Drawing.Size(1045, 272)
        Me.lstVideoDetails.TabIndex = 1
        Me.lstVideoDetails.TabStop = False
        Me.lstVideoDetails.UseCompatibleStateImageBehavior = False
        Me.lstVideoDetails.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Name"
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Driver Name"
        Me.ColumnHeader16.Width = 87
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Driver Version"
        Me.ColumnHeader17.Width = 99
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Driver Date"
        Me.ColumnHeader18.Width = 84
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "OS Driver Version"
        Me.ColumnHeader19.Width = 93
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Manufacturer"
        Me.ColumnHeader20.Width = 87
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "Hardware ID"
        Me.ColumnHeader21.Width = 72
        '
        'tabDevice_SCSI
        '
        Me.tabDevice_SCSI.Controls.Add(Me.pnlSCSI)
        Me.tabDevice_SCSI.ImageIndex = 1
        Me.tabDevice_SCSI.Location = New System.Drawing.Point(4, 23)
        Me.tabDevice_SCSI.Name = "tabDevice_SCSI"
        Me.tabDevice_SCSI.Size = New System.Drawing.Size(1061, 606)
        Me.tabDevice_SCSI.TabIndex = 1
        Me.tabDevice_SCSI.Tag = "SCSI"
        Me.tabDevice_SCSI.Text = "System Slots"
        '
        'pnlSCSI
        '
        Me.pnlSCSI.Controls.Add(Me.boxSCSI)
        Me.pnlSCSI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSCSI.Location = New System.Drawing.Point(0, 0)
        Me.pnlSCSI.Name = "pnlSCSI"
        Me.pnlSCSI.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlSCSI.Size = New System.Drawing.Size(1061, 606)
        Me.pnlSCSI.TabIndex = 10
        '
        'boxSCSI
        '
        Me.boxSCSI.ContextMenu = Me.DAgentMnu
        Me.boxSCSI.Controls.Add(Me.lstSCSI)
        Me.boxSCSI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxSCSI.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxSCSI.Location = New System.Drawing.Point(5, 5)
        Me.boxSCSI.Name = "boxSCSI"
        Me.boxSCSI.Size = New System.Drawing.Size(1051, 596)
        Me.boxSCSI.TabIndex = 2
        Me.boxSCSI.TabStop = False
        Me.boxSCSI.Tag = "v_scsicontrollers||||Computers.Name||1"
        '
        'lstSCSI
        '
        Me.lstSCSI.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14})
        Me.lstSCSI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSCSI.FullRowSelect = True
        Me.lstSCSI.Location = New System.Drawing.Point(3, 17)
        Me.lstSCSI.Name = "lstSCSI"
        Me.lstSCSI.Size = New System.Drawing.Size(1045, 576)
        Me.lstSCSI.SmallImageList = Me.imgHardware
        Me.lstSCSI.TabIndex = 1
        Me.lstSCSI.TabStop = False
        Me.lstSCSI.UseCompatibleStateImageBehavior = False
        Me.lstSCSI.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Name"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Driver Name"
        Me.ColumnHeader9.Width = 87
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Driver Version"
        Me.ColumnHeader10.Width = 99
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Driver Date"
        Me.ColumnHeader11.Width = 84
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "OS Driver Version"
        Me.ColumnHeader12.Width = 93
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Manufacturer"
        Me.ColumnHeader13.Width = 87
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Hardware ID"
        Me.ColumnHeader14.Width = 72
        '
        'tabDevice_Tape
        '
        Me.tabDevice_Tape.Controls.Add(Me.pnlTapes)
        Me.tabDevice_Tape.ImageIndex = 79
        Me.tabDevice_Tape.Location = New System.Drawing.Point(4, 23)
        Me.tabDevice_Tape.Name = "tabDevice_Tape"
        Me.tabDevice_Tape.Size = New System.Drawing.Size(1061, 606)
        Me.tabDevice_Tape.TabIndex = 2
        Me.tabDevice_Tape.Tag = "Tape"
        Me.tabDevice_Tape.Text = "Devices"
        '
        'pnlTapes
        '
        Me.pnlTapes.Controls.Add(Me.boxTapes)
        Me.pnlTapes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTapes.Location = New System.Drawing.Point(0, 0)
        Me.pnlTapes.Name = "pnlTapes"
        Me.pnlTapes.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlTapes.Size = New System.Drawing.Size(1061, 606)
        Me.pnlTapes.TabIndex = 12
        '
        'boxTapes
        '
        Me.boxTapes.ContextMenu = Me.DAgentMnu
        Me.boxTapes.Controls.Add(Me.lstTapes)
        Me.boxTapes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxTapes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxTapes.Location = New System.Drawing.Point(5, 5)
        Me.boxTapes.Name = "boxTapes"
        Me.boxTapes.Size = New System.Drawing.Size(1051, 596)
        Me.boxTapes.TabIndex = 6
        Me.boxTapes.TabStop = False
        Me.boxTapes.Tag = "v_tapedrives||||Computers.Name||1"
        '
        'lstTapes
        '
        Me.lstTapes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26, Me.ColumnHeader27, Me.ColumnHeader28})
        Me.lstTapes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTapes.FullRowSelect = True
        Me.lstTapes.Location = New System.Drawing.Point(3, 17)
        Me.lstTapes.Name = "lstTapes"
        Me.lstTapes.Size = New System.Drawing.Size(1045, 576)
        Me.lstTapes.SmallImageList = Me.imgHardware
        Me.lstTapes.TabIndex = 1
        Me.lstTapes.TabStop = False
        Me.lstTapes.UseCompatibleStateImageBehavior = False
        Me.lstTapes.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Name"
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "Driver Name"
        Me.ColumnHeader23.Width = 87
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "Driver Version"
        Me.ColumnHeader24.Width = 99
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "Driver Date"
        Me.ColumnHeader25.Width = 84
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "OS Driver Version"
        Me.ColumnHeader26.Width = 93
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "Manufacturer"
        Me.ColumnHeader27.Width = 87
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Text = "Hardware ID"
        Me.ColumnHeader28.Width = 72
        '
        'tabDevice_USB
        '
        Me.tabDevice_USB.Controls.Add(Me.pnlUSB)
        Me.tabDevice_USB.ImageIndex = 0
        Me.tabDevice_USB.Location = New System.Drawing.Point(4, 23)
        Me.tabDevice_USB.Name = "tabDevice_USB"
        Me.tabDevice_USB.Size = New System.Drawing.Size(1061, 606)
        Me.tabDevice_USB.TabIndex = 3
        Me.tabDevice_USB.Tag = "USB"
        Me.tabDevice_USB.Text = "Network Cards"
        '
        'pnlUSB
        '
        Me.pnlUSB.Controls.Add(Me.boxUSB)
        Me.pnlUSB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlUSB.Location = New System.Drawing.Point(0, 0)
        Me.pnlUSB.Name = "pnlUSB"
        Me.pnlUSB.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlUSB.Size = New System.Drawing.Size(1061, 606)
        Me.pnlUSB.TabIndex = 7
        '
        'boxUSB
        '
        Me.boxUSB.ContextMenu = Me.DAgentMnu
        Me.boxUSB.Controls.Add(Me.lstUSB)
        Me.boxUSB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxUSB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxUSB.Location = New System.Drawing.Point(5, 5)
        Me.boxUSB.Name = "boxUSB"
        Me.boxUSB.Size = New System.Drawing.Size(1051, 596)
        Me.boxUSB.TabIndex = 0
        Me.boxUSB.TabStop = False
        Me.boxUSB.Tag = "computers|USB|||Computers.Name||1"
        '
        'lstUSB
        '
        Me.lstUSB.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colUSB_Name, Me.colUSB_DriveName, Me.colUSB_DriverVer, Me.colUSB_DriverDate, Me.colUSB_OS_DriveVer, Me.colUSB_Manu, Me.colUSB_HardwareID})
        Me.lstUSB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUSB.FullRowSelect = True
        Me.lstUSB.Location = New System.Drawing.Point(3, 17)
        Me.lstUSB.Name = "lstUSB"
        Me.lstUSB.Size = New System.Drawing.Size(1045, 576)
        Me.lstUSB.SmallImageList = Me.imgHardware
        Me.lstUSB.TabIndex = 0
        Me.lstUSB.TabStop = False
        Me.lstUSB.UseCompatibleStateImageBehavior = False
        Me.lstUSB.View = System.Windows.Forms.View.Details
        '
        'colUSB_Name
        '
        Me.colUSB_Name.Text = "Name"
        '
        'colUSB_DriveName
        '
        Me.colUSB_DriveName.Text = "Driver Name"
        Me.colUSB_DriveName.Width = 87
        '
        'colUSB_DriverVer
        '
        Me.colUSB_DriverVer.Text = "Driver Version"
        Me.colUSB_DriverVer.Width = 99
        '
        'colUSB_DriverDate
        '
        Me.colUSB_DriverDate.Text = "Driver Date"
        Me.colUSB_DriverDate.Width = 84
        '
        'colUSB_OS_DriveVer
        '
        Me.colUSB_OS_DriveVer.Text = "OS Driver Version"
        Me.colUSB_OS_DriveVer.Width = 93
        '
        'colUSB_Manu
        '
        Me.colUSB_Manu.Text = "Manufacturer"
        Me.colUSB_Manu.Width = 87
        '
        'colUSB_HardwareID
        '
        Me.colUSB_HardwareID.Text = "Hardware ID"
        Me.colUSB_HardwareID.Width = 72
        '
        'tabDevice_Audio
        '
        Me.tabDevice_Audio.Controls.Add(Me.pnlSound)
        Me.tabDevice_Audio.ImageIndex = 8
        Me.tabDevice_Audio.Location = New System.Drawing.Point(4, 23)
        Me.tabDevice_Audio.Name = "tabDevice_Audio"
        Me.tabDevice_Audio.Size = New System.Drawing.Size(1061, 606)
        Me.tabDevice_Audio.TabIndex = 0
        Me.tabDevice_Audio.Tag = "Audio"
        Me.tabDevice_Audio.Text = "Sensors"
        '
        'pnlSound
        '
        Me.pnlSound.Controls.Add(Me.boxSound)
        Me.pnlSound.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSound.Location = New System.Drawing.Point(0, 0)
        Me.pnlSound.Name = "pnlSound"
        Me.pnlSound.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlSound.Size = New System.Drawing.Size(1061, 606)
        Me.pnlSound.TabIndex = 8
        '
        'boxSound
        '
        Me.boxSound.ContextMenu = Me.DAgentMnu
        Me.boxSound.Controls.Add(Me.lstSound)
        Me.boxSound.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxSound.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxSound.Location = New System.Drawing.Point(5, 5)
        Me.boxSound.Name = "boxSound"
        Me.boxSound.Size = New System.Drawing.Size(1051, 596)
        Me.boxSound.TabIndex = 1
        Me.boxSound.TabStop = False
        Me.boxSound.Tag = "v_soundcards||||Computers.Name||1"
        '
        'lstSound
        '
        Me.lstSound.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lstSound.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSound.FullRowSelect = True
        Me.lstSound.Location = New System.Drawing.Point(3, 17)
        Me.lstSound.Name = "lstSound"
        Me.lstSound.Size = New System.Drawing.Size(1045, 576)
        Me.lstSound.SmallImageList = Me.imgHardware
        Me.lstSound.TabIndex = 1
        Me.lstSound.TabStop = False
        Me.lstSound.UseCompatibleStateImageBehavior = False
        Me.lstSound.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Driver Name"
        Me.ColumnHeader2.Width = 87
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Driver Version"
        Me.ColumnHeader3.Width = 99
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Driver Date"
        Me.ColumnHeader4.Width = 84
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "OS Driver Version"
        Me.ColumnHeader5.Width = 93
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Manufacturer"
        Me.ColumnHeader6.Width = 87
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Hardware ID"
        Me.ColumnHeader7.Width = 72
        '
        'tabDevice_Modem
        '
        Me.tabDevice_Modem.Controls.Add(Me.pnlModems)
        Me.tabDevice_Modem.ImageIndex = 24
        Me.tabDevice_Modem.Location = New System.Drawing.Point(4, 23)
        Me.tabDevice_Modem.Name = "tabDevice_Modem"
        Me.tabDevice_Modem.Size = New System.Drawing.Size(1061, 606)
        Me.tabDevice_Modem.TabIndex = 5
        Me.tabDevice_Modem.Text = "Chassis & Bios"
        '
        'pnlModems
        '
        Me.pnlModems.Controls.Add(Me.boxModems)
        Me.pnlModems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlModems.Location = New System.Drawing.Point(0, 0)
        Me.pnlModems.Name = "pnlModems"
        Me.pnlModems.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlModems.Size = New System.Drawing.Size(1061, 606)
        Me.pnlModems.TabIndex = 1
        '
        'boxModems
        '
        Me.boxModems.ContextMenu = Me.DAgentMnu
        Me.boxModems.Controls.Add(Me.lstModems)
        Me.boxModems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxModems.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxModems.Location = New System.Drawing.Point(5, 5)
        Me.boxModems.Name = "boxModems"
        Me.boxModems.Size = New System.Drawing.Size(1051, 596)
        Me.boxModems.TabIndex = 0
        Me.boxModems.TabStop = False
        Me.boxModems.Tag = "computers|Modem|||Computers.Name||1"
        '
        'lstModems
        '
        Me.lstModems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader33, Me.ColumnHeader34, Me.ColumnHeader35})
        Me.lstModems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstModems.FullRowSelect = True
        Me.lstModems.Location = New System.Drawing.Point(3, 17)
        Me.lstModems.Name = "lstModems"
        Me.lstModems.Size = New System.Drawing.Size(1045, 576)
        Me.lstModems.SmallImageList = Me.imgHardware
        Me.lstModems.TabIndex = 1
        Me.lstModems.TabStop = False
        Me.lstModems.UseCompatibleStateImageBehavior = False
        Me.lstModems.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader33
        '
        Me.ColumnHeader33.Text = "Name"
        '
        'ColumnHeader34
        '
        Me.ColumnHeader34.Text = "Port"
        Me.ColumnHeader34.Width = 87
        '
        'ColumnHeader35
        '
        Me.ColumnHeader35.Text = "Connection Type"
        Me.ColumnHeader35.Width = 99
        '
        'tabDrives
        '
        Me.tabDrives.BackColor = System.Drawing.Color.Gray
        Me.tabDrives.Controls.Add(Me.pnlDrives)
        Me.tabDrives.Controls.Add(Me.Splitter31)
        Me.tabDrives.Controls.Add(Me.pnlDriveInfo)
        Me.tabDrives.Controls.Add(Me.Splitter2)
        Me.tabDrives.Controls.Add(Me.Splitter1)
        Me.tabDrives.ImageIndex = 13
        Me.tabDrives.Location = New System.Drawing.Point(4, 22)
        Me.tabDrives.Name = "tabDrives"
        Me.tabDrives.Size = New System.Drawing.Size(1069, 651)
        Me.tabDrives.TabIndex = 12
        Me.tabDrives.Tag = "Drives"
        Me.tabDrives.Text = "Drives"
        Me.tabDrives.ToolTipText = "Drive Information, SmartStatus and Defragmentation Data"
        Me.tabDrives.UseVisualStyleBackColor = True
        Me.tabDrives.Visible = False
        '
        'pnlDrives
        '
        Me.pnlDrives.Controls.Add(Me.lstDrives)
        Me.pnlDrives.Controls.Add(Me.Splitter32)
        Me.pnlDrives.Controls.Add(Me.boxSystem)
        Me.pnlDrives.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDrives.Location = New System.Drawing.Point(0, 3)
        Me.pnlDrives.Name = "pnlDrives"
        Me.pnlDrives.Size = New System.Drawing.Size(1069, 402)
        Me.pnlDrives.TabIndex = 4
        '
        'lstDrives
        '
        Me.lstDrives.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDrives_DriveID, Me.colDrives_Letter, Me.colDrives_Size, Me.colDrives_Free, Me.colDrives_Frag, Me.colDrives_FFrag, Me.colDrives_FileSystem, Me.colDrivesModel, Me.ColumnHeader149, Me.ColumnHeader40, Me.ColumnHeader42})
        Me.lstDrives.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDrives.FullRowSelect = True
        Me.lstDrives.Location = New System.Drawing.Point(0, 0)
        Me.lstDrives.Name = "lstDrives"
        Me.lstDrives.Size = New System.Drawing.Size(805, 402)
        Me.lstDrives.SmallImageList = Me.imgHardware
        Me.lstDrives.TabIndex = 0
        Me.lstDrives.UseCompatibleStateImageBehavior = False
        Me.lstDrives.View = System.Windows.Forms.View.Details
        '
        'colDrives_DriveID
        '
        Me.colDrives_DriveID.Text = "DriveID"
        Me.colDrives_DriveID.Width = 51
        '
        'colDrives_Letter
        '
        Me.colDrives_Letter.Text = "Letter"
        Me.colDrives_Letter.Width = 36
        '
        'colDrives_Size
        '
        Me.colDrives_Size.Text = "Size"
        Me.colDrives_Size.Width = 63
        '
        'colDrives_Free
        '
        Me.colDrives_Free.Text = "Free"
        Me.colDrives_Free.Width = 69
        '
        'colDrives_Frag
        '
        Me.colDrives_Frag.Text = "Total Frag"
        '
        'colDrives_FFrag
        '
        Me.colDrives_FFrag.Text = "File Frag"
        '
        'colDrives_FileSystem
        '
        Me.colDrives_FileSystem.Text = "File System"
        '
        'colDrivesModel
        '
        Me.colDrivesModel.Text = "Model"
        Me.colDrivesModel.Width = 93
        '
        'ColumnHeader149
        '
        Me.ColumnHeader149.Text = "Volume"
        '
        'ColumnHeader40
        '
        Me.ColumnHeader40.Text = "SSD Drive"
        '
        'ColumnHeader42
        '
        Me.ColumnHeader42.Text = "Internal"
        '
        'Splitter32
        '
        Me.Splitter32.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter32.Location = New System.Drawing.Point(805, 0)
        Me.Splitter32.Name = "Splitter32"
        Me.Splitter32.Size = New System.Drawing.Size(5, 402)
        Me.Splitter32.TabIndex = 2
        Me.Splitter32.TabStop = False
        '
        'boxSystem
        '
        Me.boxSystem.Controls.Add(Me.pieDrive)
        Me.boxSystem.Controls.Add(Me.keyFreeSpace)
        Me.boxSystem.Controls.Add(Me.lblUsedGB)
    End Sub

#End Region

End Class
