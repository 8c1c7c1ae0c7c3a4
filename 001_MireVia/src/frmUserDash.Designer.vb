<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserDash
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

    Friend WithEvents SplitDTop As System.Windows.Forms.Splitter
    Friend WithEvents pnlD4Time As System.Windows.Forms.Panel
    Friend WithEvents SplitMBottom As System.Windows.Forms.Splitter
    Friend WithEvents pnlMBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlD6Timer As System.Windows.Forms.Panel
    Friend WithEvents SplitDBottom As System.Windows.Forms.Splitter
    Friend WithEvents pnlD5Sumary As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lstTimeSheet As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuTickets As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSumTikOpen As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtSumHours As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents txtSumMClosed As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtSumMHours As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents txtSumAvg As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents txtSumMAvg As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents txtSumMTik As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lstTimers As System.Windows.Forms.ListView
    Friend WithEvents pnlUMTop As System.Windows.Forms.Panel
    Friend WithEvents pnlUD1Ticket As System.Windows.Forms.Panel
    Friend WithEvents TicketChart As MireVia.QuadeLia
    Friend WithEvents lstTickets As MireVia.LabListView
    Friend WithEvents tmRefresh As System.Timers.Timer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserDash))
        Me.pnlUMTop = New System.Windows.Forms.Panel()
        Me.pnlD4Time = New System.Windows.Forms.Panel()
        Me.lstTimeSheet = New System.Windows.Forms.ListView()
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SplitDTop = New System.Windows.Forms.Splitter()
        Me.pnlUD1Ticket = New System.Windows.Forms.Panel()
        Me.lstTickets = New MireVia.LabListView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mnuTickets = New System.Windows.Forms.ContextMenu()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitMBottom = New System.Windows.Forms.Splitter()
        Me.pnlMBottom = New System.Windows.Forms.Panel()
        Me.pnlD6Timer = New System.Windows.Forms.Panel()
        Me.lstTimers = New System.Windows.Forms.ListView()
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader21 = New System.Windows.Forms.ColumnHeader()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SplitDBottom = New System.Windows.Forms.Splitter()
        Me.pnlD5Sumary = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.TicketChart = New MireVia.QuadeLia()
        Me.Panel1 = New System.Windows.Forms.Panel()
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
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtSumTikOpen = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtSumHours = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tmRefresh = New System.Timers.Timer()
        Me.pnlUMTop.SuspendLayout()
        Me.pnlD4Time.SuspendLayout()
        Me.pnlUD1Ticket.SuspendLayout()
        Me.pnlMBottom.SuspendLayout()
        Me.pnlD6Timer.SuspendLayout()
        Me.pnlD5Sumary.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.tmRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlUMTop
        '
        Me.pnlUMTop.Controls.Add(Me.pnlD4Time)
        Me.pnlUMTop.Controls.Add(Me.SplitDTop)
        Me.pnlUMTop.Controls.Add(Me.pnlUD1Ticket)
        Me.pnlUMTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlUMTop.Location = New System.Drawing.Point(5, 5)
        Me.pnlUMTop.Name = "pnlUMTop"
        Me.pnlUMTop.Size = New System.Drawing.Size(909, 413)
        Me.pnlUMTop.TabIndex = 0
        '
        'pnlD4Time
        '
        Me.pnlD4Time.Controls.Add(Me.lstTimeSheet)
        Me.pnlD4Time.Controls.Add(Me.Label4)
        Me.pnlD4Time.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlD4Time.Location = New System.Drawing.Point(582, 0)
        Me.pnlD4Time.Name = "pnlD4Time"
        Me.pnlD4Time.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.pnlD4Time.Size = New System.Drawing.Size(327, 413)
        Me.pnlD4Time.TabIndex = 1
        '
        'lstTimeSheet
        '
        Me.lstTimeSheet.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13})
        Me.lstTimeSheet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstTimeSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTimeSheet.Font = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTimeSheet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstTimeSheet.FullRowSelect = True
        Me.lstTimeSheet.GridLines = True
        Me.lstTimeSheet.Location = New System.Drawing.Point(0, 22)
        Me.lstTimeSheet.Name = "lstTimeSheet"
        Me.lstTimeSheet.Size = New System.Drawing.Size(327, 391)
        Me.lstTimeSheet.TabIndex = 2
        Me.lstTimeSheet.TabStop = False
        Me.lstTimeSheet.UseCompatibleStateImageBehavior = False
        Me.lstTimeSheet.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Client"
        Me.ColumnHeader10.Width = 100
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Ticket"
        Me.ColumnHeader11.Width = 75
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Hours"
        Me.ColumnHeader12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader12.Width = 40
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Mins"
        Me.ColumnHeader13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader13.Width = 40
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(327, 17)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "   Todays Time Entry"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'SplitDTop
        '
        Me.SplitDTop.Location = New System.Drawing.Point(579, 0)
        Me.SplitDTop.Name = "SplitDTop"
        Me.SplitDTop.Size = New System.Drawing.Size(3, 413)
        Me.SplitDTop.TabIndex = 2
        Me.SplitDTop.TabStop = False
        '
        'pnlUD1Ticket
        '
        Me.pnlUD1Ticket.Controls.Add(Me.lstTickets)
        Me.pnlUD1Ticket.Controls.Add(Me.Label1)
        Me.pnlUD1Ticket.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlUD1Ticket.Location = New System.Drawing.Point(0, 0)
        Me.pnlUD1Ticket.Name = "pnlUD1Ticket"
        Me.pnlUD1Ticket.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.pnlUD1Ticket.Size = New System.Drawing.Size(579, 413)
        Me.pnlUD1Ticket.TabIndex = 0
        '
        'lstTickets
        '
        Me.lstTickets.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstTickets.AutoRefresh = False
        Me.lstTickets.AutoRefreshTime = -1
        Me.lstTickets.ClientList = Nothing
        Me.lstTickets.ColumnList = Nothing
        Me.lstTickets.ComputersList = Nothing
        Me.lstTickets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTickets.FieldList = Nothing
        Me.lstTickets.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTickets.GroupField = ""
        Me.lstTickets.HiddenList = Nothing
        Me.lstTickets.IDColumn = ""
        Me.lstTickets.ImageList = Nothing
        Me.lstTickets.LabListName = "LabListView"
        Me.lstTickets.ListTag = Nothing
        Me.lstTickets.Location = New System.Drawing.Point(0, 22)
        Me.lstTickets.LocationsList = Nothing
        Me.lstTickets.Name = "lstTickets"
        Me.lstTickets.objDB = Nothing
        Me.lstTickets.PageNumber = 1
        Me.lstTickets.PageSize = 30
        Me.lstTickets.SettingsName = "Generic"
        Me.lstTickets.ShowFilterMenu = True
        Me.lstTickets.ShowOptionsMenu = True
        Me.lstTickets.Size = New System.Drawing.Size(579, 391)
        Me.lstTickets.SortField = ""
        Me.lstTickets.SortOrder = 1
        Me.lstTickets.SQLBody = ""
        Me.lstTickets.SQLWhere = ""
        Me.lstTickets.TabIndex = 1
        Me.lstTickets.UsersList = Nothing
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(579, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "My Tickets"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'mnuTickets
        '
        Me.mnuTickets.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem12, Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem8, Me.MenuItem9, Me.MenuItem5, Me.MenuItem6, Me.MenuItem7, Me.MenuItem10, Me.MenuItem11})
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 0
        Me.MenuItem12.Text = "Refresh"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "Reply"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "Comment"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 3
        Me.MenuItem3.Text = "View Ticket"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 4
        Me.MenuItem8.Text = "Elevate"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 5
        Me.MenuItem9.Text = "Stall"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 6
        Me.MenuItem5.Text = "Finish"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 7
        Me.MenuItem6.Text = "Delete"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 8
        Me.MenuItem7.Text = "Print"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 9
        Me.MenuItem10.Text = "Assign"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 10
        Me.MenuItem11.Text = "Active Timeslip"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "Refresh-16x16.png")
        Me.ImageList2.Images.SetKeyName(1, "Tickets_Complete.png")
        Me.ImageList2.Images.SetKeyName(2, "")
        Me.ImageList2.Images.SetKeyName(3, "")
        Me.ImageList2.Images.SetKeyName(4, "Tickets_New.png")
        Me.ImageList2.Images.SetKeyName(5, "Tickets_Open.png")
        Me.ImageList2.Images.SetKeyName(6, "Tickets_Stalled.png")
        Me.ImageList2.Images.SetKeyName(7, "")
        Me.ImageList2.Images.SetKeyName(8, "")
        Me.ImageList2.Images.SetKeyName(9, "")
        Me.ImageList2.Images.SetKeyName(10, "")
        Me.ImageList2.Images.SetKeyName(11, "")
        Me.ImageList2.Images.SetKeyName(12, "")
        Me.ImageList2.Images.SetKeyName(13, "")
        Me.ImageList2.Images.SetKeyName(14, "")
        Me.ImageList2.Images.SetKeyName(15, "")
        Me.ImageList2.Images.SetKeyName(16, "")
        Me.ImageList2.Images.SetKeyName(17, "")
        Me.ImageList2.Images.SetKeyName(18, "")
        Me.ImageList2.Images.SetKeyName(19, "")
        Me.ImageList2.Images.SetKeyName(20, "")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "NETnas.png")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "Refresh-16x16.png")
        Me.ImageList1.Images.SetKeyName(7, "email.png")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        '
        'SplitMBottom
        '
        Me.SplitMBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitMBottom.Location = New System.Drawing.Point(5, 418)
        Me.SplitMBottom.Name = "SplitMBottom"
        Me.SplitMBottom.Size = New System.Drawing.Size(909, 3)
        Me.SplitMBottom.TabIndex = 3
        Me.SplitMBottom.TabStop = False
        '
        'pnlMBottom
        '
        Me.pnlMBottom.Controls.Add(Me.pnlD6Timer)
        Me.pnlMBottom.Controls.Add(Me.SplitDBottom)
        Me.pnlMBottom.Controls.Add(Me.pnlD5Sumary)
        Me.pnlMBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMBottom.Location = New System.Drawing.Point(5, 421)
        Me.pnlMBottom.Name = "pnlMBottom"
        Me.pnlMBottom.Size = New System.Drawing.Size(909, 209)
        Me.pnlMBottom.TabIndex = 4
        '
        'pnlD6Timer
        '
        Me.pnlD6Timer.Controls.Add(Me.lstTimers)
        Me.pnlD6Timer.Controls.Add(Me.Label5)
        Me.pnlD6Timer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlD6Timer.Location = New System.Drawing.Point(371, 0)
        Me.pnlD6Timer.Name = "pnlD6Timer"
        Me.pnlD6Timer.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.pnlD6Timer.Size = New System.Drawing.Size(538, 209)
        Me.pnlD6Timer.TabIndex = 1
        '
        'lstTimers
        '
        Me.lstTimers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader20, Me.ColumnHeader21})
        Me.lstTimers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstTimers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTimers.Font = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTimers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstTimers.FullRowSelect = True
        Me.lstTimers.GridLines = True
        Me.lstTimers.Location = New System.Drawing.Point(0, 22)
        Me.lstTimers.Name = "lstTimers"
        Me.lstTimers.Size = New System.Drawing.Size(538, 187)
        Me.lstTimers.SmallImageList = Me.ImageList2
        Me.lstTimers.TabIndex = 3
        Me.lstTimers.TabStop = False
        Me.lstTimers.UseCompatibleStateImageBehavior = False
        Me.lstTimers.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Client"
        Me.ColumnHeader17.Width = 100
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Ticket"
        Me.ColumnHeader18.Width = 75
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Time"
        Me.ColumnHeader20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader20.Width = 40
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "Started"
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(0, 5)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(538, 17)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "   Active Timeslips"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'SplitDBottom
        '
        Me.SplitDBottom.Location = New System.Drawing.Point(368, 0)
        Me.SplitDBottom.Name = "SplitDBottom"
        Me.SplitDBottom.Size = New System.Drawing.Size(3, 209)
        Me.SplitDBottom.TabIndex = 2
        Me.SplitDBottom.TabStop = False
        '
        'pnlD5Sumary
        '
        Me.pnlD5Sumary.Controls.Add(Me.Panel8)
        Me.pnlD5Sumary.Controls.Add(Me.Panel1)
        Me.pnlD5Sumary.Controls.Add(Me.Label6)
        Me.pnlD5Sumary.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlD5Sumary.Location = New System.Drawing.Point(0, 0)
        Me.pnlD5Sumary.Name = "pnlD5Sumary"
        Me.pnlD5Sumary.Padding = New System.Windows.Forms.Padding(3, 5, 0, 0)
        Me.pnlD5Sumary.Size = New System.Drawing.Size(368, 209)
        Me.pnlD5Sumary.TabIndex = 0
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.TicketChart)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(203, 22)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel8.Size = New System.Drawing.Size(165, 187)
        Me.Panel8.TabIndex = 14
        '
        'TicketChart
        '
        Me.TicketChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TicketChart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TicketChart.Header = "Monthly Hours"
        Me.TicketChart.HeaderVisible = True
        Me.TicketChart.Location = New System.Drawing.Point(5, 5)
        Me.TicketChart.Name = "TicketChart"
        Me.TicketChart.Size = New System.Drawing.Size(155, 177)
        Me.TicketChart.TabIndex = 18
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel9)
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(3, 22)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 187)
        Me.Panel1.TabIndex = 2
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txtSumMTik)
        Me.Panel9.Controls.Add(Me.Label13)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 144)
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
        Me.txtSumMTik.TabIndex = 1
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
        Me.Panel7.Location = New System.Drawing.Point(0, 120)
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
        Me.txtSumMAvg.TabIndex = 1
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
        Me.Panel4.Location = New System.Drawing.Point(0, 96)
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
        Me.txtSumMClosed.TabIndex = 1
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
        Me.Panel5.Location = New System.Drawing.Point(0, 72)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 24)
        Me.Panel5.TabIndex = 3
        '
        'txtSumMHours
        '
        Me.txtSumMHours.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSumMHours.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSumMHours.Location = New System.Drawing.Point(134, 0)
        Me.txtSumMHours.Name = "txtSumMHours"
        Me.txtSumMHours.ReadOnly = True
        Me.txtSumMHours.Size = New System.Drawing.Size(66, 21)
        Me.txtSumMHours.TabIndex = 1
        Me.txtSumMHours.TabStop = False
        Me.txtSumMHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(134, 24)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Monthly Hours"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txtSumAvg)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 48)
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
        Me.txtSumAvg.TabIndex = 1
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
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtSumTikOpen)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 24)
        Me.Panel2.TabIndex = 0
        '
        'txtSumTikOpen
        '
        Me.txtSumTikOpen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSumTikOpen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSumTikOpen.Location = New System.Drawing.Point(136, 0)
        Me.txtSumTikOpen.Name = "txtSumTikOpen"
        Me.txtSumTikOpen.ReadOnly = True
        Me.txtSumTikOpen.Size = New System.Drawing.Size(64, 21)
        Me.txtSumTikOpen.TabIndex = 1
        Me.txtSumTikOpen.TabStop = False
        Me.txtSumTikOpen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(136, 24)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Tickets Open/Aged"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtSumHours)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(200, 24)
        Me.Panel3.TabIndex = 1
        '
        'txtSumHours
        '
        Me.txtSumHours.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSumHours.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSumHours.Location = New System.Drawing.Point(135, 0)
        Me.txtSumHours.Name = "txtSumHours"
        Me.txtSumHours.ReadOnly = True
        Me.txtSumHours.Size = New System.Drawing.Size(65, 21)
        Me.txtSumHours.TabIndex = 1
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
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(365, 17)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "  Daily Summary"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'tmRefresh
        '
        Me.tmRefresh.Interval = 500.0R
        Me.tmRefresh.SynchronizingObject = Me
        '
        'frmUserDash
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(919, 635)
        Me.Controls.Add(Me.pnlUMTop)
        Me.Controls.Add(Me.SplitMBottom)
        Me.Controls.Add(Me.pnlMBottom)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmUserDash"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Text = "Tech Center"
        Me.pnlUMTop.ResumeLayout(False)
        Me.pnlD4Time.ResumeLayout(False)
        Me.pnlUD1Ticket.ResumeLayout(False)
        Me.pnlMBottom.ResumeLayout(False)
        Me.pnlD6Timer.ResumeLayout(False)
        Me.pnlD5Sumary.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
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
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.tmRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
