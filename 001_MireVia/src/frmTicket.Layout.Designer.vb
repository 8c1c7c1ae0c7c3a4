Partial Class frmTicket
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTicket))
        Me.OFD = New System.Windows.Forms.OpenFileDialog
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.tbbRefresh = New System.Windows.Forms.ToolBarButton
        Me.tbbSave = New System.Windows.Forms.ToolBarButton
        Me.tbbTimer = New System.Windows.Forms.ToolBarButton
        Me.tbbInfoBase = New System.Windows.Forms.ToolBarButton
        Me.tbbPrint = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.tbbReply = New System.Windows.Forms.ToolBarButton
        Me.tbbComment = New System.Windows.Forms.ToolBarButton
        Me.tbbNew = New System.Windows.Forms.ToolBarButton
        Me.NewMenu = New System.Windows.Forms.ContextMenu
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.tbbTake = New System.Windows.Forms.ToolBarButton
        Me.cmnuUsers = New System.Windows.Forms.ContextMenu
        Me.tbbStall = New System.Windows.Forms.ToolBarButton
        Me.tbbFinish = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.tbbClose = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.cbxProjects = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cbxAsset = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbxClients = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.txtCCEmail = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.txtDueDateHidder = New System.Windows.Forms.TextBox
        Me.txtDueDate = New System.Windows.Forms.DateTimePicker
        Me.lblDueDate = New System.Windows.Forms.Label
        Me.cbxPriority = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.lblPhone = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblContact = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.lblLocation = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblCompany = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel21 = New System.Windows.Forms.Panel
        Me.lblLastContact = New System.Windows.Forms.Label
        Me.lblLastContactLabel = New System.Windows.Forms.Label
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.lblStart = New System.Windows.Forms.Label
        Me.lblStartLabel = New System.Windows.Forms.Label
        Me.Panel20 = New System.Windows.Forms.Panel
        Me.lblUpdate = New System.Windows.Forms.Label
        Me.lblUpdateLabel = New System.Windows.Forms.Label
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.lblLevel = New System.Windows.Forms.Label
        Me.lblLevelLabel = New System.Windows.Forms.Label
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblStatusLabel = New System.Windows.Forms.Label
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.cbxUsers = New System.Windows.Forms.ComboBox
        Me.lblOwner = New System.Windows.Forms.Label
        Me.lblOwnerLabel = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.AttachMenu = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.SFD = New System.Windows.Forms.SaveFileDialog
        Me.lstTicketData = New System.Windows.Forms.ListView
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.txtData = New System.Windows.Forms.TextBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.pnlAptTime = New System.Windows.Forms.Panel
        Me.chkMeeting = New System.Windows.Forms.CheckBox
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.cbxLength = New System.Windows.Forms.ComboBox
        Me.cmOutlook = New System.Windows.Forms.ContextMenu
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.cbxAptTime = New System.Windows.Forms.ComboBox
        Me.dtApointment = New System.Windows.Forms.DateTimePicker
        Me.cbxTimeCategory = New System.Windows.Forms.ComboBox
        Me.lblTimeCategory = New System.Windows.Forms.Label
        Me.txtMins = New System.Windows.Forms.TextBox
        Me.lblminsep = New System.Windows.Forms.Label
        Me.txtHours = New System.Windows.Forms.TextBox
        Me.lblmins = New System.Windows.Forms.Label
        Me.lblFrom = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.lblAttach = New System.Windows.Forms.Label
        Me.btnAttach = New System.Windows.Forms.Button
        Me.gbxTicketITem = New System.Windows.Forms.GroupBox
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.lstTimeSheet = New System.Windows.Forms.ListView
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.Splitter4 = New System.Windows.Forms.Splitter
        Me.pnlInfoBase = New System.Windows.Forms.GroupBox
        Me.pnlInfoData = New System.Windows.Forms.Panel
        Me.txtInfoData = New System.Windows.Forms.TextBox
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.cbxInfoSCat = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.cbxInfoCat = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.cbxInfoImportance = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.txtInfoAuthor = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtInfoKeywords = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.lblInfoClient = New System.Windows.Forms.Label
        Me.chkInfoPublic = New System.Windows.Forms.CheckBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.chkInfoArticle = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtInfoTitle = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.btnSaveInfo = New System.Windows.Forms.Button
        Me.chkPublish = New System.Windows.Forms.CheckBox
        Me.Splitter5 = New System.Windows.Forms.Splitter
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.pnlAptTime.SuspendLayout()
        Me.gbxTicketITem.SuspendLayout()
        Me.pnlInfoBase.SuspendLayout()
        Me.pnlInfoData.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbRefresh, Me.tbbSave, Me.tbbTimer, Me.tbbInfoBase, Me.tbbPrint, Me.ToolBarButton2, Me.tbbReply, Me.tbbComment, Me.tbbNew, Me.tbbTake, Me.tbbStall, Me.tbbFinish, Me.ToolBarButton3, Me.tbbClose})
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(4, 4)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(823, 36)
        Me.ToolBar1.TabIndex = 5
        Me.ToolBar1.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        Me.ToolBar1.Wrappable = False
        '
        'tbbRefresh
        '
        Me.tbbRefresh.ImageIndex = 0
        Me.tbbRefresh.Name = "tbbRefresh"
        Me.tbbRefresh.Text = "Refresh"
        Me.tbbRefresh.ToolTipText = "Refresh the current ticket data."
        '
        'tbbSave
        '
        Me.tbbSave.Enabled = False
        Me.tbbSave.ImageIndex = 1
        Me.tbbSave.Name = "tbbSave"
        Me.tbbSave.Text = "Save"
        Me.tbbSave.ToolTipText = "Save any changes to the information below."
        '
        'tbbTimer
        '
        Me.tbbTimer.ImageIndex = 10
        Me.tbbTimer.Name = "tbbTimer"
        Me.tbbTimer.Text = "Start Timer"
        Me.tbbTimer.ToolTipText = "Start an Active Timeslip"
        '
        'tbbInfoBase
        '
        Me.tbbInfoBase.ImageIndex = 12
        Me.tbbInfoBase.Name = "tbbInfoBase"
        Me.tbbInfoBase.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbInfoBase.Text = "InfoBase"
        '
        'tbbPrint
        '
        Me.tbbPrint.ImageIndex = 8
        Me.tbbPrint.Name = "tbbPrint"
        Me.tbbPrint.Text = "Print"
        Me.tbbPrint.ToolTipText = "Print this ticket."
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbReply
        '
        Me.tbbReply.ImageIndex = 2
        Me.tbbReply.Name = "tbbReply"
        Me.tbbReply.Text = "Respond"
        Me.tbbReply.ToolTipText = "Create reply to the last message recived on this ticket."
        '
        'tbbComment
        '
        Me.tbbComment.ImageIndex = 3
        Me.tbbComment.Name = "tbbComment"
        Me.tbbComment.Text = "Comment"
        Me.tbbComment.ToolTipText = "Make a comment on this ticket, will not be mailed to the user."
        '
        'tbbNew
        '
        Me.tbbNew.DropDownMenu = Me.NewMenu
        Me.tbbNew.ImageIndex = 13
        Me.tbbNew.Name = "tbbNew"
        Me.tbbNew.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbbNew.Text = "Other"
        Me.tbbNew.ToolTipText = "Create other items on this ticket."
        '
        'NewMenu
        '
        Me.NewMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem7, Me.MenuItem8, Me.MenuItem9, Me.MenuItem10, Me.MenuItem11, Me.MenuItem12, Me.MenuItem13})
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 0
        Me.MenuItem7.Text = "Work Item"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 1
        Me.MenuItem8.Text = "Appointment"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 2
        Me.MenuItem9.Text = "Equipment Taken"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 3
        Me.MenuItem10.Text = "Equipment Returned"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 4
        Me.MenuItem11.Text = "Parts Order Request"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 5
        Me.MenuItem12.Text = "Quote Request"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 6
        Me.MenuItem13.Text = "Combine Ticket"
        '
        'tbbTake
        '
        Me.tbbTake.DropDownMenu = Me.cmnuUsers
        Me.tbbTake.ImageIndex = 4
        Me.tbbTake.Name = "tbbTake"
        Me.tbbTake.Text = "Take"
        Me.tbbTake.ToolTipText = "Take this ticket from the technician who owns it, requires delete permission on t" & _
            "ickets."
        '
        'tbbStall
        '
        Me.tbbStall.ImageIndex = 11
        Me.tbbStall.Name = "tbbStall"
        Me.tbbStall.Text = "Stall"
        '
        'tbbFinish
        '
        Me.tbbFinish.ImageIndex = 5
        Me.tbbFinish.Name = "tbbFinish"
        Me.tbbFinish.Text = "Finish"
        Me.tbbFinish.ToolTipText = "Finish the ticket, creates a final message to send to the client."
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbClose
        '
        Me.tbbClose.ImageIndex = 7
        Me.tbbClose.Name = "tbbClose"
        Me.tbbClose.Text = "Close"
        Me.tbbClose.ToolTipText = "Close this ticket screen."
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Refresh-16x16.png")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "Tickets_Stalled.png")
        Me.ImageList1.Images.SetKeyName(12, "world with ring.ICO")
        Me.ImageList1.Images.SetKeyName(13, "Tickets_All.png")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(4, 233)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(823, 166)
        Me.Panel1.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.GroupBox3)
        Me.Panel4.Controls.Add(Me.Splitter1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(144, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(679, 166)
        Me.Panel4.TabIndex = 2
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Panel3)
        Me.GroupBox3.Controls.Add(Me.Panel6)
        Me.GroupBox3.Controls.Add(Me.Panel5)
        Me.GroupBox3.Controls.Add(Me.Panel7)
        Me.GroupBox3.Controls.Add(Me.Panel11)
        Me.GroupBox3.Controls.Add(Me.Panel10)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(8, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(671, 166)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cbxProjects)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.cbxAsset)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.cbxClients)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 136)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(665, 24)
        Me.Panel3.TabIndex = 3
        '
        'cbxProjects
        '
        Me.cbxProjects.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxProjects.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxProjects.DropDownWidth = 300
        Me.cbxProjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxProjects.Location = New System.Drawing.Point(486, 0)
        Me.cbxProjects.Name = "cbxProjects"
        Me.cbxProjects.Size = New System.Drawing.Size(115, 21)
        Me.cbxProjects.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(430, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 24)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Projects"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxAsset
        '
        Me.cbxAsset.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxAsset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAsset.DropDownWidth = 300
        Me.cbxAsset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxAsset.Location = New System.Drawing.Point(272, 0)
        Me.cbxAsset.Name = "cbxAsset"
        Me.cbxAsset.Size = New System.Drawing.Size(158, 21)
        Me.cbxAsset.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(208, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 24)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Asset"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxClients
        '
        Me.cbxClients.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxClients.DropDownWidth = 300
        Me.cbxClients.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxClients.Location = New System.Drawing.Point(48, 0)
        Me.cbxClients.Name = "cbxClients"
        Me.cbxClients.Size = New System.Drawing.Size(160, 21)
        Me.cbxClients.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 24)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Client"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txtSubject)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(3, 112)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(665, 24)
        Me.Panel6.TabIndex = 2
        '
        'txtSubject
        '
        Me.txtSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubject.Location = New System.Drawing.Point(48, 0)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(617, 20)
        Me.txtSubject.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 24)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Subject"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtCCEmail)
        Me.Panel5.Controls.Add(Me.Label10)
        Me.Panel5.Controls.Add(Me.txtEmail)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 88)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(665, 24)
        Me.Panel5.TabIndex = 1
        '
        'txtCCEmail
        '
        Me.txtCCEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCCEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCCEmail.Location = New System.Drawing.Point(256, 0)
        Me.txtCCEmail.Name = "txtCCEmail"
        Me.txtCCEmail.Size = New System.Drawing.Size(409, 20)
        Me.txtCCEmail.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(208, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 24)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "CC:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmail
        '
        Me.txtEmail.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(48, 0)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(160, 20)
        Me.txtEmail.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 24)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Email"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txtDueDateHidder)
        Me.Panel7.Controls.Add(Me.txtDueDate)
        Me.Panel7.Controls.Add(Me.lblDueDate)
        Me.Panel7.Controls.Add(Me.cbxPriority)
        Me.Panel7.Controls.Add(Me.Label2)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(3, 64)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(665, 24)
        Me.Panel7.TabIndex = 0
        '
        'txtDueDateHidder
        '
        Me.txtDueDateHidder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDueDateHidder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDueDateHidder.Location = New System.Drawing.Point(258, 4)
        Me.txtDueDateHidder.Name = "txtDueDateHidder"
        Me.txtDueDateHidder.Size = New System.Drawing.Size(128, 13)
        Me.txtDueDateHidder.TabIndex = 9
        Me.txtDueDateHidder.Text = "  Not Set"
        '
        'txtDueDate
        '
        Me.txtDueDate.CustomFormat = "h:mm ddd MMM d yyyy"
        Me.txtDueDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtDueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtDueDate.Location = New System.Drawing.Point(256, 0)
        Me.txtDueDate.Name = "txtDueDate"
        Me.txtDueDate.Size = New System.Drawing.Size(160, 20)
        Me.txtDueDate.TabIndex = 1
        Me.txtDueDate.Value = New Date(1753, 1, 1, 0, 0, 0, 0)
        '
        'lblDueDate
        '
        Me.lblDueDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDueDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDueDate.Location = New System.Drawing.Point(144, 0)
        Me.lblDueDate.Name = "lblDueDate"
        Me.lblDueDate.Size = New System.Drawing.Size(112, 24)
        Me.lblDueDate.TabIndex = 0
        Me.lblDueDate.Text = "Due Date"
        Me.lblDueDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxPriority
        '
        Me.cbxPriority.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPriority.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxPriority.Items.AddRange(New Object() {"Lowest", "1", "2", "Very Low", "Low", "5", "6", "7", "8", "Below Normal", "Normal", "Above Normal", "Important", "Very Important", "High", "Very High", "Urgent", "Critical", "Super Critical", "Emergency"})
        Me.cbxPriority.Location = New System.Drawing.Point(48, 0)
        Me.cbxPriority.Name = "cbxPriority"
        Me.cbxPriority.Size = New System.Drawing.Size(96, 21)
        Me.cbxPriority.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 24)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Priority"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.lblPhone)
        Me.Panel11.Controls.Add(Me.Label9)
        Me.Panel11.Controls.Add(Me.lblContact)
        Me.Panel11.Controls.Add(Me.Label14)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(3, 40)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(665, 24)
        Me.Panel11.TabIndex = 5
        '
        'lblPhone
        '
        Me.lblPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone.Location = New System.Drawing.Point(345, 0)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(216, 24)
        Me.lblPhone.TabIndex = 8
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(285, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 24)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Phone:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblContact
        '
        Me.lblContact.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContact.Location = New System.Drawing.Point(69, 0)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(216, 24)
        Me.lblContact.TabIndex = 6
        Me.lblContact.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(69, 24)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Contact:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.lblLocation)
        Me.Panel10.Controls.Add(Me.Label7)
        Me.Panel10.Controls.Add(Me.lblCompany)
        Me.Panel10.Controls.Add(Me.Label3)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(3, 16)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(665, 24)
        Me.Panel10.TabIndex = 4
        '
        'lblLocation
        '
        Me.lblLocation.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(345, 0)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(216, 24)
        Me.lblLocation.TabIndex = 8
        Me.lblLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(285, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 24)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Location:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCompany
        '
        Me.lblCompany.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.Location = New System.Drawing.Point(69, 0)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(216, 24)
        Me.lblCompany.TabIndex = 6
        Me.lblCompany.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 24)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Company:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(8, 166)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(144, 166)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel21)
        Me.Panel2.Controls.Add(Me.Panel19)
        Me.Panel2.Controls.Add(Me.Panel20)
        Me.Panel2.Controls.Add(Me.Panel18)
        Me.Panel2.Controls.Add(Me.Panel17)
        Me.Panel2.Controls.Add(Me.Panel14)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 16)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(138, 147)
        Me.Panel2.TabIndex = 0
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.lblLastContact)
        Me.Panel21.Controls.Add(Me.lblLastContactLabel)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 125)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel21.Size = New System.Drawing.Size(138, 25)
        Me.Panel21.TabIndex = 19
        '
        'lblLastContact
        '
        Me.lblLastContact.AutoEllipsis = True
        Me.lblLastContact.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLastContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastContact.Location = New System.Drawing.Point(67, 2)
        Me.lblLastContact.Name = "lblLastContact"
        Me.lblLastContact.Size = New System.Drawing.Size(69, 21)
        Me.lblLastContact.TabIndex = 11
        Me.lblLastContact.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLastContactLabel
        '
        Me.lblLastContactLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLastContactLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastContactLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblLastContactLabel.Name = "lblLastContactLabel"
        Me.lblLastContactLabel.Size = New System.Drawing.Size(65, 21)
        Me.lblLastContactLabel.TabIndex = 12
        Me.lblLastContactLabel.Text = "Contacted"
        Me.lblLastContactLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.lblStart)
        Me.Panel19.Controls.Add(Me.lblStartLabel)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 100)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel19.Size = New System.Drawing.Size(138, 25)
        Me.Panel19.TabIndex = 18
        '
        'lblStart
        '
        Me.lblStart.AutoEllipsis = True
        Me.lblStart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(67, 2)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(69, 21)
        Me.lblStart.TabIndex = 10
        Me.lblStart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStartLabel
        '
        Me.lblStartLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStartLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblStartLabel.Name = "lblStartLabel"
        Me.lblStartLabel.Size = New System.Drawing.Size(65, 21)
        Me.lblStartLabel.TabIndex = 11
        Me.lblStartLabel.Text = "Started"
        Me.lblStartLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.lblUpdate)
        Me.Panel20.Controls.Add(Me.lblUpdateLabel)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 75)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel20.Size = New System.Drawing.Size(138, 25)
        Me.Panel20.TabIndex = 15
        '
        'lblUpdate
        '
        Me.lblUpdate.AutoEllipsis = True
        Me.lblUpdate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdate.Location = New System.Drawing.Point(67, 2)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(69, 21)
        Me.lblUpdate.TabIndex = 14
        Me.lblUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUpdateLabel
        '
        Me.lblUpdateLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblUpdateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdateLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblUpdateLabel.Name = "lblUpdateLabel"
        Me.lblUpdateLabel.Size = New System.Drawing.Size(65, 21)
        Me.lblUpdateLabel.TabIndex = 15
        Me.lblUpdateLabel.Text = "Updated"
        Me.lblUpdateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.lblLevel)
        Me.Panel18.Controls.Add(Me.lblLevelLabel)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 50)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel18.Size = New System.Drawing.Size(138, 25)
        Me.Panel18.TabIndex = 17
        '
        'lblLevel
        '
        Me.lblLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLevel.Location = New System.Drawing.Point(57, 2)
        Me.lblLevel.Name = "lblLevel"
        Me.lblLevel.Size = New System.Drawing.Size(79, 21)
        Me.lblLevel.TabIndex = 14
        Me.lblLevel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLevelLabel
        '
        Me.lblLevelLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLevelLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLevelLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblLevelLabel.Name = "lblLevelLabel"
        Me.lblLevelLabel.Size = New System.Drawing.Size(55, 21)
        Me.lblLevelLabel.TabIndex = 13
        Me.lblLevelLabel.Text = "Level"
        Me.lblLevelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.lblStatus)
        Me.Panel17.Controls.Add(Me.lblStatusLabel)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 25)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel17.Size = New System.Drawing.Size(138, 25)
        Me.Panel17.TabIndex = 16
        '
        'lblStatus
        '
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(57, 2)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(79, 21)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStatusLabel
        '
        Me.lblStatusLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblStatusLabel.Name = "lblStatusLabel"
        Me.lblStatusLabel.Size = New System.Drawing.Size(55, 21)
        Me.lblStatusLabel.TabIndex = 0
        Me.lblStatusLabel.Text = "Status"
        Me.lblStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.cbxUsers)
        Me.Panel14.Controls.Add(Me.lblOwner)
        Me.Panel14.Controls.Add(Me.lblOwnerLabel)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel14.Size = New System.Drawing.Size(138, 25)
        Me.Panel14.TabIndex = 15
        '
        'cbxUsers
        '
        Me.cbxUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxUsers.DropDownWidth = 200
        Me.cbxUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxUsers.Location = New System.Drawing.Point(57, 2)
        Me.cbxUsers.Name = "cbxUsers"
        Me.cbxUsers.Size = New System.Drawing.Size(79, 21)
        Me.cbxUsers.TabIndex = 12
        '
        'lblOwner
        '
        Me.lblOwner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOwner.Location = New System.Drawing.Point(57, 2)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(79, 21)
        Me.lblOwner.TabIndex = 13
        Me.lblOwner.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOwnerLabel
        '
        Me.lblOwnerLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblOwnerLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOwnerLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblOwnerLabel.Name = "lblOwnerLabel"
        Me.lblOwnerLabel.Size = New System.Drawing.Size(55, 21)
        Me.lblOwnerLabel.TabIndex = 7
        Me.lblOwnerLabel.Text = "Owner"
        Me.lblOwnerLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(392, 424)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(112, 8)
        Me.Label16.TabIndex = 7
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AttachMenu
        '
        Me.AttachMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem5, Me.MenuItem3, Me.MenuItem2, Me.MenuItem6, Me.MenuItem4})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Open"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        Me.MenuItem5.Text = "Open with"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "Edit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "Save as"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 4
        Me.MenuItem6.Text = "Print"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 5
        Me.MenuItem4.Text = "Properties"
        '
        'SFD
        '
        Me.SFD.Title = "Save File As"
        '
        'lstTicketData
        '
        Me.lstTicketData.AutoArrange = False
        Me.lstTicketData.BackColor = System.Drawing.SystemColors.Window
        Me.lstTicketData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstTicketData.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstTicketData.FullRowSelect = True
        Me.lstTicketData.Location = New System.Drawing.Point(4, 563)
        Me.lstTicketData.MultiSelect = False
        Me.lstTicketData.Name = "lstTicketData"
        Me.lstTicketData.Size = New System.Drawing.Size(823, 100)
        Me.lstTicketData.SmallImageList = Me.ImageList1
        Me.lstTicketData.TabIndex = 3
        Me.lstTicketData.Tag = "1"
        Me.lstTicketData.UseCompatibleStateImageBehavior = False
        Me.lstTicketData.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Technician"
        Me.ColumnHeader12.Width = 133
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Type"
        Me.ColumnHeader13.Width = 112
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Summary"
        Me.ColumnHeader14.Width = 307
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Date"
        Me.ColumnHeader1.Width = 110
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Time"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txtData)
        Me.Panel8.Controls.Add(Me.Panel9)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(3, 16)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(817, 137)
        Me.Panel8.TabIndex = 10
        '
        'txtData
        '
        Me.txtData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtData.Location = New System.Drawing.Point(0, 24)
        Me.txtData.Multiline = True
        Me.txtData.Name = "txtData"
        Me.txtData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtData.Size = New System.Drawing.Size(817, 113)
        Me.txtData.TabIndex = 0
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.pnlAptTime)
        Me.Panel9.Controls.Add(Me.cbxTimeCategory)
        Me.Panel9.Controls.Add(Me.lblTimeCategory)
        Me.Panel9.Controls.Add(Me.txtMins)
        Me.Panel9.Controls.Add(Me.lblminsep)
        Me.Panel9.Controls.Add(Me.txtHours)
        Me.Panel9.Controls.Add(Me.lblmins)
        Me.Panel9.Controls.Add(Me.lblFrom)
        Me.Panel9.Controls.Add(Me.lblType)
        Me.Panel9.Controls.Add(Me.lblAttach)
        Me.Panel9.Controls.Add(Me.btnAttach)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(817, 24)
        Me.Panel9.TabIndex = 11
        '
        'pnlAptTime
        '
        Me.pnlAptTime.Controls.Add(Me.chkMeeting)
        Me.pnlAptTime.Controls.Add(Me.Splitter3)
        Me.pnlAptTime.Controls.Add(Me.cbxLength)
        Me.pnlAptTime.Controls.Add(Me.cbxAptTime)
        Me.pnlAptTime.Controls.Add(Me.dtApointment)
        Me.pnlAptTime.Location = New System.Drawing.Point(367, 1)
        Me.pnlAptTime.Name = "pnlAptTime"
        Me.pnlAptTime.Size = New System.Drawing.Size(337, 25)
        Me.pnlAptTime.TabIndex = 18
        Me.pnlAptTime.Visible = False
        '
        'chkMeeting
        '
        Me.chkMeeting.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkMeeting.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMeeting.Location = New System.Drawing.Point(248, 0)
        Me.chkMeeting.Name = "chkMeeting"
        Me.chkMeeting.Size = New System.Drawing.Size(104, 25)
        Me.chkMeeting.TabIndex = 18
        Me.chkMeeting.Text = "Send Invites"
        '
        'Splitter3
        '
        Me.Splitter3.Location = New System.Drawing.Point(240, 0)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(8, 25)
        Me.Splitter3.TabIndex = 19
        Me.Splitter3.TabStop = False
        '
        'cbxLength
        '
        Me.cbxLength.ContextMenu = Me.cmOutlook
        Me.cbxLength.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxLength.Items.AddRange(New Object() {"30", "60", "90", "120", "180", "240"})
        Me.cbxLength.Location = New System.Drawing.Point(176, 0)
        Me.cbxLength.Name = "cbxLength"
        Me.cbxLength.Size = New System.Drawing.Size(64, 21)
        Me.cbxLength.TabIndex = 20
        Me.cbxLength.Text = "30"
        '
        'cmOutlook
        '
        Me.cmOutlook.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem14, Me.MenuItem15})
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 0
        Me.MenuItem14.Text = "Open Calendar"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 1
        Me.MenuItem15.Text = "Check if Busy"
        '
        'cbxAptTime
        '
        Me.cbxAptTime.ContextMenu = Me.cmOutlook
        Me.cbxAptTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxAptTime.Location = New System.Drawing.Point(96, 0)
        Me.cbxAptTime.Name = "cbxAptTime"
        Me.cbxAptTime.Size = New System.Drawing.Size(80, 21)
        Me.cbxAptTime.TabIndex = 17
        '
        'dtApointment
        '
        Me.dtApointment.ContextMenu = Me.cmOutlook
        Me.dtApointment.CustomFormat = ""
        Me.dtApointment.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtApointment.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtApointment.Location = New System.Drawing.Point(0, 0)
        Me.dtApointment.Name = "dtApointment"
        Me.dtApointment.Size = New System.Drawing.Size(96, 20)
        Me.dtApointment.TabIndex = 16
        Me.dtApointment.Value = New Date(2007, 5, 2, 0, 0, 0, 0)
        '
        'cbxTimeCategory
        '
        Me.cbxTimeCategory.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxTimeCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTimeCategory.Location = New System.Drawing.Point(533, 0)
        Me.cbxTimeCategory.Name = "cbxTimeCategory"
        Me.cbxTimeCategory.Size = New System.Drawing.Size(168, 21)
        Me.cbxTimeCategory.TabIndex = 17
        '
        'lblTimeCategory
        '
        Me.lblTimeCategory.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTimeCategory.Location = New System.Drawing.Point(488, 0)
        Me.lblTimeCategory.Name = "lblTimeCategory"
        Me.lblTimeCategory.Size = New System.Drawing.Size(45, 24)
        Me.lblTimeCategory.TabIndex = 16
        Me.lblTimeCategory.Text = "Status"
        Me.lblTimeCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMins
        '
        Me.txtMins.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtMins.Location = New System.Drawing.Point(464, 0)
        Me.txtMins.Name = "txtMins"
        Me.txtMins.Size = New System.Drawing.Size(24, 20)
        Me.txtMins.TabIndex = 19
        Me.txtMins.Text = "0"
        '
        'lblminsep
        '
        Me.lblminsep.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblminsep.Location = New System.Drawing.Point(456, 0)
        Me.lblminsep.Name = "lblminsep"
        Me.lblminsep.Size = New System.Drawing.Size(8, 24)
        Me.lblminsep.TabIndex = 20
        Me.lblminsep.Text = ":"
        Me.lblminsep.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblminsep.Visible = False
        '
        'txtHours
        '
        Me.txtHours.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtHours.Location = New System.Drawing.Point(432, 0)
        Me.txtHours.Name = "txtHours"
        Me.txtHours.Size = New System.Drawing.Size(24, 20)
        Me.txtHours.TabIndex = 13
        Me.txtHours.Text = "0"
        Me.txtHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHours.Visible = False
        '
        'lblmins
        '
        Me.lblmins.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblmins.Location = New System.Drawing.Point(368, 0)
        Me.lblmins.Name = "lblmins"
        Me.lblmins.Size = New System.Drawing.Size(64, 24)
        Me.lblmins.TabIndex = 14
        Me.lblmins.Text = "Work Time "
        Me.lblmins.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblmins.Visible = False
        '
        'lblFrom
        '
        Me.lblFrom.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFrom.Location = New System.Drawing.Point(152, 0)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(216, 24)
        Me.lblFrom.TabIndex = 9
        Me.lblFrom.Text = "Label3"
        Me.lblFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblType
        '
        Me.lblType.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblType.Location = New System.Drawing.Point(0, 0)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(152, 24)
        Me.lblType.TabIndex = 15
        Me.lblType.Text = "Label3"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAttach
        '
        Me.lblAttach.ContextMenu = Me.AttachMenu
        Me.lblAttach.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblAttach.Location = New System.Drawing.Point(553, 0)
        Me.lblAttach.Name = "lblAttach"
        Me.lblAttach.Size = New System.Drawing.Size(240, 24)
        Me.lblAttach.TabIndex = 12
        Me.lblAttach.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAttach
        '
        Me.btnAttach.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAttach.ImageIndex = 9
        Me.btnAttach.ImageList = Me.ImageList1
        Me.btnAttach.Location = New System.Drawing.Point(793, 0)
        Me.btnAttach.Name = "btnAttach"
        Me.btnAttach.Size = New System.Drawing.Size(24, 24)
        Me.btnAttach.TabIndex = 10
        Me.btnAttach.Visible = False
        '
        'gbxTicketITem
        '
        Me.gbxTicketITem.Controls.Add(Me.Panel8)
        Me.gbxTicketITem.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxTicketITem.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxTicketITem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxTicketITem.Location = New System.Drawing.Point(4, 399)
        Me.gbxTicketITem.Name = "gbxTicketITem"
        Me.gbxTicketITem.Size = New System.Drawing.Size(823, 156)
        Me.gbxTicketITem.TabIndex = 2
        Me.gbxTicketITem.TabStop = False
        Me.gbxTicketITem.Text = "Ticket Item"
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(4, 555)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(823, 8)
        Me.Splitter2.TabIndex = 6
        Me.Splitter2.TabStop = False
        '
        'lstTimeSheet
        '
        Me.lstTimeSheet.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader8, Me.ColumnHeader10, Me.ColumnHeader3})
        Me.lstTimeSheet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstTimeSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTimeSheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTimeSheet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstTimeSheet.FullRowSelect = True
        Me.lstTimeSheet.GridLines = True
        Me.lstTimeSheet.Location = New System.Drawing.Point(4, 671)
        Me.lstTimeSheet.MultiSelect = False
        Me.lstTimeSheet.Name = "lstTimeSheet"
        Me.lstTimeSheet.Size = New System.Drawing.Size(823, 32)
        Me.lstTimeSheet.TabIndex = 7
        Me.lstTimeSheet.TabStop = False
        Me.lstTimeSheet.UseCompatibleStateImageBehavior = False
        Me.lstTimeSheet.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Technician"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Hours"
        Me.ColumnHeader4.Width = 40
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Mins"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 40
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Date"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader8.Width = 100
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Notes"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Category"
        '
        'Splitter4
        '
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter4.Location = New System.Drawing.Point(4, 663)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(823, 8)
        Me.Splitter4.TabIndex = 0
        Me.Splitter4.TabStop = False
        '
        'pnlInfoBase
        '
        Me.pnlInfoBase.Controls.Add(Me.pnlInfoData)
        Me.pnlInfoBase.Controls.Add(Me.Panel15)
        Me.pnlInfoBase.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInfoBase.Location = New System.Drawing.Point(4, 40)
        Me.pnlInfoBase.Name = "pnlInfoBase"
        Me.pnlInfoBase.Size = New System.Drawing.Size(823, 185)
        Me.pnlInfoBase.TabIndex = 8
        Me.pnlInfoBase.TabStop = False
        Me.pnlInfoBase.Text = "Information Base"
        Me.pnlInfoBase.Visible = False
        '
        'pnlInfoData
        '
        Me.pnlInfoData.Controls.Add(Me.txtInfoData)
        Me.pnlInfoData.Controls.Add(Me.Panel16)
        Me.pnlInfoData.Controls.Add(Me.Panel12)
        Me.pnlInfoData.Controls.Add(Me.Panel13)
        Me.pnlInfoData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInfoData.Enabled = False
        Me.pnlInfoData.Location = New System.Drawing.Point(3, 39)
        Me.pnlInfoData.Name = "pnlInfoData"
        Me.pnlInfoData.Size = New System.Drawing.Size(817, 143)
        Me.pnlInfoData.TabIndex = 12
        '
        'txtInfoData
        '
        Me.txtInfoData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtInfoData.Location = New System.Drawing.Point(0, 72)
        Me.txtInfoData.Multiline = True
        Me.txtInfoData.Name = "txtInfoData"
        Me.txtInfoData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfoData.Size = New System.Drawing.Size(817, 71)
        Me.txtInfoData.TabIndex = 14
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.cbxInfoSCat)
        Me.Panel16.Controls.Add(Me.Label23)
        Me.Panel16.Controls.Add(Me.cbxInfoCat)
        Me.Panel16.Controls.Add(Me.Label24)
        Me.Panel16.Controls.Add(Me.cbxInfoImportance)
        Me.Panel16.Controls.Add(Me.Label22)
        Me.Panel16.Controls.Add(Me.Label18)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 48)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(817, 24)
        Me.Panel16.TabIndex = 15
        '
        'cbxInfoSCat
        '
        Me.cbxInfoSCat.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxInfoSCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxInfoSCat.DropDownWidth = 300
        Me.cbxInfoSCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxInfoSCat.Location = New System.Drawing.Point(662, 0)
        Me.cbxInfoSCat.Name = "cbxInfoSCat"
        Me.cbxInfoSCat.Size = New System.Drawing.Size(158, 21)
        Me.cbxInfoSCat.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(571, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(91, 24)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Subcategory:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxInfoCat
        '
        Me.cbxInfoCat.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxInfoCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxInfoCat.DropDownWidth = 300
        Me.cbxInfoCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxInfoCat.Location = New System.Drawing.Point(411, 0)
        Me.cbxInfoCat.Name = "cbxInfoCat"
        Me.cbxInfoCat.Size = New System.Drawing.Size(160, 21)
        Me.cbxInfoCat.TabIndex = 0
        '
        'Label24
        '
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(341, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 24)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "Category:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxInfoImportance
        '
        Me.cbxInfoImportance.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxInfoImportance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxInfoImportance.DropDownWidth = 300
        Me.cbxInfoImportance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxInfoImportance.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cbxInfoImportance.Location = New System.Drawing.Point(226, 0)
        Me.cbxInfoImportance.Name = "cbxInfoImportance"
        Me.cbxInfoImportance.Size = New System.Drawing.Size(115, 21)
        Me.cbxInfoImportance.TabIndex = 2
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(152, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(74, 24)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Importance:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(152, 24)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Body Text:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txtInfoAuthor)
        Me.Panel12.Controls.Add(Me.Label1)
        Me.Panel12.Controls.Add(Me.txtInfoKeywords)
        Me.Panel12.Controls.Add(Me.Label8)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 24)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(817, 24)
        Me.Panel12.TabIndex = 12
        '
        'txtInfoAuthor
        '
        Me.txtInfoAuthor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtInfoAuthor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfoAuthor.Location = New System.Drawing.Point(571, 0)
        Me.txtInfoAuthor.Name = "txtInfoAuthor"
        Me.txtInfoAuthor.Size = New System.Drawing.Size(246, 20)
        Me.txtInfoAuthor.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(481, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Author:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInfoKeywords
        '
        Me.txtInfoKeywords.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtInfoKeywords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfoKeywords.Location = New System.Drawing.Point(54, 0)
        Me.txtInfoKeywords.Name = "txtInfoKeywords"
        Me.txtInfoKeywords.Size = New System.Drawing.Size(427, 20)
        Me.txtInfoKeywords.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 24)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Keywords"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.lblInfoClient)
        Me.Panel13.Controls.Add(Me.chkInfoPublic)
        Me.Panel13.Controls.Add(Me.Label25)
        Me.Panel13.Controls.Add(Me.chkInfoArticle)
        Me.Panel13.Controls.Add(Me.Label13)
        Me.Panel13.Controls.Add(Me.txtInfoTitle)
        Me.Panel13.Controls.Add(Me.Label15)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(817, 24)
        Me.Panel13.TabIndex = 13
        '
        'lblInfoClient
        '
        Me.lblInfoClient.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblInfoClient.Location = New System.Drawing.Point(670, 0)
        Me.lblInfoClient.Name = "lblInfoClient"
        Me.lblInfoClient.Size = New System.Drawing.Size(134, 24)
        Me.lblInfoClient.TabIndex = 9
        Me.lblInfoClient.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkInfoPublic
        '
        Me.chkInfoPublic.AutoSize = True
        Me.chkInfoPublic.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkInfoPublic.Location = New System.Drawing.Point(615, 0)
        Me.chkInfoPublic.Name = "chkInfoPublic"
        Me.chkInfoPublic.Size = New System.Drawing.Size(55, 24)
        Me.chkInfoPublic.TabIndex = 6
        Me.chkInfoPublic.Text = "Public"
        Me.chkInfoPublic.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(588, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(27, 24)
        Me.Label25.TabIndex = 8
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkInfoArticle
        '
        Me.chkInfoArticle.AutoSize = True
        Me.chkInfoArticle.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkInfoArticle.Location = New System.Drawing.Point(533, 0)
        Me.chkInfoArticle.Name = "chkInfoArticle"
        Me.chkInfoArticle.Size = New System.Drawing.Size(55, 24)
        Me.chkInfoArticle.TabIndex = 5
        Me.chkInfoArticle.Text = "Article"
        Me.chkInfoArticle.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(481, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(52, 24)
        Me.Label13.TabIndex = 7
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInfoTitle
        '
        Me.txtInfoTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtInfoTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfoTitle.Location = New System.Drawing.Point(54, 0)
        Me.txtInfoTitle.Name = "txtInfoTitle"
        Me.txtInfoTitle.Size = New System.Drawing.Size(427, 20)
        Me.txtInfoTitle.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 24)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Title"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.btnSaveInfo)
        Me.Panel15.Controls.Add(Me.chkPublish)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(3, 16)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Padding = New System.Windows.Forms.Padding(55, 0, 0, 0)
        Me.Panel15.Size = New System.Drawing.Size(817, 23)
        Me.Panel15.TabIndex = 13
        '
        'btnSaveInfo
        '
        Me.btnSaveInfo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSaveInfo.Enabled = False
        Me.btnSaveInfo.Location = New System.Drawing.Point(717, 0)
        Me.btnSaveInfo.Name = "btnSaveInfo"
        Me.btnSaveInfo.Size = New System.Drawing.Size(100, 23)
        Me.btnSaveInfo.TabIndex = 11
        Me.btnSaveInfo.Text = "Save Infobase"
        Me.btnSaveInfo.UseVisualStyleBackColor = True
        '
        'chkPublish
        '
        Me.chkPublish.AutoSize = True
        Me.chkPublish.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkPublish.Location = New System.Drawing.Point(55, 0)
        Me.chkPublish.Name = "chkPublish"
        Me.chkPublish.Size = New System.Drawing.Size(534, 23)
        Me.chkPublish.TabIndex = 10
        Me.chkPublish.Text = "Make this ticket available in the Information Base. (Clearing this checkbox will r" & _
            "emove all classification data.)"
        Me.chkPublish.UseVisualStyleBackColor = True
        '
        'Splitter5
        '
        Me.Splitter5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter5.Location = New System.Drawing.Point(4, 225)
        Me.Splitter5.Name = "Splitter5"
        Me.Splitter5.Size = New System.Drawing.Size(823, 8)
        Me.Splitter5.TabIndex = 9
        Me.Splitter5.TabStop = False
        '
        'frmTicket
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(831, 707)
        Me.ControlBox = False
        Me.Controls.Add(Me.lstTimeSheet)
        Me.Controls.Add(Me.Splitter4)
        Me.Controls.Add(Me.lstTicketData)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.gbxTicketITem)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Splitter5)
        Me.Controls.Add(Me.pnlInfoBase)
        Me.Controls.Add(Me.ToolBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTicket"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Text = "Ticket #"
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.pnlAptTime.ResumeLayout(False)
        Me.gbxTicketITem.ResumeLayout(False)
        Me.pnlInfoBase.ResumeLayout(False)
        Me.pnlInfoData.ResumeLayout(False)
        Me.pnlInfoData.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
