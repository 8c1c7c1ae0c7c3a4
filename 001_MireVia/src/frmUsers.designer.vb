Partial Class frmUsers
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUsers))
        Me.pnl_Top = New System.Windows.Forms.Panel
        Me.gbxTickets = New System.Windows.Forms.GroupBox
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.Panel38 = New System.Windows.Forms.Panel
        Me.chkTicketRouter = New System.Windows.Forms.CheckBox
        Me.chkManager = New System.Windows.Forms.CheckBox
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.txtOpenTickets = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.txtNewTickets = New System.Windows.Forms.TextBox
        Me.lblNewTickets = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.cbxTicketLevel = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel40 = New System.Windows.Forms.Panel
        Me.chkAllowStatusEdit = New System.Windows.Forms.CheckBox
        Me.chkAllowNavEdit = New System.Windows.Forms.CheckBox
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.cbxRegion = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.cbxMapiProfile = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.lblEmail = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.txtConfirm = New System.Windows.Forms.TextBox
        Me.lblConfirm = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.chkLoginReport = New System.Windows.Forms.CheckBox
        Me.chkLogoutReport = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnViewPermissions = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.chkWebAccess = New System.Windows.Forms.CheckBox
        Me.pnlPermissions = New System.Windows.Forms.Panel
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.GroupBoxUserPermissions = New System.Windows.Forms.GroupBox
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost
        Me.UserClassPermissionsTabControl1 = New MireVia.UserClassPermissionsTabControl
        Me.Label16 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lstUserGroups = New System.Windows.Forms.ListBox
        Me.cmUserGroups = New System.Windows.Forms.ContextMenu
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.ElementHostButtons = New System.Windows.Forms.Integration.ElementHost
        Me.UserPermissionsButtons1 = New MireVia.UserPermissionsButtons
        Me.Label15 = New System.Windows.Forms.Label
        Me.pnlFlags = New System.Windows.Forms.Panel
        Me.pnlFlags_Left = New System.Windows.Forms.Panel
        Me.pnlFlag_AuditLevel = New System.Windows.Forms.Panel
        Me.cbxAuditLevel = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.pnlFlag_CmdLevel = New System.Windows.Forms.Panel
        Me.cbxCommandLevel = New System.Windows.Forms.ComboBox
        Me.lblCommandLevel = New System.Windows.Forms.Label
        Me.pnlFlags_Right = New System.Windows.Forms.Panel
        Me.Panel32 = New System.Windows.Forms.Panel
        Me.chkLocalNet = New System.Windows.Forms.CheckBox
        Me.chkSSL = New System.Windows.Forms.CheckBox
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.chkTicketSecurity = New System.Windows.Forms.CheckBox
        Me.pnlClients = New System.Windows.Forms.Panel
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.lbxGroups = New System.Windows.Forms.ListBox
        Me.lblClients = New System.Windows.Forms.Label
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnDel = New System.Windows.Forms.Button
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.lbxMemberGroups = New System.Windows.Forms.ListBox
        Me.lblPrimary = New System.Windows.Forms.Label
        Me.barStatus = New System.Windows.Forms.StatusBar
        Me.boxUserInfo = New System.Windows.Forms.GroupBox
        Me.boxUserPermissions = New System.Windows.Forms.GroupBox
        Me.boxClients = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Panel34 = New System.Windows.Forms.Panel
        Me.Panel35 = New System.Windows.Forms.Panel
        Me.lbxClients = New System.Windows.Forms.ListBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Splitter6 = New System.Windows.Forms.Splitter
        Me.Panel36 = New System.Windows.Forms.Panel
        Me.btnAddClient = New System.Windows.Forms.Button
        Me.btnDelClient = New System.Windows.Forms.Button
        Me.Splitter7 = New System.Windows.Forms.Splitter
        Me.Panel37 = New System.Windows.Forms.Panel
        Me.lbxPrimaryClients = New System.Windows.Forms.ListBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Splitter5 = New System.Windows.Forms.Splitter
        Me.Label19 = New System.Windows.Forms.Label
        Me.UserImageControl = New System.Windows.Forms.TabPage
        Me.Panel39 = New System.Windows.Forms.Panel
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.pnl_Top.SuspendLayout()
        Me.gbxTickets.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.pnlPermissions.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.GroupBoxUserPermissions.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.pnlFlags.SuspendLayout()
        Me.pnlFlags_Left.SuspendLayout()
        Me.pnlFlag_AuditLevel.SuspendLayout()
        Me.pnlFlag_CmdLevel.SuspendLayout()
        Me.pnlFlags_Right.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.pnlClients.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.boxUserInfo.SuspendLayout()
        Me.boxUserPermissions.SuspendLayout()
        Me.boxClients.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Top
        '
        Me.pnl_Top.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Top.Controls.Add(Me.gbxTickets)
        Me.pnl_Top.Controls.Add(Me.Label18)
        Me.pnl_Top.Controls.Add(Me.Panel6)
        Me.pnl_Top.Controls.Add(Me.Splitter3)
        Me.pnl_Top.Controls.Add(Me.pnlButtons)
        Me.pnl_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Top.Location = New System.Drawing.Point(3, 16)
        Me.pnl_Top.Name = "pnl_Top"
        Me.pnl_Top.Padding = New System.Windows.Forms.Padding(5)
        Me.pnl_Top.Size = New System.Drawing.Size(755, 320)
        Me.pnl_Top.TabIndex = 0
        '
        'gbxTickets
        '
        Me.gbxTickets.Controls.Add(Me.Panel15)
        Me.gbxTickets.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxTickets.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxTickets.Location = New System.Drawing.Point(5, 182)
        Me.gbxTickets.Name = "gbxTickets"
        Me.gbxTickets.Size = New System.Drawing.Size(629, 120)
        Me.gbxTickets.TabIndex = 5
        Me.gbxTickets.TabStop = False
        Me.gbxTickets.Text = "Ticket Config"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.Panel38)
        Me.Panel15.Controls.Add(Me.Panel10)
        Me.Panel15.Controls.Add(Me.Panel11)
        Me.Panel15.Controls.Add(Me.Panel9)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel15.Location = New System.Drawing.Point(3, 16)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Padding = New System.Windows.Forms.Padding(5, 5, 10, 5)
        Me.Panel15.Size = New System.Drawing.Size(623, 101)
        Me.Panel15.TabIndex = 6
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.chkTicketRouter)
        Me.Panel38.Controls.Add(Me.chkManager)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel38.Location = New System.Drawing.Point(5, 73)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(608, 23)
        Me.Panel38.TabIndex = 5
        '
        'chkTicketRouter
        '
        Me.chkTicketRouter.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkTicketRouter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkTicketRouter.Location = New System.Drawing.Point(330, 0)
        Me.chkTicketRouter.Name = "chkTicketRouter"
        Me.chkTicketRouter.Size = New System.Drawing.Size(139, 23)
        Me.chkTicketRouter.TabIndex = 3
        Me.chkTicketRouter.Text = "Ticket Router"
        '
        'chkManager
        '
        Me.chkManager.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkManager.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkManager.Location = New System.Drawing.Point(469, 0)
        Me.chkManager.Name = "chkManager"
        Me.chkManager.Size = New System.Drawing.Size(139, 23)
        Me.chkManager.TabIndex = 4
        Me.chkManager.Text = "Supervisor"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txtOpenTickets)
        Me.Panel10.Controls.Add(Me.Label3)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(5, 51)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(608, 22)
        Me.Panel10.TabIndex = 2
        '
        'txtOpenTickets
        '
        Me.txtOpenTickets.BackColor = System.Drawing.SystemColors.Window
        Me.txtOpenTickets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOpenTickets.Location = New System.Drawing.Point(94, 0)
        Me.txtOpenTickets.Name = "txtOpenTickets"
        Me.txtOpenTickets.Size = New System.Drawing.Size(514, 20)
        Me.txtOpenTickets.TabIndex = 1
        Me.txtOpenTickets.Text = "0"
        Me.txtOpenTickets.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 22)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Open Tickets"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txtNewTickets)
        Me.Panel11.Controls.Add(Me.lblNewTickets)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(5, 28)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(608, 23)
        Me.Panel11.TabIndex = 1
        '
        'txtNewTickets
        '
        Me.txtNewTickets.BackColor = System.Drawing.SystemColors.Window
        Me.txtNewTickets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNewTickets.Location = New System.Drawing.Point(94, 0)
        Me.txtNewTickets.Name = "txtNewTickets"
        Me.txtNewTickets.Size = New System.Drawing.Size(514, 20)
        Me.txtNewTickets.TabIndex = 1
        Me.txtNewTickets.Text = "0"
        Me.txtNewTickets.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNewTickets
        '
        Me.lblNewTickets.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblNewTickets.Location = New System.Drawing.Point(0, 0)
        Me.lblNewTickets.Name = "lblNewTickets"
        Me.lblNewTickets.Size = New System.Drawing.Size(94, 23)
        Me.lblNewTickets.TabIndex = 0
        Me.lblNewTickets.Text = "New Tickets"
        Me.lblNewTickets.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.cbxTicketLevel)
        Me.Panel9.Controls.Add(Me.Label2)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(5, 5)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(608, 23)
        Me.Panel9.TabIndex = 0
        '
        'cbxTicketLevel
        '
        Me.cbxTicketLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxTicketLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTicketLevel.Items.AddRange(New Object() {"Client", "Start", "Second", "Third", "Fourth", "Highest"})
        Me.cbxTicketLevel.Location = New System.Drawing.Point(95, 0)
        Me.cbxTicketLevel.Name = "cbxTicketLevel"
        Me.cbxTicketLevel.Size = New System.Drawing.Size(513, 21)
        Me.cbxTicketLevel.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 23)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Ticket Level"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label18.Location = New System.Drawing.Point(5, 167)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(629, 15)
        Me.Label18.TabIndex = 6
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Panel40)
        Me.Panel6.Controls.Add(Me.Panel14)
        Me.Panel6.Controls.Add(Me.Panel8)
        Me.Panel6.Controls.Add(Me.Panel5)
        Me.Panel6.Controls.Add(Me.Panel4)
        Me.Panel6.Controls.Add(Me.Panel3)
        Me.Panel6.Controls.Add(Me.Panel2)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(5, 5)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.Panel6.Size = New System.Drawing.Size(629, 162)
        Me.Panel6.TabIndex = 4
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.chkAllowStatusEdit)
        Me.Panel40.Controls.Add(Me.chkAllowNavEdit)
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel40.Location = New System.Drawing.Point(3, 134)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(616, 23)
        Me.Panel40.TabIndex = 6
        '
        'chkAllowStatusEdit
        '
        Me.chkAllowStatusEdit.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkAllowStatusEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAllowStatusEdit.Location = New System.Drawing.Point(263, 0)
        Me.chkAllowStatusEdit.Name = "chkAllowStatusEdit"
        Me.chkAllowStatusEdit.Size = New System.Drawing.Size(152, 23)
        Me.chkAllowStatusEdit.TabIndex = 4
        Me.chkAllowStatusEdit.Text = "Allow Status Customization"
        '
        'chkAllowNavEdit
        '
        Me.chkAllowNavEdit.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkAllowNavEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAllowNavEdit.Location = New System.Drawing.Point(415, 0)
        Me.chkAllowNavEdit.Name = "chkAllowNavEdit"
        Me.chkAllowNavEdit.Size = New System.Drawing.Size(201, 23)
        Me.chkAllowNavEdit.TabIndex = 3
        Me.chkAllowNavEdit.Text = "Allow Navigation Menu Customization"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.cbxRegion)
        Me.Panel14.Controls.Add(Me.Label6)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(3, 113)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(616, 21)
        Me.Panel14.TabIndex = 5
        Me.Panel14.Visible = False
        '
        'cbxRegion
        '
        Me.cbxRegion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxRegion.Location = New System.Drawing.Point(100, 0)
        Me.cbxRegion.Name = "cbxRegion"
        Me.cbxRegion.Size = New System.Drawing.Size(516, 21)
        Me.cbxRegion.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 21)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Region"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.cbxMapiProfile)
        Me.Panel8.Controls.Add(Me.Label1)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(3, 92)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(616, 21)
        Me.Panel8.TabIndex = 4
        '
        'cbxMapiProfile
        '
        Me.cbxMapiProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxMapiProfile.Location = New System.Drawing.Point(100, 0)
        Me.cbxMapiProfile.Name = "cbxMapiProfile"
        Me.cbxMapiProfile.Size = New System.Drawing.Size(516, 21)
        Me.cbxMapiProfile.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Mapi Profile"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtEmail)
        Me.Panel5.Controls.Add(Me.lblEmail)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 70)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(616, 22)
        Me.Panel5.TabIndex = 3
        '
        'txtEmail
        '
        Me.txtEmail.BackColor = System.Drawing.Color.MistyRose
        Me.txtEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEmail.Location = New System.Drawing.Point(100, 0)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(516, 20)
        Me.txtEmail.TabIndex = 1
        '
        'lblEmail
        '
        Me.lblEmail.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblEmail.Location = New System.Drawing.Point(0, 0)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(100, 22)
        Me.lblEmail.TabIndex = 0
        Me.lblEmail.Text = "Email Address"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtConfirm)
        Me.Panel4.Controls.Add(Me.lblConfirm)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 47)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(616, 23)
        Me.Panel4.TabIndex = 2
        '
        'txtConfirm
        '
        Me.txtConfirm.BackColor = System.Drawing.Color.MistyRose
        Me.txtConfirm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtConfirm.Location = New System.Drawing.Point(100, 0)
        Me.txtConfirm.Name = "txtConfirm"
        Me.txtConfirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConfirm.Size = New System.Drawing.Size(516, 20)
        Me.txtConfirm.TabIndex = 1
        '
        'lblConfirm
        '
        Me.lblConfirm.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblConfirm.Location = New System.Drawing.Point(0, 0)
        Me.lblConfirm.Name = "lblConfirm"
        Me.lblConfirm.Size = New System.Drawing.Size(100, 23)
        Me.lblConfirm.TabIndex = 0
        Me.lblConfirm.Text = "Confirm Password"
        Me.lblConfirm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtPassword)
        Me.Panel3.Controls.Add(Me.lblPassword)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 25)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(616, 22)
        Me.Panel3.TabIndex = 1
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.Color.MistyRose
        Me.txtPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPassword.Location = New System.Drawing.Point(100, 0)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(516, 20)
        Me.txtPassword.TabIndex = 1
        '
        'lblPassword
        '
        Me.lblPassword.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPassword.Location = New System.Drawing.Point(0, 0)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(100, 22)
        Me.lblPassword.TabIndex = 0
        Me.lblPassword.Text = "Enter Password"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtUserName)
        Me.Panel2.Controls.Add(Me.lblUserName)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(616, 22)
        Me.Panel2.TabIndex = 0
        '
        'txtUserName
        '
        Me.txtUserName.BackColor = System.Drawing.Color.MistyRose
        Me.txtUserName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUserName.Location = New System.Drawing.Point(100, 0)
        Me.txtUserName.MaxLength = 15
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(516, 20)
        Me.txtUserName.TabIndex = 0
        '
        'lblUserName
        '
        Me.lblUserName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblUserName.Location = New System.Drawing.Point(0, 0)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(100, 22)
        Me.lblUserName.TabIndex = 0
        Me.lblUserName.Text = "Enter UserName"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter3.Location = New System.Drawing.Point(634, 5)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(6, 310)
        Me.Splitter3.TabIndex = 0
        Me.Splitter3.TabStop = False
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.chkLoginReport)
        Me.pnlButtons.Controls.Add(Me.chkLogoutReport)
        Me.pnlButtons.Controls.Add(Me.Label4)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlButtons.Location = New System.Drawing.Point(640, 5)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlButtons.Size = New System.Drawing.Size(110, 310)
        Me.pnlButtons.TabIndex = 0
        '
        'chkLoginReport
        '
        Me.chkLoginReport.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkLoginReport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLoginReport.Location = New System.Drawing.Point(5, 78)
        Me.chkLoginReport.Name = "chkLoginReport"
        Me.chkLoginReport.Size = New System.Drawing.Size(100, 21)
        Me.chkLoginReport.TabIndex = 3
        Me.chkLoginReport.Text = "Login Report"
        '
        'chkLogoutReport
        '
        Me.chkLogoutReport.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkLogoutReport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLogoutReport.Location = New System.Drawing.Point(5, 57)
        Me.chkLogoutReport.Name = "chkLogoutReport"
        Me.chkLogoutReport.Size = New System.Drawing.Size(100, 21)
        Me.chkLogoutReport.TabIndex = 4
        Me.chkLogoutReport.Text = "Logout Report"
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 52)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Technician Reminders"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btnViewPermissions
        '
        Me.btnViewPermissions.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnViewPermissions.Location = New System.Drawing.Point(469, 0)
        Me.btnViewPermissions.Name = "btnViewPermissions"
        Me.btnViewPermissions.Size = New System.Drawing.Size(100, 25)
        Me.btnViewPermissions.TabIndex = 9
        Me.btnViewPermissions.Text = "View Permissions"
        Me.btnViewPermissions.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.Location = New System.Drawing.Point(707, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 25)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(623, 0)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(74, 25)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "Ok"
        '
        'chkWebAccess
        '
        Me.chkWebAccess.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkWebAccess.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkWebAccess.Location = New System.Drawing.Point(10, 2)
        Me.chkWebAccess.Name = "chkWebAccess"
        Me.chkWebAccess.Size = New System.Drawing.Size(151, 21)
        Me.chkWebAccess.TabIndex = 0
        Me.chkWebAccess.Text = " Allow Web Access"
        '
        'pnlPermissions
        '
        Me.pnlPermissions.AutoScroll = True
        Me.pnlPermissions.Controls.Add(Me.Panel17)
        Me.pnlPermissions.Controls.Add(Me.pnlFlags)
        Me.pnlPermissions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPermissions.Location = New System.Drawing.Point(3, 16)
        Me.pnlPermissions.Name = "pnlPermissions"
        Me.pnlPermissions.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlPermissions.Size = New System.Drawing.Size(755, 320)
        Me.pnlPermissions.TabIndex = 0
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.Panel18)
        Me.Panel17.Controls.Add(Me.Label15)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel17.Location = New System.Drawing.Point(5, 5)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(745, 261)
        Me.Panel17.TabIndex = 3
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.Panel12)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel18.Location = New System.Drawing.Point(0, 0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(745, 257)
        Me.Panel18.TabIndex = 1
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.GroupBoxUserPermissions)
        Me.Panel12.Controls.Add(Me.Label16)
        Me.Panel12.Controls.Add(Me.GroupBox2)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel12.Location = New System.Drawing.Point(0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(745, 257)
        Me.Panel12.TabIndex = 8
        '
        'GroupBoxUserPermissions
        '
        Me.GroupBoxUserPermissions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxUserPermissions.Controls.Add(Me.ElementHost1)
        Me.GroupBoxUserPermissions.Location = New System.Drawing.Point(155, 0)
        Me.GroupBoxUserPermissions.Name = "GroupBoxUserPermissions"
        Me.GroupBoxUserPermissions.Size = New System.Drawing.Size(590, 257)
        Me.GroupBoxUserPermissions.TabIndex = 14
        Me.GroupBoxUserPermissions.TabStop = False
        Me.GroupBoxUserPermissions.Text = "Effective Permissions"
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHost1.Location = New System.Drawing.Point(3, 16)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(584, 238)
        Me.ElementHost1.TabIndex = 15
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.UserClassPermissionsTabControl1
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(149, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(12, 257)
        Me.Label16.TabIndex = 8
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lstUserGroups)
        Me.GroupBox2.Controls.Add(Me.Panel19)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(149, 257)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "User Classes"
        '
        'lstUserGroups
        '
        Me.lstUserGroups.ContextMenu = Me.cmUserGroups
        Me.lstUserGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUserGroups.Location = New System.Drawing.Point(3, 16)
        Me.lstUserGroups.Name = "lstUserGroups"
        Me.lstUserGroups.Size = New System.Drawing.Size(143, 213)
        Me.lstUserGroups.TabIndex = 0
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.ElementHostButtons)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel19.Location = New System.Drawing.Point(3, 229)
        Me.Panel19.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(143, 25)
        Me.Panel19.TabIndex = 1
        '
        'ElementHostButtons
        '
        Me.ElementHostButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHostButtons.Location = New System.Drawing.Point(0, 0)
        Me.ElementHostButtons.Name = "ElementHostButtons"
        Me.ElementHostButtons.Size = New System.Drawing.Size(143, 25)
        Me.ElementHostButtons.TabIndex = 0
        Me.ElementHostButtons.Text = "ElementHost2"
        Me.ElementHostButtons.Child = Me.UserPermissionsButtons1
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label15.Location = New System.Drawing.Point(0, 257)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(745, 4)
        Me.Label15.TabIndex = 6
        '
        'pnlFlags
        '
        Me.pnlFlags.Controls.Add(Me.pnlFlags_Left)
        Me.pnlFlags.Controls.Add(Me.pnlFlags_Right)
        Me.pnlFlags.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFlags.Location = New System.Drawing.Point(5, 266)
        Me.pnlFlags.Name = "pnlFlags"
        Me.pnlFlags.Size = New System.Drawing.Size(745, 49)
        Me.pnlFlags.TabIndex = 0
        '
        'pnlFlags_Left
        '
        Me.pnlFlags_Left.Controls.Add(Me.pnlFlag_AuditLevel)
        Me.pnlFlags_Left.Controls.Add(Me.pnlFlag_CmdLevel)
        Me.pnlFlags_Left.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFlags_Left.Location = New System.Drawing.Point(0, 0)
        Me.pnlFlags_Left.Name = "pnlFlags_Left"
        Me.pnlFlags_Left.Size = New System.Drawing.Size(444, 49)
        Me.pnlFlags_Left.TabIndex = 6
        '
        'pnlFlag_AuditLevel
        '
        Me.pnlFlag_AuditLevel.Controls.Add(Me.cbxAuditLevel)
        Me.pnlFlag_AuditLevel.Controls.Add(Me.Label5)
        Me.pnlFlag_AuditLevel.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFlag_AuditLevel.Location = New System.Drawing.Point(0, 25)
        Me.pnlFlag_AuditLevel.Name = "pnlFlag_AuditLevel"
        Me.pnlFlag_AuditLevel.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlFlag_AuditLevel.Size = New System.Drawing.Size(444, 24)
        Me.pnlFlag_AuditLevel.TabIndex = 5
        '
        'cbxAuditLevel
        '
        Me.cbxAuditLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAuditLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAuditLevel.Items.AddRange(New Object() {"None", "Critical", "Significant", "Informational", "Normal", "Everything"})
        Me.cbxAuditLevel.Location = New System.Drawing.Point(118, 2)
        Me.cbxAuditLevel.Name = "cbxAuditLevel"
        Me.cbxAuditLevel.Size = New System.Drawing.Size(324, 21)
        Me.cbxAuditLevel.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(2, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(116, 20)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Auditing Level"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFlag_CmdLevel
        '
        Me.pnlFlag_CmdLevel.Controls.Add(Me.cbxCommandLevel)
        Me.pnlFlag_CmdLevel.Controls.Add(Me.lblCommandLevel)
        Me.pnlFlag_CmdLevel.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFlag_CmdLevel.Location = New System.Drawing.Point(0, 0)
        Me.pnlFlag_CmdLevel.Name = "pnlFlag_CmdLevel"
        Me.pnlFlag_CmdLevel.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlFlag_CmdLevel.Size = New System.Drawing.Size(444, 25)
        Me.pnlFlag_CmdLevel.TabIndex = 4
        '
        'cbxCommandLevel
        '
        Me.cbxCommandLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxCommandLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCommandLevel.Location = New System.Drawing.Point(118, 2)
        Me.cbxCommandLevel.Name = "cbxCommandLevel"
        Me.cbxCommandLevel.Size = New System.Drawing.Size(324, 21)
        Me.cbxCommandLevel.TabIndex = 1
        '
        'lblCommandLevel
        '
        Me.lblCommandLevel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCommandLevel.Location = New System.Drawing.Point(2, 2)
        Me.lblCommandLevel.Name = "lblCommandLevel"
        Me.lblCommandLevel.Size = New System.Drawing.Size(116, 21)
        Me.lblCommandLevel.TabIndex = 0
        Me.lblCommandLevel.Text = "Command Level Limit"
        Me.lblCommandLevel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFlags_Right
        '
        Me.pnlFlags_Right.Controls.Add(Me.Panel32)
        Me.pnlFlags_Right.Controls.Add(Me.Panel13)
        Me.pnlFlags_Right.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlFlags_Right.Location = New System.Drawing.Point(444, 0)
        Me.pnlFlags_Right.Name = "pnlFlags_Right"
        Me.pnlFlags_Right.Size = New System.Drawing.Size(301, 49)
        Me.pnlFlags_Right.TabIndex = 7
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.chkLocalNet)
        Me.Panel32.Controls.Add(Me.chkSSL)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(0, 25)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Padding = New System.Windows.Forms.Padding(10, 2, 2, 2)
        Me.Panel32.Size = New System.Drawing.Size(301, 25)
        Me.Panel32.TabIndex = 4
        '
        'chkLocalNet
        '
        Me.chkLocalNet.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkLocalNet.Location = New System.Drawing.Point(161, 2)
        Me.chkLocalNet.Name = "chkLocalNet"
        Me.chkLocalNet.Size = New System.Drawing.Size(128, 21)
        Me.chkLocalNet.TabIndex = 3
        Me.chkLocalNet.Text = "Local Network"
        Me.chkLocalNet.UseVisualStyleBackColor = True
        Me.chkLocalNet.Visible = False
        '
        'chkSSL
        '
        Me.chkSSL.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkSSL.Location = New System.Drawing.Point(10, 2)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Size = New System.Drawing.Size(151, 21)
        Me.chkSSL.TabIndex = 2
        Me.chkSSL.Text = "Allow HTTP Tunnel"
        Me.chkSSL.UseVisualStyleBackColor = True
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.chkTicketSecurity)
        Me.Panel13.Controls.Add(Me.chkWebAccess)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Padding = New System.Windows.Forms.Padding(10, 2, 2, 2)
        Me.Panel13.Size = New System.Drawing.Size(301, 25)
        Me.Panel13.TabIndex = 3
        '
        'chkTicketSecurity
        '
        Me.chkTicketSecurity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkTicketSecurity.Location = New System.Drawing.Point(161, 2)
        Me.chkTicketSecurity.Name = "chkTicketSecurity"
        Me.chkTicketSecurity.Size = New System.Drawing.Size(138, 21)
        Me.chkTicketSecurity.TabIndex = 1
        Me.chkTicketSecurity.Text = "Ticket Based Security"
        Me.chkTicketSecurity.UseVisualStyleBackColor = True
        '
        'pnlClients
        '
        Me.pnlClients.Controls.Add(Me.Panel16)
        Me.pnlClients.Controls.Add(Me.Splitter2)
        Me.pnlClients.Controls.Add(Me.Panel1)
        Me.pnlClients.Controls.Add(Me.Splitter1)
        Me.pnlClients.Controls.Add(Me.Panel7)
        Me.pnlClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlClients.Location = New System.Drawing.Point(3, 16)
        Me.pnlClients.Name = "pnlClients"
        Me.pnlClients.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlClients.Size = New System.Drawing.Size(755, 152)
        Me.pnlClients.TabIndex = 0
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.lbxGroups)
        Me.Panel16.Controls.Add(Me.lblClients)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel16.Location = New System.Drawing.Point(280, 5)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(470, 142)
        Me.Panel16.TabIndex = 8
        '
        'lbxGroups
        '
        Me.lbxGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbxGroups.IntegralHeight = False
        Me.lbxGroups.Location = New System.Drawing.Point(0, 17)
        Me.lbxGroups.Name = "lbxGroups"
        Me.lbxGroups.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbxGroups.Size = New System.Drawing.Size(470, 125)
        Me.lbxGroups.TabIndex = 1
        '
        'lblClients
        '
        Me.lblClients.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblClients.Location = New System.Drawing.Point(0, 0)
        Me.lblClients.Name = "lblClients"
        Me.lblClients.Size = New System.Drawing.Size(470, 17)
        Me.lblClients.TabIndex = 0
        Me.lblClients.Text = "Available Groups"
        '
        'Splitter2
        '
        Me.Splitter2.Location = New System.Drawing.Point(277, 5)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(3, 142)
        Me.Splitter2.TabIndex = 4
        Me.Splitter2.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnDel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(240, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(37, 142)
        Me.Panel1.TabIndex = 1
        '
        'btnAdd
        '
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAdd.Location = New System.Drawing.Point(8, 33)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(21, 21)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "<"
        '
        'btnDel
        '
        Me.btnDel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDel.Location = New System.Drawing.Point(8, 66)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(21, 21)
        Me.btnDel.TabIndex = 1
        Me.btnDel.Text = ">"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(237, 5)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 142)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.lbxMemberGroups)
        Me.Panel7.Controls.Add(Me.lblPrimary)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel7.Location = New System.Drawing.Point(5, 5)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(232, 142)
        Me.Panel7.TabIndex = 0
        '
        'lbxMemberGroups
        '
        Me.lbxMemberGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbxMemberGroups.IntegralHeight = False
        Me.lbxMemberGroups.Location = New System.Drawing.Point(0, 17)
        Me.lbxMemberGroups.Name = "lbxMemberGroups"
        Me.lbxMemberGroups.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbxMemberGroups.Size = New System.Drawing.Size(232, 125)
        Me.lbxMemberGroups.TabIndex = 1
        '
        'lblPrimary
        '
        Me.lblPrimary.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPrimary.Location = New System.Drawing.Point(0, 0)
        Me.lblPrimary.Name = "lblPrimary"
        Me.lblPrimary.Size = New System.Drawing.Size(232, 17)
        Me.lblPrimary.TabIndex = 0
        Me.lblPrimary.Text = "Member Of"
        '
        'barStatus
        '
        Me.barStatus.Location = New System.Drawing.Point(4, 409)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.Size = New System.Drawing.Size(779, 22)
        Me.barStatus.SizingGrip = False
        Me.barStatus.TabIndex = 3
        '
        'boxUserInfo
        '
        Me.boxUserInfo.Controls.Add(Me.pnl_Top)
        Me.boxUserInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxUserInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxUserInfo.Location = New System.Drawing.Point(5, 10)
        Me.boxUserInfo.Name = "boxUserInfo"
        Me.boxUserInfo.Size = New System.Drawing.Size(761, 339)
        Me.boxUserInfo.TabIndex = 0
        Me.boxUserInfo.TabStop = False
        Me.boxUserInfo.Text = "User Information"
        '
        'boxUserPermissions
        '
        Me.boxUserPermissions.Controls.Add(Me.pnlPermissions)
        Me.boxUserPermissions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxUserPermissions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxUserPermissions.Location = New System.Drawing.Point(5, 10)
        Me.boxUserPermissions.Name = "boxUserPermissions"
        Me.boxUserPermissions.Size = New System.Drawing.Size(761, 339)
        Me.boxUserPermissions.TabIndex = 2
        Me.boxUserPermissions.TabStop = False
        Me.boxUserPermissions.Text = "Permissions"
        '
        'boxClients
        '
        Me.boxClients.Controls.Add(Me.pnlClients)
        Me.boxClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxClients.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxClients.Location = New System.Drawing.Point(5, 178)
        Me.boxClients.Name = "boxClients"
        Me.boxClients.Size = New System.Drawing.Size(761, 171)
        Me.boxClients.TabIndex = 4
        Me.boxClients.TabStop = False
        Me.boxClients.Text = "Group Membership"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Panel34)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(5, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(761, 150)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Primary Clients"
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.Panel35)
        Me.Panel34.Controls.Add(Me.Splitter6)
        Me.Panel34.Controls.Add(Me.Panel36)
        Me.Panel34.Controls.Add(Me.Splitter7)
        Me.Panel34.Controls.Add(Me.Panel37)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel34.Location = New System.Drawing.Point(3, 16)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel34.Size = New System.Drawing.Size(755, 131)
        Me.Panel34.TabIndex = 0
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.lbxClients)
        Me.Panel35.Controls.Add(Me.Label14)
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel35.Location = New System.Drawing.Point(280, 5)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(470, 121)
        Me.Panel35.TabIndex = 8
        '
        'lbxClients
        '
        Me.lbxClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbxClients.IntegralHeight = False
        Me.lbxClients.Location = New System.Drawing.Point(0, 17)
        Me.lbxClients.Name = "lbxClients"
        Me.lbxClients.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbxClients.Size = New System.Drawing.Size(470, 104)
        Me.lbxClients.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(470, 17)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Available Clients"
        '
        'Splitter6
        '
        Me.Splitter6.Location = New System.Drawing.Point(277, 5)
        Me.Splitter6.Name = "Splitter6"
        Me.Splitter6.Size = New System.Drawing.Size(3, 121)
        Me.Splitter6.TabIndex = 4
        Me.Splitter6.TabStop = False
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.btnAddClient)
        Me.Panel36.Controls.Add(Me.btnDelClient)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel36.Location = New System.Drawing.Point(240, 5)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(37, 121)
        Me.Panel36.TabIndex = 1
        '
        'btnAddClient
        '
        Me.btnAddClient.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddClient.Location = New System.Drawing.Point(8, 40)
        Me.btnAddClient.Name = "btnAddClient"
        Me.btnAddClient.Size = New System.Drawing.Size(21, 21)
        Me.btnAddClient.TabIndex = 0
        Me.btnAddClient.Text = "<"
        '
        'btnDelClient
        '
        Me.btnDelClient.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelClient.Location = New System.Drawing.Point(8, 73)
        Me.btnDelClient.Name = "btnDelClient"
        Me.btnDelClient.Size = New System.Drawing.Size(21, 21)
        Me.btnDelClient.TabIndex = 1
        Me.btnDelClient.Text = ">"
        '
        'Splitter7
        '
        Me.Splitter7.Location = New System.Drawing.Point(237, 5)
        Me.Splitter7.Name = "Splitter7"
        Me.Splitter7.Size = New System.Drawing.Size(3, 121)
        Me.Splitter7.TabIndex = 1
        Me.Splitter7.TabStop = False
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.lbxPrimaryClients)
        Me.Panel37.Controls.Add(Me.Label17)
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel37.Location = New System.Drawing.Point(5, 5)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(232, 121)
        Me.Panel37.TabIndex = 0
        '
        'lbxPrimaryClients
        '
        Me.lbxPrimaryClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbxPrimaryClients.IntegralHeight = False
        Me.lbxPrimaryClients.Location = New System.Drawing.Point(0, 17)
        Me.lbxPrimaryClients.Name = "lbxPrimaryClients"
        Me.lbxPrimaryClients.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbxPrimaryClients.Size = New System.Drawing.Size(232, 104)
        Me.lbxPrimaryClients.TabIndex = 1
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label17.Location = New System.Drawing.Point(0, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(232, 17)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Current List"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.UserImageControl)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(4, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(779, 380)
        Me.TabControl1.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.boxUserInfo)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(5, 10, 5, 5)
        Me.TabPage1.Size = New System.Drawing.Size(771, 354)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.boxUserPermissions)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(5, 10, 5, 5)
        Me.TabPage2.Size = New System.Drawing.Size(771, 354)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Permissions"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.boxClients)
        Me.TabPage3.Controls.Add(Me.Splitter5)
        Me.TabPage3.Controls.Add(Me.Label19)
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(5, 10, 5, 5)
        Me.TabPage3.Size = New System.Drawing.Size(771, 354)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Groups and Clients"
        '
        'Splitter5
        '
        Me.Splitter5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter5.Location = New System.Drawing.Point(5, 175)
        Me.Splitter5.Name = "Splitter5"
        Me.Splitter5.Size = New System.Drawing.Size(761, 3)
        Me.Splitter5.TabIndex = 6
        Me.Splitter5.TabStop = False
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label19.Location = New System.Drawing.Point(5, 160)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(761, 15)
        Me.Label19.TabIndex = 7
        '
        'UserImageControl
        '
        Me.UserImageControl.Location = New System.Drawing.Point(4, 22)
        Me.UserImageControl.Name = "UserImageControl"
        Me.UserImageControl.Padding = New System.Windows.Forms.Padding(3)
        Me.UserImageControl.Size = New System.Drawing.Size(771, 354)
        Me.UserImageControl.TabIndex = 3
        Me.UserImageControl.Text = "User Avatar"
        Me.UserImageControl.UseVisualStyleBackColor = True
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.btnViewPermissions)
        Me.Panel39.Controls.Add(Me.Label21)
        Me.Panel39.Controls.Add(Me.btnOK)
        Me.Panel39.Controls.Add(Me.Label20)
        Me.Panel39.Controls.Add(Me.btnCancel)
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel39.Location = New System.Drawing.Point(4, 384)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(779, 25)
        Me.Panel39.TabIndex = 7
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label21.Location = New System.Drawing.Point(569, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(54, 25)
        Me.Label21.TabIndex = 11
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label20.Location = New System.Drawing.Point(697, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(10, 25)
        Me.Label20.TabIndex = 10
        '
        'frmUsers
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(5, 5)
        Me.AutoScrollMinSize = New System.Drawing.Size(5, 5)
        Me.ClientSize = New System.Drawing.Size(787, 431)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel39)
        Me.Controls.Add(Me.barStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmUsers"
        Me.Padding = New System.Windows.Forms.Padding(4, 4, 4, 0)
        Me.Text = "User Configuration"
        Me.pnl_Top.ResumeLayout(False)
        Me.gbxTickets.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel38.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel40.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlPermissions.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.GroupBoxUserPermissions.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.pnlFlags.ResumeLayout(False)
        Me.pnlFlags_Left.ResumeLayout(False)
        Me.pnlFlag_AuditLevel.ResumeLayout(False)
        Me.pnlFlag_CmdLevel.ResumeLayout(False)
        Me.pnlFlags_Right.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.pnlClients.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.boxUserInfo.ResumeLayout(False)
        Me.boxUserPermissions.ResumeLayout(False)
        Me.boxClients.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.Panel35.ResumeLayout(False)
        Me.Panel36.ResumeLayout(False)
        Me.Panel37.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.Panel39.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
