Partial Class frmNTicket
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNTicket))
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.NewMenu = New System.Windows.Forms.ContextMenu()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.MenuItem16 = New System.Windows.Forms.MenuItem()
        Me.cmnuUsers = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsbTake = New System.Windows.Forms.ToolStripSplitButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.txtRequest = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.cbxTCategory = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.cbxAsset = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.netDeviceRadioButton = New System.Windows.Forms.RadioButton()
        Me.computerRadioButton = New System.Windows.Forms.RadioButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cbxClients = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.cbxProjects = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.txtCCEmail = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.txtDueDateHidder = New System.Windows.Forms.TextBox()
        Me.txtDueDate = New System.Windows.Forms.DateTimePicker()
        Me.lblDueDate = New System.Windows.Forms.Label()
        Me.cbxPriority = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.lblPhone = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblContact = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnpGuid = New System.Windows.Forms.Panel()
        Me.lblGUID = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.pnlExternal = New System.Windows.Forms.Panel()
        Me.lblExternal = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.lblUpdate = New System.Windows.Forms.Label()
        Me.lblUpdateLabel = New System.Windows.Forms.Label()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.lblLastContact = New System.Windows.Forms.Label()
        Me.lblLastContactLabel = New System.Windows.Forms.Label()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.lblStartLabel = New System.Windows.Forms.Label()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.lblLevel = New System.Windows.Forms.Label()
        Me.lblLevelLabel = New System.Windows.Forms.Label()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.lblstatus = New System.Windows.Forms.Label()
        Me.lblStatusLabel = New System.Windows.Forms.Label()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.cbxUsers = New System.Windows.Forms.ComboBox()
        Me.lblOwner = New System.Windows.Forms.Label()
        Me.lblOwnerLabel = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.AttachMenu = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.SFD = New System.Windows.Forms.SaveFileDialog()
        Me.lstTicketData = New System.Windows.Forms.ListView()
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.txtData = New System.Windows.Forms.TextBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.pnlAptTime = New System.Windows.Forms.Panel()
        Me.chkMeeting = New System.Windows.Forms.CheckBox()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.cbxLength = New System.Windows.Forms.ComboBox()
        Me.cmOutlook = New System.Windows.Forms.ContextMenu()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.cbxAptTime = New System.Windows.Forms.ComboBox()
        Me.dtApointment = New System.Windows.Forms.DateTimePicker()
        Me.cbxTimeCategory = New System.Windows.Forms.ComboBox()
        Me.lblTimeCategory = New System.Windows.Forms.Label()
        Me.txtMins = New System.Windows.Forms.TextBox()
        Me.lblminsep = New System.Windows.Forms.Label()
        Me.txtHours = New System.Windows.Forms.TextBox()
        Me.lblmins = New System.Windows.Forms.Label()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblAttach = New System.Windows.Forms.Label()
        Me.btnAttach = New System.Windows.Forms.Button()
        Me.gbxTicketITem = New System.Windows.Forms.GroupBox()
        Me.lstTimeSheet = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnlInfoBase = New System.Windows.Forms.GroupBox()
        Me.pnlInfoData = New System.Windows.Forms.Panel()
        Me.txtInfoData = New System.Windows.Forms.TextBox()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.chkInfoArticle = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkInfoPublic = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cbxInfoImportance = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.cbxInfoSCat = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cbxInfoCat = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.txtInfoAuthor = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.txtInfoKeywords = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.lblInfoClient = New System.Windows.Forms.Label()
        Me.txtInfoTitle = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.chkPublish = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tbpReading = New System.Windows.Forms.TabPage()
        Me.wbReadingView = New System.Windows.Forms.WebBrowser()
        Me.tbpTicket = New System.Windows.Forms.TabPage()
        Me.gbxExtraData = New System.Windows.Forms.GroupBox()
        Me.pnlExtraData = New System.Windows.Forms.Panel()
        Me.tbpItems = New System.Windows.Forms.TabPage()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.tbpTime = New System.Windows.Forms.TabPage()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.txtTimeDesc = New System.Windows.Forms.TextBox()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.txtTimeMins = New System.Windows.Forms.TextBox()
        Me.lnlMin = New System.Windows.Forms.Label()
        Me.txtTimeHours = New System.Windows.Forms.TextBox()
        Me.lblhour = New System.Windows.Forms.Label()
        Me.cbxTimeStatus = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.txtTimeDate = New System.Windows.Forms.DateTimePicker()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.TimeChart = New QuadeLia()
        Me.tbpInfo = New System.Windows.Forms.TabPage()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbTimer = New System.Windows.Forms.ToolStripButton()
        Me.tsbChat = New System.Windows.Forms.ToolStripButton()
        Me.tsbRespond = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.tsbComment = New System.Windows.Forms.ToolStripButton()
        Me.tsbNew = New System.Windows.Forms.ToolStripSplitButton()
        Me.WorkItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AppointmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EquipmentTakenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EquipmentReturnedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PartsOrderRequestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuoteRequestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CombineTicketToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OutlookTaskToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbStall = New System.Windows.Forms.ToolStripButton()
        Me.tsbFinish = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnpGuid.SuspendLayout()
        Me.pnlExternal.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.pnlAptTime.SuspendLayout()
        Me.gbxTicketITem.SuspendLayout()
        Me.pnlInfoBase.SuspendLayout()
        Me.pnlInfoData.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tbpReading.SuspendLayout()
        Me.tbpTicket.SuspendLayout()
        Me.gbxExtraData.SuspendLayout()
        Me.tbpItems.SuspendLayout()
        Me.tbpTime.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.tbpInfo.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'NewMenu
        '
        Me.NewMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem7, Me.MenuItem8, Me.MenuItem9, Me.MenuItem10, Me.MenuItem11, Me.MenuItem12, Me.MenuItem13, Me.MenuItem17, Me.MenuItem16})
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
        'MenuItem17
        '
        Me.MenuItem17.Index = 7
        Me.MenuItem17.Text = "-"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 8
        Me.MenuItem16.Text = "Outlook Task"
        '
        'cmnuUsers
        '
        Me.cmnuUsers.Name = "cmnuUsers"
        Me.cmnuUsers.OwnerItem = Me.tsbTake
        Me.cmnuUsers.Size = New System.Drawing.Size(61, 4)
        '
        'tsbTake
        '
        Me.tsbTake.DropDown = Me.cmnuUsers
        Me.tsbTake.Image = My.Resources.Resources.bullet_green
        Me.tsbTake.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTake.Name = "tsbTake"
        Me.tsbTake.Size = New System.Drawing.Size(64, 22)
        Me.tsbTake.Text = "Take"
        Me.tsbTake.ToolTipText = "Take this ticket from the technician who owns it, requires delete permission on t" & _
    "ickets."
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Refresh-16x16.png")
        Me.ImageList1.Images.SetKeyName(1, "Save.png")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "Tickets_Complete.png")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "printer.png")
        Me.ImageList1.Images.SetKeyName(9, "attach.png")
        Me.ImageList1.Images.SetKeyName(10, "time.png")
        Me.ImageList1.Images.SetKeyName(11, "Tickets_Stalled.png")
        Me.ImageList1.Images.SetKeyName(12, "world with ring.ICO")
        Me.ImageList1.Images.SetKeyName(13, "")
        Me.ImageList1.Images.SetKeyName(14, "")
        Me.ImageList1.Images.SetKeyName(15, "")
        Me.ImageList1.Images.SetKeyName(16, "")
        Me.ImageList1.Images.SetKeyName(17, "")
        Me.ImageList1.Images.SetKeyName(18, "Emote_Smile_Normal.png")
        Me.ImageList1.Images.SetKeyName(19, "Tickets_All.png")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.Panel1.Size = New System.Drawing.Size(853, 360)
        Me.Panel1.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.GroupBox3)
        Me.Panel4.Controls.Add(Me.Splitter1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(157, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(691, 355)
        Me.Panel4.TabIndex = 2
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.Panel25)
        Me.GroupBox3.Controls.Add(Me.Panel27)
        Me.GroupBox3.Controls.Add(Me.Panel17)
        Me.GroupBox3.Controls.Add(Me.Panel34)
        Me.GroupBox3.Controls.Add(Me.Panel3)
        Me.GroupBox3.Controls.Add(Me.Panel18)
        Me.GroupBox3.Controls.Add(Me.Panel6)
        Me.GroupBox3.Controls.Add(Me.Panel19)
        Me.GroupBox3.Controls.Add(Me.Panel5)
        Me.GroupBox3.Controls.Add(Me.Panel7)
        Me.GroupBox3.Controls.Add(Me.Panel11)
        Me.GroupBox3.Controls.Add(Me.Panel10)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(8, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(683, 355)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.txtRequest)
        Me.Panel25.Controls.Add(Me.Label20)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel25.Location = New System.Drawing.Point(3, 281)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(677, 71)
        Me.Panel25.TabIndex = 10
        '
        'txtRequest
        '
        Me.txtRequest.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRequest.Location = New System.Drawing.Point(64, 0)
        Me.txtRequest.Multiline = True
        Me.txtRequest.Name = "txtRequest"
        Me.txtRequest.ReadOnly = True
        Me.txtRequest.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRequest.Size = New System.Drawing.Size(613, 71)
        Me.txtRequest.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label20.Size = New System.Drawing.Size(64, 71)
        Me.Label20.TabIndex = 7
        Me.Label20.Text = "Request:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.cbxTCategory)
        Me.Panel27.Controls.Add(Me.Label21)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(3, 257)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(677, 24)
        Me.Panel27.TabIndex = 7
        '
        'cbxTCategory
        '
        Me.cbxTCategory.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxTCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTCategory.DropDownWidth = 300
        Me.cbxTCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxTCategory.Location = New System.Drawing.Point(64, 0)
        Me.cbxTCategory.Name = "cbxTCategory"
        Me.cbxTCategory.Size = New System.Drawing.Size(307, 21)
        Me.cbxTCategory.TabIndex = 5
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(64, 24)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "Category:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.cbxAsset)
        Me.Panel17.Controls.Add(Me.Label5)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(3, 233)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(677, 24)
        Me.Panel17.TabIndex = 6
        '
        'cbxAsset
        '
        Me.cbxAsset.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxAsset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAsset.DropDownWidth = 300
        Me.cbxAsset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxAsset.Location = New System.Drawing.Point(64, 0)
        Me.cbxAsset.Name = "cbxAsset"
        Me.cbxAsset.Size = New System.Drawing.Size(307, 21)
        Me.cbxAsset.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 24)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Asset:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.netDeviceRadioButton)
        Me.Panel34.Controls.Add(Me.computerRadioButton)
        Me.Panel34.Controls.Add(Me.LabelControl1)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(3, 209)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(677, 24)
        Me.Panel34.TabIndex = 11
        '
        'netDeviceRadioButton
        '
        Me.netDeviceRadioButton.AutoSize = True
        Me.netDeviceRadioButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.netDeviceRadioButton.Location = New System.Drawing.Point(136, 0)
        Me.netDeviceRadioButton.Name = "netDeviceRadioButton"
        Me.netDeviceRadioButton.Size = New System.Drawing.Size(100, 24)
        Me.netDeviceRadioButton.TabIndex = 5
        Me.netDeviceRadioButton.Text = "Network Device"
        Me.netDeviceRadioButton.UseVisualStyleBackColor = True
        '
        'computerRadioButton
        '
        Me.computerRadioButton.AutoSize = True
        Me.computerRadioButton.Checked = True
        Me.computerRadioButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.computerRadioButton.Location = New System.Drawing.Point(64, 0)
        Me.computerRadioButton.Name = "computerRadioButton"
        Me.computerRadioButton.Size = New System.Drawing.Size(72, 24)
        Me.computerRadioButton.TabIndex = 5
        Me.computerRadioButton.TabStop = True
        Me.computerRadioButton.Text = "Computer"
        Me.computerRadioButton.UseVisualStyleBackColor = True
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelControl1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LabelControl1.Location = New System.Drawing.Point(0, 0)
        Me.LabelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LabelControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.LabelControl1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.LabelControl1.Size = New System.Drawing.Size(64, 24)
        Me.LabelControl1.TabIndex = 4
        Me.LabelControl1.Text = "Asset Type:"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cbxClients)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 185)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(677, 24)
        Me.Panel3.TabIndex = 5
        '
        'cbxClients
        '
        Me.cbxClients.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxClients.DropDownWidth = 300
        Me.cbxClients.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxClients.Location = New System.Drawing.Point(64, 0)
        Me.cbxClients.Name = "cbxClients"
        Me.cbxClients.Size = New System.Drawing.Size(307, 21)
        Me.cbxClients.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 24)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Client:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.cbxProjects)
        Me.Panel18.Controls.Add(Me.Label12)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(3, 161)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(677, 24)
        Me.Panel18.TabIndex = 4
        '
        'cbxProjects
        '
        Me.cbxProjects.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxProjects.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxProjects.DropDownWidth = 300
        Me.cbxProjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxProjects.Location = New System.Drawing.Point(64, 0)
        Me.cbxProjects.Name = "cbxProjects"
        Me.cbxProjects.Size = New System.Drawing.Size(492, 21)
        Me.cbxProjects.TabIndex = 5
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 24)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Projects:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txtSubject)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(3, 137)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(677, 24)
        Me.Panel6.TabIndex = 3
        '
        'txtSubject
        '
        Me.txtSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubject.Location = New System.Drawing.Point(64, 0)
        Me.txtSubject.MaxLength = 232
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(613, 20)
        Me.txtSubject.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 24)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Subject:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.txtCCEmail)
        Me.Panel19.Controls.Add(Me.Label10)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(3, 113)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(677, 24)
        Me.Panel19.TabIndex = 2
        '
        'txtCCEmail
        '
        Me.txtCCEmail.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtCCEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCCEmail.Location = New System.Drawing.Point(64, 0)
        Me.txtCCEmail.MaxLength = 232
        Me.txtCCEmail.Name = "txtCCEmail"
        Me.txtCCEmail.Size = New System.Drawing.Size(372, 20)
        Me.txtCCEmail.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 24)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "CC:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtEmail)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 89)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(677, 24)
        Me.Panel5.TabIndex = 1
        '
        'txtEmail
        '
        Me.txtEmail.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(64, 0)
        Me.txtEmail.MaxLength = 232
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(372, 20)
        Me.txtEmail.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 24)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Email:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txtDueDateHidder)
        Me.Panel7.Controls.Add(Me.txtDueDate)
        Me.Panel7.Controls.Add(Me.lblDueDate)
        Me.Panel7.Controls.Add(Me.cbxPriority)
        Me.Panel7.Controls.Add(Me.Label2)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(3, 65)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(677, 24)
        Me.Panel7.TabIndex = 0
        '
        'txtDueDateHidder
        '
        Me.txtDueDateHidder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDueDateHidder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDueDateHidder.Location = New System.Drawing.Point(279, 4)
        Me.txtDueDateHidder.Name = "txtDueDateHidder"
        Me.txtDueDateHidder.Size = New System.Drawing.Size(128, 13)
        Me.txtDueDateHidder.TabIndex = 9
        Me.txtDueDateHidder.Text = "  Not Set"
        '
        'txtDueDate
        '
        Me.txtDueDate.CustomFormat = "ddd MMM d yyyy"
        Me.txtDueDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtDueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtDueDate.Location = New System.Drawing.Point(276, 0)
        Me.txtDueDate.Name = "txtDueDate"
        Me.txtDueDate.Size = New System.Drawing.Size(160, 21)
        Me.txtDueDate.TabIndex = 1
        Me.txtDueDate.Value = New Date(1753, 1, 1, 0, 0, 0, 0)
        '
        'lblDueDate
        '
        Me.lblDueDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDueDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDueDate.Location = New System.Drawing.Point(184, 0)
        Me.lblDueDate.Name = "lblDueDate"
        Me.lblDueDate.Size = New System.Drawing.Size(92, 24)
        Me.lblDueDate.TabIndex = 0
        Me.lblDueDate.Text = "Due Date:"
        Me.lblDueDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxPriority
        '
        Me.cbxPriority.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPriority.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxPriority.Items.AddRange(New Object() {"Lowest", "1", "2", "Very Low", "Low", "5", "6", "7", "8", "Below Normal", "Normal", "Above Normal", "Important", "Very Important", "High", "Very High", "Urgent", "Critical", "Super Critical", "Emergency"})
        Me.cbxPriority.Location = New System.Drawing.Point(64, 0)
        Me.cbxPriority.Name = "cbxPriority"
        Me.cbxPriority.Size = New System.Drawing.Size(120, 21)
        Me.cbxPriority.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 24)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Priority:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.lblPhone)
        Me.Panel11.Controls.Add(Me.Label9)
        Me.Panel11.Controls.Add(Me.lblContact)
        Me.Panel11.Controls.Add(Me.Label14)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(3, 41)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(677, 24)
        Me.Panel11.TabIndex = 1
        '
        'lblPhone
        '
        Me.lblPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone.Location = New System.Drawing.Point(340, 0)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(216, 24)
        Me.lblPhone.TabIndex = 8
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(280, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 24)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Phone:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblContact
        '
        Me.lblContact.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContact.Location = New System.Drawing.Point(64, 0)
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
        Me.Label14.Size = New System.Drawing.Size(64, 24)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Contact:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.lblLocation)
        Me.Panel10.Controls.Add(Me.Label7)
        Me.Panel10.Controls.Add(Me.lblCompany)
        Me.Panel10.Controls.Add(Me.Label3)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(3, 17)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(677, 24)
        Me.Panel10.TabIndex = 0
        '
        'lblLocation
        '
        Me.lblLocation.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(340, 0)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(216, 24)
        Me.lblLocation.TabIndex = 8
        Me.lblLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(280, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 24)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Location:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCompany
        '
        Me.lblCompany.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.Location = New System.Drawing.Point(64, 0)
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
        Me.Label3.Size = New System.Drawing.Size(64, 24)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Company:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(8, 355)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(5, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(152, 355)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnpGuid)
        Me.Panel2.Controls.Add(Me.pnlExternal)
        Me.Panel2.Controls.Add(Me.Panel33)
        Me.Panel2.Controls.Add(Me.Panel32)
        Me.Panel2.Controls.Add(Me.Panel31)
        Me.Panel2.Controls.Add(Me.Panel30)
        Me.Panel2.Controls.Add(Me.Panel29)
        Me.Panel2.Controls.Add(Me.Panel28)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 17)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(146, 335)
        Me.Panel2.TabIndex = 0
        '
        'pnpGuid
        '
        Me.pnpGuid.Controls.Add(Me.lblGUID)
        Me.pnpGuid.Controls.Add(Me.Label28)
        Me.pnpGuid.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnpGuid.Location = New System.Drawing.Point(0, 175)
        Me.pnpGuid.Name = "pnpGuid"
        Me.pnpGuid.Padding = New System.Windows.Forms.Padding(2)
        Me.pnpGuid.Size = New System.Drawing.Size(146, 25)
        Me.pnpGuid.TabIndex = 22
        '
        'lblGUID
        '
        Me.lblGUID.AutoEllipsis = True
        Me.lblGUID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGUID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGUID.Location = New System.Drawing.Point(62, 2)
        Me.lblGUID.Name = "lblGUID"
        Me.lblGUID.Size = New System.Drawing.Size(82, 21)
        Me.lblGUID.TabIndex = 14
        Me.lblGUID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(2, 2)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(60, 21)
        Me.Label28.TabIndex = 15
        Me.Label28.Text = "Guid"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlExternal
        '
        Me.pnlExternal.Controls.Add(Me.lblExternal)
        Me.pnlExternal.Controls.Add(Me.Label27)
        Me.pnlExternal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlExternal.Location = New System.Drawing.Point(0, 150)
        Me.pnlExternal.Name = "pnlExternal"
        Me.pnlExternal.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlExternal.Size = New System.Drawing.Size(146, 25)
        Me.pnlExternal.TabIndex = 21
        '
        'lblExternal
        '
        Me.lblExternal.AutoEllipsis = True
        Me.lblExternal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblExternal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExternal.Location = New System.Drawing.Point(62, 2)
        Me.lblExternal.Name = "lblExternal"
        Me.lblExternal.Size = New System.Drawing.Size(82, 21)
        Me.lblExternal.TabIndex = 14
        Me.lblExternal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(2, 2)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(60, 21)
        Me.Label27.TabIndex = 15
        Me.Label27.Text = "External"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.lblUpdate)
        Me.Panel33.Controls.Add(Me.lblUpdateLabel)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(0, 125)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel33.Size = New System.Drawing.Size(146, 25)
        Me.Panel33.TabIndex = 20
        '
        'lblUpdate
        '
        Me.lblUpdate.AutoEllipsis = True
        Me.lblUpdate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdate.Location = New System.Drawing.Point(62, 2)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(82, 21)
        Me.lblUpdate.TabIndex = 14
        Me.lblUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUpdateLabel
        '
        Me.lblUpdateLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblUpdateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdateLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblUpdateLabel.Name = "lblUpdateLabel"
        Me.lblUpdateLabel.Size = New System.Drawing.Size(60, 21)
        Me.lblUpdateLabel.TabIndex = 15
        Me.lblUpdateLabel.Text = "Update"
        Me.lblUpdateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.lblLastContact)
        Me.Panel32.Controls.Add(Me.lblLastContactLabel)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(0, 100)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel32.Size = New System.Drawing.Size(146, 25)
        Me.Panel32.TabIndex = 19
        '
        'lblLastContact
        '
        Me.lblLastContact.AutoEllipsis = True
        Me.lblLastContact.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLastContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastContact.Location = New System.Drawing.Point(62, 2)
        Me.lblLastContact.Name = "lblLastContact"
        Me.lblLastContact.Size = New System.Drawing.Size(82, 21)
        Me.lblLastContact.TabIndex = 11
        Me.lblLastContact.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLastContactLabel
        '
        Me.lblLastContactLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLastContactLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastContactLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblLastContactLabel.Name = "lblLastContactLabel"
        Me.lblLastContactLabel.Size = New System.Drawing.Size(60, 21)
        Me.lblLastContactLabel.TabIndex = 14
        Me.lblLastContactLabel.Text = "Contact"
        Me.lblLastContactLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.lblStart)
        Me.Panel31.Controls.Add(Me.lblStartLabel)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(0, 75)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel31.Size = New System.Drawing.Size(146, 25)
        Me.Panel31.TabIndex = 18
        '
        'lblStart
        '
        Me.lblStart.AutoEllipsis = True
        Me.lblStart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(62, 2)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(82, 21)
        Me.lblStart.TabIndex = 10
        Me.lblStart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStartLabel
        '
        Me.lblStartLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStartLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblStartLabel.Name = "lblStartLabel"
        Me.lblStartLabel.Size = New System.Drawing.Size(60, 21)
        Me.lblStartLabel.TabIndex = 14
        Me.lblStartLabel.Text = "Start"
        Me.lblStartLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.lblLevel)
        Me.Panel30.Controls.Add(Me.lblLevelLabel)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(0, 50)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel30.Size = New System.Drawing.Size(146, 25)
        Me.Panel30.TabIndex = 17
        '
        'lblLevel
        '
        Me.lblLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLevel.Location = New System.Drawing.Point(62, 2)
        Me.lblLevel.Name = "lblLevel"
        Me.lblLevel.Size = New System.Drawing.Size(82, 21)
        Me.lblLevel.TabIndex = 13
        Me.lblLevel.Text = "Level"
        Me.lblLevel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLevelLabel
        '
        Me.lblLevelLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLevelLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLevelLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblLevelLabel.Name = "lblLevelLabel"
        Me.lblLevelLabel.Size = New System.Drawing.Size(60, 21)
        Me.lblLevelLabel.TabIndex = 14
        Me.lblLevelLabel.Text = "Level"
        Me.lblLevelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.lblstatus)
        Me.Panel29.Controls.Add(Me.lblStatusLabel)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(0, 25)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel29.Size = New System.Drawing.Size(146, 25)
        Me.Panel29.TabIndex = 16
        '
        'lblstatus
        '
        Me.lblstatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblstatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstatus.Location = New System.Drawing.Point(62, 2)
        Me.lblstatus.Name = "lblstatus"
        Me.lblstatus.Size = New System.Drawing.Size(82, 21)
        Me.lblstatus.TabIndex = 0
        Me.lblstatus.Text = "Status"
        Me.lblstatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatusLabel
        '
        Me.lblStatusLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblStatusLabel.Name = "lblStatusLabel"
        Me.lblStatusLabel.Size = New System.Drawing.Size(60, 21)
        Me.lblStatusLabel.TabIndex = 14
        Me.lblStatusLabel.Text = "Status"
        Me.lblStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.cbxUsers)
        Me.Panel28.Controls.Add(Me.lblOwner)
        Me.Panel28.Controls.Add(Me.lblOwnerLabel)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(0, 0)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel28.Size = New System.Drawing.Size(146, 25)
        Me.Panel28.TabIndex = 15
        '
        'cbxUsers
        '
        Me.cbxUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxUsers.DropDownWidth = 200
        Me.cbxUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxUsers.Location = New System.Drawing.Point(62, 2)
        Me.cbxUsers.Name = "cbxUsers"
        Me.cbxUsers.Size = New System.Drawing.Size(82, 21)
        Me.cbxUsers.TabIndex = 12
        '
        'lblOwner
        '
        Me.lblOwner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOwner.Location = New System.Drawing.Point(62, 2)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(82, 21)
        Me.lblOwner.TabIndex = 7
        Me.lblOwner.Text = "Owner"
        Me.lblOwner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOwnerLabel
        '
        Me.lblOwnerLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblOwnerLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOwnerLabel.Location = New System.Drawing.Point(2, 2)
        Me.lblOwnerLabel.Name = "lblOwnerLabel"
        Me.lblOwnerLabel.Size = New System.Drawing.Size(60, 21)
        Me.lblOwnerLabel.TabIndex = 13
        Me.lblOwnerLabel.Text = "Owner"
        Me.lblOwnerLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label17.Location = New System.Drawing.Point(0, 327)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(146, 8)
        Me.Label17.TabIndex = 9
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.lstTicketData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader1})
        Me.lstTicketData.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstTicketData.FullRowSelect = True
        Me.lstTicketData.Location = New System.Drawing.Point(0, 305)
        Me.lstTicketData.MultiSelect = False
        Me.lstTicketData.Name = "lstTicketData"
        Me.lstTicketData.Size = New System.Drawing.Size(853, 200)
        Me.lstTicketData.SmallImageList = Me.ImageList1
        Me.lstTicketData.TabIndex = 0
        Me.lstTicketData.Tag = "1"
        Me.lstTicketData.UseCompatibleStateImageBehavior = False
        Me.lstTicketData.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Entered By"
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
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txtData)
        Me.Panel8.Controls.Add(Me.Panel9)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(3, 16)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(847, 278)
        Me.Panel8.TabIndex = 10
        '
        'txtData
        '
        Me.txtData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtData.Location = New System.Drawing.Point(0, 24)
        Me.txtData.Multiline = True
        Me.txtData.Name = "txtData"
        Me.txtData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtData.Size = New System.Drawing.Size(847, 254)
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
        Me.Panel9.Size = New System.Drawing.Size(847, 24)
        Me.Panel9.TabIndex = 11
        '
        'pnlAptTime
        '
        Me.pnlAptTime.Controls.Add(Me.chkMeeting)
        Me.pnlAptTime.Controls.Add(Me.Splitter3)
        Me.pnlAptTime.Controls.Add(Me.cbxLength)
        Me.pnlAptTime.Controls.Add(Me.cbxAptTime)
        Me.pnlAptTime.Controls.Add(Me.dtApointment)
        Me.pnlAptTime.Location = New System.Drawing.Point(372, 1)
        Me.pnlAptTime.Name = "pnlAptTime"
        Me.pnlAptTime.Size = New System.Drawing.Size(337, 25)
        Me.pnlAptTime.TabIndex = 0
        Me.pnlAptTime.Visible = False
        '
        'chkMeeting
        '
        Me.chkMeeting.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkMeeting.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMeeting.Location = New System.Drawing.Point(248, 0)
        Me.chkMeeting.Name = "chkMeeting"
        Me.chkMeeting.Size = New System.Drawing.Size(104, 25)
        Me.chkMeeting.TabIndex = 3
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
        Me.cbxLength.TabIndex = 2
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
        Me.cbxAptTime.TabIndex = 1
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
        Me.dtApointment.TabIndex = 0
        Me.dtApointment.Value = New Date(2007, 5, 2, 0, 0, 0, 0)
        '
        'cbxTimeCategory
        '
        Me.cbxTimeCategory.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxTimeCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTimeCategory.Location = New System.Drawing.Point(541, 0)
        Me.cbxTimeCategory.Name = "cbxTimeCategory"
        Me.cbxTimeCategory.Size = New System.Drawing.Size(168, 21)
        Me.cbxTimeCategory.TabIndex = 5
        '
        'lblTimeCategory
        '
        Me.lblTimeCategory.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTimeCategory.Location = New System.Drawing.Point(496, 0)
        Me.lblTimeCategory.Name = "lblTimeCategory"
        Me.lblTimeCategory.Size = New System.Drawing.Size(45, 24)
        Me.lblTimeCategory.TabIndex = 4
        Me.lblTimeCategory.Text = "Status"
        Me.lblTimeCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMins
        '
        Me.txtMins.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtMins.Location = New System.Drawing.Point(472, 0)
        Me.txtMins.Name = "txtMins"
        Me.txtMins.Size = New System.Drawing.Size(24, 20)
        Me.txtMins.TabIndex = 3
        Me.txtMins.Text = "0"
        '
        'lblminsep
        '
        Me.lblminsep.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblminsep.Location = New System.Drawing.Point(464, 0)
        Me.lblminsep.Name = "lblminsep"
        Me.lblminsep.Size = New System.Drawing.Size(8, 24)
        Me.lblminsep.TabIndex = 2
        Me.lblminsep.Text = ":"
        Me.lblminsep.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblminsep.Visible = False
        '
        'txtHours
        '
        Me.txtHours.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtHours.Location = New System.Drawing.Point(440, 0)
        Me.txtHours.Name = "txtHours"
        Me.txtHours.Size = New System.Drawing.Size(24, 20)
        Me.txtHours.TabIndex = 1
        Me.txtHours.Text = "0"
        Me.txtHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHours.Visible = False
        '
        'lblmins
        '
        Me.lblmins.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblmins.Location = New System.Drawing.Point(376, 0)
        Me.lblmins.Name = "lblmins"
        Me.lblmins.Size = New System.Drawing.Size(64, 24)
        Me.lblmins.TabIndex = 0
        Me.lblmins.Text = "Work Time "
        Me.lblmins.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblmins.Visible = False
        '
        'lblFrom
        '
        Me.lblFrom.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFrom.Location = New System.Drawing.Point(160, 0)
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
        Me.lblType.Size = New System.Drawing.Size(160, 24)
        Me.lblType.TabIndex = 15
        Me.lblType.Text = "Lable"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAttach
        '
        Me.lblAttach.ContextMenu = Me.AttachMenu
        Me.lblAttach.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblAttach.Location = New System.Drawing.Point(583, 0)
        Me.lblAttach.Name = "lblAttach"
        Me.lblAttach.Size = New System.Drawing.Size(240, 24)
        Me.lblAttach.TabIndex = 6
        Me.lblAttach.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAttach
        '
        Me.btnAttach.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAttach.ImageIndex = 9
        Me.btnAttach.ImageList = Me.ImageList1
        Me.btnAttach.Location = New System.Drawing.Point(823, 0)
        Me.btnAttach.Name = "btnAttach"
        Me.btnAttach.Size = New System.Drawing.Size(24, 24)
        Me.btnAttach.TabIndex = 10
        Me.btnAttach.Visible = False
        '
        'gbxTicketITem
        '
        Me.gbxTicketITem.Controls.Add(Me.Panel8)
        Me.gbxTicketITem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxTicketITem.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxTicketITem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxTicketITem.Location = New System.Drawing.Point(0, 0)
        Me.gbxTicketITem.Name = "gbxTicketITem"
        Me.gbxTicketITem.Size = New System.Drawing.Size(853, 297)
        Me.gbxTicketITem.TabIndex = 2
        Me.gbxTicketITem.TabStop = False
        Me.gbxTicketITem.Text = "Ticket Item"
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
        Me.lstTimeSheet.Location = New System.Drawing.Point(0, 168)
        Me.lstTimeSheet.MultiSelect = False
        Me.lstTimeSheet.Name = "lstTimeSheet"
        Me.lstTimeSheet.Size = New System.Drawing.Size(853, 337)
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
        'pnlInfoBase
        '
        Me.pnlInfoBase.BackColor = System.Drawing.SystemColors.Control
        Me.pnlInfoBase.Controls.Add(Me.pnlInfoData)
        Me.pnlInfoBase.Controls.Add(Me.Panel15)
        Me.pnlInfoBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInfoBase.Location = New System.Drawing.Point(0, 0)
        Me.pnlInfoBase.Name = "pnlInfoBase"
        Me.pnlInfoBase.Size = New System.Drawing.Size(853, 505)
        Me.pnlInfoBase.TabIndex = 0
        Me.pnlInfoBase.TabStop = False
        Me.pnlInfoBase.Text = "Information Base"
        '
        'pnlInfoData
        '
        Me.pnlInfoData.Controls.Add(Me.txtInfoData)
        Me.pnlInfoData.Controls.Add(Me.Panel21)
        Me.pnlInfoData.Controls.Add(Me.Panel16)
        Me.pnlInfoData.Controls.Add(Me.Panel20)
        Me.pnlInfoData.Controls.Add(Me.Panel12)
        Me.pnlInfoData.Controls.Add(Me.Panel13)
        Me.pnlInfoData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInfoData.Enabled = False
        Me.pnlInfoData.Location = New System.Drawing.Point(3, 42)
        Me.pnlInfoData.Name = "pnlInfoData"
        Me.pnlInfoData.Size = New System.Drawing.Size(847, 460)
        Me.pnlInfoData.TabIndex = 12
        '
        'txtInfoData
        '
        Me.txtInfoData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtInfoData.Location = New System.Drawing.Point(0, 120)
        Me.txtInfoData.Multiline = True
        Me.txtInfoData.Name = "txtInfoData"
        Me.txtInfoData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfoData.Size = New System.Drawing.Size(847, 340)
        Me.txtInfoData.TabIndex = 5
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.chkInfoArticle)
        Me.Panel21.Controls.Add(Me.Label13)
        Me.Panel21.Controls.Add(Me.chkInfoPublic)
        Me.Panel21.Controls.Add(Me.Label25)
        Me.Panel21.Controls.Add(Me.cbxInfoImportance)
        Me.Panel21.Controls.Add(Me.Label22)
        Me.Panel21.Controls.Add(Me.Label18)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 96)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(847, 24)
        Me.Panel21.TabIndex = 4
        '
        'chkInfoArticle
        '
        Me.chkInfoArticle.AutoSize = True
        Me.chkInfoArticle.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkInfoArticle.Location = New System.Drawing.Point(440, 0)
        Me.chkInfoArticle.Name = "chkInfoArticle"
        Me.chkInfoArticle.Size = New System.Drawing.Size(56, 24)
        Me.chkInfoArticle.TabIndex = 2
        Me.chkInfoArticle.Text = "Article"
        Me.chkInfoArticle.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(415, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(25, 24)
        Me.Label13.TabIndex = 12
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkInfoPublic
        '
        Me.chkInfoPublic.AutoSize = True
        Me.chkInfoPublic.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkInfoPublic.Location = New System.Drawing.Point(362, 0)
        Me.chkInfoPublic.Name = "chkInfoPublic"
        Me.chkInfoPublic.Size = New System.Drawing.Size(53, 24)
        Me.chkInfoPublic.TabIndex = 1
        Me.chkInfoPublic.Text = "Public"
        Me.chkInfoPublic.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(335, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(27, 24)
        Me.Label25.TabIndex = 10
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxInfoImportance
        '
        Me.cbxInfoImportance.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxInfoImportance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxInfoImportance.DropDownWidth = 300
        Me.cbxInfoImportance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxInfoImportance.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cbxInfoImportance.Location = New System.Drawing.Point(230, 0)
        Me.cbxInfoImportance.Name = "cbxInfoImportance"
        Me.cbxInfoImportance.Size = New System.Drawing.Size(105, 21)
        Me.cbxInfoImportance.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(146, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(84, 24)
        Me.Label22.TabIndex = 7
        Me.Label22.Text = "Importance:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(146, 24)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "Body Text:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.cbxInfoSCat)
        Me.Panel16.Controls.Add(Me.Label23)
        Me.Panel16.Controls.Add(Me.cbxInfoCat)
        Me.Panel16.Controls.Add(Me.Label24)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 72)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(847, 24)
        Me.Panel16.TabIndex = 3
        '
        'cbxInfoSCat
        '
        Me.cbxInfoSCat.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxInfoSCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxInfoSCat.DropDownWidth = 300
        Me.cbxInfoSCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxInfoSCat.Location = New System.Drawing.Point(335, 0)
        Me.cbxInfoSCat.Name = "cbxInfoSCat"
        Me.cbxInfoSCat.Size = New System.Drawing.Size(162, 21)
        Me.cbxInfoSCat.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(230, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(105, 24)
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
        Me.cbxInfoCat.Location = New System.Drawing.Point(70, 0)
        Me.cbxInfoCat.Name = "cbxInfoCat"
        Me.cbxInfoCat.Size = New System.Drawing.Size(160, 21)
        Me.cbxInfoCat.TabIndex = 0
        '
        'Label24
        '
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(0, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 24)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "Category:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.txtInfoAuthor)
        Me.Panel20.Controls.Add(Me.Label1)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 48)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(847, 24)
        Me.Panel20.TabIndex = 2
        '
        'txtInfoAuthor
        '
        Me.txtInfoAuthor.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtInfoAuthor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfoAuthor.Location = New System.Drawing.Point(70, 0)
        Me.txtInfoAuthor.Name = "txtInfoAuthor"
        Me.txtInfoAuthor.Size = New System.Drawing.Size(427, 20)
        Me.txtInfoAuthor.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Author:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txtInfoKeywords)
        Me.Panel12.Controls.Add(Me.Label8)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 24)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(847, 24)
        Me.Panel12.TabIndex = 1
        '
        'txtInfoKeywords
        '
        Me.txtInfoKeywords.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtInfoKeywords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfoKeywords.Location = New System.Drawing.Point(70, 0)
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
        Me.Label8.Size = New System.Drawing.Size(70, 24)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Keywords"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.lblInfoClient)
        Me.Panel13.Controls.Add(Me.txtInfoTitle)
        Me.Panel13.Controls.Add(Me.Label15)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(847, 24)
        Me.Panel13.TabIndex = 0
        '
        'lblInfoClient
        '
        Me.lblInfoClient.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblInfoClient.Location = New System.Drawing.Point(497, 0)
        Me.lblInfoClient.Name = "lblInfoClient"
        Me.lblInfoClient.Size = New System.Drawing.Size(134, 24)
        Me.lblInfoClient.TabIndex = 9
        Me.lblInfoClient.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtInfoTitle
        '
        Me.txtInfoTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtInfoTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfoTitle.Location = New System.Drawing.Point(70, 0)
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
        Me.Label15.Size = New System.Drawing.Size(70, 24)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Title"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.chkPublish)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(3, 17)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Padding = New System.Windows.Forms.Padding(55, 0, 0, 0)
        Me.Panel15.Size = New System.Drawing.Size(847, 25)
        Me.Panel15.TabIndex = 0
        '
        'chkPublish
        '
        Me.chkPublish.AutoSize = True
        Me.chkPublish.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkPublish.Location = New System.Drawing.Point(55, 0)
        Me.chkPublish.Name = "chkPublish"
        Me.chkPublish.Size = New System.Drawing.Size(543, 25)
        Me.chkPublish.TabIndex = 10
        Me.chkPublish.Text = "Make this ticket available in the Information Base. (Clearing this checkbox will " & _
    "remove all classification data.)"
        Me.chkPublish.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbpReading)
        Me.TabControl1.Controls.Add(Me.tbpTicket)
        Me.TabControl1.Controls.Add(Me.tbpItems)
        Me.TabControl1.Controls.Add(Me.tbpTime)
        Me.TabControl1.Controls.Add(Me.tbpInfo)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(4, 29)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(861, 531)
        Me.TabControl1.TabIndex = 1
        '
        'tbpReading
        '
        Me.tbpReading.BackColor = System.Drawing.SystemColors.Control
        Me.tbpReading.Controls.Add(Me.wbReadingView)
        Me.tbpReading.Location = New System.Drawing.Point(4, 22)
        Me.tbpReading.Name = "tbpReading"
        Me.tbpReading.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpReading.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tbpReading.Size = New System.Drawing.Size(853, 505)
        Me.tbpReading.TabIndex = 0
        Me.tbpReading.Text = "Reading View"
        '
        'wbReadingView
        '
        Me.wbReadingView.AllowNavigation = False
        Me.wbReadingView.AllowWebBrowserDrop = False
        Me.wbReadingView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbReadingView.Location = New System.Drawing.Point(3, 3)
        Me.wbReadingView.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbReadingView.Name = "wbReadingView"
        Me.wbReadingView.Size = New System.Drawing.Size(847, 475)
        Me.wbReadingView.TabIndex = 0
        Me.wbReadingView.WebBrowserShortcutsEnabled = False
        '
        'tbpTicket
        '
        Me.tbpTicket.BackColor = System.Drawing.SystemColors.Control
        Me.tbpTicket.Controls.Add(Me.gbxExtraData)
        Me.tbpTicket.Controls.Add(Me.Panel1)
        Me.tbpTicket.Location = New System.Drawing.Point(4, 22)
        Me.tbpTicket.Name = "tbpTicket"
        Me.tbpTicket.Size = New System.Drawing.Size(853, 499)
        Me.tbpTicket.TabIndex = 1
        Me.tbpTicket.Text = "Ticket Data"
        '
        'gbxExtraData
        '
        Me.gbxExtraData.BackColor = System.Drawing.SystemColors.Control
        Me.gbxExtraData.Controls.Add(Me.pnlExtraData)
        Me.gbxExtraData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxExtraData.Location = New System.Drawing.Point(0, 360)
        Me.gbxExtraData.Name = "gbxExtraData"
        Me.gbxExtraData.Size = New System.Drawing.Size(853, 145)
        Me.gbxExtraData.TabIndex = 3
        Me.gbxExtraData.TabStop = False
        Me.gbxExtraData.Text = "Additional Information"
        '
        'pnlExtraData
        '
        Me.pnlExtraData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExtraData.Location = New System.Drawing.Point(3, 17)
        Me.pnlExtraData.Name = "pnlExtraData"
        Me.pnlExtraData.Size = New System.Drawing.Size(847, 125)
        Me.pnlExtraData.TabIndex = 2
        '
        'tbpItems
        '
        Me.tbpItems.BackColor = System.Drawing.SystemColors.Control
        Me.tbpItems.Controls.Add(Me.gbxTicketITem)
        Me.tbpItems.Controls.Add(Me.Splitter2)
        Me.tbpItems.Controls.Add(Me.lstTicketData)
        Me.tbpItems.Location = New System.Drawing.Point(4, 22)
        Me.tbpItems.Name = "tbpItems"
        Me.tbpItems.Size = New System.Drawing.Size(853, 505)
        Me.tbpItems.TabIndex = 2
        Me.tbpItems.Text = "Ticket Items"
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(0, 297)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(853, 8)
        Me.Splitter2.TabIndex = 4
        Me.Splitter2.TabStop = False
        '
        'tbpTime
        '
        Me.tbpTime.BackColor = System.Drawing.SystemColors.Control
        Me.tbpTime.Controls.Add(Me.lstTimeSheet)
        Me.tbpTime.Controls.Add(Me.Panel14)
        Me.tbpTime.Location = New System.Drawing.Point(4, 22)
        Me.tbpTime.Name = "tbpTime"
        Me.tbpTime.Size = New System.Drawing.Size(853, 505)
        Me.tbpTime.TabIndex = 3
        Me.tbpTime.Text = "Work Time"
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.SystemColors.Control
        Me.Panel14.Controls.Add(Me.Panel22)
        Me.Panel14.Controls.Add(Me.Panel26)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(853, 168)
        Me.Panel14.TabIndex = 8
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.txtTimeDesc)
        Me.Panel22.Controls.Add(Me.Panel24)
        Me.Panel22.Controls.Add(Me.Panel23)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel22.Location = New System.Drawing.Point(0, 0)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Panel22.Size = New System.Drawing.Size(682, 168)
        Me.Panel22.TabIndex = 2
        '
        'txtTimeDesc
        '
        Me.txtTimeDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTimeDesc.Location = New System.Drawing.Point(0, 49)
        Me.txtTimeDesc.Multiline = True
        Me.txtTimeDesc.Name = "txtTimeDesc"
        Me.txtTimeDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTimeDesc.Size = New System.Drawing.Size(682, 119)
        Me.txtTimeDesc.TabIndex = 2
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.txtTimeMins)
        Me.Panel24.Controls.Add(Me.lnlMin)
        Me.Panel24.Controls.Add(Me.txtTimeHours)
        Me.Panel24.Controls.Add(Me.lblhour)
        Me.Panel24.Controls.Add(Me.cbxTimeStatus)
        Me.Panel24.Controls.Add(Me.Label16)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 27)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(682, 22)
        Me.Panel24.TabIndex = 1
        '
        'txtTimeMins
        '
        Me.txtTimeMins.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtTimeMins.Location = New System.Drawing.Point(351, 0)
        Me.txtTimeMins.MaxLength = 2
        Me.txtTimeMins.Name = "txtTimeMins"
        Me.txtTimeMins.Size = New System.Drawing.Size(35, 21)
        Me.txtTimeMins.TabIndex = 2
        '
        'lnlMin
        '
        Me.lnlMin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lnlMin.Dock = System.Windows.Forms.DockStyle.Left
        Me.lnlMin.Location = New System.Drawing.Point(319, 0)
        Me.lnlMin.Name = "lnlMin"
        Me.lnlMin.Size = New System.Drawing.Size(32, 22)
        Me.lnlMin.TabIndex = 22
        Me.lnlMin.Text = "Min:"
        Me.lnlMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTimeHours
        '
        Me.txtTimeHours.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtTimeHours.Location = New System.Drawing.Point(280, 0)
        Me.txtTimeHours.MaxLength = 4
        Me.txtTimeHours.Name = "txtTimeHours"
        Me.txtTimeHours.Size = New System.Drawing.Size(39, 21)
        Me.txtTimeHours.TabIndex = 1
        '
        'lblhour
        '
        Me.lblhour.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblhour.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblhour.Location = New System.Drawing.Point(231, 0)
        Me.lblhour.Name = "lblhour"
        Me.lblhour.Size = New System.Drawing.Size(49, 22)
        Me.lblhour.TabIndex = 24
        Me.lblhour.Text = "Hours:"
        Me.lblhour.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxTimeStatus
        '
        Me.cbxTimeStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbxTimeStatus.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxTimeStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTimeStatus.Location = New System.Drawing.Point(60, 0)
        Me.cbxTimeStatus.Name = "cbxTimeStatus"
        Me.cbxTimeStatus.Size = New System.Drawing.Size(171, 21)
        Me.cbxTimeStatus.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 22)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "Status:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txtTimeDate)
        Me.Panel23.Controls.Add(Me.Label19)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(0, 5)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(682, 22)
        Me.Panel23.TabIndex = 0
        '
        'txtTimeDate
        '
        Me.txtTimeDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTimeDate.CustomFormat = "ddd, MMMM dd, yyyy  h:mm tt"
        Me.txtTimeDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtTimeDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtTimeDate.Location = New System.Drawing.Point(60, 0)
        Me.txtTimeDate.Name = "txtTimeDate"
        Me.txtTimeDate.Size = New System.Drawing.Size(206, 21)
        Me.txtTimeDate.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(60, 22)
        Me.Label19.TabIndex = 13
        Me.Label19.Text = "Date:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.TimeChart)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel26.Location = New System.Drawing.Point(682, 0)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel26.Size = New System.Drawing.Size(171, 168)
        Me.Panel26.TabIndex = 3
        '
        'TimeChart
        '
        Me.TimeChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TimeChart.Header = ""
        Me.TimeChart.HeaderVisible = False
        Me.TimeChart.Location = New System.Drawing.Point(5, 5)
        Me.TimeChart.Name = "TimeChart"
        Me.TimeChart.Size = New System.Drawing.Size(161, 158)
        Me.TimeChart.TabIndex = 0
        '
        'tbpInfo
        '
        Me.tbpInfo.BackColor = System.Drawing.SystemColors.Control
        Me.tbpInfo.Controls.Add(Me.pnlInfoBase)
        Me.tbpInfo.Location = New System.Drawing.Point(4, 22)
        Me.tbpInfo.Name = "tbpInfo"
        Me.tbpInfo.Size = New System.Drawing.Size(853, 505)
        Me.tbpInfo.TabIndex = 4
        Me.tbpInfo.Text = "Information Base"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbRefresh, Me.tsbSave, Me.tsbTimer, Me.tsbChat, Me.tsbRespond, Me.tsbPrint, Me.tsbComment, Me.tsbNew, Me.tsbTake, Me.tsbStall, Me.tsbFinish, Me.tsbClose})
        Me.ToolStrip1.Location = New System.Drawing.Point(4, 4)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(861, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbRefresh
        '
        Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Size = New System.Drawing.Size(50, 22)
        Me.tsbRefresh.Text = "Refresh"
        Me.tsbRefresh.ToolTipText = "Refresh the current ticket data."
        '
        'tsbSave
        '
        Me.tsbSave.Image = My.Resources.Resources.Save
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(51, 22)
        Me.tsbSave.Text = "Save"
        Me.tsbSave.ToolTipText = "Save any changes to the information below."
        '
        'tsbTimer
        '
        Me.tsbTimer.Image = My.Resources.Resources.time
        Me.tsbTimer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTimer.Name = "tsbTimer"
        Me.tsbTimer.Size = New System.Drawing.Size(85, 22)
        Me.tsbTimer.Text = "Start Timer"
        Me.tsbTimer.ToolTipText = "Start an Active Timeslip"
        '
        'tsbChat
        '
        Me.tsbChat.Image = My.Resources.Resources.notification_info
        Me.tsbChat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbChat.Name = "tsbChat"
        Me.tsbChat.Size = New System.Drawing.Size(52, 22)
        Me.tsbChat.Text = "Chat"
        '
        'tsbRespond
        '
        Me.tsbRespond.Image = My.Resources.Resources.SendMessage
        Me.tsbRespond.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRespond.Name = "tsbRespond"
        Me.tsbRespond.Size = New System.Drawing.Size(73, 22)
        Me.tsbRespond.Text = "Respond"
        Me.tsbRespond.ToolTipText = "Create reply to the last message received on this ticket."
        '
        'tsbPrint
        '
        Me.tsbPrint.Image = My.Resources.Resources.fileprint
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(52, 22)
        Me.tsbPrint.Text = "Print"
        Me.tsbPrint.ToolTipText = "Print this ticket."
        '
        'tsbComment
        '
        Me.tsbComment.Image = My.Resources.Resources.Script_Edit
        Me.tsbComment.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbComment.Name = "tsbComment"
        Me.tsbComment.Size = New System.Drawing.Size(81, 22)
        Me.tsbComment.Text = "Comment"
        Me.tsbComment.ToolTipText = "Make a comment on this ticket, will not be mailed to the user."
        '
        'tsbNew
        '
        Me.tsbNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WorkItemToolStripMenuItem, Me.AppointmentToolStripMenuItem, Me.EquipmentTakenToolStripMenuItem, Me.EquipmentReturnedToolStripMenuItem, Me.PartsOrderRequestToolStripMenuItem, Me.QuoteRequestToolStripMenuItem, Me.CombineTicketToolStripMenuItem, Me.ToolStripMenuItem1, Me.OutlookTaskToolStripMenuItem})
        Me.tsbNew.Image = My.Resources.Resources.Tickets_All
        Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Size = New System.Drawing.Size(101, 22)
        Me.tsbNew.Text = "Other Items"
        Me.tsbNew.ToolTipText = "Create other items on this ticket."
        '
        'WorkItemToolStripMenuItem
        '
        Me.WorkItemToolStripMenuItem.Name = "WorkItemToolStripMenuItem"
        Me.WorkItemToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.WorkItemToolStripMenuItem.Text = "Work Item"
        '
        'AppointmentToolStripMenuItem
        '
        Me.AppointmentToolStripMenuItem.Name = "AppointmentToolStripMenuItem"
        Me.AppointmentToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.AppointmentToolStripMenuItem.Text = "Appointment"
        '
        'EquipmentTakenToolStripMenuItem
        '
        Me.EquipmentTakenToolStripMenuItem.Name = "EquipmentTakenToolStripMenuItem"
        Me.EquipmentTakenToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.EquipmentTakenToolStripMenuItem.Text = "Equipment Taken"
        '
        'EquipmentReturnedToolStripMenuItem
        '
        Me.EquipmentReturnedToolStripMenuItem.Name = "EquipmentReturnedToolStripMenuItem"
        Me.EquipmentReturnedToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.EquipmentReturnedToolStripMenuItem.Text = "Equipment Returned"
        '
        'PartsOrderRequestToolStripMenuItem
        '
        Me.PartsOrderRequestToolStripMenuItem.Name = "PartsOrderRequestToolStripMenuItem"
        Me.PartsOrderRequestToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.PartsOrderRequestToolStripMenuItem.Text = "Parts Order Request"
        '
        'QuoteRequestToolStripMenuItem
        '
        Me.QuoteRequestToolStripMenuItem.Name = "QuoteRequestToolStripMenuItem"
        Me.QuoteRequestToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.QuoteRequestToolStripMenuItem.Text = "Quote Request"
        '
        'CombineTicketToolStripMenuItem
        '
        Me.CombineTicketToolStripMenuItem.Name = "CombineTicketToolStripMenuItem"
        Me.CombineTicketToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.CombineTicketToolStripMenuItem.Text = "Combine Ticket"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(180, 6)
        '
        'OutlookTaskToolStripMenuItem
        '
        Me.OutlookTaskToolStripMenuItem.Name = "OutlookTaskToolStripMenuItem"
        Me.OutlookTaskToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.OutlookTaskToolStripMenuItem.Text = "Outlook Task"
        '
        'tsbStall
        '
        Me.tsbStall.Image = My.Resources.Resources.Tickets_CreateNew
        Me.tsbStall.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStall.Name = "tsbStall"
        Me.tsbStall.Size = New System.Drawing.Size(49, 22)
        Me.tsbStall.Text = "Stall"
        '
        'tsbFinish
        '
        Me.tsbFinish.Image = My.Resources.Resources.task_completed_32
        Me.tsbFinish.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFinish.Name = "tsbFinish"
        Me.tsbFinish.Size = New System.Drawing.Size(58, 22)
        Me.tsbFinish.Text = "Finish"
        Me.tsbFinish.ToolTipText = "Finish the ticket, creates a final message to send to the client."
        '
        'tsbClose
        '
        Me.tsbClose.Image = My.Resources.Resources.bullet_red
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(56, 22)
        Me.tsbClose.Text = "Close"
        Me.tsbClose.ToolTipText = "Close this ticket screen."
        '
        'frmNTicket
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(869, 564)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmNTicket"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Text = "Ticket #"
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.Panel27.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnpGuid.ResumeLayout(False)
        Me.pnlExternal.ResumeLayout(False)
        Me.Panel33.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel28.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.pnlAptTime.ResumeLayout(False)
        Me.gbxTicketITem.ResumeLayout(False)
        Me.pnlInfoBase.ResumeLayout(False)
        Me.pnlInfoData.ResumeLayout(False)
        Me.pnlInfoData.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tbpReading.ResumeLayout(False)
        Me.tbpTicket.ResumeLayout(False)
        Me.gbxExtraData.ResumeLayout(False)
        Me.tbpItems.ResumeLayout(False)
        Me.tbpTime.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.tbpInfo.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
