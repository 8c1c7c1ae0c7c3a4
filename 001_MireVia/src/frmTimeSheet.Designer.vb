<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimeSheet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTimeSheet))
        Me.lstTimeSheet = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.cmxTimeSheet = New System.Windows.Forms.ContextMenu()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.ToolBarRefreshButton = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarSaveButton = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarClearButton = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarDayButton = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarWeekButton = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarMonthButton = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarAllButton = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarBilledButton = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarPrintButton = New System.Windows.Forms.ToolBarButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtMins = New System.Windows.Forms.TextBox()
        Me.lnlMin = New System.Windows.Forms.Label()
        Me.txtHours = New System.Windows.Forms.TextBox()
        Me.lblhour = New System.Windows.Forms.Label()
        Me.cbxTimeCategory = New System.Windows.Forms.ComboBox()
        Me.lblTimeCategory = New System.Windows.Forms.Label()
        Me.txtDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbxClients = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TimeChart = New MireVia.QuadeLia()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstTimeSheet
        '
        Me.lstTimeSheet.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader7, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader6, Me.ColumnHeader5, Me.ColumnHeader4})
        Me.lstTimeSheet.ContextMenu = Me.cmxTimeSheet
        Me.lstTimeSheet.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstTimeSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTimeSheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTimeSheet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstTimeSheet.FullRowSelect = True
        Me.lstTimeSheet.GridLines = True
        Me.lstTimeSheet.Location = New System.Drawing.Point(0, 0)
        Me.lstTimeSheet.MultiSelect = False
        Me.lstTimeSheet.Name = "lstTimeSheet"
        Me.lstTimeSheet.Size = New System.Drawing.Size(522, 185)
        Me.lstTimeSheet.TabIndex = 1
        Me.lstTimeSheet.TabStop = False
        Me.lstTimeSheet.UseCompatibleStateImageBehavior = False
        Me.lstTimeSheet.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Client"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Ticket"
        Me.ColumnHeader7.Width = 75
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Hours"
        Me.ColumnHeader2.Width = 40
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Mins"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 40
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Status"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Date"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Job Notes"
        Me.ColumnHeader4.Width = 300
        '
        'cmxTimeSheet
        '
        Me.cmxTimeSheet.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.MenuItem1, Me.MenuItem2})
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 0
        Me.MenuItem3.Text = "Open Ticket"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "Delete"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "Refresh"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Refresh-16x16.png")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "calendar_view_week.png")
        Me.ImageList1.Images.SetKeyName(3, "calendar_view_month.png")
        Me.ImageList1.Images.SetKeyName(4, "printer.png")
        Me.ImageList1.Images.SetKeyName(5, "time.png")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "Save.png")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "calendar_view_day.png")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
        Me.ImageList1.Images.SetKeyName(12, "")
        Me.ImageList1.Images.SetKeyName(13, "")
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarRefreshButton, Me.ToolBarSaveButton, Me.ToolBarClearButton, Me.ToolBarButton11, Me.ToolBarDayButton, Me.ToolBarWeekButton, Me.ToolBarMonthButton, Me.ToolBarAllButton, Me.ToolBarBilledButton, Me.ToolBarButton12, Me.ToolBarPrintButton})
        Me.ToolBar1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(4, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(693, 28)
        Me.ToolBar1.TabIndex = 5
        Me.ToolBar1.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        Me.ToolBar1.Wrappable = False
        '
        'ToolBarRefreshButton
        '
        Me.ToolBarRefreshButton.ImageIndex = 0
        Me.ToolBarRefreshButton.Name = "ToolBarButton1"
        Me.ToolBarRefreshButton.Text = "Refresh"
        Me.ToolBarRefreshButton.ToolTipText = "Hold shift to load other users tickets"
        '
        'ToolBarSaveButton
        '
        Me.ToolBarSaveButton.ImageIndex = 7
        Me.ToolBarSaveButton.Name = "ToolBarButton9"
        Me.ToolBarSaveButton.Text = "Save"
        Me.ToolBarSaveButton.ToolTipText = "Saves current changes to the timesheet item"
        '
        'ToolBarClearButton
        '
        Me.ToolBarClearButton.ImageIndex = 8
        Me.ToolBarClearButton.Name = "ToolBarButton10"
        Me.ToolBarClearButton.Text = "Clear"
        Me.ToolBarClearButton.ToolTipText = "Clears the form and gets ready for a new timesheet."
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.Name = "ToolBarButton11"
        Me.ToolBarButton11.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarDayButton
        '
        Me.ToolBarDayButton.ImageIndex = 9
        Me.ToolBarDayButton.Name = "ToolBarButton7"
        Me.ToolBarDayButton.Pushed = True
        Me.ToolBarDayButton.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarDayButton.Text = "Day"
        Me.ToolBarDayButton.ToolTipText = "Shows entries for this day"
        '
        'ToolBarWeekButton
        '
        Me.ToolBarWeekButton.ImageIndex = 2
        Me.ToolBarWeekButton.Name = "ToolBarButton4"
        Me.ToolBarWeekButton.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarWeekButton.Text = "Week"
        Me.ToolBarWeekButton.ToolTipText = "Shows this weeks timesheet for this user starting from Monday."
        '
        'ToolBarMonthButton
        '
        Me.ToolBarMonthButton.ImageIndex = 3
        Me.ToolBarMonthButton.Name = "ToolBarButton5"
        Me.ToolBarMonthButton.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarMonthButton.Text = "Month"
        Me.ToolBarMonthButton.ToolTipText = "Shows this months timesheet for this user starting from the 1st."
        '
        'ToolBarAllButton
        '
        Me.ToolBarAllButton.ImageIndex = 6
        Me.ToolBarAllButton.Name = "ToolBarButton6"
        Me.ToolBarAllButton.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarAllButton.Text = "All"
        Me.ToolBarAllButton.ToolTipText = "Shows the Date Range of the timesheet for this user."
        '
        'ToolBarBilledButton
        '
        Me.ToolBarBilledButton.ImageIndex = 1
        Me.ToolBarBilledButton.Name = "ToolBarButton2"
        Me.ToolBarBilledButton.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarBilledButton.Text = "Billed"
        Me.ToolBarBilledButton.ToolTipText = "Toggle billed and unbilled timesheets."
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.Name = "ToolBarButton12"
        Me.ToolBarButton12.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarPrintButton
        '
        Me.ToolBarPrintButton.ImageIndex = 4
        Me.ToolBarPrintButton.Name = "ToolBarButton3"
        Me.ToolBarPrintButton.Text = "Print"
        Me.ToolBarPrintButton.ToolTipText = "Prints the current users timesheet according to the values you have selected."
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(4, 58)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(693, 211)
        Me.Panel1.TabIndex = 3
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Splitter1)
        Me.Panel5.Controls.Add(Me.txtDesc)
        Me.Panel5.Controls.Add(Me.Splitter2)
        Me.Panel5.Controls.Add(Me.GroupBox1)
        Me.Panel5.Controls.Add(Me.Panel8)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(693, 211)
        Me.Panel5.TabIndex = 9
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 206)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(693, 5)
        Me.Splitter1.TabIndex = 15
        Me.Splitter1.TabStop = False
        '
        'txtDesc
        '
        Me.txtDesc.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtDesc.Location = New System.Drawing.Point(0, 93)
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(693, 112)
        Me.txtDesc.TabIndex = 3
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 88)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(693, 5)
        Me.Splitter2.TabIndex = 1
        Me.Splitter2.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(0, 44)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(693, 44)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtMins)
        Me.Panel4.Controls.Add(Me.lnlMin)
        Me.Panel4.Controls.Add(Me.txtHours)
        Me.Panel4.Controls.Add(Me.lblhour)
        Me.Panel4.Controls.Add(Me.cbxTimeCategory)
        Me.Panel4.Controls.Add(Me.lblTimeCategory)
        Me.Panel4.Controls.Add(Me.txtDate)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 16)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(687, 21)
        Me.Panel4.TabIndex = 8
        '
        'txtMins
        '
        Me.txtMins.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtMins.Location = New System.Drawing.Point(585, 0)
        Me.txtMins.MaxLength = 2
        Me.txtMins.Name = "txtMins"
        Me.txtMins.Size = New System.Drawing.Size(35, 20)
        Me.txtMins.TabIndex = 3
        '
        'lnlMin
        '
        Me.lnlMin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lnlMin.Dock = System.Windows.Forms.DockStyle.Left
        Me.lnlMin.Location = New System.Drawing.Point(553, 0)
        Me.lnlMin.Name = "lnlMin"
        Me.lnlMin.Size = New System.Drawing.Size(32, 21)
        Me.lnlMin.TabIndex = 10
        Me.lnlMin.Text = "Min:"
        Me.lnlMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHours
        '
        Me.txtHours.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtHours.Location = New System.Drawing.Point(518, 0)
        Me.txtHours.MaxLength = 4
        Me.txtHours.Name = "txtHours"
        Me.txtHours.Size = New System.Drawing.Size(35, 20)
        Me.txtHours.TabIndex = 2
        '
        'lblhour
        '
        Me.lblhour.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblhour.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblhour.Location = New System.Drawing.Point(466, 0)
        Me.lblhour.Name = "lblhour"
        Me.lblhour.Size = New System.Drawing.Size(52, 21)
        Me.lblhour.TabIndex = 9
        Me.lblhour.Text = "Hours:"
        Me.lblhour.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxTimeCategory
        '
        Me.cbxTimeCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbxTimeCategory.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxTimeCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTimeCategory.Location = New System.Drawing.Point(273, 0)
        Me.cbxTimeCategory.Name = "cbxTimeCategory"
        Me.cbxTimeCategory.Size = New System.Drawing.Size(193, 21)
        Me.cbxTimeCategory.TabIndex = 1
        '
        'lblTimeCategory
        '
        Me.lblTimeCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTimeCategory.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTimeCategory.Location = New System.Drawing.Point(228, 0)
        Me.lblTimeCategory.Name = "lblTimeCategory"
        Me.lblTimeCategory.Size = New System.Drawing.Size(45, 21)
        Me.lblTimeCategory.TabIndex = 12
        Me.lblTimeCategory.Text = "Status:"
        Me.lblTimeCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDate
        '
        Me.txtDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtDate.CustomFormat = "ddd, MMMM dd, yyyy  h:mm tt"
        Me.txtDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtDate.Location = New System.Drawing.Point(6, 0)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(222, 20)
        Me.txtDate.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(6, 21)
        Me.Label1.TabIndex = 11
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.GroupBox2)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(693, 44)
        Me.Panel8.TabIndex = 14
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbxClients)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(693, 44)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ticket"
        '
        'cbxClients
        '
        Me.cbxClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbxClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxClients.Location = New System.Drawing.Point(3, 16)
        Me.cbxClients.Name = "cbxClients"
        Me.cbxClients.Size = New System.Drawing.Size(687, 21)
        Me.cbxClients.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lstTimeSheet)
        Me.Panel2.Controls.Add(Me.Splitter3)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(4, 269)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(693, 185)
        Me.Panel2.TabIndex = 4
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter3.Location = New System.Drawing.Point(522, 0)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(1, 185)
        Me.Splitter3.TabIndex = 8
        Me.Splitter3.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.TimeChart)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(523, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel3.Size = New System.Drawing.Size(170, 185)
        Me.Panel3.TabIndex = 7
        '
        'TimeChart
        '
        Me.TimeChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TimeChart.Header = ""
        Me.TimeChart.HeaderVisible = False
        Me.TimeChart.Location = New System.Drawing.Point(5, 5)
        Me.TimeChart.Name = "TimeChart"
        Me.TimeChart.Size = New System.Drawing.Size(160, 175)
        Me.TimeChart.TabIndex = 0
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Cursor = System.Windows.Forms.Cursors.Default
        Me.DateTimePicker1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DateTimePicker1.Location = New System.Drawing.Point(84, 5)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(191, 20)
        Me.DateTimePicker1.TabIndex = 0
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Cursor = System.Windows.Forms.Cursors.Default
        Me.DateTimePicker2.Dock = System.Windows.Forms.DockStyle.Left
        Me.DateTimePicker2.Location = New System.Drawing.Point(300, 5)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(191, 20)
        Me.DateTimePicker2.TabIndex = 1
        Me.DateTimePicker2.Visible = False
        '
        'lblTo
        '
        Me.lblTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTo.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTo.Location = New System.Drawing.Point(275, 5)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(25, 20)
        Me.lblTo.TabIndex = 7
        Me.lblTo.Text = "to"
        Me.lblTo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTo.Visible = False
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.DateTimePicker2)
        Me.Panel7.Controls.Add(Me.lblTo)
        Me.Panel7.Controls.Add(Me.DateTimePicker1)
        Me.Panel7.Controls.Add(Me.Label3)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(4, 28)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel7.Size = New System.Drawing.Size(693, 30)
        Me.Panel7.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(5, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 20)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Date Range"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmTimeSheet
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(701, 458)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.ToolBar1)
        Me.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmTimeSheet"
        Me.Padding = New System.Windows.Forms.Padding(4, 0, 4, 4)
        Me.Tag = "Timesheet"
        Me.Text = "Timesheet"
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cbxClients As System.Windows.Forms.ComboBox
    Friend WithEvents txtHours As System.Windows.Forms.TextBox
    Friend WithEvents txtMins As System.Windows.Forms.TextBox
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblhour As System.Windows.Forms.Label
    Friend WithEvents lnlMin As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lstTimeSheet As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolBarRefreshButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarBilledButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarPrintButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarWeekButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarMonthButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarAllButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolBarSaveButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarClearButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    Friend WithEvents cmxTimeSheet As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents cbxTimeCategory As System.Windows.Forms.ComboBox
    Friend WithEvents lblTimeCategory As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarDayButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TimeChart As MireVia.QuadeLia
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
End Class
