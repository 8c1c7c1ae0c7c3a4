<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContacts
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmContacts))
        Me.lblCell = New System.Windows.Forms.Label()
        Me.lblcity = New System.Windows.Forms.Label()
        Me.lbladdress2 = New System.Windows.Forms.Label()
        Me.lblAddress1 = New System.Windows.Forms.Label()
        Me.lblfname = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.txtZip = New System.Windows.Forms.TextBox()
        Me.txtState = New System.Windows.Forms.TextBox()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.txtAddress2 = New System.Windows.Forms.TextBox()
        Me.txtAddress1 = New System.Windows.Forms.TextBox()
        Me.txtLastName = New System.Windows.Forms.TextBox()
        Me.txtFirstName = New System.Windows.Forms.TextBox()
        Me.lbllname = New System.Windows.Forms.Label()
        Me.lblZip = New System.Windows.Forms.Label()
        Me.lblState = New System.Windows.Forms.Label()
        Me.lblPhone = New System.Windows.Forms.Label()
        Me.lblFax = New System.Windows.Forms.Label()
        Me.txtCell = New System.Windows.Forms.TextBox()
        Me.txtPager = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtMSN = New System.Windows.Forms.TextBox()
        Me.txtAIM = New System.Windows.Forms.TextBox()
        Me.txtICQ = New System.Windows.Forms.TextBox()
        Me.txtNBName = New System.Windows.Forms.TextBox()
        Me.lblPager = New System.Windows.Forms.Label()
        Me.lblICQ = New System.Windows.Forms.Label()
        Me.lblAim = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.lblMSN = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.boxContact = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtMDMExchangePassword = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cbxLocations = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbxClients = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlNetBios = New System.Windows.Forms.Panel()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtExternalID = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlContact3 = New System.Windows.Forms.Panel()
        Me.pnlContact2 = New System.Windows.Forms.Panel()
        Me.pnlContact1 = New System.Windows.Forms.Panel()
        Me.btnPhone = New System.Windows.Forms.Button()
        Me.pnlCityState = New System.Windows.Forms.Panel()
        Me.pnlAddress2 = New System.Windows.Forms.Panel()
        Me.pnlAddress1 = New System.Windows.Forms.Panel()
        Me.pnlName = New System.Windows.Forms.Panel()
        Me.tcContactInfo = New System.Windows.Forms.TabControl()
        Me.tpGeneral = New System.Windows.Forms.TabPage()
        Me.tpPermissions = New System.Windows.Forms.TabPage()
        Me.btnPermissionsCopyAll = New System.Windows.Forms.Button()
        Me.gbAccessPermissions = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnSelectNone = New System.Windows.Forms.Button()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.pSplitter = New System.Windows.Forms.Panel()
        Me.cboxWakeOnLAN = New System.Windows.Forms.CheckBox()
        Me.cboxShutdown = New System.Windows.Forms.CheckBox()
        Me.cboxReboot = New System.Windows.Forms.CheckBox()
        Me.cboxInstallAgent = New System.Windows.Forms.CheckBox()
        Me.cboxVNC = New System.Windows.Forms.CheckBox()
        Me.cboxTickets = New System.Windows.Forms.CheckBox()
        Me.tpComputers = New System.Windows.Forms.TabPage()
        Me.tpTickets = New System.Windows.Forms.TabPage()
        Me.InfoTabPage = New System.Windows.Forms.TabPage()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.lblLastedit = New System.Windows.Forms.Label()
        Me.btnCRM = New System.Windows.Forms.Button()
        Me.ttFormTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.ActivatedCheckBox = New System.Windows.Forms.CheckBox()
        Me.ManagedCheckBox = New System.Windows.Forms.CheckBox()
        Me.ContactsEDFs = New ucExtraDataFields()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.boxContact.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlNetBios.SuspendLayout()
        Me.pnlContact3.SuspendLayout()
        Me.pnlContact2.SuspendLayout()
        Me.pnlContact1.SuspendLayout()
        Me.pnlCityState.SuspendLayout()
        Me.pnlAddress2.SuspendLayout()
        Me.pnlAddress1.SuspendLayout()
        Me.pnlName.SuspendLayout()
        Me.tcContactInfo.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        Me.tpPermissions.SuspendLayout()
        Me.gbAccessPermissions.SuspendLayout()
        Me.InfoTabPage.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCell
        '
        Me.lblCell.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCell.Location = New System.Drawing.Point(411, 5)
        Me.lblCell.Name = "lblCell"
        Me.lblCell.Size = New System.Drawing.Size(51, 25)
        Me.lblCell.TabIndex = 6
        Me.lblCell.Text = "    Cell"
        Me.lblCell.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblcity
        '
        Me.lblcity.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblcity.Location = New System.Drawing.Point(5, 5)
        Me.lblcity.Name = "lblcity"
        Me.lblcity.Size = New System.Drawing.Size(82, 21)
        Me.lblcity.TabIndex = 0
        Me.lblcity.Text = "City"
        Me.lblcity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbladdress2
        '
        Me.lbladdress2.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbladdress2.Location = New System.Drawing.Point(5, 5)
        Me.lbladdress2.Name = "lbladdress2"
        Me.lbladdress2.Size = New System.Drawing.Size(82, 21)
        Me.lbladdress2.TabIndex = 0
        Me.lbladdress2.Text = "Address"
        Me.lbladdress2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAddress1
        '
        Me.lblAddress1.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAddress1.Location = New System.Drawing.Point(5, 5)
        Me.lblAddress1.Name = "lblAddress1"
        Me.lblAddress1.Size = New System.Drawing.Size(82, 21)
        Me.lblAddress1.TabIndex = 0
        Me.lblAddress1.Text = "Address"
        Me.lblAddress1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblfname
        '
        Me.lblfname.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblfname.Location = New System.Drawing.Point(5, 5)
        Me.lblfname.Name = "lblfname"
        Me.lblfname.Size = New System.Drawing.Size(82, 21)
        Me.lblfname.TabIndex = 0
        Me.lblfname.Text = "First Name"
        Me.lblfname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFax
        '
        Me.txtFax.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtFax.Location = New System.Drawing.Point(278, 5)
        Me.txtFax.MaxLength = 30
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(133, 21)
        Me.txtFax.TabIndex = 4
        '
        'txtPhone
        '
        Me.txtPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtPhone.Location = New System.Drawing.Point(87, 5)
        Me.txtPhone.MaxLength = 30
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(129, 21)
        Me.txtPhone.TabIndex = 1
        '
        'txtZip
        '
        Me.txtZip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtZip.Location = New System.Drawing.Point(462, 5)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(187, 21)
        Me.txtZip.TabIndex = 5
        '
        'txtState
        '
        Me.txtState.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtState.Location = New System.Drawing.Point(316, 5)
        Me.txtState.MaxLength = 20
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(95, 21)
        Me.txtState.TabIndex = 3
        '
        'txtCity
        '
        Me.txtCity.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtCity.Location = New System.Drawing.Point(87, 5)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(180, 21)
        Me.txtCity.TabIndex = 1
        '
        'txtAddress2
        '
        Me.txtAddress2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAddress2.Location = New System.Drawing.Point(87, 5)
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Size = New System.Drawing.Size(562, 21)
        Me.txtAddress2.TabIndex = 1
        '
        'txtAddress1
        '
        Me.txtAddress1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAddress1.Location = New System.Drawing.Point(87, 5)
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.Size = New System.Drawing.Size(562, 21)
        Me.txtAddress1.TabIndex = 1
        '
        'txtLastName
        '
        Me.txtLastName.BackColor = System.Drawing.Color.MistyRose
        Me.txtLastName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLastName.Location = New System.Drawing.Point(282, 5)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(367, 21)
        Me.txtLastName.TabIndex = 3
        '
        'txtFirstName
        '
        Me.txtFirstName.BackColor = System.Drawing.Color.MistyRose
        Me.txtFirstName.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtFirstName.Location = New System.Drawing.Point(87, 5)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(119, 21)
        Me.txtFirstName.TabIndex = 1
        '
        'lbllname
        '
        Me.lbllname.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbllname.Location = New System.Drawing.Point(206, 5)
        Me.lbllname.Name = "lbllname"
        Me.lbllname.Size = New System.Drawing.Size(76, 21)
        Me.lbllname.TabIndex = 2
        Me.lbllname.Text = "     Last Name"
        Me.lbllname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZip
        '
        Me.lblZip.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblZip.Location = New System.Drawing.Point(411, 5)
        Me.lblZip.Name = "lblZip"
        Me.lblZip.Size = New System.Drawing.Size(51, 21)
        Me.lblZip.TabIndex = 4
        Me.lblZip.Text = "     Zip"
        Me.lblZip.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblState
        '
        Me.lblState.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblState.Location = New System.Drawing.Point(267, 5)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(49, 21)
        Me.lblState.TabIndex = 2
        Me.lblState.Text = "State"
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPhone
        '
        Me.lblPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPhone.Location = New System.Drawing.Point(5, 5)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(82, 25)
        Me.lblPhone.TabIndex = 0
        Me.lblPhone.Text = "Phone"
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFax
        '
        Me.lblFax.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFax.Location = New System.Drawing.Point(241, 5)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(37, 25)
        Me.lblFax.TabIndex = 3
        Me.lblFax.Text = " Fax"
        Me.lblFax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCell
        '
        Me.txtCell.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCell.Location = New System.Drawing.Point(462, 5)
        Me.txtCell.MaxLength = 30
        Me.txtCell.Name = "txtCell"
        Me.txtCell.Size = New System.Drawing.Size(187, 21)
        Me.txtCell.TabIndex = 5
        '
        'txtPager
        '
        Me.txtPager.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtPager.Location = New System.Drawing.Point(87, 5)
        Me.txtPager.Name = "txtPager"
        Me.txtPager.Size = New System.Drawing.Size(129, 21)
        Me.txtPager.TabIndex = 1
        '
        'txtEmail
        '
        Me.txtEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtEmail.Location = New System.Drawing.Point(87, 5)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(198, 21)
        Me.txtEmail.TabIndex = 1
        '
        'txtMSN
        '
        Me.txtMSN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMSN.Location = New System.Drawing.Point(321, 5)
        Me.txtMSN.Name = "txtMSN"
        Me.txtMSN.Size = New System.Drawing.Size(328, 21)
        Me.txtMSN.TabIndex = 3
        '
        'txtAIM
        '
        Me.txtAIM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAIM.Location = New System.Drawing.Point(462, 5)
        Me.txtAIM.Name = "txtAIM"
        Me.txtAIM.Size = New System.Drawing.Size(187, 21)
        Me.txtAIM.TabIndex = 5
        '
        'txtICQ
        '
        Me.txtICQ.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtICQ.Location = New System.Drawing.Point(279, 5)
        Me.txtICQ.Name = "txtICQ"
        Me.txtICQ.Size = New System.Drawing.Size(132, 21)
        Me.txtICQ.TabIndex = 3
        '
        'txtNBName
        '
        Me.txtNBName.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtNBName.Location = New System.Drawing.Point(87, 5)
        Me.txtNBName.Name = "txtNBName"
        Me.txtNBName.Size = New System.Drawing.Size(145, 21)
        Me.txtNBName.TabIndex = 1
        '
        'lblPager
        '
        Me.lblPager.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPager.Location = New System.Drawing.Point(5, 5)
        Me.lblPager.Name = "lblPager"
        Me.lblPager.Size = New System.Drawing.Size(82, 21)
        Me.lblPager.TabIndex = 0
        Me.lblPager.Text = "Pager"
        Me.lblPager.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblICQ
        '
        Me.lblICQ.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblICQ.Location = New System.Drawing.Point(216, 5)
        Me.lblICQ.Name = "lblICQ"
        Me.lblICQ.Size = New System.Drawing.Size(63, 21)
        Me.lblICQ.TabIndex = 2
        Me.lblICQ.Text = " ICQ"
        Me.lblICQ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAim
        '
        Me.lblAim.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAim.Location = New System.Drawing.Point(411, 5)
        Me.lblAim.Name = "lblAim"
        Me.lblAim.Size = New System.Drawing.Size(51, 21)
        Me.lblAim.TabIndex = 4
        Me.lblAim.Text = "AIM "
        Me.lblAim.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEmail
        '
        Me.lblEmail.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblEmail.Location = New System.Drawing.Point(5, 5)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(82, 21)
        Me.lblEmail.TabIndex = 0
        Me.lblEmail.Text = "Email"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMSN
        '
        Me.lblMSN.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMSN.Location = New System.Drawing.Point(285, 5)
        Me.lblMSN.Name = "lblMSN"
        Me.lblMSN.Size = New System.Drawing.Size(36, 21)
        Me.lblMSN.TabIndex = 2
        Me.lblMSN.Text = "  MSN"
        Me.lblMSN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(5, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Alias"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'boxContact
        '
        Me.boxContact.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.boxContact.Controls.Add(Me.Panel3)
        Me.boxContact.Controls.Add(Me.Panel2)
        Me.boxContact.Controls.Add(Me.Panel1)
        Me.boxContact.Controls.Add(Me.pnlNetBios)
        Me.boxContact.Controls.Add(Me.pnlContact3)
        Me.boxContact.Controls.Add(Me.pnlContact2)
        Me.boxContact.Controls.Add(Me.pnlContact1)
        Me.boxContact.Controls.Add(Me.pnlCityState)
        Me.boxContact.Controls.Add(Me.pnlAddress2)
        Me.boxContact.Controls.Add(Me.pnlAddress1)
        Me.boxContact.Controls.Add(Me.pnlName)
        Me.boxContact.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxContact.Location = New System.Drawing.Point(3, 3)
        Me.boxContact.Name = "boxContact"
        Me.boxContact.Size = New System.Drawing.Size(660, 357)
        Me.boxContact.TabIndex = 0
        Me.boxContact.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtMDMExchangePassword)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.ManagedCheckBox)
        Me.Panel3.Controls.Add(Me.ActivatedCheckBox)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 327)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel3.Size = New System.Drawing.Size(654, 31)
        Me.Panel3.TabIndex = 10
        '
        'txtMDMExchangePassword
        '
        Me.txtMDMExchangePassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMDMExchangePassword.Location = New System.Drawing.Point(87, 5)
        Me.txtMDMExchangePassword.MaxLength = 30
        Me.txtMDMExchangePassword.Name = "txtMDMExchangePassword"
        Me.txtMDMExchangePassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtMDMExchangePassword.Size = New System.Drawing.Size(300, 21)
        Me.txtMDMExchangePassword.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Location = New System.Drawing.Point(5, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 21)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Email Password"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cbxLocations)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 296)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel2.Size = New System.Drawing.Size(654, 31)
        Me.Panel2.TabIndex = 9
        '
        'cbxLocations
        '
        Me.cbxLocations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxLocations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxLocations.Location = New System.Drawing.Point(87, 5)
        Me.cbxLocations.Name = "cbxLocations"
        Me.cbxLocations.Size = New System.Drawing.Size(562, 21)
        Me.cbxLocations.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(5, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 21)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Location"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cbxClients)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 265)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel1.Size = New System.Drawing.Size(654, 31)
        Me.Panel1.TabIndex = 8
        '
        'cbxClients
        '
        Me.cbxClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxClients.Location = New System.Drawing.Point(87, 5)
        Me.cbxClients.Name = "cbxClients"
        Me.cbxClients.Size = New System.Drawing.Size(562, 21)
        Me.cbxClients.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(5, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Client"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlNetBios
        '
        Me.pnlNetBios.Controls.Add(Me.txtPassword)
        Me.pnlNetBios.Controls.Add(Me.Label5)
        Me.pnlNetBios.Controls.Add(Me.txtExternalID)
        Me.pnlNetBios.Controls.Add(Me.Label4)
        Me.pnlNetBios.Controls.Add(Me.txtNBName)
        Me.pnlNetBios.Controls.Add(Me.Label1)
        Me.pnlNetBios.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNetBios.Location = New System.Drawing.Point(3, 234)
        Me.pnlNetBios.Name = "pnlNetBios"
        Me.pnlNetBios.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlNetBios.Size = New System.Drawing.Size(654, 31)
        Me.pnlNetBios.TabIndex = 7
        '
        'txtPassword
        '
        Me.txtPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPassword.Location = New System.Drawing.Point(535, 5)
        Me.txtPassword.MaxLength = 30
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(114, 21)
        Me.txtPassword.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(427, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 21)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Web Password"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtExternalID
        '
        Me.txtExternalID.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtExternalID.Location = New System.Drawing.Point(332, 5)
        Me.txtExternalID.Name = "txtExternalID"
        Me.txtExternalID.Size = New System.Drawing.Size(95, 21)
        Me.txtExternalID.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(232, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 21)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "External ID"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlContact3
        '
        Me.pnlContact3.Controls.Add(Me.txtMSN)
        Me.pnlContact3.Controls.Add(Me.lblMSN)
        Me.pnlContact3.Controls.Add(Me.txtEmail)
        Me.pnlContact3.Controls.Add(Me.lblEmail)
        Me.pnlContact3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContact3.Location = New System.Drawing.Point(3, 203)
        Me.pnlContact3.Name = "pnlContact3"
        Me.pnlContact3.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlContact3.Size = New System.Drawing.Size(654, 31)
        Me.pnlContact3.TabIndex = 6
        '
        'pnlContact2
        '
        Me.pnlContact2.Controls.Add(Me.txtAIM)
        Me.pnlContact2.Controls.Add(Me.lblAim)
        Me.pnlContact2.Controls.Add(Me.txtICQ)
        Me.pnlContact2.Controls.Add(Me.lblICQ)
        Me.pnlContact2.Controls.Add(Me.txtPager)
        Me.pnlContact2.Controls.Add(Me.lblPager)
        Me.pnlContact2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContact2.Location = New System.Drawing.Point(3, 172)
        Me.pnlContact2.Name = "pnlContact2"
        Me.pnlContact2.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlContact2.Size = New System.Drawing.Size(654, 31)
        Me.pnlContact2.TabIndex = 5
        '
        'pnlContact1
        '
        Me.pnlContact1.Controls.Add(Me.txtCell)
        Me.pnlContact1.Controls.Add(Me.lblCell)
        Me.pnlContact1.Controls.Add(Me.txtFax)
        Me.pnlContact1.Controls.Add(Me.lblFax)
        Me.pnlContact1.Controls.Add(Me.btnPhone)
        Me.pnlContact1.Controls.Add(Me.txtPhone)
        Me.pnlContact1.Controls.Add(Me.lblPhone)
        Me.pnlContact1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContact1.Location = New System.Drawing.Point(3, 141)
        Me.pnlContact1.Name = "pnlContact1"
        Me.pnlContact1.Padding = New System.Windows.Forms.Padding(5, 5, 5, 1)
        Me.pnlContact1.Size = New System.Drawing.Size(654, 31)
        Me.pnlContact1.TabIndex = 4
        '
        'btnPhone
        '
        Me.btnPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPhone.Image = My.Resources.Resources.phone
        Me.btnPhone.Location = New System.Drawing.Point(216, 5)
        Me.btnPhone.Name = "btnPhone"
        Me.btnPhone.Size = New System.Drawing.Size(25, 25)
        Me.btnPhone.TabIndex = 2
        Me.btnPhone.TabStop = False
        Me.btnPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCityState
        '
        Me.pnlCityState.Controls.Add(Me.txtZip)
        Me.pnlCityState.Controls.Add(Me.lblZip)
        Me.pnlCityState.Controls.Add(Me.txtState)
        Me.pnlCityState.Controls.Add(Me.lblState)
        Me.pnlCityState.Controls.Add(Me.txtCity)
        Me.pnlCityState.Controls.Add(Me.lblcity)
        Me.pnlCityState.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCityState.Location = New System.Drawing.Point(3, 110)
        Me.pnlCityState.Name = "pnlCityState"
        Me.pnlCityState.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlCityState.Size = New System.Drawing.Size(654, 31)
        Me.pnlCityState.TabIndex = 3
        '
        'pnlAddress2
        '
        Me.pnlAddress2.Controls.Add(Me.txtAddress2)
        Me.pnlAddress2.Controls.Add(Me.lbladdress2)
        Me.pnlAddress2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAddress2.Location = New System.Drawing.Point(3, 79)
        Me.pnlAddress2.Name = "pnlAddress2"
        Me.pnlAddress2.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlAddress2.Size = New System.Drawing.Size(654, 31)
        Me.pnlAddress2.TabIndex = 2
        '
        'pnlAddress1
        '
        Me.pnlAddress1.Controls.Add(Me.txtAddress1)
        Me.pnlAddress1.Controls.Add(Me.lblAddress1)
        Me.pnlAddress1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAddress1.Location = New System.Drawing.Point(3, 48)
        Me.pnlAddress1.Name = "pnlAddress1"
        Me.pnlAddress1.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlAddress1.Size = New System.Drawing.Size(654, 31)
        Me.pnlAddress1.TabIndex = 1
        '
        'pnlName
        '
        Me.pnlName.Controls.Add(Me.txtLastName)
        Me.pnlName.Controls.Add(Me.lbllname)
        Me.pnlName.Controls.Add(Me.txtFirstName)
        Me.pnlName.Controls.Add(Me.lblfname)
        Me.pnlName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlName.Location = New System.Drawing.Point(3, 17)
        Me.pnlName.Name = "pnlName"
        Me.pnlName.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlName.Size = New System.Drawing.Size(654, 31)
        Me.pnlName.TabIndex = 0
        '
        'tcContactInfo
        '
        Me.tcContactInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcContactInfo.Controls.Add(Me.tpGeneral)
        Me.tcContactInfo.Controls.Add(Me.tpPermissions)
        Me.tcContactInfo.Controls.Add(Me.tpComputers)
        Me.tcContactInfo.Controls.Add(Me.tpTickets)
        Me.tcContactInfo.Controls.Add(Me.InfoTabPage)
        Me.tcContactInfo.Location = New System.Drawing.Point(7, 7)
        Me.tcContactInfo.Name = "tcContactInfo"
        Me.tcContactInfo.SelectedIndex = 0
        Me.tcContactInfo.Size = New System.Drawing.Size(673, 392)
        Me.tcContactInfo.TabIndex = 0
        '
        'tpGeneral
        '
        Me.tpGeneral.BackColor = System.Drawing.SystemColors.Control
        Me.tpGeneral.Controls.Add(Me.boxContact)
        Me.tpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGeneral.Size = New System.Drawing.Size(665, 366)
        Me.tpGeneral.TabIndex = 0
        Me.tpGeneral.Text = "General"
        '
        'tpPermissions
        '
        Me.tpPermissions.BackColor = System.Drawing.SystemColors.Control
        Me.tpPermissions.Controls.Add(Me.btnPermissionsCopyAll)
        Me.tpPermissions.Controls.Add(Me.gbAccessPermissions)
        Me.tpPermissions.Location = New System.Drawing.Point(4, 22)
        Me.tpPermissions.Name = "tpPermissions"
        Me.tpPermissions.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPermissions.Size = New System.Drawing.Size(665, 366)
        Me.tpPermissions.TabIndex = 1
        Me.tpPermissions.Text = "Permissions"
        '
        'btnPermissionsCopyAll
        '
        Me.btnPermissionsCopyAll.AccessibleDescription = "Copy these permissions to all other scripts."
        Me.btnPermissionsCopyAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPermissionsCopyAll.Location = New System.Drawing.Point(6, 212)
        Me.btnPermissionsCopyAll.Name = "btnPermissionsCopyAll"
        Me.btnPermissionsCopyAll.Size = New System.Drawing.Size(75, 21)
        Me.btnPermissionsCopyAll.TabIndex = 8
        Me.btnPermissionsCopyAll.Text = "Copy All"
        Me.ttFormTips.SetToolTip(Me.btnPermissionsCopyAll, "Copy these permissions to all other contacts for this client.")
        '
        'gbAccessPermissions
        '
        Me.gbAccessPermissions.Controls.Add(Me.Label6)
        Me.gbAccessPermissions.Controls.Add(Me.btnSelectNone)
        Me.gbAccessPermissions.Controls.Add(Me.btnSelectAll)
        Me.gbAccessPermissions.Controls.Add(Me.pSplitter)
        Me.gbAccessPermissions.Controls.Add(Me.cboxWakeOnLAN)
        Me.gbAccessPermissions.Controls.Add(Me.cboxShutdown)
        Me.gbAccessPermissions.Controls.Add(Me.cboxReboot)
        Me.gbAccessPermissions.Controls.Add(Me.cboxInstallAgent)
        Me.gbAccessPermissions.Controls.Add(Me.cboxVNC)
        Me.gbAccessPermissions.Controls.Add(Me.cboxTickets)
        Me.gbAccessPermissions.Location = New System.Drawing.Point(6, 6)
        Me.gbAccessPermissions.Name = "gbAccessPermissions"
        Me.gbAccessPermissions.Size = New System.Drawing.Size(163, 200)
        Me.gbAccessPermissions.TabIndex = 0
        Me.gbAccessPermissions.TabStop = False
        Me.gbAccessPermissions.Text = "Web Access Permissions"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 169)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Select:"
        '
        'btnSelectNone
        '
        Me.btnSelectNone.Location = New System.Drawing.Point(105, 164)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(45, 21)
        Me.btnSelectNone.TabIndex = 7
        Me.btnSelectNone.Text = "None"
        Me.btnSelectNone.UseVisualStyleBackColor = True
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Location = New System.Drawing.Point(54, 164)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(45, 21)
        Me.btnSelectAll.TabIndex = 6
        Me.btnSelectAll.Text = "All"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'pSplitter
        '
        Me.pSplitter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pSplitter.BackColor = System.Drawing.Color.DarkGray
        Me.pSplitter.Location = New System.Drawing.Point(6, 157)
        Me.pSplitter.Name = "pSplitter"
        Me.pSplitter.Size = New System.Drawing.Size(151, 1)
        Me.pSplitter.TabIndex = 1
        '
        'cboxWakeOnLAN
        '
        Me.cboxWakeOnLAN.AutoSize = True
        Me.cboxWakeOnLAN.Location = New System.Drawing.Point(11, 136)
        Me.cboxWakeOnLAN.Name = "cboxWakeOnLAN"
        Me.cboxWakeOnLAN.Size = New System.Drawing.Size(92, 17)
        Me.cboxWakeOnLAN.TabIndex = 5
        Me.cboxWakeOnLAN.Tag = "32"
        Me.cboxWakeOnLAN.Text = "Wake On LAN"
        Me.cboxWakeOnLAN.UseVisualStyleBackColor = True
        '
        'cboxShutdown
        '
        Me.cboxShutdown.AutoSize = True
        Me.cboxShutdown.Location = New System.Drawing.Point(11, 113)
        Me.cboxShutdown.Name = "cboxShutdown"
        Me.cboxShutdown.Size = New System.Drawing.Size(74, 17)
        Me.cboxShutdown.TabIndex = 4
        Me.cboxShutdown.Tag = "16"
        Me.cboxShutdown.Text = "Shutdown"
        Me.cboxShutdown.UseVisualStyleBackColor = True
        '
        'cboxReboot
        '
        Me.cboxReboot.AutoSize = True
        Me.cboxReboot.Location = New System.Drawing.Point(11, 90)
        Me.cboxReboot.Name = "cboxReboot"
        Me.cboxReboot.Size = New System.Drawing.Size(61, 17)
        Me.cboxReboot.TabIndex = 3
        Me.cboxReboot.Tag = "8"
        Me.cboxReboot.Text = "Reboot"
        Me.cboxReboot.UseVisualStyleBackColor = True
        '
        'cboxInstallAgent
        '
        Me.cboxInstallAgent.AutoSize = True
        Me.cboxInstallAgent.Location = New System.Drawing.Point(11, 67)
        Me.cboxInstallAgent.Name = "cboxInstallAgent"
        Me.cboxInstallAgent.Size = New System.Drawing.Size(87, 17)
        Me.cboxInstallAgent.TabIndex = 2
        Me.cboxInstallAgent.Tag = "4"
        Me.cboxInstallAgent.Text = "Install Agent"
        Me.cboxInstallAgent.UseVisualStyleBackColor = True
        '
        'cboxVNC
        '
        Me.cboxVNC.AutoSize = True
        Me.cboxVNC.Location = New System.Drawing.Point(11, 44)
        Me.cboxVNC.Name = "cboxVNC"
        Me.cboxVNC.Size = New System.Drawing.Size(46, 17)
        Me.cboxVNC.TabIndex = 1
        Me.cboxVNC.Tag = "2"
        Me.cboxVNC.Text = "VNC"
        Me.cboxVNC.UseVisualStyleBackColor = True
        '
        'cboxTickets
        '
        Me.cboxTickets.AutoSize = True
        Me.cboxTickets.Location = New System.Drawing.Point(11, 21)
        Me.cboxTickets.Name = "cboxTickets"
        Me.cboxTickets.Size = New System.Drawing.Size(59, 17)
        Me.cboxTickets.TabIndex = 0
        Me.cboxTickets.Tag = "1"
        Me.cboxTickets.Text = "Tickets"
        Me.cboxTickets.UseVisualStyleBackColor = True
        '
        'tpComputers
        '
        Me.tpComputers.Location = New System.Drawing.Point(4, 22)
        Me.tpComputers.Name = "tpComputers"
        Me.tpComputers.Padding = New System.Windows.Forms.Padding(3)
        Me.tpComputers.Size = New System.Drawing.Size(665, 366)
        Me.tpComputers.TabIndex = 3
        Me.tpComputers.Text = "Computers"
        Me.tpComputers.UseVisualStyleBackColor = True
        '
        'tpTickets
        '
        Me.tpTickets.Location = New System.Drawing.Point(4, 22)
        Me.tpTickets.Name = "tpTickets"
        Me.tpTickets.Padding = New System.Windows.Forms.Padding(3)
        Me.tpTickets.Size = New System.Drawing.Size(665, 366)
        Me.tpTickets.TabIndex = 4
        Me.tpTickets.Text = "Tickets"
        Me.tpTickets.UseVisualStyleBackColor = True
        '
        'InfoTabPage
        '
        Me.InfoTabPage.Controls.Add(Me.ContactsEDFs)
        Me.InfoTabPage.Location = New System.Drawing.Point(4, 22)
        Me.InfoTabPage.Name = "InfoTabPage"
        Me.InfoTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.InfoTabPage.Size = New System.Drawing.Size(665, 366)
        Me.InfoTabPage.TabIndex = 2
        Me.InfoTabPage.Text = "Info"
        Me.InfoTabPage.UseVisualStyleBackColor = True
        '
        'pnlButtons
        '
        Me.pnlButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Controls.Add(Me.btnAddNew)
        Me.pnlButtons.Controls.Add(Me.lblLastedit)
        Me.pnlButtons.Controls.Add(Me.btnCRM)
        Me.pnlButtons.Location = New System.Drawing.Point(7, 400)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlButtons.Size = New System.Drawing.Size(673, 31)
        Me.pnlButtons.TabIndex = 11
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(516, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'btnAddNew
        '
        Me.btnAddNew.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnAddNew.Enabled = False
        Me.btnAddNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddNew.Location = New System.Drawing.Point(596, 5)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(75, 21)
        Me.btnAddNew.TabIndex = 3
        Me.btnAddNew.Text = "Add New"
        '
        'lblLastedit
        '
        Me.lblLastedit.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLastedit.Location = New System.Drawing.Point(80, 5)
        Me.lblLastedit.Name = "lblLastedit"
        Me.lblLastedit.Size = New System.Drawing.Size(271, 21)
        Me.lblLastedit.TabIndex = 1
        Me.lblLastedit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCRM
        '
        Me.btnCRM.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCRM.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCRM.Location = New System.Drawing.Point(5, 5)
        Me.btnCRM.Name = "btnCRM"
        Me.btnCRM.Size = New System.Drawing.Size(75, 21)
        Me.btnCRM.TabIndex = 0
        Me.btnCRM.TabStop = False
        Me.btnCRM.Text = "CRM"
        Me.btnCRM.Visible = False
        '
        'ActivatedCheckBox
        '
        Me.ActivatedCheckBox.AutoSize = True
        Me.ActivatedCheckBox.Dock = System.Windows.Forms.DockStyle.Right
        Me.ActivatedCheckBox.Location = New System.Drawing.Point(567, 5)
        Me.ActivatedCheckBox.Name = "ActivatedCheckBox"
        Me.ActivatedCheckBox.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ActivatedCheckBox.Size = New System.Drawing.Size(82, 21)
        Me.ActivatedCheckBox.TabIndex = 7
        Me.ActivatedCheckBox.Tag = "1"
        Me.ActivatedCheckBox.Text = "Activated"
        Me.ActivatedCheckBox.UseVisualStyleBackColor = True
        '
        'ManagedCheckBox
        '
        Me.ManagedCheckBox.AutoSize = True
        Me.ManagedCheckBox.Dock = System.Windows.Forms.DockStyle.Right
        Me.ManagedCheckBox.Location = New System.Drawing.Point(487, 5)
        Me.ManagedCheckBox.Name = "ManagedCheckBox"
        Me.ManagedCheckBox.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ManagedCheckBox.Size = New System.Drawing.Size(80, 21)
        Me.ManagedCheckBox.TabIndex = 8
        Me.ManagedCheckBox.Tag = "1"
        Me.ManagedCheckBox.Text = "Managed"
        Me.ManagedCheckBox.UseVisualStyleBackColor = True
        '
        'ContactsEDFs
        '
        Me.ContactsEDFs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContactsEDFs.FormId = 0
        Me.ContactsEDFs.ID = 0
        Me.ContactsEDFs.InstanceId = 0
        Me.ContactsEDFs.Location = New System.Drawing.Point(3, 3)
        Me.ContactsEDFs.Name = "ContactsEDFs"
        Me.ContactsEDFs.Size = New System.Drawing.Size(659, 360)
        Me.ContactsEDFs.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label8.Location = New System.Drawing.Point(387, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 21)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Contact:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmContacts
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(684, 438)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me.tcContactInfo)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(700, 450)
        Me.Name = "frmContacts"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create a New Contact"
        Me.boxContact.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlNetBios.ResumeLayout(False)
        Me.pnlNetBios.PerformLayout()
        Me.pnlContact3.ResumeLayout(False)
        Me.pnlContact3.PerformLayout()
        Me.pnlContact2.ResumeLayout(False)
        Me.pnlContact2.PerformLayout()
        Me.pnlContact1.ResumeLayout(False)
        Me.pnlContact1.PerformLayout()
        Me.pnlCityState.ResumeLayout(False)
        Me.pnlCityState.PerformLayout()
        Me.pnlAddress2.ResumeLayout(False)
        Me.pnlAddress2.PerformLayout()
        Me.pnlAddress1.ResumeLayout(False)
        Me.pnlAddress1.PerformLayout()
        Me.pnlName.ResumeLayout(False)
        Me.pnlName.PerformLayout()
        Me.tcContactInfo.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.tpPermissions.ResumeLayout(False)
        Me.gbAccessPermissions.ResumeLayout(False)
        Me.gbAccessPermissions.PerformLayout()
        Me.InfoTabPage.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents txtZip As System.Windows.Forms.TextBox
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents lblCell As System.Windows.Forms.Label
    Friend WithEvents lblcity As System.Windows.Forms.Label
    Friend WithEvents lbladdress2 As System.Windows.Forms.Label
    Friend WithEvents lblfname As System.Windows.Forms.Label
    Friend WithEvents lbllname As System.Windows.Forms.Label
    Friend WithEvents lblZip As System.Windows.Forms.Label
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Friend WithEvents txtCell As System.Windows.Forms.TextBox
    Friend WithEvents txtPager As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtMSN As System.Windows.Forms.TextBox
    Friend WithEvents txtAIM As System.Windows.Forms.TextBox
    Friend WithEvents txtICQ As System.Windows.Forms.TextBox
    Friend WithEvents txtNBName As System.Windows.Forms.TextBox
    Friend WithEvents lblPager As System.Windows.Forms.Label
    Friend WithEvents lblICQ As System.Windows.Forms.Label
    Friend WithEvents lblAim As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblMSN As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblAddress1 As System.Windows.Forms.Label
    Friend WithEvents boxContact As System.Windows.Forms.GroupBox
    Friend WithEvents pnlName As System.Windows.Forms.Panel
    Friend WithEvents pnlAddress1 As System.Windows.Forms.Panel
    Friend WithEvents pnlAddress2 As System.Windows.Forms.Panel
    Friend WithEvents pnlCityState As System.Windows.Forms.Panel
    Friend WithEvents pnlContact1 As System.Windows.Forms.Panel
    Friend WithEvents pnlContact2 As System.Windows.Forms.Panel
    Friend WithEvents pnlContact3 As System.Windows.Forms.Panel
    Friend WithEvents pnlNetBios As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbxClients As System.Windows.Forms.ComboBox
    Friend WithEvents cbxLocations As System.Windows.Forms.ComboBox
    Friend WithEvents txtExternalID As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tcContactInfo As System.Windows.Forms.TabControl
    Friend WithEvents tpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tpPermissions As System.Windows.Forms.TabPage
    Friend WithEvents gbAccessPermissions As System.Windows.Forms.GroupBox
    Friend WithEvents pSplitter As System.Windows.Forms.Panel
    Friend WithEvents cboxWakeOnLAN As System.Windows.Forms.CheckBox
    Friend WithEvents cboxShutdown As System.Windows.Forms.CheckBox
    Friend WithEvents cboxReboot As System.Windows.Forms.CheckBox
    Friend WithEvents cboxInstallAgent As System.Windows.Forms.CheckBox
    Friend WithEvents cboxVNC As System.Windows.Forms.CheckBox
    Friend WithEvents cboxTickets As System.Windows.Forms.CheckBox
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents lblLastedit As System.Windows.Forms.Label
    Friend WithEvents btnCRM As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnSelectNone As System.Windows.Forms.Button
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnPermissionsCopyAll As System.Windows.Forms.Button
    Friend WithEvents ttFormTips As System.Windows.Forms.ToolTip
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtMDMExchangePassword As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents InfoTabPage As TabPage
    Friend WithEvents ContactsEDFs As ucExtraDataFields
    Friend WithEvents tpComputers As TabPage
    Friend WithEvents tpTickets As TabPage
    Friend WithEvents btnPhone As Button
    Friend WithEvents ManagedCheckBox As CheckBox
    Friend WithEvents ActivatedCheckBox As CheckBox
    Friend WithEvents Label8 As Label
End Class
