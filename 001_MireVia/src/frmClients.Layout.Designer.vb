Partial Class frmClients
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClients))
        Me.txtFirstName = New System.Windows.Forms.TextBox()
        Me.txtLastName = New System.Windows.Forms.TextBox()
        Me.txtCompany = New System.Windows.Forms.TextBox()
        Me.txtAddress1 = New System.Windows.Forms.TextBox()
        Me.txtAddress2 = New System.Windows.Forms.TextBox()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.txtState = New System.Windows.Forms.TextBox()
        Me.txtZip = New System.Windows.Forms.TextBox()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblFName = New System.Windows.Forms.Label()
        Me.lblLName = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.lblAddress1 = New System.Windows.Forms.Label()
        Me.lblAddress2 = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblState = New System.Windows.Forms.Label()
        Me.lblZip = New System.Windows.Forms.Label()
        Me.lblPhone = New System.Windows.Forms.Label()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.lblFax = New System.Windows.Forms.Label()
        Me.lblLastedit = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.boxClients = New System.Windows.Forms.GroupBox()
        Me.pnlNotes = New System.Windows.Forms.Panel()
        Me.TicketSettingsGroupBox = New System.Windows.Forms.GroupBox()
        Me.GlobalTicketCategoryLabel = New System.Windows.Forms.Label()
        Me.GlobalTicketLabel = New System.Windows.Forms.Label()
        Me.TicketCategoryComboBox = New System.Windows.Forms.ComboBox()
        Me.TrayCategoryLabel = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.chkDisabled = New System.Windows.Forms.CheckBox()
        Me.chkHideClient = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtNewTicketNotification = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkSupport = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtExternalID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSupportHours = New System.Windows.Forms.TextBox()
        Me.Splitter5 = New System.Windows.Forms.Splitter()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbxSupportContract = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlContact = New System.Windows.Forms.Panel()
        Me.txtCountry = New System.Windows.Forms.TextBox()
        Me.Splitter4 = New System.Windows.Forms.Splitter()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.btnPhone = New System.Windows.Forms.Button()
        Me.pnlCityInfo = New System.Windows.Forms.Panel()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.pnlAddress2 = New System.Windows.Forms.Panel()
        Me.pnlAddress1 = New System.Windows.Forms.Panel()
        Me.btnMapQuest = New System.Windows.Forms.Button()
        Me.pnlName = New System.Windows.Forms.Panel()
        Me.Splitter6 = New System.Windows.Forms.Splitter()
        Me.pnlCompany = New System.Windows.Forms.Panel()
        Me.pnlDspName = New System.Windows.Forms.Panel()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.btnSaveDocs = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnCRM = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Help_Client = New System.Windows.Forms.HelpProvider()
        Me.tbMain = New System.Windows.Forms.TabControl()
        Me.tpgGeneral = New System.Windows.Forms.TabPage()
        Me.tpgExtra = New System.Windows.Forms.TabPage()
        Me.grpExtraData = New System.Windows.Forms.GroupBox()
        Me.pnlExtraData = New System.Windows.Forms.Panel()
        Me.tpgPasswords = New System.Windows.Forms.TabPage()
        Me.objPasswords = New MireVia.ucPasswords()
        Me.tpgDocuments = New System.Windows.Forms.TabPage()
        Me.lvDocuments = New System.Windows.Forms.ListView()
        Me.chFileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chLastUser = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MenuDocs = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItemDocDel = New System.Windows.Forms.MenuItem()
        Me.MenuItem38 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItemDocOpen = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.tpgTimeSlips = New System.Windows.Forms.TabPage()
        Me.lstTimeSheet = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tpgContacts = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ContactsListView = New MireVia.LabListView()
        Me.PopupContainerControl1 = New DevExpress.XtraEditors.PopupContainerControl()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.ComputersForAssociationGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ComputersForAssociationGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ComputerIdColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ComputerNameColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LocationColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AssociateComputerToContactButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ComputersForAssociationPopupEdit = New DevExpress.XtraEditors.PopupContainerEdit()
        Me.AssociatedComputersLabel = New System.Windows.Forms.Label()
        Me.AssociatedComputersListBox = New System.Windows.Forms.ListBox()
        Me.AssociatedComputersContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveAssociatedComputerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetContactAsPrimaryForThisComputerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tpgTickets = New System.Windows.Forms.TabPage()
        Me.objTickets = New MireVia.ucTicketsList()
        Me.tpgProjects = New System.Windows.Forms.TabPage()
        Me.lstProjects = New System.Windows.Forms.ListView()
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ProjectMenu = New System.Windows.Forms.ContextMenu()
        Me.MenuItem23 = New System.Windows.Forms.MenuItem()
        Me.MenuItemProject = New System.Windows.Forms.MenuItem()
        Me.MenuItemProjDel = New System.Windows.Forms.MenuItem()
        Me.MenuItem25 = New System.Windows.Forms.MenuItem()
        Me.MenuItem36 = New System.Windows.Forms.MenuItem()
        Me.tpgProductKeys = New System.Windows.Forms.TabPage()
        Me.objProductKeys = New MireVia.LabListView()
        Me.tpgLicenses = New System.Windows.Forms.TabPage()
        Me.lstLicense = New System.Windows.Forms.ListView()
        Me.ColumnHeader30 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader31 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader32 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader33 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LicenseMenu = New System.Windows.Forms.ContextMenu()
        Me.MenuItem30 = New System.Windows.Forms.MenuItem()
        Me.MenuItemLicencedApp = New System.Windows.Forms.MenuItem()
        Me.MenuItemLicDel = New System.Windows.Forms.MenuItem()
        Me.MenuItem35 = New System.Windows.Forms.MenuItem()
        Me.tpgPerm = New System.Windows.Forms.TabPage()
        Me.pnlPermissions = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.gbxPerm = New System.Windows.Forms.GroupBox()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.permChk6 = New System.Windows.Forms.CheckBox()
        Me.permChk5 = New System.Windows.Forms.CheckBox()
        Me.permChk4 = New System.Windows.Forms.CheckBox()
        Me.permChk3 = New System.Windows.Forms.CheckBox()
        Me.permChk2 = New System.Windows.Forms.CheckBox()
        Me.permChk1 = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.permChk30 = New System.Windows.Forms.CheckBox()
        Me.permChk29 = New System.Windows.Forms.CheckBox()
        Me.permChk28 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.permChk18 = New System.Windows.Forms.CheckBox()
        Me.permChk17 = New System.Windows.Forms.CheckBox()
        Me.permChk16 = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.permChk15 = New System.Windows.Forms.CheckBox()
        Me.permChk14 = New System.Windows.Forms.CheckBox()
        Me.permChk13 = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.permChk12 = New System.Windows.Forms.CheckBox()
        Me.permChk11 = New System.Windows.Forms.CheckBox()
        Me.permChk10 = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.permChk9 = New System.Windows.Forms.CheckBox()
        Me.permChk8 = New System.Windows.Forms.CheckBox()
        Me.permChk7 = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.permChk21 = New System.Windows.Forms.CheckBox()
        Me.permChk20 = New System.Windows.Forms.CheckBox()
        Me.permChk19 = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lstUserGroups = New System.Windows.Forms.ListBox()
        Me.cmUserGroups = New System.Windows.Forms.ContextMenu()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.tpgStatus = New System.Windows.Forms.TabPage()
        Me.UcStatus1 = New MireVia.ucStatus()
        Me.tpgManagedServices = New System.Windows.Forms.TabPage()
        Me.ClientManagedServicesView = New MireVia.ClientManagedServicesControl()
        Me.tpgComputers = New System.Windows.Forms.TabPage()
        Me.ComputersListView = New MireVia.LabListView()
        Me.tpgNetworkDevices = New System.Windows.Forms.TabPage()
        Me.NetworkDevicesListView = New MireVia.LabListView()
        Me.KeyMenu = New System.Windows.Forms.ContextMenu()
        Me.MenuItem27 = New System.Windows.Forms.MenuItem()
        Me.MenuItemProdkey = New System.Windows.Forms.MenuItem()
        Me.MenuItemProdDel = New System.Windows.Forms.MenuItem()
        Me.MenuItem34 = New System.Windows.Forms.MenuItem()
        Me.MenuPasswords = New System.Windows.Forms.ContextMenu()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItemPassword = New System.Windows.Forms.MenuItem()
        Me.MenuItemPassDel = New System.Windows.Forms.MenuItem()
        Me.MenuItem37 = New System.Windows.Forms.MenuItem()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.MenuItem16 = New System.Windows.Forms.MenuItem()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.MenuItem18 = New System.Windows.Forms.MenuItem()
        Me.MenuItem19 = New System.Windows.Forms.MenuItem()
        Me.MenuItem20 = New System.Windows.Forms.MenuItem()
        Me.MenuItem21 = New System.Windows.Forms.MenuItem()
        Me.MenuItem22 = New System.Windows.Forms.MenuItem()
        Me.mnuTickets = New System.Windows.Forms.ContextMenu()
        Me.MenuItem39 = New System.Windows.Forms.MenuItem()
        Me.MenuItem40 = New System.Windows.Forms.MenuItem()
        Me.MenuItem41 = New System.Windows.Forms.MenuItem()
        Me.MenuItem42 = New System.Windows.Forms.MenuItem()
        Me.MenuItem43 = New System.Windows.Forms.MenuItem()
        Me.MenuRefresh = New System.Windows.Forms.ContextMenu()
        Me.MenuItem33 = New System.Windows.Forms.MenuItem()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.SFD = New System.Windows.Forms.SaveFileDialog()
        Me.boxClients.SuspendLayout()
        Me.pnlNotes.SuspendLayout()
        Me.TicketSettingsGroupBox.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlContact.SuspendLayout()
        Me.pnlCityInfo.SuspendLayout()
        Me.pnlAddress2.SuspendLayout()
        Me.pnlAddress1.SuspendLayout()
        Me.pnlName.SuspendLayout()
        Me.pnlCompany.SuspendLayout()
        Me.pnlDspName.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.tbMain.SuspendLayout()
        Me.tpgGeneral.SuspendLayout()
        Me.tpgExtra.SuspendLayout()
        Me.grpExtraData.SuspendLayout()
        Me.tpgPasswords.SuspendLayout()
        Me.tpgDocuments.SuspendLayout()
        Me.tpgTimeSlips.SuspendLayout()
        Me.tpgContacts.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PopupContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.ComputersForAssociationGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComputersForAssociationGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComputersForAssociationPopupEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AssociatedComputersContextMenu.SuspendLayout()
        Me.tpgTickets.SuspendLayout()
        Me.tpgProjects.SuspendLayout()
        Me.tpgProductKeys.SuspendLayout()
        Me.tpgLicenses.SuspendLayout()
        Me.tpgPerm.SuspendLayout()
        Me.pnlPermissions.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.gbxPerm.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tpgStatus.SuspendLayout()
        Me.tpgManagedServices.SuspendLayout()
        Me.tpgComputers.SuspendLayout()
        Me.tpgNetworkDevices.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFirstName
        '
        Me.txtFirstName.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtFirstName.Location = New System.Drawing.Point(96, 5)
        Me.txtFirstName.MaxLength = 50
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(172, 21)
        Me.txtFirstName.TabIndex = 0
        '
        'txtLastName
        '
        Me.txtLastName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLastName.Location = New System.Drawing.Point(353, 5)
        Me.txtLastName.MaxLength = 50
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(401, 21)
        Me.txtLastName.TabIndex = 1
        '
        'txtCompany
        '
        Me.txtCompany.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCompany.Location = New System.Drawing.Point(96, 5)
        Me.txtCompany.MaxLength = 100
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(658, 21)
        Me.txtCompany.TabIndex = 0
        '
        'txtAddress1
        '
        Me.txtAddress1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAddress1.Location = New System.Drawing.Point(96, 5)
        Me.txtAddress1.MaxLength = 50
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.Size = New System.Drawing.Size(566, 21)
        Me.txtAddress1.TabIndex = 0
        '
        'txtAddress2
        '
        Me.txtAddress2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAddress2.Location = New System.Drawing.Point(96, 5)
        Me.txtAddress2.MaxLength = 50
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Size = New System.Drawing.Size(658, 21)
        Me.txtAddress2.TabIndex = 0
        '
        'txtCity
        '
        Me.txtCity.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtCity.Location = New System.Drawing.Point(96, 5)
        Me.txtCity.MaxLength = 30
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(145, 21)
        Me.txtCity.TabIndex = 0
        '
        'txtState
        '
        Me.txtState.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtState.Location = New System.Drawing.Point(298, 5)
        Me.txtState.MaxLength = 20
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(140, 21)
        Me.txtState.TabIndex = 1
        '
        'txtZip
        '
        Me.txtZip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtZip.Location = New System.Drawing.Point(527, 5)
        Me.txtZip.MaxLength = 10
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(227, 21)
        Me.txtZip.TabIndex = 2
        '
        'txtPhone
        '
        Me.txtPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtPhone.Location = New System.Drawing.Point(96, 5)
        Me.txtPhone.MaxLength = 30
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(121, 21)
        Me.txtPhone.TabIndex = 0
        '
        'txtFax
        '
        Me.txtFax.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtFax.Location = New System.Drawing.Point(310, 5)
        Me.txtFax.MaxLength = 30
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(128, 21)
        Me.txtFax.TabIndex = 1
        '
        'txtComment
        '
        Me.txtComment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComment.Location = New System.Drawing.Point(5, 26)
        Me.txtComment.MaxLength = 500
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtComment.Size = New System.Drawing.Size(749, 34)
        Me.txtComment.TabIndex = 0
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.Color.MistyRose
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtName.Location = New System.Drawing.Point(96, 5)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(243, 21)
        Me.txtName.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblName.Location = New System.Drawing.Point(5, 5)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(91, 21)
        Me.lblName.TabIndex = 12
        Me.lblName.Text = "Client Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFName
        '
        Me.lblFName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFName.Location = New System.Drawing.Point(5, 5)
        Me.lblFName.Name = "lblFName"
        Me.lblFName.Size = New System.Drawing.Size(91, 21)
        Me.lblFName.TabIndex = 13
        Me.lblFName.Text = "First Name"
        Me.lblFName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLName
        '
        Me.lblLName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLName.Location = New System.Drawing.Point(268, 5)
        Me.lblLName.Name = "lblLName"
        Me.lblLName.Size = New System.Drawing.Size(79, 21)
        Me.lblLName.TabIndex = 14
        Me.lblLName.Text = "     Last Name"
        Me.lblLName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCompany
        '
        Me.lblCompany.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCompany.Location = New System.Drawing.Point(5, 5)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(91, 21)
        Me.lblCompany.TabIndex = 15
        Me.lblCompany.Text = "Company"
        Me.lblCompany.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAddress1
        '
        Me.lblAddress1.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAddress1.Location = New System.Drawing.Point(5, 5)
        Me.lblAddress1.Name = "lblAddress1"
        Me.lblAddress1.Size = New System.Drawing.Size(91, 21)
        Me.lblAddress1.TabIndex = 16
        Me.lblAddress1.Text = "Address"
        Me.lblAddress1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAddress2
        '
        Me.lblAddress2.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAddress2.Location = New System.Drawing.Point(5, 5)
        Me.lblAddress2.Name = "lblAddress2"
        Me.lblAddress2.Size = New System.Drawing.Size(91, 21)
        Me.lblAddress2.TabIndex = 17
        Me.lblAddress2.Text = "Address"
        Me.lblAddress2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCity
        '
        Me.lblCity.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCity.Location = New System.Drawing.Point(5, 5)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(91, 21)
        Me.lblCity.TabIndex = 18
        Me.lblCity.Text = "City"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblState
        '
        Me.lblState.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblState.Location = New System.Drawing.Point(241, 5)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(50, 21)
        Me.lblState.TabIndex = 19
        Me.lblState.Text = "     State"
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZip
        '
        Me.lblZip.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblZip.Location = New System.Drawing.Point(438, 5)
        Me.lblZip.Name = "lblZip"
        Me.lblZip.Size = New System.Drawing.Size(81, 21)
        Me.lblZip.TabIndex = 20
        Me.lblZip.Text = "     Zip"
        Me.lblZip.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPhone
        '
        Me.lblPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPhone.Location = New System.Drawing.Point(5, 5)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(91, 26)
        Me.lblPhone.TabIndex = 21
        Me.lblPhone.Text = "Phone"
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNotes
        '
        Me.lblNotes.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNotes.Location = New System.Drawing.Point(5, 5)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(749, 21)
        Me.lblNotes.TabIndex = 0
        Me.lblNotes.Text = "Notes"
        '
        'lblFax
        '
        Me.lblFax.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFax.Location = New System.Drawing.Point(242, 5)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(62, 26)
        Me.lblFax.TabIndex = 23
        Me.lblFax.Text = "     Fax     "
        Me.lblFax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLastedit
        '
        Me.lblLastedit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLastedit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblLastedit.Location = New System.Drawing.Point(339, 5)
        Me.lblLastedit.Name = "lblLastedit"
        Me.lblLastedit.Size = New System.Drawing.Size(415, 21)
        Me.lblLastedit.TabIndex = 24
        Me.lblLastedit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(624, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'btnAddNew
        '
        Me.btnAddNew.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAddNew.Enabled = False
        Me.btnAddNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddNew.Location = New System.Drawing.Point(699, 5)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(75, 21)
        Me.btnAddNew.TabIndex = 4
        Me.btnAddNew.Text = "Add New"
        '
        'boxClients
        '
        Me.boxClients.Controls.Add(Me.pnlNotes)
        Me.boxClients.Controls.Add(Me.TicketSettingsGroupBox)
        Me.boxClients.Controls.Add(Me.Panel5)
        Me.boxClients.Controls.Add(Me.Panel1)
        Me.boxClients.Controls.Add(Me.pnlContact)
        Me.boxClients.Controls.Add(Me.pnlCityInfo)
        Me.boxClients.Controls.Add(Me.pnlAddress2)
        Me.boxClients.Controls.Add(Me.pnlAddress1)
        Me.boxClients.Controls.Add(Me.pnlName)
        Me.boxClients.Controls.Add(Me.pnlCompany)
        Me.boxClients.Controls.Add(Me.pnlDspName)
        Me.boxClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxClients.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxClients.Location = New System.Drawing.Point(3, 3)
        Me.boxClients.Name = "boxClients"
        Me.boxClients.Size = New System.Drawing.Size(765, 442)
        Me.boxClients.TabIndex = 27
        Me.boxClients.TabStop = False
        '
        'pnlNotes
        '
        Me.pnlNotes.Controls.Add(Me.txtComment)
        Me.pnlNotes.Controls.Add(Me.lblNotes)
        Me.pnlNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNotes.Location = New System.Drawing.Point(3, 295)
        Me.pnlNotes.Name = "pnlNotes"
        Me.pnlNotes.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlNotes.Size = New System.Drawing.Size(759, 65)
        Me.pnlNotes.TabIndex = 9
        '
        'TicketSettingsGroupBox
        '
        Me.TicketSettingsGroupBox.Controls.Add(Me.GlobalTicketCategoryLabel)
        Me.TicketSettingsGroupBox.Controls.Add(Me.GlobalTicketLabel)
        Me.TicketSettingsGroupBox.Controls.Add(Me.TicketCategoryComboBox)
        Me.TicketSettingsGroupBox.Controls.Add(Me.TrayCategoryLabel)
        Me.TicketSettingsGroupBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TicketSettingsGroupBox.Location = New System.Drawing.Point(3, 360)
        Me.TicketSettingsGroupBox.Name = "TicketSettingsGroupBox"
        Me.TicketSettingsGroupBox.Size = New System.Drawing.Size(759, 79)
        Me.TicketSettingsGroupBox.TabIndex = 28
        Me.TicketSettingsGroupBox.TabStop = False
        Me.TicketSettingsGroupBox.Text = "Tray Ticket Settings"
        '
        'GlobalTicketCategoryLabel
        '
        Me.GlobalTicketCategoryLabel.AutoSize = True
        Me.GlobalTicketCategoryLabel.Location = New System.Drawing.Point(249, 53)
        Me.GlobalTicketCategoryLabel.Name = "GlobalTicketCategoryLabel"
        Me.GlobalTicketCategoryLabel.Size = New System.Drawing.Size(0, 13)
        Me.GlobalTicketCategoryLabel.TabIndex = 3
        '
        'GlobalTicketLabel
        '
        Me.GlobalTicketLabel.AutoSize = True
        Me.GlobalTicketLabel.Location = New System.Drawing.Point(30, 53)
        Me.GlobalTicketLabel.Name = "GlobalTicketLabel"
        Me.GlobalTicketLabel.Size = New System.Drawing.Size(213, 13)
        Me.GlobalTicketLabel.TabIndex = 2
        Me.GlobalTicketLabel.Text = "The current Global Tray Ticket Category is:"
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
        Me.TrayCategoryLabel.Size = New System.Drawing.Size(108, 13)
        Me.TrayCategoryLabel.TabIndex = 0
        Me.TrayCategoryLabel.Text = "Tray Ticket Category"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.chkDisabled)
        Me.Panel5.Controls.Add(Me.chkHideClient)
        Me.Panel5.Controls.Add(Me.Label13)
        Me.Panel5.Controls.Add(Me.txtNewTicketNotification)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 264)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel5.Size = New System.Drawing.Size(759, 31)
        Me.Panel5.TabIndex = 8
        '
        'chkDisabled
        '
        Me.chkDisabled.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDisabled.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDisabled.Location = New System.Drawing.Point(474, 5)
        Me.chkDisabled.Name = "chkDisabled"
        Me.chkDisabled.Size = New System.Drawing.Size(126, 21)
        Me.chkDisabled.TabIndex = 1
        Me.chkDisabled.Text = "Disable this Client"
        Me.chkDisabled.Visible = False
        '
        'chkHideClient
        '
        Me.chkHideClient.AutoSize = True
        Me.chkHideClient.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkHideClient.Location = New System.Drawing.Point(353, 5)
        Me.chkHideClient.Name = "chkHideClient"
        Me.chkHideClient.Size = New System.Drawing.Size(121, 21)
        Me.chkHideClient.TabIndex = 17
        Me.chkHideClient.Text = "Hide from All Clients"
        Me.chkHideClient.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label13.Location = New System.Drawing.Point(341, 5)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(12, 21)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "   Uses default if blank."
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNewTicketNotification
        '
        Me.txtNewTicketNotification.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtNewTicketNotification.Location = New System.Drawing.Point(165, 5)
        Me.txtNewTicketNotification.MaxLength = 100
        Me.txtNewTicketNotification.Name = "txtNewTicketNotification"
        Me.txtNewTicketNotification.Size = New System.Drawing.Size(176, 21)
        Me.txtNewTicketNotification.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Location = New System.Drawing.Point(5, 5)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(160, 21)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "New Ticket Notification Email"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkSupport)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtExternalID)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtSupportHours)
        Me.Panel1.Controls.Add(Me.Splitter5)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cbxSupportContract)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 235)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel1.Size = New System.Drawing.Size(759, 29)
        Me.Panel1.TabIndex = 7
        '
        'chkSupport
        '
        Me.chkSupport.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkSupport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSupport.Location = New System.Drawing.Point(432, 5)
        Me.chkSupport.Name = "chkSupport"
        Me.chkSupport.Size = New System.Drawing.Size(144, 19)
        Me.chkSupport.TabIndex = 8
        Me.chkSupport.Text = "In House Support Staff"
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(408, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 19)
        Me.Label5.TabIndex = 6
        '
        'txtExternalID
        '
        Me.txtExternalID.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtExternalID.Location = New System.Drawing.Point(343, 5)
        Me.txtExternalID.MaxLength = 30
        Me.txtExternalID.Name = "txtExternalID"
        Me.txtExternalID.Size = New System.Drawing.Size(65, 21)
        Me.txtExternalID.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(264, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 19)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "External ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSupportHours
        '
        Me.txtSupportHours.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtSupportHours.Location = New System.Drawing.Point(232, 5)
        Me.txtSupportHours.MaxLength = 30
        Me.txtSupportHours.Name = "txtSupportHours"
        Me.txtSupportHours.Size = New System.Drawing.Size(32, 21)
        Me.txtSupportHours.TabIndex = 4
        '
        'Splitter5
        '
        Me.Splitter5.Location = New System.Drawing.Point(224, 5)
        Me.Splitter5.Name = "Splitter5"
        Me.Splitter5.Size = New System.Drawing.Size(8, 19)
        Me.Splitter5.TabIndex = 3
        Me.Splitter5.TabStop = False
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(184, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 19)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Hours "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxSupportContract
        '
        Me.cbxSupportContract.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxSupportContract.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSupportContract.Items.AddRange(New Object() {"None", "Limited", "Unlimited"})
        Me.cbxSupportContract.Location = New System.Drawing.Point(96, 5)
        Me.cbxSupportContract.Name = "cbxSupportContract"
        Me.cbxSupportContract.Size = New System.Drawing.Size(88, 21)
        Me.cbxSupportContract.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(5, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Support Contract"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlContact
        '
        Me.pnlContact.Controls.Add(Me.txtCountry)
        Me.pnlContact.Controls.Add(Me.Splitter4)
        Me.pnlContact.Controls.Add(Me.Label3)
        Me.pnlContact.Controls.Add(Me.txtFax)
        Me.pnlContact.Controls.Add(Me.Splitter3)
        Me.pnlContact.Controls.Add(Me.lblFax)
        Me.pnlContact.Controls.Add(Me.btnPhone)
        Me.pnlContact.Controls.Add(Me.txtPhone)
        Me.pnlContact.Controls.Add(Me.lblPhone)
        Me.pnlContact.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContact.Location = New System.Drawing.Point(3, 203)
        Me.pnlContact.Name = "pnlContact"
        Me.pnlContact.Padding = New System.Windows.Forms.Padding(5, 5, 5, 1)
        Me.pnlContact.Size = New System.Drawing.Size(759, 32)
        Me.pnlContact.TabIndex = 6
        '
        'txtCountry
        '
        Me.txtCountry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCountry.Location = New System.Drawing.Point(526, 5)
        Me.txtCountry.MaxLength = 20
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(228, 21)
        Me.txtCountry.TabIndex = 26
        '
        'Splitter4
        '
        Me.Splitter4.Location = New System.Drawing.Point(519, 5)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(7, 26)
        Me.Splitter4.TabIndex = 29
        Me.Splitter4.TabStop = False
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(438, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 26)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "    Country      "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Splitter3
        '
        Me.Splitter3.Location = New System.Drawing.Point(304, 5)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(6, 26)
        Me.Splitter3.TabIndex = 28
        Me.Splitter3.TabStop = False
        '
        'btnPhone
        '
        Me.btnPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPhone.Image = My.Resources.Resources.phone
        Me.btnPhone.Location = New System.Drawing.Point(217, 5)
        Me.btnPhone.Name = "btnPhone"
        Me.btnPhone.Size = New System.Drawing.Size(25, 26)
        Me.btnPhone.TabIndex = 30
        Me.btnPhone.TabStop = False
        Me.btnPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCityInfo
        '
        Me.pnlCityInfo.Controls.Add(Me.txtZip)
        Me.pnlCityInfo.Controls.Add(Me.Splitter2)
        Me.pnlCityInfo.Controls.Add(Me.lblZip)
        Me.pnlCityInfo.Controls.Add(Me.txtState)
        Me.pnlCityInfo.Controls.Add(Me.Splitter1)
        Me.pnlCityInfo.Controls.Add(Me.lblState)
        Me.pnlCityInfo.Controls.Add(Me.txtCity)
        Me.pnlCityInfo.Controls.Add(Me.lblCity)
        Me.pnlCityInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCityInfo.Location = New System.Drawing.Point(3, 172)
        Me.pnlCityInfo.Name = "pnlCityInfo"
        Me.pnlCityInfo.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlCityInfo.Size = New System.Drawing.Size(759, 31)
        Me.pnlCityInfo.TabIndex = 5
        '
        'Splitter2
        '
        Me.Splitter2.Location = New System.Drawing.Point(519, 5)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(8, 21)
        Me.Splitter2.TabIndex = 22
        Me.Splitter2.TabStop = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(291, 5)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(7, 21)
        Me.Splitter1.TabIndex = 21
        Me.Splitter1.TabStop = False
        '
        'pnlAddress2
        '
        Me.pnlAddress2.Controls.Add(Me.txtAddress2)
        Me.pnlAddress2.Controls.Add(Me.lblAddress2)
        Me.pnlAddress2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAddress2.Location = New System.Drawing.Point(3, 141)
        Me.pnlAddress2.Name = "pnlAddress2"
        Me.pnlAddress2.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlAddress2.Size = New System.Drawing.Size(759, 31)
        Me.pnlAddress2.TabIndex = 4
        '
        'pnlAddress1
        '
        Me.pnlAddress1.Controls.Add(Me.txtAddress1)
        Me.pnlAddress1.Controls.Add(Me.lblAddress1)
        Me.pnlAddress1.Controls.Add(Me.btnMapQuest)
        Me.pnlAddress1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAddress1.Location = New System.Drawing.Point(3, 110)
        Me.pnlAddress1.Name = "pnlAddress1"
        Me.pnlAddress1.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlAddress1.Size = New System.Drawing.Size(759, 31)
        Me.pnlAddress1.TabIndex = 3
        '
        'btnMapQuest
        '
        Me.btnMapQuest.BackColor = System.Drawing.SystemColors.Control
        Me.btnMapQuest.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMapQuest.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMapQuest.Location = New System.Drawing.Point(662, 5)
        Me.btnMapQuest.Name = "btnMapQuest"
        Me.btnMapQuest.Size = New System.Drawing.Size(92, 21)
        Me.btnMapQuest.TabIndex = 18
        Me.btnMapQuest.TabStop = False
        Me.btnMapQuest.Text = "Get Directions"
        Me.btnMapQuest.UseVisualStyleBackColor = False
        '
        'pnlName
        '
        Me.pnlName.Controls.Add(Me.txtLastName)
        Me.pnlName.Controls.Add(Me.Splitter6)
        Me.pnlName.Controls.Add(Me.lblLName)
        Me.pnlName.Controls.Add(Me.txtFirstName)
        Me.pnlName.Controls.Add(Me.lblFName)
        Me.pnlName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlName.Location = New System.Drawing.Point(3, 79)
        Me.pnlName.Name = "pnlName"
        Me.pnlName.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlName.Size = New System.Drawing.Size(759, 31)
        Me.pnlName.TabIndex = 2
        '
        'Splitter6
        '
        Me.Splitter6.Location = New System.Drawing.Point(347, 5)
        Me.Splitter6.Name = "Splitter6"
        Me.Splitter6.Size = New System.Drawing.Size(6, 21)
        Me.Splitter6.TabIndex = 30
        Me.Splitter6.TabStop = False
        '
        'pnlCompany
        '
        Me.pnlCompany.Controls.Add(Me.txtCompany)
        Me.pnlCompany.Controls.Add(Me.lblCompany)
        Me.pnlCompany.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCompany.Location = New System.Drawing.Point(3, 48)
        Me.pnlCompany.Name = "pnlCompany"
        Me.pnlCompany.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlCompany.Size = New System.Drawing.Size(759, 31)
        Me.pnlCompany.TabIndex = 1
        '
        'pnlDspName
        '
        Me.pnlDspName.Controls.Add(Me.lblLastedit)
        Me.pnlDspName.Controls.Add(Me.txtName)
        Me.pnlDspName.Controls.Add(Me.lblName)
        Me.pnlDspName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDspName.Location = New System.Drawing.Point(3, 17)
        Me.pnlDspName.Name = "pnlDspName"
        Me.pnlDspName.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlDspName.Size = New System.Drawing.Size(759, 31)
        Me.pnlDspName.TabIndex = 0
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnSaveDocs)
        Me.pnlButtons.Controls.Add(Me.Button1)
        Me.pnlButtons.Controls.Add(Me.btnCRM)
        Me.pnlButtons.Controls.Add(Me.btnRefresh)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Controls.Add(Me.btnAddNew)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 494)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlButtons.Size = New System.Drawing.Size(779, 31)
        Me.pnlButtons.TabIndex = 1
        '
        'btnSaveDocs
        '
        Me.btnSaveDocs.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSaveDocs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSaveDocs.Location = New System.Drawing.Point(328, 5)
        Me.btnSaveDocs.Name = "btnSaveDocs"
        Me.btnSaveDocs.Size = New System.Drawing.Size(96, 21)
        Me.btnSaveDocs.TabIndex = 6
        Me.btnSaveDocs.Text = "Save Documents"
        Me.btnSaveDocs.Visible = False
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(424, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(125, 21)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Print Client Report"
        '
        'btnCRM
        '
        Me.btnCRM.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCRM.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCRM.Location = New System.Drawing.Point(5, 5)
        Me.btnCRM.Name = "btnCRM"
        Me.btnCRM.Size = New System.Drawing.Size(75, 21)
        Me.btnCRM.TabIndex = 0
        Me.btnCRM.Text = "CRM"
        Me.btnCRM.Visible = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRefresh.Location = New System.Drawing.Point(549, 5)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 21)
        Me.btnRefresh.TabIndex = 2
        Me.btnRefresh.Text = "Refresh"
        '
        'tbMain
        '
        Me.tbMain.Controls.Add(Me.tpgGeneral)
        Me.tbMain.Controls.Add(Me.tpgExtra)
        Me.tbMain.Controls.Add(Me.tpgPasswords)
        Me.tbMain.Controls.Add(Me.tpgDocuments)
        Me.tbMain.Controls.Add(Me.tpgTimeSlips)
        Me.tbMain.Controls.Add(Me.tpgContacts)
        Me.tbMain.Controls.Add(Me.tpgTickets)
        Me.tbMain.Controls.Add(Me.tpgProjects)
        Me.tbMain.Controls.Add(Me.tpgProductKeys)
        Me.tbMain.Controls.Add(Me.tpgLicenses)
        Me.tbMain.Controls.Add(Me.tpgPerm)
        Me.tbMain.Controls.Add(Me.tpgStatus)
        Me.tbMain.Controls.Add(Me.tpgManagedServices)
        Me.tbMain.Controls.Add(Me.tpgComputers)
        Me.tbMain.Controls.Add(Me.tpgNetworkDevices)
        Me.tbMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbMain.ImageList = Me.ImageList1
        Me.tbMain.Location = New System.Drawing.Point(0, 0)
        Me.tbMain.Multiline = True
        Me.tbMain.Name = "tbMain"
        Me.tbMain.SelectedIndex = 0
        Me.tbMain.Size = New System.Drawing.Size(779, 494)
        Me.tbMain.TabIndex = 0
        '
        'tpgGeneral
        '
        Me.tpgGeneral.Controls.Add(Me.boxClients)
        Me.tpgGeneral.ImageIndex = 6
        Me.tpgGeneral.Location = New System.Drawing.Point(4, 42)
        Me.tpgGeneral.Name = "tpgGeneral"
        Me.tpgGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgGeneral.Size = New System.Drawing.Size(771, 448)
        Me.tpgGeneral.TabIndex = 0
        Me.tpgGeneral.Text = "General"
        '
        'tpgExtra
        '
        Me.tpgExtra.Controls.Add(Me.grpExtraData)
        Me.tpgExtra.ImageIndex = 11
        Me.tpgExtra.Location = New System.Drawing.Point(4, 23)
        Me.tpgExtra.Name = "tpgExtra"
        Me.tpgExtra.Size = New System.Drawing.Size(192, 73)
        Me.tpgExtra.TabIndex = 7
        Me.tpgExtra.Text = "Info"
        Me.tpgExtra.UseVisualStyleBackColor = True
        '
        'grpExtraData
        '
        Me.grpExtraData.Controls.Add(Me.pnlExtraData)
        Me.grpExtraData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpExtraData.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpExtraData.Location = New System.Drawing.Point(0, 0)
        Me.grpExtraData.Name = "grpExtraData"
        Me.grpExtraData.Size = New System.Drawing.Size(192, 73)
        Me.grpExtraData.TabIndex = 4
        Me.grpExtraData.TabStop = False
        Me.grpExtraData.Text = "Additional Information"
        '
        'pnlExtraData
        '
        Me.pnlExtraData.AutoScroll = True
        Me.pnlExtraData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExtraData.Location = New System.Drawing.Point(3, 17)
        Me.pnlExtraData.Name = "pnlExtraData"
        Me.pnlExtraData.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlExtraData.Size = New System.Drawing.Size(186, 53)
        Me.pnlExtraData.TabIndex = 0
        '
        'tpgPasswords
        '
        Me.tpgPasswords.Controls.Add(Me.objPasswords)
        Me.tpgPasswords.ImageIndex = 8
        Me.tpgPasswords.Location = New System.Drawing.Point(4, 42)
        Me.tpgPasswords.Name = "tpgPasswords"
        Me.tpgPasswords.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.tpgPasswords.Size = New System.Drawing.Size(192, 54)
        Me.tpgPasswords.TabIndex = 4
        Me.tpgPasswords.Text = "Passwords"
        Me.tpgPasswords.UseVisualStyleBackColor = True
        '
        'objPasswords
        '
        Me.objPasswords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.objPasswords.Location = New System.Drawing.Point(0, 0)
        Me.objPasswords.Name = "objPasswords"
        Me.objPasswords.Size = New System.Drawing.Size(190, 54)
        Me.objPasswords.TabIndex = 2
        '
        'tpgDocuments
        '
        Me.tpgDocuments.Controls.Add(Me.lvDocuments)
        Me.tpgDocuments.ImageIndex = 3
        Me.tpgDocuments.Location = New System.Drawing.Point(4, 42)
        Me.tpgDocuments.Name = "tpgDocuments"
        Me.tpgDocuments.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.tpgDocuments.Size = New System.Drawing.Size(192, 54)
        Me.tpgDocuments.TabIndex = 1
        Me.tpgDocuments.Text = "Documents"
        Me.tpgDocuments.UseVisualStyleBackColor = True
        '
        'lvDocuments
        '
        Me.lvDocuments.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chFileName, Me.chSize, Me.chLastUser, Me.chDate})
        Me.lvDocuments.ContextMenu = Me.MenuDocs
        Me.lvDocuments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvDocuments.Location = New System.Drawing.Point(0, 0)
        Me.lvDocuments.Name = "lvDocuments"
        Me.lvDocuments.Size = New System.Drawing.Size(190, 54)
        Me.lvDocuments.TabIndex = 0
        Me.lvDocuments.UseCompatibleStateImageBehavior = False
        Me.lvDocuments.View = System.Windows.Forms.View.Details
        '
        'chFileName
        '
        Me.chFileName.Text = "Name"
        Me.chFileName.Width = 150
        '
        'chSize
        '
        Me.chSize.Text = "Size"
        Me.chSize.Width = 80
        '
        'chLastUser
        '
        Me.chLastUser.Text = "User"
        Me.chLastUser.Width = 80
        '
        'chDate
        '
        Me.chDate.Text = "Last Edit"
        Me.chDate.Width = 120
        '
        'MenuDocs
        '
        Me.MenuDocs.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItemDocDel, Me.MenuItem38, Me.MenuItem11, Me.MenuItemDocOpen, Me.MenuItem8, Me.MenuItem10, Me.MenuItem9, Me.MenuItem4, Me.MenuItem5})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Add"
        '
        'MenuItemDocDel
        '
        Me.MenuItemDocDel.Index = 1
        Me.MenuItemDocDel.Text = "Delete"
        '
        'MenuItem38
        '
        Me.MenuItem38.Index = 2
        Me.MenuItem38.Text = "Refresh"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 3
        Me.MenuItem11.Text = "-"
        '
        'MenuItemDocOpen
        '
        Me.MenuItemDocOpen.Index = 4
        Me.MenuItemDocOpen.Text = "Open"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 5
        Me.MenuItem8.Text = "Open with"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 6
        Me.MenuItem10.Text = "Edit"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 7
        Me.MenuItem9.Text = "Save as"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 8
        Me.MenuItem4.Text = "-"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 9
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem6, Me.MenuItem7})
        Me.MenuItem5.Text = "View"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 0
        Me.MenuItem6.Text = "Icons"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.Text = "Details"
        '
        'tpgTimeSlips
        '
        Me.tpgTimeSlips.Controls.Add(Me.lstTimeSheet)
        Me.tpgTimeSlips.ImageIndex = 5
        Me.tpgTimeSlips.Location = New System.Drawing.Point(4, 61)
        Me.tpgTimeSlips.Name = "tpgTimeSlips"
        Me.tpgTimeSlips.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.tpgTimeSlips.Size = New System.Drawing.Size(192, 35)
        Me.tpgTimeSlips.TabIndex = 3
        Me.tpgTimeSlips.Text = "Timeslips"
        Me.tpgTimeSlips.UseVisualStyleBackColor = True
        '
        'lstTimeSheet
        '
        Me.lstTimeSheet.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12})
        Me.lstTimeSheet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstTimeSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTimeSheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTimeSheet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstTimeSheet.FullRowSelect = True
        Me.lstTimeSheet.GridLines = True
        Me.lstTimeSheet.Location = New System.Drawing.Point(0, 0)
        Me.lstTimeSheet.Name = "lstTimeSheet"
        Me.lstTimeSheet.Size = New System.Drawing.Size(190, 35)
        Me.lstTimeSheet.SmallImageList = Me.ImageList1
        Me.lstTimeSheet.TabIndex = 2
        Me.lstTimeSheet.TabStop = False
        Me.lstTimeSheet.UseCompatibleStateImageBehavior = False
        Me.lstTimeSheet.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Client"
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Ticket"
        Me.ColumnHeader8.Width = 75
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Hours"
        Me.ColumnHeader9.Width = 40
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Mins"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader10.Width = 40
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Date"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader11.Width = 100
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Job Notes"
        Me.ColumnHeader12.Width = 300
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "Projects.png")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "time.png")
        Me.ImageList1.Images.SetKeyName(6, "Contact_ALT.png")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "Tickets_New.png")
        Me.ImageList1.Images.SetKeyName(10, "Tickets_All.png")
        Me.ImageList1.Images.SetKeyName(11, "")
        Me.ImageList1.Images.SetKeyName(12, "Contacts.png")
        Me.ImageList1.Images.SetKeyName(13, "Tickets_Complete.png")
        Me.ImageList1.Images.SetKeyName(14, "Tickets_Open.png")
        Me.ImageList1.Images.SetKeyName(15, "Tickets_Stalled.png")
        Me.ImageList1.Images.SetKeyName(16, "Message.png")
        Me.ImageList1.Images.SetKeyName(17, "NetworkDevice")
        Me.ImageList1.Images.SetKeyName(18, "Computer")
        '
        'tpgContacts
        '
        Me.tpgContacts.Controls.Add(Me.SplitContainer1)
        Me.tpgContacts.ImageIndex = 12
        Me.tpgContacts.Location = New System.Drawing.Point(4, 61)
        Me.tpgContacts.Name = "tpgContacts"
        Me.tpgContacts.Size = New System.Drawing.Size(192, 35)
        Me.tpgContacts.TabIndex = 6
        Me.tpgContacts.Text = "Contacts"
        Me.tpgContacts.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ContactsListView)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PopupContainerControl1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ComputersForAssociationPopupEdit)
        Me.SplitContainer1.Panel2.Controls.Add(Me.AssociatedComputersLabel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.AssociatedComputersListBox)
        Me.SplitContainer1.Size = New System.Drawing.Size(192, 35)
        Me.SplitContainer1.SplitterDistance = 137
        Me.SplitContainer1.TabIndex = 1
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
        Me.ContactsListView.Location = New System.Drawing.Point(0, 0)
        Me.ContactsListView.LocationsList = Nothing
        Me.ContactsListView.Name = "ContactsListView"
        Me.ContactsListView.objDB = Nothing
        Me.ContactsListView.PageNumber = 1
        Me.ContactsListView.PageSize = 30
        Me.ContactsListView.SettingsName = "Generic1"
        Me.ContactsListView.ShowFilterMenu = True
        Me.ContactsListView.ShowOptionsMenu = True
        Me.ContactsListView.Size = New System.Drawing.Size(137, 35)
        Me.ContactsListView.SortField = ""
        Me.ContactsListView.SortOrder = 1
        Me.ContactsListView.SQLBody = ""
        Me.ContactsListView.SQLWhere = ""
        Me.ContactsListView.TabIndex = 3
        Me.ContactsListView.UsersList = Nothing
        '
        'PopupContainerControl1
        '
        Me.PopupContainerControl1.Controls.Add(Me.SplitContainer2)
        Me.PopupContainerControl1.Location = New System.Drawing.Point(5, 155)
        Me.PopupContainerControl1.Name = "PopupContainerControl1"
        Me.PopupContainerControl1.Size = New System.Drawing.Size(426, 259)
        Me.PopupContainerControl1.TabIndex = 12
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.ComputersForAssociationGridControl)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.AssociateComputerToContactButton)
        Me.SplitContainer2.Size = New System.Drawing.Size(426, 259)
        Me.SplitContainer2.SplitterDistance = 221
        Me.SplitContainer2.SplitterWidth = 1
        Me.SplitContainer2.TabIndex = 1
        '
        'ComputersForAssociationGridControl
        '
        Me.ComputersForAssociationGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComputersForAssociationGridControl.Location = New System.Drawing.Point(0, 0)
        Me.ComputersForAssociationGridControl.MainView = Me.ComputersForAssociationGridView
        Me.ComputersForAssociationGridControl.Name = "ComputersForAssociationGridControl"
        Me.ComputersForAssociationGridControl.Size = New System.Drawing.Size(426, 221)
        Me.ComputersForAssociationGridControl.TabIndex = 0
        Me.ComputersForAssociationGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ComputersForAssociationGridView})
        '
        'ComputersForAssociationGridView
        '
        Me.ComputersForAssociationGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ComputerIdColumn, Me.ComputerNameColumn, Me.LocationColumn})
        Me.ComputersForAssociationGridView.GridControl = Me.ComputersForAssociationGridControl
        Me.ComputersForAssociationGridView.Name = "ComputersForAssociationGridView"
        Me.ComputersForAssociationGridView.OptionsBehavior.Editable = False
        Me.ComputersForAssociationGridView.OptionsCustomization.AllowGroup = False
        Me.ComputersForAssociationGridView.OptionsFind.AlwaysVisible = True
        Me.ComputersForAssociationGridView.OptionsSelection.MultiSelect = True
        Me.ComputersForAssociationGridView.OptionsView.ShowGroupPanel = False
        '
        'ComputerIdColumn
        '
        Me.ComputerIdColumn.Caption = "Id"
        Me.ComputerIdColumn.FieldName = "ComputerID"
        Me.ComputerIdColumn.Name = "ComputerIdColumn"
        Me.ComputerIdColumn.Visible = True
        Me.ComputerIdColumn.VisibleIndex = 0
        Me.ComputerIdColumn.Width = 20
        '
        'ComputerNameColumn
        '
        Me.ComputerNameColumn.Caption = "Name"
        Me.ComputerNameColumn.FieldName = "Name"
        Me.ComputerNameColumn.Name = "ComputerNameColumn"
        Me.ComputerNameColumn.Visible = True
        Me.ComputerNameColumn.VisibleIndex = 1
        Me.ComputerNameColumn.Width = 136
        '
        'LocationColumn
        '
        Me.LocationColumn.Caption = "Location"
        Me.LocationColumn.FieldName = "Location"
        Me.LocationColumn.Name = "LocationColumn"
        Me.LocationColumn.Visible = True
        Me.LocationColumn.VisibleIndex = 2
        Me.LocationColumn.Width = 136
        '
        'AssociateComputerToContactButton
        '
        Me.AssociateComputerToContactButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.AssociateComputerToContactButton.Location = New System.Drawing.Point(348, 49)
        Me.AssociateComputerToContactButton.Name = "AssociateComputerToContactButton"
        Me.AssociateComputerToContactButton.TabIndex = 0
        Me.AssociateComputerToContactButton.Text = "Associate"
        '
        'ComputersForAssociationPopupEdit
        '
        Me.ComputersForAssociationPopupEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComputersForAssociationPopupEdit.EditValue = "-Select Computers To Associate-"
        Me.ComputersForAssociationPopupEdit.Enabled = False
        Me.ComputersForAssociationPopupEdit.Location = New System.Drawing.Point(0, 19)
        Me.ComputersForAssociationPopupEdit.Name = "ComputersForAssociationPopupEdit"
        Me.ComputersForAssociationPopupEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComputersForAssociationPopupEdit.Properties.PopupControl = Me.PopupContainerControl1
        Me.ComputersForAssociationPopupEdit.Size = New System.Drawing.Size(51, 20)
        Me.ComputersForAssociationPopupEdit.TabIndex = 4
        '
        'AssociatedComputersLabel
        '
        Me.AssociatedComputersLabel.AutoSize = True
        Me.AssociatedComputersLabel.Location = New System.Drawing.Point(2, 3)
        Me.AssociatedComputersLabel.Name = "AssociatedComputersLabel"
        Me.AssociatedComputersLabel.Size = New System.Drawing.Size(114, 13)
        Me.AssociatedComputersLabel.TabIndex = 3
        Me.AssociatedComputersLabel.Text = "Associated Computers"
        '
        'AssociatedComputersListBox
        '
        Me.AssociatedComputersListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AssociatedComputersListBox.ContextMenuStrip = Me.AssociatedComputersContextMenu
        Me.AssociatedComputersListBox.FormattingEnabled = True
        Me.AssociatedComputersListBox.Location = New System.Drawing.Point(0, 42)
        Me.AssociatedComputersListBox.Name = "AssociatedComputersListBox"
        Me.AssociatedComputersListBox.Size = New System.Drawing.Size(51, 4)
        Me.AssociatedComputersListBox.TabIndex = 0
        '
        'AssociatedComputersContextMenu
        '
        Me.AssociatedComputersContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveAssociatedComputerToolStripMenuItem, Me.SetContactAsPrimaryForThisComputerToolStripMenuItem})
        Me.AssociatedComputersContextMenu.Name = "AssociatedComputersContextMenu"
        Me.AssociatedComputersContextMenu.Size = New System.Drawing.Size(298, 48)
        '
        'RemoveAssociatedComputerToolStripMenuItem
        '
        Me.RemoveAssociatedComputerToolStripMenuItem.Name = "RemoveAssociatedComputerToolStripMenuItem"
        Me.RemoveAssociatedComputerToolStripMenuItem.Size = New System.Drawing.Size(297, 22)
        Me.RemoveAssociatedComputerToolStripMenuItem.Text = "Remove Association"
        '
        'SetContactAsPrimaryForThisComputerToolStripMenuItem
        '
        Me.SetContactAsPrimaryForThisComputerToolStripMenuItem.Name = "SetContactAsPrimaryForThisComputerToolStripMenuItem"
        Me.SetContactAsPrimaryForThisComputerToolStripMenuItem.Size = New System.Drawing.Size(297, 22)
        Me.SetContactAsPrimaryForThisComputerToolStripMenuItem.Text = "Set Contact As Primary For This Computer"
        '
        'tpgTickets
        '
        Me.tpgTickets.Controls.Add(Me.objTickets)
        Me.tpgTickets.ImageIndex = 10
        Me.tpgTickets.Location = New System.Drawing.Point(4, 80)
        Me.tpgTickets.Name = "tpgTickets"
        Me.tpgTickets.Size = New System.Drawing.Size(192, 16)
        Me.tpgTickets.TabIndex = 2
        Me.tpgTickets.Text = "Tickets"
        Me.tpgTickets.UseVisualStyleBackColor = True
        '
        'objTickets
        '
        Me.objTickets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.objTickets.Location = New System.Drawing.Point(0, 0)
        Me.objTickets.Name = "objTickets"
        Me.objTickets.Size = New System.Drawing.Size(192, 16)
        Me.objTickets.TabIndex = 8
        '
        'tpgProjects
        '
        Me.tpgProjects.Controls.Add(Me.lstProjects)
        Me.tpgProjects.ImageIndex = 2
        Me.tpgProjects.Location = New System.Drawing.Point(4, 80)
        Me.tpgProjects.Name = "tpgProjects"
        Me.tpgProjects.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.tpgProjects.Size = New System.Drawing.Size(192, 16)
        Me.tpgProjects.TabIndex = 5
        Me.tpgProjects.Text = "Projects"
        Me.tpgProjects.UseVisualStyleBackColor = True
        '
        'lstProjects
        '
        Me.lstProjects.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18})
        Me.lstProjects.ContextMenu = Me.ProjectMenu
        Me.lstProjects.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstProjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstProjects.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstProjects.FullRowSelect = True
        Me.lstProjects.GridLines = True
        Me.lstProjects.Location = New System.Drawing.Point(0, 0)
        Me.lstProjects.Name = "lstProjects"
        Me.lstProjects.Size = New System.Drawing.Size(190, 16)
        Me.lstProjects.SmallImageList = Me.ImageList1
        Me.lstProjects.TabIndex = 4
        Me.lstProjects.UseCompatibleStateImageBehavior = False
        Me.lstProjects.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Name"
        Me.ColumnHeader13.Width = 49
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Description"
        Me.ColumnHeader14.Width = 170
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Leader"
        Me.ColumnHeader15.Width = 45
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Started"
        Me.ColumnHeader16.Width = 100
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Due Date"
        Me.ColumnHeader17.Width = 61
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Finished"
        Me.ColumnHeader18.Width = 67
        '
        'ProjectMenu
        '
        Me.ProjectMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem23, Me.MenuItemProject, Me.MenuItemProjDel, Me.MenuItem25, Me.MenuItem36})
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 0
        Me.MenuItem23.Text = "Add Project"
        '
        'MenuItemProject
        '
        Me.MenuItemProject.Index = 1
        Me.MenuItemProject.Text = "Edit Project"
        '
        'MenuItemProjDel
        '
        Me.MenuItemProjDel.Index = 2
        Me.MenuItemProjDel.Text = "Delete Project"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 3
        Me.MenuItem25.Text = "Show\Hide Finished Projects"
        '
        'MenuItem36
        '
        Me.MenuItem36.Index = 4
        Me.MenuItem36.Text = "Refresh"
        '
        'tpgProductKeys
        '
        Me.tpgProductKeys.Controls.Add(Me.objProductKeys)
        Me.tpgProductKeys.Location = New System.Drawing.Point(4, 99)
        Me.tpgProductKeys.Name = "tpgProductKeys"
        Me.tpgProductKeys.Size = New System.Drawing.Size(192, 0)
        Me.tpgProductKeys.TabIndex = 8
        Me.tpgProductKeys.Text = "Product Keys"
        Me.tpgProductKeys.UseVisualStyleBackColor = True
        '
        'objProductKeys
        '
        Me.objProductKeys.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.objProductKeys.AutoRefresh = False
        Me.objProductKeys.AutoRefreshTime = -1
        Me.objProductKeys.ClientList = Nothing
        Me.objProductKeys.ColumnList = Nothing
        Me.objProductKeys.ComputersList = Nothing
        Me.objProductKeys.Dock = System.Windows.Forms.DockStyle.Fill
        Me.objProductKeys.FieldList = Nothing
        Me.objProductKeys.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.objProductKeys.GroupField = ""
        Me.objProductKeys.HiddenList = Nothing
        Me.objProductKeys.IDColumn = ""
        Me.objProductKeys.ImageList = Nothing
        Me.objProductKeys.LabListName = "LabListView"
        Me.objProductKeys.ListTag = Nothing
        Me.objProductKeys.Location = New System.Drawing.Point(0, 0)
        Me.objProductKeys.LocationsList = Nothing
        Me.objProductKeys.Name = "objProductKeys"
        Me.objProductKeys.objDB = Nothing
        Me.objProductKeys.PageNumber = 1
        Me.objProductKeys.PageSize = 30
        Me.objProductKeys.SettingsName = "Generic"
        Me.objProductKeys.ShowFilterMenu = True
        Me.objProductKeys.ShowOptionsMenu = True
        Me.objProductKeys.Size = New System.Drawing.Size(192, 0)
        Me.objProductKeys.SortField = ""
        Me.objProductKeys.SortOrder = 1
        Me.objProductKeys.SQLBody = ""
        Me.objProductKeys.SQLWhere = ""
        Me.objProductKeys.TabIndex = 6
        Me.objProductKeys.UsersList = Nothing
        '
        'tpgLicenses
        '
        Me.tpgLicenses.Controls.Add(Me.lstLicense)
        Me.tpgLicenses.Location = New System.Drawing.Point(4, 42)
        Me.tpgLicenses.Name = "tpgLicenses"
        Me.tpgLicenses.Size = New System.Drawing.Size(771, 448)
        Me.tpgLicenses.TabIndex = 9
        Me.tpgLicenses.Text = "License Management"
        Me.tpgLicenses.UseVisualStyleBackColor = True
        '
        'lstLicense
        '
        Me.lstLicense.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader30, Me.ColumnHeader31, Me.ColumnHeader32, Me.ColumnHeader33})
        Me.lstLicense.ContextMenu = Me.LicenseMenu
        Me.lstLicense.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstLicense.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLicense.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstLicense.FullRowSelect = True
        Me.lstLicense.GridLines = True
        Me.lstLicense.Location = New System.Drawing.Point(0, 0)
        Me.lstLicense.Name = "lstLicense"
        Me.lstLicense.Size = New System.Drawing.Size(771, 448)
        Me.lstLicense.SmallImageList = Me.ImageList1
        Me.lstLicense.TabIndex = 5
        Me.lstLicense.UseCompatibleStateImageBehavior = False
        Me.lstLicense.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Name"
        Me.ColumnHeader30.Width = 49
        '
        'ColumnHeader31
        '
        Me.ColumnHeader31.Text = "Search String"
        Me.ColumnHeader31.Width = 170
        '
        'ColumnHeader32
        '
        Me.ColumnHeader32.Text = "License Count"
        Me.ColumnHeader32.Width = 163
        '
        'ColumnHeader33
        '
        Me.ColumnHeader33.Text = "Licenses Installed"
        Me.ColumnHeader33.Width = 100
        '
        'LicenseMenu
        '
        Me.LicenseMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem30, Me.MenuItemLicencedApp, Me.MenuItemLicDel, Me.MenuItem35})
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 0
        Me.MenuItem30.Text = "Add Licensed App"
        '
        'MenuItemLicencedApp
        '
        Me.MenuItemLicencedApp.Index = 1
        Me.MenuItemLicencedApp.Text = "Edit Licensed App"
        '
        'MenuItemLicDel
        '
        Me.MenuItemLicDel.Index = 2
        Me.MenuItemLicDel.Text = "Delete Licensed App"
        '
        'MenuItem35
        '
        Me.MenuItem35.Index = 3
        Me.MenuItem35.Text = "Refresh"
        '
        'tpgPerm
        '
        Me.tpgPerm.Controls.Add(Me.pnlPermissions)
        Me.tpgPerm.Location = New System.Drawing.Point(4, 42)
        Me.tpgPerm.Name = "tpgPerm"
        Me.tpgPerm.Size = New System.Drawing.Size(771, 448)
        Me.tpgPerm.TabIndex = 10
        Me.tpgPerm.Text = "Permissions"
        '
        'pnlPermissions
        '
        Me.pnlPermissions.Controls.Add(Me.Panel17)
        Me.pnlPermissions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPermissions.Location = New System.Drawing.Point(0, 0)
        Me.pnlPermissions.Name = "pnlPermissions"
        Me.pnlPermissions.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlPermissions.Size = New System.Drawing.Size(771, 448)
        Me.pnlPermissions.TabIndex = 1
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.Panel18)
        Me.Panel17.Controls.Add(Me.Label18)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel17.Location = New System.Drawing.Point(5, 5)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(761, 438)
        Me.Panel17.TabIndex = 3
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.Panel12)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel18.Location = New System.Drawing.Point(0, 0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(761, 434)
        Me.Panel18.TabIndex = 1
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.gbxPerm)
        Me.Panel12.Controls.Add(Me.Label17)
        Me.Panel12.Controls.Add(Me.GroupBox2)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel12.Location = New System.Drawing.Point(0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(761, 434)
        Me.Panel12.TabIndex = 8
        '
        'gbxPerm
        '
        Me.gbxPerm.Controls.Add(Me.Panel23)
        Me.gbxPerm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxPerm.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxPerm.Location = New System.Drawing.Point(161, 0)
        Me.gbxPerm.Name = "gbxPerm"
        Me.gbxPerm.Size = New System.Drawing.Size(600, 434)
        Me.gbxPerm.TabIndex = 7
        Me.gbxPerm.TabStop = False
        Me.gbxPerm.Text = "Permissions"
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.GroupBox1)
        Me.Panel23.Controls.Add(Me.Panel22)
        Me.Panel23.Controls.Add(Me.Panel19)
        Me.Panel23.Controls.Add(Me.Panel21)
        Me.Panel23.Controls.Add(Me.Panel20)
        Me.Panel23.Controls.Add(Me.Panel24)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel23.Location = New System.Drawing.Point(3, 17)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(594, 414)
        Me.Panel23.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel28)
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(0, 115)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(594, 205)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Default Computer Permissions"
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.CheckBox8)
        Me.Panel28.Controls.Add(Me.CheckBox2)
        Me.Panel28.Controls.Add(Me.CheckBox9)
        Me.Panel28.Controls.Add(Me.permChk6)
        Me.Panel28.Controls.Add(Me.permChk5)
        Me.Panel28.Controls.Add(Me.permChk4)
        Me.Panel28.Controls.Add(Me.permChk3)
        Me.Panel28.Controls.Add(Me.permChk2)
        Me.Panel28.Controls.Add(Me.permChk1)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel28.Location = New System.Drawing.Point(192, 17)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Panel28.Size = New System.Drawing.Size(399, 185)
        Me.Panel28.TabIndex = 1
        '
        'CheckBox8
        '
        Me.CheckBox8.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox8.Location = New System.Drawing.Point(10, 158)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(389, 18)
        Me.CheckBox8.TabIndex = 8
        Me.CheckBox8.Tag = "17"
        Me.CheckBox8.Text = "Delete Scheduled Scripts"
        '
        'CheckBox2
        '
        Me.CheckBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox2.Location = New System.Drawing.Point(10, 140)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(389, 18)
        Me.CheckBox2.TabIndex = 7
        Me.CheckBox2.Tag = "15"
        Me.CheckBox2.Text = "Clear Alerts"
        '
        'CheckBox9
        '
        Me.CheckBox9.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox9.Location = New System.Drawing.Point(10, 120)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(389, 20)
        Me.CheckBox9.TabIndex = 6
        Me.CheckBox9.Tag = "6"
        Me.CheckBox9.Text = "Allow Registry Editor"
        '
        'permChk6
        '
        Me.permChk6.Dock = System.Windows.Forms.DockStyle.Top
        Me.permChk6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk6.Location = New System.Drawing.Point(10, 100)
        Me.permChk6.Name = "permChk6"
        Me.permChk6.Size = New System.Drawing.Size(389, 20)
        Me.permChk6.TabIndex = 5
        Me.permChk6.Tag = "5"
        Me.permChk6.Text = "Allow File Explorer"
        '
        'permChk5
        '
        Me.permChk5.Dock = System.Windows.Forms.DockStyle.Top
        Me.permChk5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk5.Location = New System.Drawing.Point(10, 80)
        Me.permChk5.Name = "permChk5"
        Me.permChk5.Size = New System.Drawing.Size(389, 20)
        Me.permChk5.TabIndex = 4
        Me.permChk5.Tag = "4"
        Me.permChk5.Text = "Allow Peer-to-Peer Tunnel"
        '
        'permChk4
        '
        Me.permChk4.Dock = System.Windows.Forms.DockStyle.Top
        Me.permChk4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk4.Location = New System.Drawing.Point(10, 60)
        Me.permChk4.Name = "permChk4"
        Me.permChk4.Size = New System.Drawing.Size(389, 20)
        Me.permChk4.TabIndex = 3
        Me.permChk4.Tag = "3"
        Me.permChk4.Text = "Allow Redirector/Remote Control"
        '
        'permChk3
        '
        Me.permChk3.Dock = System.Windows.Forms.DockStyle.Top
        Me.permChk3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk3.Location = New System.Drawing.Point(10, 40)
        Me.permChk3.Name = "permChk3"
        Me.permChk3.Size = New System.Drawing.Size(389, 20)
        Me.permChk3.TabIndex = 2
        Me.permChk3.Tag = "2"
        Me.permChk3.Text = "Send Commands"
        '
        'permChk2
        '
        Me.permChk2.Dock = System.Windows.Forms.DockStyle.Top
        Me.permChk2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk2.Location = New System.Drawing.Point(10, 20)
        Me.permChk2.Name = "permChk2"
        Me.permChk2.Size = New System.Drawing.Size(389, 20)
        Me.permChk2.TabIndex = 1
        Me.permChk2.Tag = "1"
        Me.permChk2.Text = "Edit Information"
        '
        'permChk1
        '
        Me.permChk1.Dock = System.Windows.Forms.DockStyle.Top
        Me.permChk1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk1.Location = New System.Drawing.Point(10, 0)
        Me.permChk1.Name = "permChk1"
        Me.permChk1.Size = New System.Drawing.Size(389, 20)
        Me.permChk1.TabIndex = 0
        Me.permChk1.Tag = "0"
        Me.permChk1.Text = "Edit Configuration"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.CheckBox1)
        Me.Panel4.Controls.Add(Me.permChk30)
        Me.Panel4.Controls.Add(Me.permChk29)
        Me.Panel4.Controls.Add(Me.permChk28)
        Me.Panel4.Controls.Add(Me.CheckBox3)
        Me.Panel4.Controls.Add(Me.CheckBox4)
        Me.Panel4.Controls.Add(Me.CheckBox5)
        Me.Panel4.Controls.Add(Me.CheckBox6)
        Me.Panel4.Controls.Add(Me.CheckBox7)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(3, 17)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Panel4.Size = New System.Drawing.Size(189, 185)
        Me.Panel4.TabIndex = 0
        '
        'CheckBox1
        '
        Me.CheckBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox1.Location = New System.Drawing.Point(10, 162)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(179, 19)
        Me.CheckBox1.TabIndex = 8
        Me.CheckBox1.Tag = "16"
        Me.CheckBox1.Text = "Schedule Scripts"
        '
        'permChk30
        '
        Me.permChk30.Dock = System.Windows.Forms.DockStyle.Top
        Me.permChk30.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk30.Location = New System.Drawing.Point(10, 143)
        Me.permChk30.Name = "permChk30"
        Me.permChk30.Size = New System.Drawing.Size(179, 19)
        Me.permChk30.TabIndex = 7
        Me.permChk30.Tag = "12"
        Me.permChk30.Text = "Delete Monitors"
        '
        'permChk29
        '
        Me.permChk29.Dock = System.Windows.Forms.DockStyle.Top
        Me.permChk29.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk29.Location = New System.Drawing.Point(10, 124)
        Me.permChk29.Name = "permChk29"
        Me.permChk29.Size = New System.Drawing.Size(179, 19)
        Me.permChk29.TabIndex = 6
        Me.permChk29.Tag = "14"
        Me.permChk29.Text = "Edit Monitors"
        '
        'permChk28
        '
        Me.permChk28.Dock = System.Windows.Forms.DockStyle.Top
        Me.permChk28.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk28.Location = New System.Drawing.Point(10, 105)
        Me.permChk28.Name = "permChk28"
        Me.permChk28.Size = New System.Drawing.Size(179, 19)
        Me.permChk28.TabIndex = 5
        Me.permChk28.Tag = "13"
        Me.permChk28.Text = "Add Monitors"
        '
        'CheckBox3
        '
        Me.CheckBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox3.Location = New System.Drawing.Point(10, 84)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(179, 21)
        Me.CheckBox3.TabIndex = 4
        Me.CheckBox3.Tag = "11"
        Me.CheckBox3.Text = "View Commands"
        '
        'CheckBox4
        '
        Me.CheckBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox4.Location = New System.Drawing.Point(10, 63)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(179, 21)
        Me.CheckBox4.TabIndex = 3
        Me.CheckBox4.Tag = "10"
        Me.CheckBox4.Text = "Access History"
        '
        'CheckBox5
        '
        Me.CheckBox5.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox5.Location = New System.Drawing.Point(10, 42)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(179, 21)
        Me.CheckBox5.TabIndex = 2
        Me.CheckBox5.Tag = "9"
        Me.CheckBox5.Text = "Install Software and Tools"
        '
        'CheckBox6
        '
        Me.CheckBox6.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox6.Location = New System.Drawing.Point(10, 21)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(179, 21)
        Me.CheckBox6.TabIndex = 1
        Me.CheckBox6.Tag = "8"
        Me.CheckBox6.Text = "Sniff Network Traffic"
        '
        'CheckBox7
        '
        Me.CheckBox7.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox7.Location = New System.Drawing.Point(10, 0)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(179, 21)
        Me.CheckBox7.TabIndex = 0
        Me.CheckBox7.Tag = "7"
        Me.CheckBox7.Text = "Access Command Prompt"
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.permChk18)
        Me.Panel22.Controls.Add(Me.permChk17)
        Me.Panel22.Controls.Add(Me.permChk16)
        Me.Panel22.Controls.Add(Me.Label10)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 92)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Padding = New System.Windows.Forms.Padding(40, 0, 0, 0)
        Me.Panel22.Size = New System.Drawing.Size(594, 23)
        Me.Panel22.TabIndex = 4
        '
        'permChk18
        '
        Me.permChk18.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk18.Location = New System.Drawing.Point(232, 0)
        Me.permChk18.Name = "permChk18"
        Me.permChk18.Size = New System.Drawing.Size(48, 23)
        Me.permChk18.TabIndex = 3
        Me.permChk18.Tag = "32"
        Me.permChk18.Text = "Del"
        '
        'permChk17
        '
        Me.permChk17.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk17.Location = New System.Drawing.Point(178, 0)
        Me.permChk17.Name = "permChk17"
        Me.permChk17.Size = New System.Drawing.Size(54, 23)
        Me.permChk17.TabIndex = 2
        Me.permChk17.Tag = "31"
        Me.permChk17.Text = "Edit"
        '
        'permChk16
        '
        Me.permChk16.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk16.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk16.Location = New System.Drawing.Point(120, 0)
        Me.permChk16.Name = "permChk16"
        Me.permChk16.Size = New System.Drawing.Size(58, 23)
        Me.permChk16.TabIndex = 1
        Me.permChk16.Tag = "30"
        Me.permChk16.Text = "Read"
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Location = New System.Drawing.Point(40, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 23)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Passwords"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.permChk15)
        Me.Panel19.Controls.Add(Me.permChk14)
        Me.Panel19.Controls.Add(Me.permChk13)
        Me.Panel19.Controls.Add(Me.Label9)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 69)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Padding = New System.Windows.Forms.Padding(40, 0, 0, 0)
        Me.Panel19.Size = New System.Drawing.Size(594, 23)
        Me.Panel19.TabIndex = 3
        '
        'permChk15
        '
        Me.permChk15.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk15.Location = New System.Drawing.Point(232, 0)
        Me.permChk15.Name = "permChk15"
        Me.permChk15.Size = New System.Drawing.Size(48, 23)
        Me.permChk15.TabIndex = 3
        Me.permChk15.Tag = "29"
        Me.permChk15.Text = "Del"
        '
        'permChk14
        '
        Me.permChk14.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk14.Location = New System.Drawing.Point(178, 0)
        Me.permChk14.Name = "permChk14"
        Me.permChk14.Size = New System.Drawing.Size(54, 23)
        Me.permChk14.TabIndex = 2
        Me.permChk14.Tag = "28"
        Me.permChk14.Text = "Edit"
        '
        'permChk13
        '
        Me.permChk13.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk13.Location = New System.Drawing.Point(120, 0)
        Me.permChk13.Name = "permChk13"
        Me.permChk13.Size = New System.Drawing.Size(58, 23)
        Me.permChk13.TabIndex = 1
        Me.permChk13.Tag = "27"
        Me.permChk13.Text = "Read"
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label9.Location = New System.Drawing.Point(40, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 23)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Documents"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.permChk12)
        Me.Panel21.Controls.Add(Me.permChk11)
        Me.Panel21.Controls.Add(Me.permChk10)
        Me.Panel21.Controls.Add(Me.Label15)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 46)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Padding = New System.Windows.Forms.Padding(40, 0, 0, 0)
        Me.Panel21.Size = New System.Drawing.Size(594, 23)
        Me.Panel21.TabIndex = 2
        '
        'permChk12
        '
        Me.permChk12.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk12.Location = New System.Drawing.Point(232, 0)
        Me.permChk12.Name = "permChk12"
        Me.permChk12.Size = New System.Drawing.Size(48, 23)
        Me.permChk12.TabIndex = 3
        Me.permChk12.Tag = "26"
        Me.permChk12.Text = "Del"
        '
        'permChk11
        '
        Me.permChk11.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk11.Location = New System.Drawing.Point(178, 0)
        Me.permChk11.Name = "permChk11"
        Me.permChk11.Size = New System.Drawing.Size(54, 23)
        Me.permChk11.TabIndex = 2
        Me.permChk11.Tag = "25"
        Me.permChk11.Text = "Edit"
        '
        'permChk10
        '
        Me.permChk10.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk10.Location = New System.Drawing.Point(120, 0)
        Me.permChk10.Name = "permChk10"
        Me.permChk10.Size = New System.Drawing.Size(58, 23)
        Me.permChk10.TabIndex = 1
        Me.permChk10.Tag = "24"
        Me.permChk10.Text = "Read"
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label15.Location = New System.Drawing.Point(40, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 23)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Product Keys"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.permChk9)
        Me.Panel20.Controls.Add(Me.permChk8)
        Me.Panel20.Controls.Add(Me.permChk7)
        Me.Panel20.Controls.Add(Me.Label16)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 23)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Padding = New System.Windows.Forms.Padding(40, 0, 0, 0)
        Me.Panel20.Size = New System.Drawing.Size(594, 23)
        Me.Panel20.TabIndex = 1
        '
        'permChk9
        '
        Me.permChk9.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk9.Location = New System.Drawing.Point(232, 0)
        Me.permChk9.Name = "permChk9"
        Me.permChk9.Size = New System.Drawing.Size(48, 23)
        Me.permChk9.TabIndex = 3
        Me.permChk9.Tag = "23"
        Me.permChk9.Text = "Del"
        '
        'permChk8
        '
        Me.permChk8.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk8.Location = New System.Drawing.Point(178, 0)
        Me.permChk8.Name = "permChk8"
        Me.permChk8.Size = New System.Drawing.Size(54, 23)
        Me.permChk8.TabIndex = 2
        Me.permChk8.Tag = "22"
        Me.permChk8.Text = "Edit"
        '
        'permChk7
        '
        Me.permChk7.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk7.Location = New System.Drawing.Point(120, 0)
        Me.permChk7.Name = "permChk7"
        Me.permChk7.Size = New System.Drawing.Size(58, 23)
        Me.permChk7.TabIndex = 1
        Me.permChk7.Tag = "21"
        Me.permChk7.Text = "Read"
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(40, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 23)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Projects"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.permChk21)
        Me.Panel24.Controls.Add(Me.permChk20)
        Me.Panel24.Controls.Add(Me.permChk19)
        Me.Panel24.Controls.Add(Me.Label11)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 0)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Padding = New System.Windows.Forms.Padding(40, 0, 0, 0)
        Me.Panel24.Size = New System.Drawing.Size(594, 23)
        Me.Panel24.TabIndex = 0
        '
        'permChk21
        '
        Me.permChk21.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk21.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk21.Location = New System.Drawing.Point(232, 0)
        Me.permChk21.Name = "permChk21"
        Me.permChk21.Size = New System.Drawing.Size(48, 23)
        Me.permChk21.TabIndex = 3
        Me.permChk21.Tag = "20"
        Me.permChk21.Text = "Del"
        '
        'permChk20
        '
        Me.permChk20.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk20.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk20.Location = New System.Drawing.Point(178, 0)
        Me.permChk20.Name = "permChk20"
        Me.permChk20.Size = New System.Drawing.Size(54, 23)
        Me.permChk20.TabIndex = 2
        Me.permChk20.Tag = "19"
        Me.permChk20.Text = "Edit"
        '
        'permChk19
        '
        Me.permChk19.Dock = System.Windows.Forms.DockStyle.Left
        Me.permChk19.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.permChk19.Location = New System.Drawing.Point(120, 0)
        Me.permChk19.Name = "permChk19"
        Me.permChk19.Size = New System.Drawing.Size(58, 23)
        Me.permChk19.TabIndex = 1
        Me.permChk19.Tag = "18"
        Me.permChk19.Text = "Read"
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Location = New System.Drawing.Point(40, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 23)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Locations"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label17.Location = New System.Drawing.Point(149, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(12, 434)
        Me.Label17.TabIndex = 8
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lstUserGroups)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(149, 434)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "User Classes"
        '
        'lstUserGroups
        '
        Me.lstUserGroups.ContextMenu = Me.cmUserGroups
        Me.lstUserGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUserGroups.Location = New System.Drawing.Point(3, 17)
        Me.lstUserGroups.Name = "lstUserGroups"
        Me.lstUserGroups.Size = New System.Drawing.Size(143, 414)
        Me.lstUserGroups.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label18.Location = New System.Drawing.Point(0, 434)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(761, 4)
        Me.Label18.TabIndex = 6
        '
        'tpgStatus
        '
        Me.tpgStatus.Controls.Add(Me.UcStatus1)
        Me.tpgStatus.Location = New System.Drawing.Point(4, 118)
        Me.tpgStatus.Name = "tpgStatus"
        Me.tpgStatus.Size = New System.Drawing.Size(192, 0)
        Me.tpgStatus.TabIndex = 11
        Me.tpgStatus.Text = "Status"
        Me.tpgStatus.UseVisualStyleBackColor = True
        '
        'UcStatus1
        '
        Me.UcStatus1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UcStatus1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcStatus1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcStatus1.Location = New System.Drawing.Point(0, 0)
        Me.UcStatus1.Name = "UcStatus1"
        Me.UcStatus1.Size = New System.Drawing.Size(192, 0)
        Me.UcStatus1.TabIndex = 0
        '
        'tpgManagedServices
        '
        Me.tpgManagedServices.Controls.Add(Me.ClientManagedServicesView)
        Me.tpgManagedServices.Location = New System.Drawing.Point(4, 137)
        Me.tpgManagedServices.Name = "tpgManagedServices"
        Me.tpgManagedServices.Size = New System.Drawing.Size(192, 0)
        Me.tpgManagedServices.TabIndex = 13
        Me.tpgManagedServices.Text = "Managed Services"
        Me.tpgManagedServices.UseVisualStyleBackColor = True
        '
        'ClientManagedServicesView
        '
        Me.ClientManagedServicesView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ClientManagedServicesView.Location = New System.Drawing.Point(0, 0)
        Me.ClientManagedServicesView.MinimumSize = New System.Drawing.Size(750, 400)
        Me.ClientManagedServicesView.Name = "ClientManagedServicesView"
        Me.ClientManagedServicesView.Size = New System.Drawing.Size(750, 400)
        Me.ClientManagedServicesView.TabIndex = 0
        '
        'tpgComputers
        '
        Me.tpgComputers.Controls.Add(Me.ComputersListView)
        Me.tpgComputers.ImageKey = "Computer"
        Me.tpgComputers.Location = New System.Drawing.Point(4, 137)
        Me.tpgComputers.Name = "tpgComputers"
        Me.tpgComputers.Size = New System.Drawing.Size(192, 0)
        Me.tpgComputers.TabIndex = 14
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
        Me.ComputersListView.Location = New System.Drawing.Point(0, 0)
        Me.ComputersListView.LocationsList = Nothing
        Me.ComputersListView.Name = "ComputersListView"
        Me.ComputersListView.objDB = Nothing
        Me.ComputersListView.PageNumber = 1
        Me.ComputersListView.PageSize = 30
        Me.ComputersListView.SettingsName = "Generic1"
        Me.ComputersListView.ShowFilterMenu = True
        Me.ComputersListView.ShowOptionsMenu = True
        Me.ComputersListView.Size = New System.Drawing.Size(192, 0)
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
        Me.tpgNetworkDevices.Location = New System.Drawing.Point(4, 156)
        Me.tpgNetworkDevices.Name = "tpgNetworkDevices"
        Me.tpgNetworkDevices.Size = New System.Drawing.Size(192, 0)
        Me.tpgNetworkDevices.TabIndex = 15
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
        Me.NetworkDevicesListView.Location = New System.Drawing.Point(0, 0)
        Me.NetworkDevicesListView.LocationsList = Nothing
        Me.NetworkDevicesListView.Name = "NetworkDevicesListView"
        Me.NetworkDevicesListView.objDB = Nothing
        Me.NetworkDevicesListView.PageNumber = 1
        Me.NetworkDevicesListView.PageSize = 30
        Me.NetworkDevicesListView.SettingsName = "Generic1"
        Me.NetworkDevicesListView.ShowFilterMenu = True
        Me.NetworkDevicesListView.ShowOptionsMenu = True
        Me.NetworkDevicesListView.Size = New System.Drawing.Size(192, 0)
        Me.NetworkDevicesListView.SortField = ""
        Me.NetworkDevicesListView.SortOrder = 1
        Me.NetworkDevicesListView.SQLBody = ""
        Me.NetworkDevicesListView.SQLWhere = ""
        Me.NetworkDevicesListView.TabIndex = 2
        Me.NetworkDevicesListView.UsersList = Nothing
        '
        'KeyMenu
        '
        Me.KeyMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem27, Me.MenuItemProdkey, Me.MenuItemProdDel, Me.MenuItem34})
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 0
        Me.MenuItem27.Text = "Add Product Key"
        '
        'MenuItemProdkey
        '
        Me.MenuItemProdkey.Index = 1
        Me.MenuItemProdkey.Text = "Edit Product Key"
        '
        'MenuItemProdDel
        '
        Me.MenuItemProdDel.Index = 2
        Me.MenuItemProdDel.Text = "Delete Product Key"
        '
        'MenuItem34
        '
        Me.MenuItem34.Index = 3
        Me.MenuItem34.Text = "Refresh"
        '
        'MenuPasswords
        '
        Me.MenuPasswords.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem12, Me.MenuItemPassword, Me.MenuItemPassDel, Me.MenuItem37, Me.MenuItem15, Me.MenuItem16, Me.MenuItem17, Me.MenuItem18, Me.MenuItem19, Me.MenuItem20, Me.MenuItem21, Me.MenuItem22})
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 0
        Me.MenuItem12.Text = "Add Entry"
        '
        'MenuItemPassword
        '
        Me.MenuItemPassword.Index = 1
        Me.MenuItemPassword.Text = "Edit Entry"
        '
        'MenuItemPassDel
        '
        Me.MenuItemPassDel.Index = 2
        Me.MenuItemPassDel.Text = "Delete Entry"
        '
        'MenuItem37
        '
        Me.MenuItem37.Index = 3
        Me.MenuItem37.Text = "Refresh"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 4
        Me.MenuItem15.Text = "-"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 5
        Me.MenuItem16.Text = "Copy UserName"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 6
        Me.MenuItem17.Text = "Copy Password"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 7
        Me.MenuItem18.Text = "Copy URL"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 8
        Me.MenuItem19.Text = "Open URL"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 9
        Me.MenuItem20.Text = "-"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 10
        Me.MenuItem21.Text = "Show/Hide Passwords"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 11
        Me.MenuItem22.Text = "Import Passwords"
        '
        'mnuTickets
        '
        Me.mnuTickets.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem39, Me.MenuItem40, Me.MenuItem41, Me.MenuItem42, Me.MenuItem43})
        '
        'MenuItem39
        '
        Me.MenuItem39.Index = 0
        Me.MenuItem39.Text = "New Ticket"
        '
        'MenuItem40
        '
        Me.MenuItem40.Index = 1
        Me.MenuItem40.Text = "Reply"
        '
        'MenuItem41
        '
        Me.MenuItem41.Index = 2
        Me.MenuItem41.Text = "Comment"
        '
        'MenuItem42
        '
        Me.MenuItem42.Index = 3
        Me.MenuItem42.Text = "View Ticket"
        '
        'MenuItem43
        '
        Me.MenuItem43.Index = 4
        Me.MenuItem43.Text = "Print"
        '
        'MenuRefresh
        '
        Me.MenuRefresh.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem33})
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 0
        Me.MenuItem33.Text = "Refresh"
        '
        'OFD
        '
        Me.OFD.Filter = "All Files|*.*"
        '
        'frmClients
        '
        Me.ClientSize = New System.Drawing.Size(779, 525)
        Me.Controls.Add(Me.tbMain)
        Me.Controls.Add(Me.pnlButtons)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmClients"
        Me.Help_Client.SetShowHelp(Me, True)
        Me.Text = "  Client Management"
        Me.boxClients.ResumeLayout(False)
        Me.pnlNotes.ResumeLayout(False)
        Me.pnlNotes.PerformLayout()
        Me.TicketSettingsGroupBox.ResumeLayout(False)
        Me.TicketSettingsGroupBox.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlContact.ResumeLayout(False)
        Me.pnlContact.PerformLayout()
        Me.pnlCityInfo.ResumeLayout(False)
        Me.pnlCityInfo.PerformLayout()
        Me.pnlAddress2.ResumeLayout(False)
        Me.pnlAddress2.PerformLayout()
        Me.pnlAddress1.ResumeLayout(False)
        Me.pnlAddress1.PerformLayout()
        Me.pnlName.ResumeLayout(False)
        Me.pnlName.PerformLayout()
        Me.pnlCompany.ResumeLayout(False)
        Me.pnlCompany.PerformLayout()
        Me.pnlDspName.ResumeLayout(False)
        Me.pnlDspName.PerformLayout()
        Me.pnlButtons.ResumeLayout(False)
        Me.tbMain.ResumeLayout(False)
        Me.tpgGeneral.ResumeLayout(False)
        Me.tpgExtra.ResumeLayout(False)
        Me.grpExtraData.ResumeLayout(False)
        Me.tpgPasswords.ResumeLayout(False)
        Me.tpgDocuments.ResumeLayout(False)
        Me.tpgTimeSlips.ResumeLayout(False)
        Me.tpgContacts.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PopupContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.ComputersForAssociationGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComputersForAssociationGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComputersForAssociationPopupEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AssociatedComputersContextMenu.ResumeLayout(False)
        Me.tpgTickets.ResumeLayout(False)
        Me.tpgProjects.ResumeLayout(False)
        Me.tpgProductKeys.ResumeLayout(False)
        Me.tpgLicenses.ResumeLayout(False)
        Me.tpgPerm.ResumeLayout(False)
        Me.pnlPermissions.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.gbxPerm.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel28.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.tpgStatus.ResumeLayout(False)
        Me.tpgManagedServices.ResumeLayout(False)
        Me.tpgComputers.ResumeLayout(False)
        Me.tpgNetworkDevices.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
