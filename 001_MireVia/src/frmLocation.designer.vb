Partial Public Class frmLocation
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLocation))
        Me.boxClients = New System.Windows.Forms.GroupBox()
        Me.pnlNotes = New System.Windows.Forms.Panel()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.TicketSettingsGroupBox = New System.Windows.Forms.GroupBox()
        Me.ClientTicketCategoryLabel = New System.Windows.Forms.Label()
        Me.ClientTicketLabel = New System.Windows.Forms.Label()
        Me.TicketCategoryComboBox = New System.Windows.Forms.ComboBox()
        Me.TrayCategoryLabel = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.txtSCExtra2 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtSCExtra1 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtSCRouterIP = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.txtSCPass = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtSCUser = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtSCDrive = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtRouterPort = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbxRouters = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlContact = New System.Windows.Forms.Panel()
        Me.txtCountry = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.lblFax = New System.Windows.Forms.Label()
        Me.btnPhone = New System.Windows.Forms.Button()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.lblPhone = New System.Windows.Forms.Label()
        Me.pnlCityInfo = New System.Windows.Forms.Panel()
        Me.txtZip = New System.Windows.Forms.TextBox()
        Me.lblZip = New System.Windows.Forms.Label()
        Me.txtState = New System.Windows.Forms.TextBox()
        Me.lblState = New System.Windows.Forms.Label()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.Address2Panel = New System.Windows.Forms.Panel()
        Me.Address2Label = New System.Windows.Forms.Label()
        Me.Address2TextBox = New System.Windows.Forms.TextBox()
        Me.pnlAddress1 = New System.Windows.Forms.Panel()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.btnMapQuest = New System.Windows.Forms.Button()
        Me.pnlCompany = New System.Windows.Forms.Panel()
        Me.cbxContact = New System.Windows.Forms.ComboBox()
        Me.lblContact = New System.Windows.Forms.Label()
        Me.pnlDspName = New System.Windows.Forms.Panel()
        Me.lblLastedit = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.TabControlLocationSettings = New System.Windows.Forms.TabControl()
        Me.tpgGeneral = New System.Windows.Forms.TabPage()
        Me.tpgInfo = New System.Windows.Forms.TabPage()
        Me.grpExtraData = New System.Windows.Forms.GroupBox()
        Me.pnlExtraData = New System.Windows.Forms.Panel()
        Me.tpgDeployment = New System.Windows.Forms.TabPage()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.cbxTemplate = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cbxPasswords = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlSchedule = New System.Windows.Forms.Panel()
        Me.cbxGroup = New System.Windows.Forms.ComboBox()
        Me.lblSchedule = New System.Windows.Forms.Label()
        Me.MaintenanceWindowSelector = New MireVia.ucMaintenanceWindowSelector()
        Me.tpgPasswords = New System.Windows.Forms.TabPage()
        Me.objPasswords = New MireVia.ucPasswords()
        Me.tpgBackup = New System.Windows.Forms.TabPage()
        Me.gbxBackup = New System.Windows.Forms.GroupBox()
        Me.gbxExtensions = New System.Windows.Forms.GroupBox()
        Me.pnFilter4 = New System.Windows.Forms.Panel()
        Me.CheckBox31 = New System.Windows.Forms.CheckBox()
        Me.CheckBox32 = New System.Windows.Forms.CheckBox()
        Me.CheckBox33 = New System.Windows.Forms.CheckBox()
        Me.CheckBox34 = New System.Windows.Forms.CheckBox()
        Me.CheckBox35 = New System.Windows.Forms.CheckBox()
        Me.CheckBox36 = New System.Windows.Forms.CheckBox()
        Me.CheckBox37 = New System.Windows.Forms.CheckBox()
        Me.CheckBox38 = New System.Windows.Forms.CheckBox()
        Me.CheckBox39 = New System.Windows.Forms.CheckBox()
        Me.CheckBox40 = New System.Windows.Forms.CheckBox()
        Me.pnFilter3 = New System.Windows.Forms.Panel()
        Me.CheckBox21 = New System.Windows.Forms.CheckBox()
        Me.CheckBox22 = New System.Windows.Forms.CheckBox()
        Me.CheckBox23 = New System.Windows.Forms.CheckBox()
        Me.CheckBox24 = New System.Windows.Forms.CheckBox()
        Me.CheckBox25 = New System.Windows.Forms.CheckBox()
        Me.CheckBox26 = New System.Windows.Forms.CheckBox()
        Me.CheckBox27 = New System.Windows.Forms.CheckBox()
        Me.CheckBox28 = New System.Windows.Forms.CheckBox()
        Me.CheckBox29 = New System.Windows.Forms.CheckBox()
        Me.CheckBox30 = New System.Windows.Forms.CheckBox()
        Me.pnFilter2 = New System.Windows.Forms.Panel()
        Me.CheckBox16 = New System.Windows.Forms.CheckBox()
        Me.CheckBox17 = New System.Windows.Forms.CheckBox()
        Me.CheckBox18 = New System.Windows.Forms.CheckBox()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.CheckBox20 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.pnFilter1 = New System.Windows.Forms.Panel()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Panel54 = New System.Windows.Forms.Panel()
        Me.tbSize = New System.Windows.Forms.TrackBar()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Panel49 = New System.Windows.Forms.Panel()
        Me.txtBackupSize = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Panel47 = New System.Windows.Forms.Panel()
        Me.txtBackupPass = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtBackupDir = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblRepeat = New System.Windows.Forms.Label()
        Me.cbxInterval = New System.Windows.Forms.ComboBox()
        Me.dtpNextRun = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkbackup = New System.Windows.Forms.CheckBox()
        Me.btnBackup = New System.Windows.Forms.Button()
        Me.tpgVisio = New System.Windows.Forms.TabPage()
        Me.tpgVisio2 = New System.Windows.Forms.TabPage()
        Me.tpgSnmpSettings = New System.Windows.Forms.TabPage()
        Me.gbMainSnmpV3Settings = New System.Windows.Forms.GroupBox()
        Me.textBoxSelfProbingV1ComunityName = New System.Windows.Forms.TextBox()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.cbSelfProbeSnmpVersion = New System.Windows.Forms.ComboBox()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.gbSelfProbingSnmpV3 = New System.Windows.Forms.GroupBox()
        Me.checkBoxSelfProbeRevealPassword = New System.Windows.Forms.CheckBox()
        Me.comboBoxSelfProbeEncrMethod = New System.Windows.Forms.ComboBox()
        Me.comboBoxSelfProbeAuthMethod = New System.Windows.Forms.ComboBox()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.TextBoxSelfProbeV3EncPassword = New System.Windows.Forms.TextBox()
        Me.TextBoxSelfProbeV3AuthPassword = New System.Windows.Forms.TextBox()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.TextBoxSelfProbeV3UserName = New System.Windows.Forms.TextBox()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.tpgStatus = New System.Windows.Forms.TabPage()
        Me.UcStatus1 = New MireVia.ucStatus()
        Me.ManagedServicesTabPage = New System.Windows.Forms.TabPage()
        Me.LocationManagedServicesView = New MireVia.LocationManagedServicesControl()
        Me.tpgComputers = New System.Windows.Forms.TabPage()
        Me.ComputersListView = New MireVia.LabListView()
        Me.tpgNetworkDevices = New System.Windows.Forms.TabPage()
        Me.NetworkDevicesListView = New MireVia.LabListView()
        Me.tpgContacts = New System.Windows.Forms.TabPage()
        Me.ContactsListView = New MireVia.LabListView()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuVisio = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuPasswords = New System.Windows.Forms.ContextMenu()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.MenuItem16 = New System.Windows.Forms.MenuItem()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.MenuItem18 = New System.Windows.Forms.MenuItem()
        Me.MenuItem19 = New System.Windows.Forms.MenuItem()
        Me.MenuItem20 = New System.Windows.Forms.MenuItem()
        Me.MenuItem21 = New System.Windows.Forms.MenuItem()
        Me.MenuItem22 = New System.Windows.Forms.MenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.AlertTemplateSelector = New MireVia.ucAlertTemplateSelector()
        Me.boxClients.SuspendLayout()
        Me.pnlNotes.SuspendLayout()
        Me.TicketSettingsGroupBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlContact.SuspendLayout()
        Me.pnlCityInfo.SuspendLayout()
        Me.Address2Panel.SuspendLayout()
        Me.pnlAddress1.SuspendLayout()
        Me.pnlCompany.SuspendLayout()
        Me.pnlDspName.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.TabControlLocationSettings.SuspendLayout()
        Me.tpgGeneral.SuspendLayout()
        Me.tpgInfo.SuspendLayout()
        Me.grpExtraData.SuspendLayout()
        Me.tpgDeployment.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlSchedule.SuspendLayout()
        Me.tpgPasswords.SuspendLayout()
        Me.tpgBackup.SuspendLayout()
        Me.gbxBackup.SuspendLayout()
        Me.gbxExtensions.SuspendLayout()
        Me.pnFilter4.SuspendLayout()
        Me.pnFilter3.SuspendLayout()
        Me.pnFilter2.SuspendLayout()
        Me.pnFilter1.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.Panel54.SuspendLayout()
        CType(Me.tbSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel49.SuspendLayout()
        Me.Panel47.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.tpgSnmpSettings.SuspendLayout()
        Me.gbMainSnmpV3Settings.SuspendLayout()
        Me.gbSelfProbingSnmpV3.SuspendLayout()
        Me.tpgStatus.SuspendLayout()
        Me.ManagedServicesTabPage.SuspendLayout()
        Me.tpgComputers.SuspendLayout()
        Me.tpgNetworkDevices.SuspendLayout()
        Me.tpgContacts.SuspendLayout()
        Me.SuspendLayout()
        '
        'boxClients
        '
        Me.boxClients.Controls.Add(Me.pnlNotes)
        Me.boxClients.Controls.Add(Me.TicketSettingsGroupBox)
        Me.boxClients.Controls.Add(Me.GroupBox2)
        Me.boxClients.Controls.Add(Me.Panel1)
        Me.boxClients.Controls.Add(Me.pnlContact)
        Me.boxClients.Controls.Add(Me.pnlCityInfo)
        Me.boxClients.Controls.Add(Me.Address2Panel)
        Me.boxClients.Controls.Add(Me.pnlAddress1)
        Me.boxClients.Controls.Add(Me.pnlCompany)
        Me.boxClients.Controls.Add(Me.pnlDspName)
        Me.boxClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxClients.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxClients.Location = New System.Drawing.Point(2, 2)
        Me.boxClients.Name = "boxClients"
        Me.boxClients.Size = New System.Drawing.Size(875, 456)
        Me.boxClients.TabIndex = 0
        Me.boxClients.TabStop = False
        '
        'pnlNotes
        '
        Me.pnlNotes.Controls.Add(Me.txtComment)
        Me.pnlNotes.Controls.Add(Me.lblNotes)
        Me.pnlNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNotes.Location = New System.Drawing.Point(3, 233)
        Me.pnlNotes.Name = "pnlNotes"
        Me.pnlNotes.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlNotes.Size = New System.Drawing.Size(869, 58)
        Me.pnlNotes.TabIndex = 7
        '
        'txtComment
        '
        Me.txtComment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComment.Location = New System.Drawing.Point(5, 26)
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtComment.Size = New System.Drawing.Size(859, 27)
        Me.txtComment.TabIndex = 0
        '
        'lblNotes
        '
        Me.lblNotes.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNotes.Location = New System.Drawing.Point(5, 5)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(859, 21)
        Me.lblNotes.TabIndex = 7
        Me.lblNotes.Text = "Notes"
        '
        'TicketSettingsGroupBox
        '
        Me.TicketSettingsGroupBox.Controls.Add(Me.ClientTicketCategoryLabel)
        Me.TicketSettingsGroupBox.Controls.Add(Me.ClientTicketLabel)
        Me.TicketSettingsGroupBox.Controls.Add(Me.TicketCategoryComboBox)
        Me.TicketSettingsGroupBox.Controls.Add(Me.TrayCategoryLabel)
        Me.TicketSettingsGroupBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TicketSettingsGroupBox.Location = New System.Drawing.Point(3, 291)
        Me.TicketSettingsGroupBox.Name = "TicketSettingsGroupBox"
        Me.TicketSettingsGroupBox.Size = New System.Drawing.Size(869, 81)
        Me.TicketSettingsGroupBox.TabIndex = 8
        Me.TicketSettingsGroupBox.TabStop = False
        Me.TicketSettingsGroupBox.Text = "Tray Ticket Settings"
        '
        'ClientTicketCategoryLabel
        '
        Me.ClientTicketCategoryLabel.AutoSize = True
        Me.ClientTicketCategoryLabel.Location = New System.Drawing.Point(242, 53)
        Me.ClientTicketCategoryLabel.Name = "ClientTicketCategoryLabel"
        Me.ClientTicketCategoryLabel.Size = New System.Drawing.Size(0, 13)
        Me.ClientTicketCategoryLabel.TabIndex = 3
        '
        'ClientTicketLabel
        '
        Me.ClientTicketLabel.AutoSize = True
        Me.ClientTicketLabel.Location = New System.Drawing.Point(30, 53)
        Me.ClientTicketLabel.Name = "ClientTicketLabel"
        Me.ClientTicketLabel.Size = New System.Drawing.Size(206, 13)
        Me.ClientTicketLabel.TabIndex = 2
        Me.ClientTicketLabel.Text = "The current Client Tray Ticket Category is:"
        '
        'TicketCategoryComboBox
        '
        Me.TicketCategoryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TicketCategoryComboBox.FormattingEnabled = True
        Me.TicketCategoryComboBox.Location = New System.Drawing.Point(140, 24)
        Me.TicketCategoryComboBox.Name = "TicketCategoryComboBox"
        Me.TicketCategoryComboBox.Size = New System.Drawing.Size(214, 21)
        Me.TicketCategoryComboBox.TabIndex = 1
        '
        'TrayCategoryLabel
        '
        Me.TrayCategoryLabel.AutoSize = True
        Me.TrayCategoryLabel.Location = New System.Drawing.Point(8, 27)
        Me.TrayCategoryLabel.Name = "TrayCategoryLabel"
        Me.TrayCategoryLabel.Size = New System.Drawing.Size(106, 13)
        Me.TrayCategoryLabel.TabIndex = 0
        Me.TrayCategoryLabel.Text = "Tray Ticket Category"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Panel9)
        Me.GroupBox2.Controls.Add(Me.Panel8)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox2.Location = New System.Drawing.Point(3, 372)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(869, 81)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Script and Template Variables"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txtSCExtra2)
        Me.Panel9.Controls.Add(Me.Label19)
        Me.Panel9.Controls.Add(Me.txtSCExtra1)
        Me.Panel9.Controls.Add(Me.Label20)
        Me.Panel9.Controls.Add(Me.txtSCRouterIP)
        Me.Panel9.Controls.Add(Me.Label21)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(3, 47)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel9.Size = New System.Drawing.Size(863, 31)
        Me.Panel9.TabIndex = 10
        '
        'txtSCExtra2
        '
        Me.txtSCExtra2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSCExtra2.Location = New System.Drawing.Point(424, 5)
        Me.txtSCExtra2.MaxLength = 255
        Me.txtSCExtra2.Name = "txtSCExtra2"
        Me.txtSCExtra2.Size = New System.Drawing.Size(434, 20)
        Me.txtSCExtra2.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Location = New System.Drawing.Point(352, 5)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(72, 21)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "Extra2"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSCExtra1
        '
        Me.txtSCExtra1.CausesValidation = False
        Me.txtSCExtra1.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtSCExtra1.Location = New System.Drawing.Point(257, 5)
        Me.txtSCExtra1.MaxLength = 255
        Me.txtSCExtra1.Name = "txtSCExtra1"
        Me.txtSCExtra1.Size = New System.Drawing.Size(95, 20)
        Me.txtSCExtra1.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label20.Location = New System.Drawing.Point(191, 5)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(66, 21)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "Extra1"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSCRouterIP
        '
        Me.txtSCRouterIP.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtSCRouterIP.Location = New System.Drawing.Point(65, 5)
        Me.txtSCRouterIP.MaxLength = 255
        Me.txtSCRouterIP.Name = "txtSCRouterIP"
        Me.txtSCRouterIP.Size = New System.Drawing.Size(126, 20)
        Me.txtSCRouterIP.TabIndex = 0
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label21.Location = New System.Drawing.Point(5, 5)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(60, 21)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Router IP"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txtSCPass)
        Me.Panel8.Controls.Add(Me.Label16)
        Me.Panel8.Controls.Add(Me.txtSCUser)
        Me.Panel8.Controls.Add(Me.Label17)
        Me.Panel8.Controls.Add(Me.txtSCDrive)
        Me.Panel8.Controls.Add(Me.Label18)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(3, 16)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel8.Size = New System.Drawing.Size(863, 31)
        Me.Panel8.TabIndex = 9
        '
        'txtSCPass
        '
        Me.txtSCPass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSCPass.Location = New System.Drawing.Point(424, 5)
        Me.txtSCPass.MaxLength = 255
        Me.txtSCPass.Name = "txtSCPass"
        Me.txtSCPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSCPass.Size = New System.Drawing.Size(434, 20)
        Me.txtSCPass.TabIndex = 2
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(352, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 21)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "Password"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSCUser
        '
        Me.txtSCUser.CausesValidation = False
        Me.txtSCUser.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtSCUser.Location = New System.Drawing.Point(257, 5)
        Me.txtSCUser.MaxLength = 255
        Me.txtSCUser.Name = "txtSCUser"
        Me.txtSCUser.Size = New System.Drawing.Size(95, 20)
        Me.txtSCUser.TabIndex = 1
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label17.Location = New System.Drawing.Point(191, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(66, 21)
        Me.Label17.TabIndex = 19
        Me.Label17.Text = "Username"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSCDrive
        '
        Me.txtSCDrive.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtSCDrive.Location = New System.Drawing.Point(65, 5)
        Me.txtSCDrive.MaxLength = 255
        Me.txtSCDrive.Name = "txtSCDrive"
        Me.txtSCDrive.Size = New System.Drawing.Size(126, 20)
        Me.txtSCDrive.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label18.Location = New System.Drawing.Point(5, 5)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(60, 21)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Drive"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtRouterPort)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cbxRouters)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 202)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel1.Size = New System.Drawing.Size(869, 31)
        Me.Panel1.TabIndex = 6
        '
        'txtRouterPort
        '
        Me.txtRouterPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRouterPort.Location = New System.Drawing.Point(445, 5)
        Me.txtRouterPort.Name = "txtRouterPort"
        Me.txtRouterPort.Size = New System.Drawing.Size(419, 20)
        Me.txtRouterPort.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(320, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 21)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "    Router Port"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxRouters
        '
        Me.cbxRouters.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxRouters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxRouters.Location = New System.Drawing.Point(84, 5)
        Me.cbxRouters.Name = "cbxRouters"
        Me.cbxRouters.Size = New System.Drawing.Size(236, 21)
        Me.cbxRouters.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(5, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 21)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Router"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlContact
        '
        Me.pnlContact.Controls.Add(Me.txtCountry)
        Me.pnlContact.Controls.Add(Me.Label3)
        Me.pnlContact.Controls.Add(Me.txtFax)
        Me.pnlContact.Controls.Add(Me.lblFax)
        Me.pnlContact.Controls.Add(Me.btnPhone)
        Me.pnlContact.Controls.Add(Me.txtPhone)
        Me.pnlContact.Controls.Add(Me.lblPhone)
        Me.pnlContact.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContact.Location = New System.Drawing.Point(3, 171)
        Me.pnlContact.Name = "pnlContact"
        Me.pnlContact.Padding = New System.Windows.Forms.Padding(5, 5, 5, 1)
        Me.pnlContact.Size = New System.Drawing.Size(869, 31)
        Me.pnlContact.TabIndex = 5
        '
        'txtCountry
        '
        Me.txtCountry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCountry.Location = New System.Drawing.Point(445, 5)
        Me.txtCountry.MaxLength = 20
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(419, 20)
        Me.txtCountry.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(373, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 25)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "    Country   "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFax
        '
        Me.txtFax.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtFax.Location = New System.Drawing.Point(285, 5)
        Me.txtFax.MaxLength = 30
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(88, 20)
        Me.txtFax.TabIndex = 1
        '
        'lblFax
        '
        Me.lblFax.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFax.Location = New System.Drawing.Point(210, 5)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(75, 25)
        Me.lblFax.TabIndex = 23
        Me.lblFax.Text = "     Fax  "
        Me.lblFax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnPhone
        '
        Me.btnPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPhone.Image = Global.MireVia.My.Resources.Resources.phone
        Me.btnPhone.Location = New System.Drawing.Point(185, 5)
        Me.btnPhone.Name = "btnPhone"
        Me.btnPhone.Size = New System.Drawing.Size(25, 25)
        Me.btnPhone.TabIndex = 31
        Me.btnPhone.TabStop = False
        Me.btnPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPhone
        '
        Me.txtPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtPhone.Location = New System.Drawing.Point(84, 5)
        Me.txtPhone.MaxLength = 30
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(101, 20)
        Me.txtPhone.TabIndex = 0
        '
        'lblPhone
        '
        Me.lblPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPhone.Location = New System.Drawing.Point(5, 5)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(79, 25)
        Me.lblPhone.TabIndex = 21
        Me.lblPhone.Text = "Phone"
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCityInfo
        '
        Me.pnlCityInfo.Controls.Add(Me.txtZip)
        Me.pnlCityInfo.Controls.Add(Me.lblZip)
        Me.pnlCityInfo.Controls.Add(Me.txtState)
        Me.pnlCityInfo.Controls.Add(Me.lblState)
        Me.pnlCityInfo.Controls.Add(Me.txtCity)
        Me.pnlCityInfo.Controls.Add(Me.lblCity)
        Me.pnlCityInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCityInfo.Location = New System.Drawing.Point(3, 140)
        Me.pnlCityInfo.Name = "pnlCityInfo"
        Me.pnlCityInfo.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlCityInfo.Size = New System.Drawing.Size(869, 31)
        Me.pnlCityInfo.TabIndex = 4
        '
        'txtZip
        '
        Me.txtZip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtZip.Location = New System.Drawing.Point(445, 5)
        Me.txtZip.MaxLength = 10
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(419, 20)
        Me.txtZip.TabIndex = 2
        '
        'lblZip
        '
        Me.lblZip.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblZip.Location = New System.Drawing.Point(373, 5)
        Me.lblZip.Name = "lblZip"
        Me.lblZip.Size = New System.Drawing.Size(72, 21)
        Me.lblZip.TabIndex = 20
        Me.lblZip.Text = "     Zipcode   "
        Me.lblZip.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtState
        '
        Me.txtState.CausesValidation = False
        Me.txtState.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtState.Location = New System.Drawing.Point(285, 5)
        Me.txtState.MaxLength = 20
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(88, 20)
        Me.txtState.TabIndex = 1
        '
        'lblState
        '
        Me.lblState.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblState.Location = New System.Drawing.Point(233, 5)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(52, 21)
        Me.lblState.TabIndex = 19
        Me.lblState.Text = "     State"
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCity
        '
        Me.txtCity.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtCity.Location = New System.Drawing.Point(84, 5)
        Me.txtCity.MaxLength = 30
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(149, 20)
        Me.txtCity.TabIndex = 0
        '
        'lblCity
        '
        Me.lblCity.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCity.Location = New System.Drawing.Point(5, 5)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(79, 21)
        Me.lblCity.TabIndex = 0
        Me.lblCity.Text = "City"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Address2Panel
        '
        Me.Address2Panel.Controls.Add(Me.Address2Label)
        Me.Address2Panel.Controls.Add(Me.Address2TextBox)
        Me.Address2Panel.Dock = System.Windows.Forms.DockStyle.Top
        Me.Address2Panel.Location = New System.Drawing.Point(3, 109)
        Me.Address2Panel.Name = "Address2Panel"
        Me.Address2Panel.Padding = New System.Windows.Forms.Padding(5)
        Me.Address2Panel.Size = New System.Drawing.Size(869, 31)
        Me.Address2Panel.TabIndex = 3
        '
        'Address2Label
        '
        Me.Address2Label.Dock = System.Windows.Forms.DockStyle.Left
        Me.Address2Label.Location = New System.Drawing.Point(5, 5)
        Me.Address2Label.Name = "Address2Label"
        Me.Address2Label.Size = New System.Drawing.Size(79, 21)
        Me.Address2Label.TabIndex = 1
        Me.Address2Label.Text = "Address"
        Me.Address2Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Address2TextBox
        '
        Me.Address2TextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Address2TextBox.Location = New System.Drawing.Point(84, 5)
        Me.Address2TextBox.MaxLength = 50
        Me.Address2TextBox.Name = "Address2TextBox"
        Me.Address2TextBox.Size = New System.Drawing.Size(782, 20)
        Me.Address2TextBox.TabIndex = 0
        '
        'pnlAddress1
        '
        Me.pnlAddress1.Controls.Add(Me.txtAddress)
        Me.pnlAddress1.Controls.Add(Me.lblAddress)
        Me.pnlAddress1.Controls.Add(Me.btnMapQuest)
        Me.pnlAddress1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAddress1.Location = New System.Drawing.Point(3, 78)
        Me.pnlAddress1.Name = "pnlAddress1"
        Me.pnlAddress1.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlAddress1.Size = New System.Drawing.Size(869, 31)
        Me.pnlAddress1.TabIndex = 2
        '
        'txtAddress
        '
        Me.txtAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAddress.Location = New System.Drawing.Point(84, 5)
        Me.txtAddress.MaxLength = 50
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(667, 20)
        Me.txtAddress.TabIndex = 0
        '
        'lblAddress
        '
        Me.lblAddress.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAddress.Location = New System.Drawing.Point(5, 5)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(79, 21)
        Me.lblAddress.TabIndex = 16
        Me.lblAddress.Text = "Address"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMapQuest
        '
        Me.btnMapQuest.BackColor = System.Drawing.SystemColors.Control
        Me.btnMapQuest.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMapQuest.Location = New System.Drawing.Point(751, 5)
        Me.btnMapQuest.Name = "btnMapQuest"
        Me.btnMapQuest.Size = New System.Drawing.Size(113, 21)
        Me.btnMapQuest.TabIndex = 17
        Me.btnMapQuest.TabStop = False
        Me.btnMapQuest.Text = "Get Directions"
        Me.btnMapQuest.UseVisualStyleBackColor = False
        '
        'pnlCompany
        '
        Me.pnlCompany.Controls.Add(Me.cbxContact)
        Me.pnlCompany.Controls.Add(Me.lblContact)
        Me.pnlCompany.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCompany.Location = New System.Drawing.Point(3, 47)
        Me.pnlCompany.Name = "pnlCompany"
        Me.pnlCompany.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlCompany.Size = New System.Drawing.Size(869, 31)
        Me.pnlCompany.TabIndex = 1
        '
        'cbxContact
        '
        Me.cbxContact.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxContact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxContact.Location = New System.Drawing.Point(84, 5)
        Me.cbxContact.Name = "cbxContact"
        Me.cbxContact.Size = New System.Drawing.Size(780, 21)
        Me.cbxContact.TabIndex = 0
        '
        'lblContact
        '
        Me.lblContact.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblContact.Location = New System.Drawing.Point(5, 5)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(79, 21)
        Me.lblContact.TabIndex = 15
        Me.lblContact.Text = "Contact"
        Me.lblContact.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlDspName
        '
        Me.pnlDspName.Controls.Add(Me.lblLastedit)
        Me.pnlDspName.Controls.Add(Me.txtName)
        Me.pnlDspName.Controls.Add(Me.lblName)
        Me.pnlDspName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDspName.Location = New System.Drawing.Point(3, 16)
        Me.pnlDspName.Name = "pnlDspName"
        Me.pnlDspName.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlDspName.Size = New System.Drawing.Size(869, 31)
        Me.pnlDspName.TabIndex = 0
        '
        'lblLastedit
        '
        Me.lblLastedit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLastedit.Location = New System.Drawing.Point(205, 5)
        Me.lblLastedit.Name = "lblLastedit"
        Me.lblLastedit.Size = New System.Drawing.Size(659, 21)
        Me.lblLastedit.TabIndex = 24
        Me.lblLastedit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.Color.MistyRose
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtName.Location = New System.Drawing.Point(84, 5)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(121, 20)
        Me.txtName.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblName.Location = New System.Drawing.Point(5, 5)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(79, 21)
        Me.lblName.TabIndex = 12
        Me.lblName.Text = "Display Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.Button1)
        Me.pnlButtons.Controls.Add(Me.Label9)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Controls.Add(Me.Label8)
        Me.pnlButtons.Controls.Add(Me.btnAddNew)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(2, 508)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlButtons.Size = New System.Drawing.Size(887, 31)
        Me.pnlButtons.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(597, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(125, 21)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Print Location Report"
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label9.Location = New System.Drawing.Point(722, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(5, 21)
        Me.Label9.TabIndex = 4
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(727, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label8.Location = New System.Drawing.Point(802, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(5, 21)
        Me.Label8.TabIndex = 2
        '
        'btnAddNew
        '
        Me.btnAddNew.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAddNew.Enabled = False
        Me.btnAddNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddNew.Location = New System.Drawing.Point(807, 5)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(75, 21)
        Me.btnAddNew.TabIndex = 0
        Me.btnAddNew.Text = "Add New"
        '
        'TabControlLocationSettings
        '
        Me.TabControlLocationSettings.Controls.Add(Me.tpgGeneral)
        Me.TabControlLocationSettings.Controls.Add(Me.tpgInfo)
        Me.TabControlLocationSettings.Controls.Add(Me.tpgDeployment)
        Me.TabControlLocationSettings.Controls.Add(Me.tpgPasswords)
        Me.TabControlLocationSettings.Controls.Add(Me.tpgBackup)
        Me.TabControlLocationSettings.Controls.Add(Me.tpgVisio)
        Me.TabControlLocationSettings.Controls.Add(Me.tpgVisio2)
        Me.TabControlLocationSettings.Controls.Add(Me.tpgSnmpSettings)
        Me.TabControlLocationSettings.Controls.Add(Me.tpgStatus)
        Me.TabControlLocationSettings.Controls.Add(Me.ManagedServicesTabPage)
        Me.TabControlLocationSettings.Controls.Add(Me.tpgComputers)
        Me.TabControlLocationSettings.Controls.Add(Me.tpgNetworkDevices)
        Me.TabControlLocationSettings.Controls.Add(Me.tpgContacts)
        Me.TabControlLocationSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlLocationSettings.ImageList = Me.ImageList2
        Me.TabControlLocationSettings.Location = New System.Drawing.Point(2, 2)
        Me.TabControlLocationSettings.Multiline = True
        Me.TabControlLocationSettings.Name = "TabControlLocationSettings"
        Me.TabControlLocationSettings.SelectedIndex = 0
        Me.TabControlLocationSettings.Size = New System.Drawing.Size(887, 506)
        Me.TabControlLocationSettings.TabIndex = 0
        '
        'tpgGeneral
        '
        Me.tpgGeneral.BackColor = System.Drawing.SystemColors.Control
        Me.tpgGeneral.Controls.Add(Me.boxClients)
        Me.tpgGeneral.ImageIndex = 2
        Me.tpgGeneral.Location = New System.Drawing.Point(4, 42)
        Me.tpgGeneral.Name = "tpgGeneral"
        Me.tpgGeneral.Padding = New System.Windows.Forms.Padding(2)
        Me.tpgGeneral.Size = New System.Drawing.Size(879, 460)
        Me.tpgGeneral.TabIndex = 0
        Me.tpgGeneral.Text = "General"
        '
        'tpgInfo
        '
        Me.tpgInfo.BackColor = System.Drawing.SystemColors.Control
        Me.tpgInfo.Controls.Add(Me.grpExtraData)
        Me.tpgInfo.ImageIndex = 5
        Me.tpgInfo.Location = New System.Drawing.Point(4, 23)
        Me.tpgInfo.Name = "tpgInfo"
        Me.tpgInfo.Padding = New System.Windows.Forms.Padding(2)
        Me.tpgInfo.Size = New System.Drawing.Size(192, 73)
        Me.tpgInfo.TabIndex = 4
        Me.tpgInfo.Text = "Info"
        '
        'grpExtraData
        '
        Me.grpExtraData.Controls.Add(Me.pnlExtraData)
        Me.grpExtraData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpExtraData.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpExtraData.Location = New System.Drawing.Point(2, 2)
        Me.grpExtraData.Name = "grpExtraData"
        Me.grpExtraData.Size = New System.Drawing.Size(188, 69)
        Me.grpExtraData.TabIndex = 4
        Me.grpExtraData.TabStop = False
        Me.grpExtraData.Text = "Additional Information"
        '
        'pnlExtraData
        '
        Me.pnlExtraData.AutoScroll = True
        Me.pnlExtraData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExtraData.Location = New System.Drawing.Point(3, 16)
        Me.pnlExtraData.Name = "pnlExtraData"
        Me.pnlExtraData.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlExtraData.Size = New System.Drawing.Size(182, 50)
        Me.pnlExtraData.TabIndex = 0
        '
        'tpgDeployment
        '
        Me.tpgDeployment.BackColor = System.Drawing.SystemColors.Control
        Me.tpgDeployment.Controls.Add(Me.Splitter2)
        Me.tpgDeployment.Controls.Add(Me.Splitter1)
        Me.tpgDeployment.Controls.Add(Me.GroupBox1)
        Me.tpgDeployment.Controls.Add(Me.MaintenanceWindowSelector)
        Me.tpgDeployment.ImageIndex = 9
        Me.tpgDeployment.Location = New System.Drawing.Point(4, 42)
        Me.tpgDeployment.Name = "tpgDeployment"
        Me.tpgDeployment.Padding = New System.Windows.Forms.Padding(5, 10, 5, 0)
        Me.tpgDeployment.Size = New System.Drawing.Size(192, 54)
        Me.tpgDeployment.TabIndex = 8
        Me.tpgDeployment.Text = "Deployment & Defaults"
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(5, 321)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(182, 5)
        Me.Splitter2.TabIndex = 9
        Me.Splitter2.TabStop = False
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(5, 316)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(182, 5)
        Me.Splitter1.TabIndex = 8
        Me.Splitter1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Panel7)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.pnlSchedule)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(5, 135)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(182, 181)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Agent Deployment Settings"
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label15.Location = New System.Drawing.Point(3, 160)
        Me.Label15.Name = "Label15"
        Me.Label15.Padding = New System.Windows.Forms.Padding(2)
        Me.Label15.Size = New System.Drawing.Size(176, 18)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "To download this deployment, login to the Web Control Center and select Agent Dep" & _
    "loyment." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label13.Location = New System.Drawing.Point(3, 121)
        Me.Label13.Name = "Label13"
        Me.Label13.Padding = New System.Windows.Forms.Padding(2)
        Me.Label13.Size = New System.Drawing.Size(176, 32)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "This template is packaged with the agent installer and is never applied to existin" & _
    "g agents. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You should make a custom template that is just used for deploym" & _
    "ents." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.cbxTemplate)
        Me.Panel7.Controls.Add(Me.Label10)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(3, 96)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel7.Size = New System.Drawing.Size(176, 25)
        Me.Panel7.TabIndex = 2
        '
        'cbxTemplate
        '
        Me.cbxTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTemplate.Location = New System.Drawing.Point(254, 2)
        Me.cbxTemplate.Name = "cbxTemplate"
        Me.cbxTemplate.Size = New System.Drawing.Size(0, 21)
        Me.cbxTemplate.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Location = New System.Drawing.Point(2, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(252, 21)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Template to include in deployment package"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label12.Location = New System.Drawing.Point(3, 66)
        Me.Label12.Name = "Label12"
        Me.Label12.Padding = New System.Windows.Forms.Padding(2)
        Me.Label12.Size = New System.Drawing.Size(176, 30)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "This login will be used to install the agent as well as to perform" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Administrative funct" & _
    "ions after the agent is installed." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cbxPasswords)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 41)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel2.Size = New System.Drawing.Size(176, 25)
        Me.Panel2.TabIndex = 1
        '
        'cbxPasswords
        '
        Me.cbxPasswords.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxPasswords.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPasswords.Location = New System.Drawing.Point(254, 2)
        Me.cbxPasswords.Name = "cbxPasswords"
        Me.cbxPasswords.Size = New System.Drawing.Size(0, 21)
        Me.cbxPasswords.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(2, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(252, 21)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Login to use for Administrator Access"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSchedule
        '
        Me.pnlSchedule.Controls.Add(Me.cbxGroup)
        Me.pnlSchedule.Controls.Add(Me.lblSchedule)
        Me.pnlSchedule.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSchedule.Location = New System.Drawing.Point(3, 16)
        Me.pnlSchedule.Name = "pnlSchedule"
        Me.pnlSchedule.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSchedule.Size = New System.Drawing.Size(176, 25)
        Me.pnlSchedule.TabIndex = 0
        '
        'cbxGroup
        '
        Me.cbxGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxGroup.Location = New System.Drawing.Point(254, 2)
        Me.cbxGroup.Name = "cbxGroup"
        Me.cbxGroup.Size = New System.Drawing.Size(0, 21)
        Me.cbxGroup.TabIndex = 1
        '
        'lblSchedule
        '
        Me.lblSchedule.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSchedule.Location = New System.Drawing.Point(2, 2)
        Me.lblSchedule.Name = "lblSchedule"
        Me.lblSchedule.Size = New System.Drawing.Size(252, 21)
        Me.lblSchedule.TabIndex = 0
        Me.lblSchedule.Text = "Default Group for New Agents"
        Me.lblSchedule.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MaintenanceWindowSelector
        '
        Me.MaintenanceWindowSelector.AlignComments = System.Drawing.ContentAlignment.TopRight
        Me.MaintenanceWindowSelector.Dock = System.Windows.Forms.DockStyle.Top
        Me.MaintenanceWindowSelector.Location = New System.Drawing.Point(5, 10)
        Me.MaintenanceWindowSelector.Name = "MaintenanceWindowSelector"
        Me.MaintenanceWindowSelector.Size = New System.Drawing.Size(182, 125)
        Me.MaintenanceWindowSelector.TabIndex = 10
        Me.MaintenanceWindowSelector.WindowID = 0
        '
        'tpgPasswords
        '
        Me.tpgPasswords.BackColor = System.Drawing.SystemColors.Control
        Me.tpgPasswords.Controls.Add(Me.objPasswords)
        Me.tpgPasswords.ImageIndex = 6
        Me.tpgPasswords.Location = New System.Drawing.Point(4, 61)
        Me.tpgPasswords.Name = "tpgPasswords"
        Me.tpgPasswords.Size = New System.Drawing.Size(192, 35)
        Me.tpgPasswords.TabIndex = 5
        Me.tpgPasswords.Text = "Passwords"
        '
        'objPasswords
        '
        Me.objPasswords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.objPasswords.Location = New System.Drawing.Point(0, 0)
        Me.objPasswords.Name = "objPasswords"
        Me.objPasswords.Size = New System.Drawing.Size(192, 35)
        Me.objPasswords.TabIndex = 4
        '
        'tpgBackup
        '
        Me.tpgBackup.BackColor = System.Drawing.SystemColors.Control
        Me.tpgBackup.Controls.Add(Me.gbxBackup)
        Me.tpgBackup.Controls.Add(Me.Panel3)
        Me.tpgBackup.ImageIndex = 8
        Me.tpgBackup.Location = New System.Drawing.Point(4, 42)
        Me.tpgBackup.Name = "tpgBackup"
        Me.tpgBackup.Size = New System.Drawing.Size(879, 460)
        Me.tpgBackup.TabIndex = 6
        Me.tpgBackup.Text = "Remote Backup"
        '
        'gbxBackup
        '
        Me.gbxBackup.Controls.Add(Me.gbxExtensions)
        Me.gbxBackup.Controls.Add(Me.GroupBox10)
        Me.gbxBackup.Controls.Add(Me.Label6)
        Me.gbxBackup.Controls.Add(Me.Panel4)
        Me.gbxBackup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxBackup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxBackup.Location = New System.Drawing.Point(0, 0)
        Me.gbxBackup.Name = "gbxBackup"
        Me.gbxBackup.Size = New System.Drawing.Size(879, 439)
        Me.gbxBackup.TabIndex = 0
        Me.gbxBackup.TabStop = False
        '
        'gbxExtensions
        '
        Me.gbxExtensions.Controls.Add(Me.pnFilter4)
        Me.gbxExtensions.Controls.Add(Me.pnFilter3)
        Me.gbxExtensions.Controls.Add(Me.pnFilter2)
        Me.gbxExtensions.Controls.Add(Me.pnFilter1)
        Me.gbxExtensions.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxExtensions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbxExtensions.Location = New System.Drawing.Point(3, 168)
        Me.gbxExtensions.Name = "gbxExtensions"
        Me.gbxExtensions.Size = New System.Drawing.Size(873, 211)
        Me.gbxExtensions.TabIndex = 3
        Me.gbxExtensions.TabStop = False
        Me.gbxExtensions.Text = "File Filter"
        '
        'pnFilter4
        '
        Me.pnFilter4.Controls.Add(Me.CheckBox31)
        Me.pnFilter4.Controls.Add(Me.CheckBox32)
        Me.pnFilter4.Controls.Add(Me.CheckBox33)
        Me.pnFilter4.Controls.Add(Me.CheckBox34)
        Me.pnFilter4.Controls.Add(Me.CheckBox35)
        Me.pnFilter4.Controls.Add(Me.CheckBox36)
        Me.pnFilter4.Controls.Add(Me.CheckBox37)
        Me.pnFilter4.Controls.Add(Me.CheckBox38)
        Me.pnFilter4.Controls.Add(Me.CheckBox39)
        Me.pnFilter4.Controls.Add(Me.CheckBox40)
        Me.pnFilter4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFilter4.Location = New System.Drawing.Point(390, 16)
        Me.pnFilter4.Name = "pnFilter4"
        Me.pnFilter4.Size = New System.Drawing.Size(480, 192)
        Me.pnFilter4.TabIndex = 3
        '
        'CheckBox31
        '
        Me.CheckBox31.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox31.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox31.Location = New System.Drawing.Point(0, 162)
        Me.CheckBox31.Name = "CheckBox31"
        Me.CheckBox31.Size = New System.Drawing.Size(480, 18)
        Me.CheckBox31.TabIndex = 14
        Me.CheckBox31.Text = "*.vb"
        '
        'CheckBox32
        '
        Me.CheckBox32.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox32.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox32.Location = New System.Drawing.Point(0, 144)
        Me.CheckBox32.Name = "CheckBox32"
        Me.CheckBox32.Size = New System.Drawing.Size(480, 18)
        Me.CheckBox32.TabIndex = 13
        Me.CheckBox32.Text = "*.asp"
        '
        'CheckBox33
        '
        Me.CheckBox33.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox33.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox33.Location = New System.Drawing.Point(0, 126)
        Me.CheckBox33.Name = "CheckBox33"
        Me.CheckBox33.Size = New System.Drawing.Size(480, 18)
        Me.CheckBox33.TabIndex = 12
        Me.CheckBox33.Text = "*.htm"
        '
        'CheckBox34
        '
        Me.CheckBox34.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox34.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox34.Location = New System.Drawing.Point(0, 108)
        Me.CheckBox34.Name = "CheckBox34"
        Me.CheckBox34.Size = New System.Drawing.Size(480, 18)
        Me.CheckBox34.TabIndex = 11
        Me.CheckBox34.Text = "*.asx"
        '
        'CheckBox35
        '
        Me.CheckBox35.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox35.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox35.Location = New System.Drawing.Point(0, 90)
        Me.CheckBox35.Name = "CheckBox35"
        Me.CheckBox35.Size = New System.Drawing.Size(480, 18)
        Me.CheckBox35.TabIndex = 10
        Me.CheckBox35.Text = "*.wmi"
        '
        'CheckBox36
        '
        Me.CheckBox36.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox36.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox36.Location = New System.Drawing.Point(0, 72)
        Me.CheckBox36.Name = "CheckBox36"
        Me.CheckBox36.Size = New System.Drawing.Size(480, 18)
        Me.CheckBox36.TabIndex = 9
        Me.CheckBox36.Text = "*.mpg"
        '
        'CheckBox37
        '
        Me.CheckBox37.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox37.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox37.Location = New System.Drawing.Point(0, 54)
        Me.CheckBox37.Name = "CheckBox37"
        Me.CheckBox37.Size = New System.Drawing.Size(480, 18)
        Me.CheckBox37.TabIndex = 8
        Me.CheckBox37.Text = "*.mp3"
        '
        'CheckBox38
        '
        Me.CheckBox38.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox38.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox38.Location = New System.Drawing.Point(0, 36)
        Me.CheckBox38.Name = "CheckBox38"
        Me.CheckBox38.Size = New System.Drawing.Size(480, 18)
        Me.CheckBox38.TabIndex = 7
        Me.CheckBox38.Text = "*.png"
        '
        'CheckBox39
        '
        Me.CheckBox39.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox39.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox39.Location = New System.Drawing.Point(0, 18)
        Me.CheckBox39.Name = "CheckBox39"
        Me.CheckBox39.Size = New System.Drawing.Size(480, 18)
        Me.CheckBox39.TabIndex = 6
        Me.CheckBox39.Text = "*.jpg"
        '
        'CheckBox40
        '
        Me.CheckBox40.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox40.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox40.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox40.Name = "CheckBox40"
        Me.CheckBox40.Size = New System.Drawing.Size(480, 18)
        Me.CheckBox40.TabIndex = 5
        Me.CheckBox40.Text = "*.gif"
        '
        'pnFilter3
        '
        Me.pnFilter3.Controls.Add(Me.CheckBox21)
        Me.pnFilter3.Controls.Add(Me.CheckBox22)
        Me.pnFilter3.Controls.Add(Me.CheckBox23)
        Me.pnFilter3.Controls.Add(Me.CheckBox24)
        Me.pnFilter3.Controls.Add(Me.CheckBox25)
        Me.pnFilter3.Controls.Add(Me.CheckBox26)
        Me.pnFilter3.Controls.Add(Me.CheckBox27)
        Me.pnFilter3.Controls.Add(Me.CheckBox28)
        Me.pnFilter3.Controls.Add(Me.CheckBox29)
        Me.pnFilter3.Controls.Add(Me.CheckBox30)
        Me.pnFilter3.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFilter3.Location = New System.Drawing.Point(257, 16)
        Me.pnFilter3.Name = "pnFilter3"
        Me.pnFilter3.Size = New System.Drawing.Size(133, 192)
        Me.pnFilter3.TabIndex = 2
        '
        'CheckBox21
        '
        Me.CheckBox21.Checked = True
        Me.CheckBox21.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox21.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox21.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox21.Location = New System.Drawing.Point(0, 162)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox21.TabIndex = 14
        Me.CheckBox21.Text = "*.xlsm"
        '
        'CheckBox22
        '
        Me.CheckBox22.Checked = True
        Me.CheckBox22.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox22.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox22.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox22.Location = New System.Drawing.Point(0, 144)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox22.TabIndex = 13
        Me.CheckBox22.Text = "*.docm"
        '
        'CheckBox23
        '
        Me.CheckBox23.Checked = True
        Me.CheckBox23.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox23.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox23.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox23.Location = New System.Drawing.Point(0, 126)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox23.TabIndex = 12
        Me.CheckBox23.Text = "*.pptx"
        '
        'CheckBox24
        '
        Me.CheckBox24.Checked = True
        Me.CheckBox24.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox24.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox24.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox24.Location = New System.Drawing.Point(0, 108)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox24.TabIndex = 11
        Me.CheckBox24.Text = "*.wri"
        '
        'CheckBox25
        '
        Me.CheckBox25.Checked = True
        Me.CheckBox25.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox25.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox25.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox25.Location = New System.Drawing.Point(0, 90)
        Me.CheckBox25.Name = "CheckBox25"
        Me.CheckBox25.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox25.TabIndex = 10
        Me.CheckBox25.Text = "*.wrf"
        '
        'CheckBox26
        '
        Me.CheckBox26.Checked = True
        Me.CheckBox26.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox26.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox26.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox26.Location = New System.Drawing.Point(0, 72)
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox26.TabIndex = 9
        Me.CheckBox26.Text = "*.wps"
        '
        'CheckBox27
        '
        Me.CheckBox27.Checked = True
        Me.CheckBox27.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox27.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox27.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox27.Location = New System.Drawing.Point(0, 54)
        Me.CheckBox27.Name = "CheckBox27"
        Me.CheckBox27.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox27.TabIndex = 8
        Me.CheckBox27.Text = "*.wpd"
        '
        'CheckBox28
        '
        Me.CheckBox28.Checked = True
        Me.CheckBox28.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox28.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox28.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox28.Location = New System.Drawing.Point(0, 36)
        Me.CheckBox28.Name = "CheckBox28"
        Me.CheckBox28.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox28.TabIndex = 7
        Me.CheckBox28.Text = "*.wku"
        '
        'CheckBox29
        '
        Me.CheckBox29.Checked = True
        Me.CheckBox29.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox29.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox29.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox29.Location = New System.Drawing.Point(0, 18)
        Me.CheckBox29.Name = "CheckBox29"
        Me.CheckBox29.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox29.TabIndex = 6
        Me.CheckBox29.Text = "*.wks"
        '
        'CheckBox30
        '
        Me.CheckBox30.Checked = True
        Me.CheckBox30.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox30.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox30.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox30.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox30.Name = "CheckBox30"
        Me.CheckBox30.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox30.TabIndex = 5
        Me.CheckBox30.Text = "*.wki"
        '
        'pnFilter2
        '
        Me.pnFilter2.Controls.Add(Me.CheckBox16)
        Me.pnFilter2.Controls.Add(Me.CheckBox17)
        Me.pnFilter2.Controls.Add(Me.CheckBox18)
        Me.pnFilter2.Controls.Add(Me.CheckBox19)
        Me.pnFilter2.Controls.Add(Me.CheckBox20)
        Me.pnFilter2.Controls.Add(Me.CheckBox11)
        Me.pnFilter2.Controls.Add(Me.CheckBox12)
        Me.pnFilter2.Controls.Add(Me.CheckBox13)
        Me.pnFilter2.Controls.Add(Me.CheckBox14)
        Me.pnFilter2.Controls.Add(Me.CheckBox15)
        Me.pnFilter2.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFilter2.Location = New System.Drawing.Point(121, 16)
        Me.pnFilter2.Name = "pnFilter2"
        Me.pnFilter2.Size = New System.Drawing.Size(136, 192)
        Me.pnFilter2.TabIndex = 1
        '
        'CheckBox16
        '
        Me.CheckBox16.Checked = True
        Me.CheckBox16.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox16.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox16.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox16.Location = New System.Drawing.Point(0, 162)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox16.TabIndex = 14
        Me.CheckBox16.Text = "*.wk?"
        '
        'CheckBox17
        '
        Me.CheckBox17.Checked = True
        Me.CheckBox17.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox17.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox17.Location = New System.Drawing.Point(0, 144)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox17.TabIndex = 13
        Me.CheckBox17.Text = "*.aww"
        '
        'CheckBox18
        '
        Me.CheckBox18.Checked = True
        Me.CheckBox18.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox18.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox18.Location = New System.Drawing.Point(0, 126)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox18.TabIndex = 12
        Me.CheckBox18.Text = "*.vsd"
        '
        'CheckBox19
        '
        Me.CheckBox19.Checked = True
        Me.CheckBox19.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox19.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox19.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox19.Location = New System.Drawing.Point(0, 108)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox19.TabIndex = 11
        Me.CheckBox19.Text = "*.tmd"
        '
        'CheckBox20
        '
        Me.CheckBox20.Checked = True
        Me.CheckBox20.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox20.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox20.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox20.Location = New System.Drawing.Point(0, 90)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox20.TabIndex = 10
        Me.CheckBox20.Text = "*.sxw"
        '
        'CheckBox11
        '
        Me.CheckBox11.Checked = True
        Me.CheckBox11.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox11.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox11.Location = New System.Drawing.Point(0, 72)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox11.TabIndex = 9
        Me.CheckBox11.Text = "*.sxc"
        '
        'CheckBox12
        '
        Me.CheckBox12.Checked = True
        Me.CheckBox12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox12.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox12.Location = New System.Drawing.Point(0, 54)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox12.TabIndex = 8
        Me.CheckBox12.Text = "*.rtf"
        '
        'CheckBox13
        '
        Me.CheckBox13.Checked = True
        Me.CheckBox13.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox13.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox13.Location = New System.Drawing.Point(0, 36)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox13.TabIndex = 7
        Me.CheckBox13.Text = "*.ppt"
        '
        'CheckBox14
        '
        Me.CheckBox14.Checked = True
        Me.CheckBox14.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox14.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox14.Location = New System.Drawing.Point(0, 18)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox14.TabIndex = 6
        Me.CheckBox14.Text = "*.xlsx"
        '
        'CheckBox15
        '
        Me.CheckBox15.Checked = True
        Me.CheckBox15.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox15.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox15.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox15.TabIndex = 5
        Me.CheckBox15.Text = "*.docx"
        '
        'pnFilter1
        '
        Me.pnFilter1.Controls.Add(Me.CheckBox6)
        Me.pnFilter1.Controls.Add(Me.CheckBox7)
        Me.pnFilter1.Controls.Add(Me.CheckBox8)
        Me.pnFilter1.Controls.Add(Me.CheckBox9)
        Me.pnFilter1.Controls.Add(Me.CheckBox10)
        Me.pnFilter1.Controls.Add(Me.CheckBox5)
        Me.pnFilter1.Controls.Add(Me.CheckBox4)
        Me.pnFilter1.Controls.Add(Me.CheckBox3)
        Me.pnFilter1.Controls.Add(Me.CheckBox2)
        Me.pnFilter1.Controls.Add(Me.CheckBox1)
        Me.pnFilter1.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFilter1.Location = New System.Drawing.Point(3, 16)
        Me.pnFilter1.Name = "pnFilter1"
        Me.pnFilter1.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.pnFilter1.Size = New System.Drawing.Size(118, 192)
        Me.pnFilter1.TabIndex = 0
        '
        'CheckBox6
        '
        Me.CheckBox6.Checked = True
        Me.CheckBox6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox6.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox6.Location = New System.Drawing.Point(5, 162)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox6.TabIndex = 9
        Me.CheckBox6.Text = "*.pdf"
        '
        'CheckBox7
        '
        Me.CheckBox7.Checked = True
        Me.CheckBox7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox7.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox7.Location = New System.Drawing.Point(5, 144)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox7.TabIndex = 8
        Me.CheckBox7.Text = "*.odt"
        '
        'CheckBox8
        '
        Me.CheckBox8.Checked = True
        Me.CheckBox8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox8.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox8.Location = New System.Drawing.Point(5, 126)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox8.TabIndex = 7
        Me.CheckBox8.Text = "*.ods"
        '
        'CheckBox9
        '
        Me.CheckBox9.Checked = True
        Me.CheckBox9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox9.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox9.Location = New System.Drawing.Point(5, 108)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox9.TabIndex = 6
        Me.CheckBox9.Text = "*.lwp"
        '
        'CheckBox10
        '
        Me.CheckBox10.Checked = True
        Me.CheckBox10.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox10.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox10.Location = New System.Drawing.Point(5, 90)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox10.TabIndex = 5
        Me.CheckBox10.Text = "*.jtd"
        '
        'CheckBox5
        '
        Me.CheckBox5.Checked = True
        Me.CheckBox5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox5.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox5.Location = New System.Drawing.Point(5, 72)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox5.TabIndex = 4
        Me.CheckBox5.Text = "*.cwk"
        '
        'CheckBox4
        '
        Me.CheckBox4.Checked = True
        Me.CheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox4.Location = New System.Drawing.Point(5, 54)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox4.TabIndex = 3
        Me.CheckBox4.Text = "*.aww"
        '
        'CheckBox3
        '
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox3.Location = New System.Drawing.Point(5, 36)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox3.TabIndex = 2
        Me.CheckBox3.Text = "*.aws"
        '
        'CheckBox2
        '
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox2.Location = New System.Drawing.Point(5, 18)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox2.TabIndex = 1
        Me.CheckBox2.Text = "*.xls"
        '
        'CheckBox1
        '
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox1.Location = New System.Drawing.Point(5, 0)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "*.doc"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Panel54)
        Me.GroupBox10.Controls.Add(Me.Panel49)
        Me.GroupBox10.Controls.Add(Me.Panel47)
        Me.GroupBox10.Controls.Add(Me.Panel5)
        Me.GroupBox10.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox10.Location = New System.Drawing.Point(3, 53)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(873, 115)
        Me.GroupBox10.TabIndex = 2
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Archive Settings"
        '
        'Panel54
        '
        Me.Panel54.Controls.Add(Me.tbSize)
        Me.Panel54.Controls.Add(Me.Label36)
        Me.Panel54.Controls.Add(Me.Label35)
        Me.Panel54.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel54.Location = New System.Drawing.Point(3, 82)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(867, 20)
        Me.Panel54.TabIndex = 8
        '
        'tbSize
        '
        Me.tbSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbSize.Location = New System.Drawing.Point(31, 0)
        Me.tbSize.Maximum = 100
        Me.tbSize.Minimum = 1
        Me.tbSize.Name = "tbSize"
        Me.tbSize.Size = New System.Drawing.Size(797, 20)
        Me.tbSize.TabIndex = 4
        Me.tbSize.TickFrequency = 10
        Me.tbSize.Value = 1
        '
        'Label36
        '
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label36.Location = New System.Drawing.Point(828, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(39, 20)
        Me.Label36.TabIndex = 2
        Me.Label36.Text = "100mb"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label35
        '
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label35.Location = New System.Drawing.Point(0, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(31, 20)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "1mb"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel49
        '
        Me.Panel49.Controls.Add(Me.txtBackupSize)
        Me.Panel49.Controls.Add(Me.Label34)
        Me.Panel49.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel49.Location = New System.Drawing.Point(3, 60)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(867, 22)
        Me.Panel49.TabIndex = 7
        '
        'txtBackupSize
        '
        Me.txtBackupSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBackupSize.Location = New System.Drawing.Point(100, 0)
        Me.txtBackupSize.Name = "txtBackupSize"
        Me.txtBackupSize.Size = New System.Drawing.Size(767, 20)
        Me.txtBackupSize.TabIndex = 3
        '
        'Label34
        '
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label34.Location = New System.Drawing.Point(0, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(100, 22)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Maximum File Size"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel47
        '
        Me.Panel47.Controls.Add(Me.txtBackupPass)
        Me.Panel47.Controls.Add(Me.Label33)
        Me.Panel47.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel47.Location = New System.Drawing.Point(3, 38)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(867, 22)
        Me.Panel47.TabIndex = 6
        '
        'txtBackupPass
        '
        Me.txtBackupPass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBackupPass.Location = New System.Drawing.Point(100, 0)
        Me.txtBackupPass.Name = "txtBackupPass"
        Me.txtBackupPass.Size = New System.Drawing.Size(767, 20)
        Me.txtBackupPass.TabIndex = 2
        '
        'Label33
        '
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label33.Location = New System.Drawing.Point(0, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(100, 22)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Password"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtBackupDir)
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 16)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(867, 22)
        Me.Panel5.TabIndex = 4
        '
        'txtBackupDir
        '
        Me.txtBackupDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBackupDir.Location = New System.Drawing.Point(100, 0)
        Me.txtBackupDir.Name = "txtBackupDir"
        Me.txtBackupDir.Size = New System.Drawing.Size(767, 20)
        Me.txtBackupDir.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 22)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "FTP Directory"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Location = New System.Drawing.Point(3, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(873, 17)
        Me.Label6.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lblRepeat)
        Me.Panel4.Controls.Add(Me.cbxInterval)
        Me.Panel4.Controls.Add(Me.dtpNextRun)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 16)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(873, 20)
        Me.Panel4.TabIndex = 0
        '
        'lblRepeat
        '
        Me.lblRepeat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRepeat.Location = New System.Drawing.Point(246, 0)
        Me.lblRepeat.Name = "lblRepeat"
        Me.lblRepeat.Size = New System.Drawing.Size(508, 20)
        Me.lblRepeat.TabIndex = 12
        Me.lblRepeat.Text = "Repeat Interval"
        Me.lblRepeat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxInterval
        '
        Me.cbxInterval.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbxInterval.Items.AddRange(New Object() {"Daily", "Weekly", "Eight Day", "Bi-Weekly", "Monthly"})
        Me.cbxInterval.Location = New System.Drawing.Point(754, 0)
        Me.cbxInterval.Name = "cbxInterval"
        Me.cbxInterval.Size = New System.Drawing.Size(119, 21)
        Me.cbxInterval.TabIndex = 13
        '
        'dtpNextRun
        '
        Me.dtpNextRun.CustomFormat = "MM/dd/yyyy hh:mm:tt"
        Me.dtpNextRun.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpNextRun.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpNextRun.Location = New System.Drawing.Point(100, 0)
        Me.dtpNextRun.Name = "dtpNextRun"
        Me.dtpNextRun.ShowUpDown = True
        Me.dtpNextRun.Size = New System.Drawing.Size(146, 20)
        Me.dtpNextRun.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Next Backup Time"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkbackup)
        Me.Panel3.Controls.Add(Me.btnBackup)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 439)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(879, 21)
        Me.Panel3.TabIndex = 1
        '
        'chkbackup
        '
        Me.chkbackup.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkbackup.Enabled = False
        Me.chkbackup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkbackup.Location = New System.Drawing.Point(0, 0)
        Me.chkbackup.Name = "chkbackup"
        Me.chkbackup.Size = New System.Drawing.Size(183, 21)
        Me.chkbackup.TabIndex = 1
        Me.chkbackup.Text = "Backup Enabled"
        '
        'btnBackup
        '
        Me.btnBackup.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBackup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBackup.Location = New System.Drawing.Point(771, 0)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(108, 21)
        Me.btnBackup.TabIndex = 2
        Me.btnBackup.Text = "Enable Backup"
        Me.btnBackup.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tpgVisio
        '
        Me.tpgVisio.ImageIndex = 4
        Me.tpgVisio.Location = New System.Drawing.Point(4, 80)
        Me.tpgVisio.Name = "tpgVisio"
        Me.tpgVisio.Padding = New System.Windows.Forms.Padding(2)
        Me.tpgVisio.Size = New System.Drawing.Size(192, 16)
        Me.tpgVisio.TabIndex = 2
        Me.tpgVisio.Text = "Visio #1"
        Me.tpgVisio.UseVisualStyleBackColor = True
        '
        'tpgVisio2
        '
        Me.tpgVisio2.ImageIndex = 4
        Me.tpgVisio2.Location = New System.Drawing.Point(4, 99)
        Me.tpgVisio2.Name = "tpgVisio2"
        Me.tpgVisio2.Padding = New System.Windows.Forms.Padding(2)
        Me.tpgVisio2.Size = New System.Drawing.Size(192, 0)
        Me.tpgVisio2.TabIndex = 3
        Me.tpgVisio2.Text = "Visio #2"
        Me.tpgVisio2.UseVisualStyleBackColor = True
        '
        'tpgSnmpSettings
        '
        Me.tpgSnmpSettings.BackColor = System.Drawing.SystemColors.Control
        Me.tpgSnmpSettings.Controls.Add(Me.gbMainSnmpV3Settings)
        Me.tpgSnmpSettings.Location = New System.Drawing.Point(4, 99)
        Me.tpgSnmpSettings.Name = "tpgSnmpSettings"
        Me.tpgSnmpSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgSnmpSettings.Size = New System.Drawing.Size(192, 0)
        Me.tpgSnmpSettings.TabIndex = 9
        Me.tpgSnmpSettings.Text = "Snmp Settings"
        '
        'gbMainSnmpV3Settings
        '
        Me.gbMainSnmpV3Settings.Controls.Add(Me.textBoxSelfProbingV1ComunityName)
        Me.gbMainSnmpV3Settings.Controls.Add(Me.Label117)
        Me.gbMainSnmpV3Settings.Controls.Add(Me.cbSelfProbeSnmpVersion)
        Me.gbMainSnmpV3Settings.Controls.Add(Me.Label116)
        Me.gbMainSnmpV3Settings.Controls.Add(Me.gbSelfProbingSnmpV3)
        Me.gbMainSnmpV3Settings.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbMainSnmpV3Settings.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbMainSnmpV3Settings.Location = New System.Drawing.Point(3, 3)
        Me.gbMainSnmpV3Settings.MinimumSize = New System.Drawing.Size(380, 92)
        Me.gbMainSnmpV3Settings.Name = "gbMainSnmpV3Settings"
        Me.gbMainSnmpV3Settings.Size = New System.Drawing.Size(380, 114)
        Me.gbMainSnmpV3Settings.TabIndex = 13
        Me.gbMainSnmpV3Settings.TabStop = False
        Me.gbMainSnmpV3Settings.Text = "SNMP Settings"
        '
        'textBoxSelfProbingV1ComunityName
        '
        Me.textBoxSelfProbingV1ComunityName.Location = New System.Drawing.Point(164, 54)
        Me.textBoxSelfProbingV1ComunityName.Name = "textBoxSelfProbingV1ComunityName"
        Me.textBoxSelfProbingV1ComunityName.Size = New System.Drawing.Size(121, 20)
        Me.textBoxSelfProbingV1ComunityName.TabIndex = 30
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(7, 57)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(150, 13)
        Me.Label117.TabIndex = 31
        Me.Label117.Text = "Version 1/2 Community Name:"
        Me.Label117.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbSelfProbeSnmpVersion
        '
        Me.cbSelfProbeSnmpVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSelfProbeSnmpVersion.Items.AddRange(New Object() {"V1", "V2c", "V3"})
        Me.cbSelfProbeSnmpVersion.Location = New System.Drawing.Point(164, 23)
        Me.cbSelfProbeSnmpVersion.Name = "cbSelfProbeSnmpVersion"
        Me.cbSelfProbeSnmpVersion.Size = New System.Drawing.Size(91, 21)
        Me.cbSelfProbeSnmpVersion.TabIndex = 28
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(82, 29)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(79, 13)
        Me.Label116.TabIndex = 29
        Me.Label116.Text = "SNMP Version:"
        Me.Label116.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbSelfProbingSnmpV3
        '
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.checkBoxSelfProbeRevealPassword)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.comboBoxSelfProbeEncrMethod)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.comboBoxSelfProbeAuthMethod)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.Label121)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.Label122)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.TextBoxSelfProbeV3EncPassword)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.TextBoxSelfProbeV3AuthPassword)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.Label123)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.TextBoxSelfProbeV3UserName)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.Label124)
        Me.gbSelfProbingSnmpV3.Controls.Add(Me.Label125)
        Me.gbSelfProbingSnmpV3.Location = New System.Drawing.Point(290, 14)
        Me.gbSelfProbingSnmpV3.Name = "gbSelfProbingSnmpV3"
        Me.gbSelfProbingSnmpV3.Size = New System.Drawing.Size(377, 92)
        Me.gbSelfProbingSnmpV3.TabIndex = 13
        Me.gbSelfProbingSnmpV3.TabStop = False
        Me.gbSelfProbingSnmpV3.Text = "Snmp V3 Settings"
        '
        'checkBoxSelfProbeRevealPassword
        '
        Me.checkBoxSelfProbeRevealPassword.AutoSize = True
        Me.checkBoxSelfProbeRevealPassword.Location = New System.Drawing.Point(256, 16)
        Me.checkBoxSelfProbeRevealPassword.Name = "checkBoxSelfProbeRevealPassword"
        Me.checkBoxSelfProbeRevealPassword.Size = New System.Drawing.Size(114, 17)
        Me.checkBoxSelfProbeRevealPassword.TabIndex = 19
        Me.checkBoxSelfProbeRevealPassword.Text = "Reveal Passwords"
        Me.checkBoxSelfProbeRevealPassword.UseVisualStyleBackColor = False
        '
        'comboBoxSelfProbeEncrMethod
        '
        Me.comboBoxSelfProbeEncrMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxSelfProbeEncrMethod.Items.AddRange(New Object() {"", "DES", "AES", "3DES"})
        Me.comboBoxSelfProbeEncrMethod.Location = New System.Drawing.Point(303, 60)
        Me.comboBoxSelfProbeEncrMethod.Name = "comboBoxSelfProbeEncrMethod"
        Me.comboBoxSelfProbeEncrMethod.Size = New System.Drawing.Size(69, 21)
        Me.comboBoxSelfProbeEncrMethod.TabIndex = 23
        '
        'comboBoxSelfProbeAuthMethod
        '
        Me.comboBoxSelfProbeAuthMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxSelfProbeAuthMethod.Items.AddRange(New Object() {"", "MD5", "SHA"})
        Me.comboBoxSelfProbeAuthMethod.Location = New System.Drawing.Point(303, 37)
        Me.comboBoxSelfProbeAuthMethod.Name = "comboBoxSelfProbeAuthMethod"
        Me.comboBoxSelfProbeAuthMethod.Size = New System.Drawing.Size(69, 21)
        Me.comboBoxSelfProbeAuthMethod.TabIndex = 21
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(254, 63)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(43, 13)
        Me.Label121.TabIndex = 28
        Me.Label121.Text = "Method"
        Me.Label121.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(254, 40)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(43, 13)
        Me.Label122.TabIndex = 27
        Me.Label122.Text = "Method"
        Me.Label122.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxSelfProbeV3EncPassword
        '
        Me.TextBoxSelfProbeV3EncPassword.Location = New System.Drawing.Point(106, 60)
        Me.TextBoxSelfProbeV3EncPassword.Name = "TextBoxSelfProbeV3EncPassword"
        Me.TextBoxSelfProbeV3EncPassword.Size = New System.Drawing.Size(121, 20)
        Me.TextBoxSelfProbeV3EncPassword.TabIndex = 22
        Me.TextBoxSelfProbeV3EncPassword.UseSystemPasswordChar = True
        '
        'TextBoxSelfProbeV3AuthPassword
        '
        Me.TextBoxSelfProbeV3AuthPassword.Location = New System.Drawing.Point(106, 37)
        Me.TextBoxSelfProbeV3AuthPassword.Name = "TextBoxSelfProbeV3AuthPassword"
        Me.TextBoxSelfProbeV3AuthPassword.Size = New System.Drawing.Size(121, 20)
        Me.TextBoxSelfProbeV3AuthPassword.TabIndex = 20
        Me.TextBoxSelfProbeV3AuthPassword.UseSystemPasswordChar = True
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(6, 63)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(75, 13)
        Me.Label123.TabIndex = 26
        Me.Label123.Text = "Enc Password"
        Me.Label123.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxSelfProbeV3UserName
        '
        Me.TextBoxSelfProbeV3UserName.Location = New System.Drawing.Point(106, 14)
        Me.TextBoxSelfProbeV3UserName.Name = "TextBoxSelfProbeV3UserName"
        Me.TextBoxSelfProbeV3UserName.Size = New System.Drawing.Size(121, 20)
        Me.TextBoxSelfProbeV3UserName.TabIndex = 18
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(6, 40)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(78, 13)
        Me.Label124.TabIndex = 24
        Me.Label124.Text = "Auth Password"
        Me.Label124.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(6, 17)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(55, 13)
        Me.Label125.TabIndex = 25
        Me.Label125.Text = "Username"
        Me.Label125.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpgStatus
        '
        Me.tpgStatus.Controls.Add(Me.UcStatus1)
        Me.tpgStatus.Location = New System.Drawing.Point(4, 99)
        Me.tpgStatus.Name = "tpgStatus"
        Me.tpgStatus.Size = New System.Drawing.Size(192, 0)
        Me.tpgStatus.TabIndex = 10
        Me.tpgStatus.Text = "Status"
        Me.tpgStatus.UseVisualStyleBackColor = True
        '
        'UcStatus1
        '
        Me.UcStatus1.BackColor = System.Drawing.SystemColors.Control
        Me.UcStatus1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcStatus1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcStatus1.Location = New System.Drawing.Point(0, 0)
        Me.UcStatus1.Name = "UcStatus1"
        Me.UcStatus1.Size = New System.Drawing.Size(192, 0)
        Me.UcStatus1.TabIndex = 0
        '
        'ManagedServicesTabPage
        '
        Me.ManagedServicesTabPage.Controls.Add(Me.LocationManagedServicesView)
        Me.ManagedServicesTabPage.Location = New System.Drawing.Point(4, 118)
        Me.ManagedServicesTabPage.Name = "ManagedServicesTabPage"
        Me.ManagedServicesTabPage.Size = New System.Drawing.Size(192, 0)
        Me.ManagedServicesTabPage.TabIndex = 12
        Me.ManagedServicesTabPage.Text = "Managed Services"
        Me.ManagedServicesTabPage.UseVisualStyleBackColor = True
        '
        'LocationManagedServicesView
        '
        Me.LocationManagedServicesView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LocationManagedServicesView.Location = New System.Drawing.Point(0, 0)
        Me.LocationManagedServicesView.MinimumSize = New System.Drawing.Size(750, 400)
        Me.LocationManagedServicesView.Name = "LocationManagedServicesView"
        Me.LocationManagedServicesView.Size = New System.Drawing.Size(750, 400)
        Me.LocationManagedServicesView.TabIndex = 0
        '
        'tpgComputers
        '
        Me.tpgComputers.Controls.Add(Me.ComputersListView)
        Me.tpgComputers.ImageKey = "Computer"
        Me.tpgComputers.Location = New System.Drawing.Point(4, 118)
        Me.tpgComputers.Name = "tpgComputers"
        Me.tpgComputers.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgComputers.Size = New System.Drawing.Size(192, 0)
        Me.tpgComputers.TabIndex = 13
        Me.tpgComputers.Text = "Computers"
        Me.tpgComputers.UseVisualStyleBackColor = True
        '
        'ComputersListView
        '
        Me.ComputersListView.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.ComputersListView.AutoRefresh = False
        Me.ComputersListView.AutoRefreshTime = -1
        Me.ComputersListView.ClientList = Nothing
        Me.ComputersListView.ColumnList = Nothing
        Me.ComputersListView.ComputersList = Nothing
        Me.ComputersListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComputersListView.FieldList = Nothing
        Me.ComputersListView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComputersListView.GroupField = ""
        Me.ComputersListView.HiddenList = Nothing
        Me.ComputersListView.IDColumn = ""
        Me.ComputersListView.ImageList = Nothing
        Me.ComputersListView.LabListName = "LabListView"
        Me.ComputersListView.ListTag = Nothing
        Me.ComputersListView.Location = New System.Drawing.Point(3, 3)
        Me.ComputersListView.LocationsList = Nothing
        Me.ComputersListView.Name = "ComputersListView"
        Me.ComputersListView.objDB = Nothing
        Me.ComputersListView.PageNumber = 1
        Me.ComputersListView.PageSize = 30
        Me.ComputersListView.SettingsName = "Generic1"
        Me.ComputersListView.ShowFilterMenu = True
        Me.ComputersListView.ShowOptionsMenu = True
        Me.ComputersListView.Size = New System.Drawing.Size(186, 0)
        Me.ComputersListView.SortField = ""
        Me.ComputersListView.SortOrder = 1
        Me.ComputersListView.SQLBody = ""
        Me.ComputersListView.SQLWhere = ""
        Me.ComputersListView.TabIndex = 2
        Me.ComputersListView.UsersList = Nothing
        '
        'tpgNetworkDevices
        '
        Me.tpgNetworkDevices.Controls.Add(Me.NetworkDevicesListView)
        Me.tpgNetworkDevices.ImageKey = "NetworkDevice"
        Me.tpgNetworkDevices.Location = New System.Drawing.Point(4, 137)
        Me.tpgNetworkDevices.Name = "tpgNetworkDevices"
        Me.tpgNetworkDevices.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgNetworkDevices.Size = New System.Drawing.Size(192, 0)
        Me.tpgNetworkDevices.TabIndex = 14
        Me.tpgNetworkDevices.Text = "Network Devices"
        Me.tpgNetworkDevices.UseVisualStyleBackColor = True
        '
        'NetworkDevicesListView
        '
        Me.NetworkDevicesListView.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.NetworkDevicesListView.AutoRefresh = False
        Me.NetworkDevicesListView.AutoRefreshTime = -1
        Me.NetworkDevicesListView.ClientList = Nothing
        Me.NetworkDevicesListView.ColumnList = Nothing
        Me.NetworkDevicesListView.ComputersList = Nothing
        Me.NetworkDevicesListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NetworkDevicesListView.FieldList = Nothing
        Me.NetworkDevicesListView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NetworkDevicesListView.GroupField = ""
        Me.NetworkDevicesListView.HiddenList = Nothing
        Me.NetworkDevicesListView.IDColumn = ""
        Me.NetworkDevicesListView.ImageList = Nothing
        Me.NetworkDevicesListView.LabListName = "LabListView"
        Me.NetworkDevicesListView.ListTag = Nothing
        Me.NetworkDevicesListView.Location = New System.Drawing.Point(3, 3)
        Me.NetworkDevicesListView.LocationsList = Nothing
        Me.NetworkDevicesListView.Name = "NetworkDevicesListView"
        Me.NetworkDevicesListView.objDB = Nothing
        Me.NetworkDevicesListView.PageNumber = 1
        Me.NetworkDevicesListView.PageSize = 30
        Me.NetworkDevicesListView.SettingsName = "Generic1"
        Me.NetworkDevicesListView.ShowFilterMenu = True
        Me.NetworkDevicesListView.ShowOptionsMenu = True
        Me.NetworkDevicesListView.Size = New System.Drawing.Size(186, 0)
        Me.NetworkDevicesListView.SortField = ""
        Me.NetworkDevicesListView.SortOrder = 1
        Me.NetworkDevicesListView.SQLBody = ""
        Me.NetworkDevicesListView.SQLWhere = ""
        Me.NetworkDevicesListView.TabIndex = 2
        Me.NetworkDevicesListView.UsersList = Nothing
        '
        'tpgContacts
        '
        Me.tpgContacts.Controls.Add(Me.ContactsListView)
        Me.tpgContacts.ImageKey = "Contact"
        Me.tpgContacts.Location = New System.Drawing.Point(4, 137)
        Me.tpgContacts.Name = "tpgContacts"
        Me.tpgContacts.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgContacts.Size = New System.Drawing.Size(192, 0)
        Me.tpgContacts.TabIndex = 15
        Me.tpgContacts.Text = "Contacts"
        Me.tpgContacts.UseVisualStyleBackColor = True
        '
        'ContactsListView
        '
        Me.ContactsListView.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.ContactsListView.AutoRefresh = False
        Me.ContactsListView.AutoRefreshTime = -1
        Me.ContactsListView.ClientList = Nothing
        Me.ContactsListView.ColumnList = Nothing
        Me.ContactsListView.ComputersList = Nothing
        Me.ContactsListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContactsListView.FieldList = Nothing
        Me.ContactsListView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactsListView.GroupField = ""
        Me.ContactsListView.HiddenList = Nothing
        Me.ContactsListView.IDColumn = ""
        Me.ContactsListView.ImageList = Nothing
        Me.ContactsListView.LabListName = "LabListView"
        Me.ContactsListView.ListTag = Nothing
        Me.ContactsListView.Location = New System.Drawing.Point(3, 3)
        Me.ContactsListView.LocationsList = Nothing
        Me.ContactsListView.Name = "ContactsListView"
        Me.ContactsListView.objDB = Nothing
        Me.ContactsListView.PageNumber = 1
        Me.ContactsListView.PageSize = 30
        Me.ContactsListView.SettingsName = "Generic1"
        Me.ContactsListView.ShowFilterMenu = True
        Me.ContactsListView.ShowOptionsMenu = True
        Me.ContactsListView.Size = New System.Drawing.Size(186, 0)
        Me.ContactsListView.SortField = ""
        Me.ContactsListView.SortOrder = 1
        Me.ContactsListView.SQLBody = ""
        Me.ContactsListView.SQLWhere = ""
        Me.ContactsListView.TabIndex = 2
        Me.ContactsListView.UsersList = Nothing
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "")
        Me.ImageList2.Images.SetKeyName(1, "")
        Me.ImageList2.Images.SetKeyName(2, "")
        Me.ImageList2.Images.SetKeyName(3, "")
        Me.ImageList2.Images.SetKeyName(4, "")
        Me.ImageList2.Images.SetKeyName(5, "")
        Me.ImageList2.Images.SetKeyName(6, "")
        Me.ImageList2.Images.SetKeyName(7, "")
        Me.ImageList2.Images.SetKeyName(8, "RemoteBackup.png")
        Me.ImageList2.Images.SetKeyName(9, "application_go.png")
        Me.ImageList2.Images.SetKeyName(10, "Message.png")
        Me.ImageList2.Images.SetKeyName(11, "Contact")
        Me.ImageList2.Images.SetKeyName(12, "NetworkDevice")
        Me.ImageList2.Images.SetKeyName(13, "Computer")
        '
        'MenuVisio
        '
        Me.MenuVisio.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Load Visio Drawing"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "Delete Drawing"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "Export to Visio"
        '
        'MenuPasswords
        '
        Me.MenuPasswords.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem12, Me.MenuItem13, Me.MenuItem14, Me.MenuItem15, Me.MenuItem16, Me.MenuItem17, Me.MenuItem18, Me.MenuItem19, Me.MenuItem20, Me.MenuItem21, Me.MenuItem22})
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 0
        Me.MenuItem12.Text = "Add Entry"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 1
        Me.MenuItem13.Text = "Edit Entry"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 2
        Me.MenuItem14.Text = "Delete Entry"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 3
        Me.MenuItem15.Text = "-"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 4
        Me.MenuItem16.Text = "Copy UserName"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 5
        Me.MenuItem17.Text = "Copy Password"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 6
        Me.MenuItem18.Text = "Copy URL"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 7
        Me.MenuItem19.Text = "Open URL"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 8
        Me.MenuItem20.Text = "-"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 9
        Me.MenuItem21.Text = "Show/Hide Passwords"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 10
        Me.MenuItem22.Text = "Import Passwords"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Visio Drawings|*.vsd|Visio XML Drawings|*.vdx"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.AddExtension = False
        Me.SaveFileDialog1.Filter = "CSV|*.csv"
        '
        'AlertTemplateSelector
        '
        Me.AlertTemplateSelector.AlertTemplateID = 0
        Me.AlertTemplateSelector.AlignComment = System.Drawing.ContentAlignment.TopRight
        Me.AlertTemplateSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertTemplateSelector.Location = New System.Drawing.Point(3, 16)
        Me.AlertTemplateSelector.Name = "AlertTemplateSelector"
        Me.AlertTemplateSelector.Size = New System.Drawing.Size(176, 0)
        Me.AlertTemplateSelector.TabIndex = 3
        '
        'frmLocation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(891, 541)
        Me.Controls.Add(Me.TabControlLocationSettings)
        Me.Controls.Add(Me.pnlButtons)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmLocation"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Text = "     "
        Me.boxClients.ResumeLayout(False)
        Me.pnlNotes.ResumeLayout(False)
        Me.pnlNotes.PerformLayout()
        Me.TicketSettingsGroupBox.ResumeLayout(False)
        Me.TicketSettingsGroupBox.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlContact.ResumeLayout(False)
        Me.pnlContact.PerformLayout()
        Me.pnlCityInfo.ResumeLayout(False)
        Me.pnlCityInfo.PerformLayout()
        Me.Address2Panel.ResumeLayout(False)
        Me.Address2Panel.PerformLayout()
        Me.pnlAddress1.ResumeLayout(False)
        Me.pnlAddress1.PerformLayout()
        Me.pnlCompany.ResumeLayout(False)
        Me.pnlDspName.ResumeLayout(False)
        Me.pnlDspName.PerformLayout()
        Me.pnlButtons.ResumeLayout(False)
        Me.TabControlLocationSettings.ResumeLayout(False)
        Me.tpgGeneral.ResumeLayout(False)
        Me.tpgInfo.ResumeLayout(False)
        Me.grpExtraData.ResumeLayout(False)
        Me.tpgDeployment.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlSchedule.ResumeLayout(False)
        Me.tpgPasswords.ResumeLayout(False)
        Me.tpgBackup.ResumeLayout(False)
        Me.gbxBackup.ResumeLayout(False)
        Me.gbxExtensions.ResumeLayout(False)
        Me.pnFilter4.ResumeLayout(False)
        Me.pnFilter3.ResumeLayout(False)
        Me.pnFilter2.ResumeLayout(False)
        Me.pnFilter1.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.Panel54.ResumeLayout(False)
        Me.Panel54.PerformLayout()
        CType(Me.tbSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel49.ResumeLayout(False)
        Me.Panel49.PerformLayout()
        Me.Panel47.ResumeLayout(False)
        Me.Panel47.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.tpgSnmpSettings.ResumeLayout(False)
        Me.gbMainSnmpV3Settings.ResumeLayout(False)
        Me.gbMainSnmpV3Settings.PerformLayout()
        Me.gbSelfProbingSnmpV3.ResumeLayout(False)
        Me.gbSelfProbingSnmpV3.PerformLayout()
        Me.tpgStatus.ResumeLayout(False)
        Me.ManagedServicesTabPage.ResumeLayout(False)
        Me.tpgComputers.ResumeLayout(False)
        Me.tpgNetworkDevices.ResumeLayout(False)
        Me.tpgContacts.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
