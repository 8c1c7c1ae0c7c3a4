<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSummary
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TimeTab = New System.Windows.Forms.TabPage()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.TimeChart = New MireVia.QuadeLia()
        Me.TimePanel = New System.Windows.Forms.Panel()
        Me.TimeMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DailyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WeeklyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MonthlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.txtAvgClients = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.txtClients = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.txtTotalTechs = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.txttimers = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.txtAvgHours = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.txtHours = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.TicketTab = New System.Windows.Forms.TabPage()
        Me.pnlD5Sumary = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.TicketChart = New MireVia.QuadeLia()
        Me.TicketPanel = New System.Windows.Forms.Panel()
        Me.TicketMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.txtSumMTik = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.txtSumMAvg = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtSumMClosed = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtSumMHours = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txtSumAvg = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtSumTikOpen = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.txtSumHours = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblTickets = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TimeTab.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.TimePanel.SuspendLayout()
        Me.TimeMenu.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.TicketTab.SuspendLayout()
        Me.pnlD5Sumary.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.TicketPanel.SuspendLayout()
        Me.TicketMenu.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.TimeTab)
        Me.TabControl1.Controls.Add(Me.TicketTab)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ItemSize = New System.Drawing.Size(0, 1)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(0, 0)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(424, 240)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'TimeTab
        '
        Me.TimeTab.Controls.Add(Me.Panel18)
        Me.TimeTab.Location = New System.Drawing.Point(4, 5)
        Me.TimeTab.Name = "TimeTab"
        Me.TimeTab.Padding = New System.Windows.Forms.Padding(3)
        Me.TimeTab.Size = New System.Drawing.Size(416, 231)
        Me.TimeTab.TabIndex = 0
        Me.TimeTab.UseVisualStyleBackColor = True
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.Panel19)
        Me.Panel18.Controls.Add(Me.TimePanel)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel18.Location = New System.Drawing.Point(3, 3)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Panel18.Size = New System.Drawing.Size(410, 225)
        Me.Panel18.TabIndex = 1
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.TimeChart)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel19.Location = New System.Drawing.Point(203, 0)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel19.Size = New System.Drawing.Size(207, 225)
        Me.Panel19.TabIndex = 14
        '
        'TimeChart
        '
        Me.TimeChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TimeChart.Header = ""
        Me.TimeChart.HeaderVisible = False
        Me.TimeChart.Location = New System.Drawing.Point(5, 5)
        Me.TimeChart.Name = "TimeChart"
        Me.TimeChart.Size = New System.Drawing.Size(197, 215)
        Me.TimeChart.TabIndex = 19
        '
        'TimePanel
        '
        Me.TimePanel.ContextMenuStrip = Me.TimeMenu
        Me.TimePanel.Controls.Add(Me.Panel21)
        Me.TimePanel.Controls.Add(Me.Panel22)
        Me.TimePanel.Controls.Add(Me.Panel23)
        Me.TimePanel.Controls.Add(Me.Panel24)
        Me.TimePanel.Controls.Add(Me.Panel25)
        Me.TimePanel.Controls.Add(Me.Panel26)
        Me.TimePanel.Controls.Add(Me.lblTime)
        Me.TimePanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.TimePanel.Location = New System.Drawing.Point(3, 0)
        Me.TimePanel.Name = "TimePanel"
        Me.TimePanel.Size = New System.Drawing.Size(200, 225)
        Me.TimePanel.TabIndex = 2
        '
        'TimeMenu
        '
        Me.TimeMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem1, Me.DailyToolStripMenuItem, Me.WeeklyToolStripMenuItem, Me.MonthlyToolStripMenuItem})
        Me.TimeMenu.Name = "ContextMenuStrip2"
        Me.TimeMenu.Size = New System.Drawing.Size(153, 114)
        '
        'RefreshToolStripMenuItem1
        '
        Me.RefreshToolStripMenuItem1.Name = "RefreshToolStripMenuItem1"
        Me.RefreshToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.RefreshToolStripMenuItem1.Text = "Refresh"
        '
        'DailyToolStripMenuItem
        '
        Me.DailyToolStripMenuItem.Checked = True
        Me.DailyToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DailyToolStripMenuItem.Name = "DailyToolStripMenuItem"
        Me.DailyToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DailyToolStripMenuItem.Tag = "0"
        Me.DailyToolStripMenuItem.Text = "Daily"
        '
        'WeeklyToolStripMenuItem
        '
        Me.WeeklyToolStripMenuItem.Name = "WeeklyToolStripMenuItem"
        Me.WeeklyToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.WeeklyToolStripMenuItem.Tag = "1"
        Me.WeeklyToolStripMenuItem.Text = "Weekly"
        '
        'MonthlyToolStripMenuItem
        '
        Me.MonthlyToolStripMenuItem.Name = "MonthlyToolStripMenuItem"
        Me.MonthlyToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MonthlyToolStripMenuItem.Tag = "2"
        Me.MonthlyToolStripMenuItem.Text = "Monthly"
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.txtAvgClients)
        Me.Panel21.Controls.Add(Me.Label19)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 136)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(200, 24)
        Me.Panel21.TabIndex = 5
        '
        'txtAvgClients
        '
        Me.txtAvgClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAvgClients.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAvgClients.Location = New System.Drawing.Point(135, 0)
        Me.txtAvgClients.Name = "txtAvgClients"
        Me.txtAvgClients.ReadOnly = True
        Me.txtAvgClients.Size = New System.Drawing.Size(65, 21)
        Me.txtAvgClients.TabIndex = 0
        Me.txtAvgClients.TabStop = False
        Me.txtAvgClients.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(135, 24)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Hours per Client"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.txtClients)
        Me.Panel22.Controls.Add(Me.Label20)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 112)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(200, 24)
        Me.Panel22.TabIndex = 2
        '
        'txtClients
        '
        Me.txtClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtClients.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClients.Location = New System.Drawing.Point(135, 0)
        Me.txtClients.Name = "txtClients"
        Me.txtClients.ReadOnly = True
        Me.txtClients.Size = New System.Drawing.Size(65, 21)
        Me.txtClients.TabIndex = 0
        Me.txtClients.TabStop = False
        Me.txtClients.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(135, 24)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Active Clients"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txtTotalTechs)
        Me.Panel23.Controls.Add(Me.Label21)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(0, 88)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(200, 24)
        Me.Panel23.TabIndex = 3
        '
        'txtTotalTechs
        '
        Me.txtTotalTechs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTotalTechs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalTechs.Location = New System.Drawing.Point(135, 0)
        Me.txtTotalTechs.Name = "txtTotalTechs"
        Me.txtTotalTechs.ReadOnly = True
        Me.txtTotalTechs.Size = New System.Drawing.Size(65, 21)
        Me.txtTotalTechs.TabIndex = 0
        Me.txtTotalTechs.TabStop = False
        Me.txtTotalTechs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(135, 24)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Total Technician"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.txttimers)
        Me.Panel24.Controls.Add(Me.Label22)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 64)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(200, 24)
        Me.Panel24.TabIndex = 4
        '
        'txttimers
        '
        Me.txttimers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txttimers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txttimers.Location = New System.Drawing.Point(135, 0)
        Me.txttimers.Name = "txttimers"
        Me.txttimers.ReadOnly = True
        Me.txttimers.Size = New System.Drawing.Size(65, 21)
        Me.txttimers.TabIndex = 0
        Me.txttimers.TabStop = False
        Me.txttimers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(135, 24)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Total Timers"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.txtAvgHours)
        Me.Panel25.Controls.Add(Me.Label23)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 40)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(200, 24)
        Me.Panel25.TabIndex = 0
        '
        'txtAvgHours
        '
        Me.txtAvgHours.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAvgHours.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAvgHours.Location = New System.Drawing.Point(135, 0)
        Me.txtAvgHours.Name = "txtAvgHours"
        Me.txtAvgHours.ReadOnly = True
        Me.txtAvgHours.Size = New System.Drawing.Size(65, 21)
        Me.txtAvgHours.TabIndex = 0
        Me.txtAvgHours.TabStop = False
        Me.txtAvgHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label23.Location = New System.Drawing.Point(0, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(135, 24)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Hours per Technician"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.txtHours)
        Me.Panel26.Controls.Add(Me.Label24)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 16)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(200, 24)
        Me.Panel26.TabIndex = 1
        '
        'txtHours
        '
        Me.txtHours.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHours.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHours.Location = New System.Drawing.Point(135, 0)
        Me.txtHours.Name = "txtHours"
        Me.txtHours.ReadOnly = True
        Me.txtHours.Size = New System.Drawing.Size(65, 21)
        Me.txtHours.TabIndex = 0
        Me.txtHours.TabStop = False
        Me.txtHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label24.Location = New System.Drawing.Point(0, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(135, 24)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Total Hours"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTime
        '
        Me.lblTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(0, 0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(200, 16)
        Me.lblTime.TabIndex = 6
        Me.lblTime.Text = "  Daily Summary"
        '
        'TicketTab
        '
        Me.TicketTab.Controls.Add(Me.pnlD5Sumary)
        Me.TicketTab.Location = New System.Drawing.Point(4, 5)
        Me.TicketTab.Name = "TicketTab"
        Me.TicketTab.Padding = New System.Windows.Forms.Padding(3)
        Me.TicketTab.Size = New System.Drawing.Size(416, 231)
        Me.TicketTab.TabIndex = 1
        Me.TicketTab.UseVisualStyleBackColor = True
        '
        'pnlD5Sumary
        '
        Me.pnlD5Sumary.BackColor = System.Drawing.SystemColors.Control
        Me.pnlD5Sumary.Controls.Add(Me.Panel8)
        Me.pnlD5Sumary.Controls.Add(Me.TicketPanel)
        Me.pnlD5Sumary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlD5Sumary.Location = New System.Drawing.Point(3, 3)
        Me.pnlD5Sumary.Name = "pnlD5Sumary"
        Me.pnlD5Sumary.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.pnlD5Sumary.Size = New System.Drawing.Size(410, 225)
        Me.pnlD5Sumary.TabIndex = 1
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.TicketChart)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(203, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel8.Size = New System.Drawing.Size(207, 225)
        Me.Panel8.TabIndex = 14
        '
        'TicketChart
        '
        Me.TicketChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TicketChart.Header = "Monthly Hours"
        Me.TicketChart.HeaderVisible = False
        Me.TicketChart.Location = New System.Drawing.Point(5, 5)
        Me.TicketChart.Name = "TicketChart"
        Me.TicketChart.Size = New System.Drawing.Size(197, 215)
        Me.TicketChart.TabIndex = 0
        '
        'TicketPanel
        '
        Me.TicketPanel.BackColor = System.Drawing.SystemColors.Control
        Me.TicketPanel.ContextMenuStrip = Me.TicketMenu
        Me.TicketPanel.Controls.Add(Me.Panel9)
        Me.TicketPanel.Controls.Add(Me.Panel7)
        Me.TicketPanel.Controls.Add(Me.Panel4)
        Me.TicketPanel.Controls.Add(Me.Panel5)
        Me.TicketPanel.Controls.Add(Me.Panel6)
        Me.TicketPanel.Controls.Add(Me.Panel3)
        Me.TicketPanel.Controls.Add(Me.Panel11)
        Me.TicketPanel.Controls.Add(Me.lblTickets)
        Me.TicketPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.TicketPanel.Location = New System.Drawing.Point(3, 0)
        Me.TicketPanel.Name = "TicketPanel"
        Me.TicketPanel.Size = New System.Drawing.Size(200, 225)
        Me.TicketPanel.TabIndex = 2
        '
        'TicketMenu
        '
        Me.TicketMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem})
        Me.TicketMenu.Name = "TimeMenu"
        Me.TicketMenu.Size = New System.Drawing.Size(114, 26)
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.RefreshToolStripMenuItem.Text = "Refresh"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txtSumMTik)
        Me.Panel9.Controls.Add(Me.Label13)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 162)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(200, 24)
        Me.Panel9.TabIndex = 6
        '
        'txtSumMTik
        '
        Me.txtSumMTik.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSumMTik.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSumMTik.Location = New System.Drawing.Point(135, 0)
        Me.txtSumMTik.Name = "txtSumMTik"
        Me.txtSumMTik.ReadOnly = True
        Me.txtSumMTik.Size = New System.Drawing.Size(65, 21)
        Me.txtSumMTik.TabIndex = 0
        Me.txtSumMTik.TabStop = False
        Me.txtSumMTik.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(135, 24)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Monthly Ticket Time"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txtSumMAvg)
        Me.Panel7.Controls.Add(Me.Label12)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 138)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(200, 24)
        Me.Panel7.TabIndex = 5
        '
        'txtSumMAvg
        '
        Me.txtSumMAvg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSumMAvg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSumMAvg.Location = New System.Drawing.Point(135, 0)
        Me.txtSumMAvg.Name = "txtSumMAvg"
        Me.txtSumMAvg.ReadOnly = True
        Me.txtSumMAvg.Size = New System.Drawing.Size(65, 21)
        Me.txtSumMAvg.TabIndex = 0
        Me.txtSumMAvg.TabStop = False
        Me.txtSumMAvg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(135, 24)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Monthly Response"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtSumMClosed)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 114)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(200, 24)
        Me.Panel4.TabIndex = 2
        '
        'txtSumMClosed
        '
        Me.txtSumMClosed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSumMClosed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSumMClosed.Location = New System.Drawing.Point(135, 0)
        Me.txtSumMClosed.Name = "txtSumMClosed"
        Me.txtSumMClosed.ReadOnly = True
        Me.txtSumMClosed.Size = New System.Drawing.Size(65, 21)
        Me.txtSumMClosed.TabIndex = 0
        Me.txtSumMClosed.TabStop = False
        Me.txtSumMClosed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(135, 24)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Monthly Tickets Closed"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtSumMHours)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 90)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 24)
        Me.Panel5.TabIndex = 3
        '
        'txtSumMHours
        '
        Me.txtSumMHours.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSumMHours.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSumMHours.Location = New System.Drawing.Point(135, 0)
        Me.txtSumMHours.Name = "txtSumMHours"
        Me.txtSumMHours.ReadOnly = True
        Me.txtSumMHours.Size = New System.Drawing.Size(65, 21)
        Me.txtSumMHours.TabIndex = 0
        Me.txtSumMHours.TabStop = False
        Me.txtSumMHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(135, 24)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Monthly Hours"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txtSumAvg)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 66)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(200, 24)
        Me.Panel6.TabIndex = 4
        '
        'txtSumAvg
        '
        Me.txtSumAvg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSumAvg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSumAvg.Location = New System.Drawing.Point(135, 0)
        Me.txtSumAvg.Name = "txtSumAvg"
        Me.txtSumAvg.ReadOnly = True
        Me.txtSumAvg.Size = New System.Drawing.Size(65, 21)
        Me.txtSumAvg.TabIndex = 0
        Me.txtSumAvg.TabStop = False
        Me.txtSumAvg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(135, 24)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Average Response Time"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtSumTikOpen)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 42)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(200, 24)
        Me.Panel3.TabIndex = 0
        '
        'txtSumTikOpen
        '
        Me.txtSumTikOpen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSumTikOpen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSumTikOpen.Location = New System.Drawing.Point(135, 0)
        Me.txtSumTikOpen.Name = "txtSumTikOpen"
        Me.txtSumTikOpen.ReadOnly = True
        Me.txtSumTikOpen.Size = New System.Drawing.Size(65, 21)
        Me.txtSumTikOpen.TabIndex = 0
        Me.txtSumTikOpen.TabStop = False
        Me.txtSumTikOpen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(135, 24)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Tickets Open/Aged"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txtSumHours)
        Me.Panel11.Controls.Add(Me.Label8)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 18)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(200, 24)
        Me.Panel11.TabIndex = 1
        '
        'txtSumHours
        '
        Me.txtSumHours.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSumHours.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSumHours.Location = New System.Drawing.Point(135, 0)
        Me.txtSumHours.Name = "txtSumHours"
        Me.txtSumHours.ReadOnly = True
        Me.txtSumHours.Size = New System.Drawing.Size(65, 21)
        Me.txtSumHours.TabIndex = 0
        Me.txtSumHours.TabStop = False
        Me.txtSumHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(135, 24)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Hours Today"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTickets
        '
        Me.lblTickets.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTickets.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblTickets.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTickets.Location = New System.Drawing.Point(0, 0)
        Me.lblTickets.Name = "lblTickets"
        Me.lblTickets.Size = New System.Drawing.Size(200, 18)
        Me.lblTickets.TabIndex = 1
        Me.lblTickets.Text = "  Ticket Summary"
        '
        'ucSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "ucSummary"
        Me.Size = New System.Drawing.Size(424, 240)
        Me.TabControl1.ResumeLayout(False)
        Me.TimeTab.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.TimePanel.ResumeLayout(False)
        Me.TimeMenu.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.TicketTab.ResumeLayout(False)
        Me.pnlD5Sumary.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.TicketPanel.ResumeLayout(False)
        Me.TicketMenu.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TimeTab As System.Windows.Forms.TabPage
    Friend WithEvents TicketTab As System.Windows.Forms.TabPage
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents TimeChart As MireVia.QuadeLia
    Friend WithEvents TimePanel As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents txtAvgClients As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents txtClients As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents txtTotalTechs As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents txttimers As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents txtAvgHours As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents txtHours As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents pnlD5Sumary As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents TicketChart As MireVia.QuadeLia
    Friend WithEvents TicketPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents txtSumMTik As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents txtSumMAvg As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents txtSumMClosed As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtSumMHours As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents txtSumAvg As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtSumTikOpen As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents txtSumHours As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblTickets As System.Windows.Forms.Label
    Friend WithEvents TicketMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimeMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RefreshToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DailyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WeeklyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
