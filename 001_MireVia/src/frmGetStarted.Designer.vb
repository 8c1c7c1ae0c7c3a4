Partial Class frmGetStarted
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGetStarted))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.txtCEmail = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtCCountry = New System.Windows.Forms.TextBox()
        Me.Splitter4 = New System.Windows.Forms.Splitter()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pnlContact = New System.Windows.Forms.Panel()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.lblFax = New System.Windows.Forms.Label()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.lblPhone = New System.Windows.Forms.Label()
        Me.pnlCityInfo = New System.Windows.Forms.Panel()
        Me.txtCZip = New System.Windows.Forms.TextBox()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.lblZip = New System.Windows.Forms.Label()
        Me.txtCState = New System.Windows.Forms.TextBox()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.lblState = New System.Windows.Forms.Label()
        Me.txtCCity = New System.Windows.Forms.TextBox()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlAddress1 = New System.Windows.Forms.Panel()
        Me.txtCAddress1 = New System.Windows.Forms.TextBox()
        Me.lblAddress1 = New System.Windows.Forms.Label()
        Me.pnlCompany = New System.Windows.Forms.Panel()
        Me.txtCCompany = New System.Windows.Forms.TextBox()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.pnlName = New System.Windows.Forms.Panel()
        Me.txtLastName = New System.Windows.Forms.TextBox()
        Me.Splitter6 = New System.Windows.Forms.Splitter()
        Me.lblLName = New System.Windows.Forms.Label()
        Me.txtFirstName = New System.Windows.Forms.TextBox()
        Me.lblFName = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.pnlContact3 = New System.Windows.Forms.Panel()
        Me.txtAEmail = New System.Windows.Forms.TextBox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.pnlContact1 = New System.Windows.Forms.Panel()
        Me.txtACell = New System.Windows.Forms.TextBox()
        Me.lblCell = New System.Windows.Forms.Label()
        Me.txtAFax = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtAPhone = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlCityState = New System.Windows.Forms.Panel()
        Me.txtAZip = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtAState = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtACity = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtAAddress = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txtALastName = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtAFirstName = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.cboAlertTemplates = New System.Windows.Forms.ComboBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblMapped = New System.Windows.Forms.Label()
        Me.lblConn = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnAddUser = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtUEmail = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.txtConfirm = New System.Windows.Forms.TextBox()
        Me.lblConfirm = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lstUsers = New System.Windows.Forms.ListBox()
        Me.lblConfig = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.cbxZip = New System.Windows.Forms.ComboBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.gbxCSV = New System.Windows.Forms.GroupBox()
        Me.txtFLineEnd = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtFEnc = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtFSep = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnDatasource = New System.Windows.Forms.Button()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.cbxPhone = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.cbxEmail = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.cbxFax = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.pnlcountry = New System.Windows.Forms.Panel()
        Me.cbxCountry = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.cbxState = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.cbxCity = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.cbxAddress2 = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.cbxAddress1 = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.cbxLastName = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.cbxFirstName = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.cbxCompany = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.lblRecords = New System.Windows.Forms.Label()
        Me.lblDatasource = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.btnTestR = New System.Windows.Forms.Button()
        Me.btnTestH = New System.Windows.Forms.Button()
        Me.txtFQDN = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Panel270 = New System.Windows.Forms.Panel()
        Me.txtPOPMailPass = New System.Windows.Forms.TextBox()
        Me.btnPOPTest = New System.Windows.Forms.Button()
        Me.Label371 = New System.Windows.Forms.Label()
        Me.Panel271 = New System.Windows.Forms.Panel()
        Me.chkDisableEmail = New System.Windows.Forms.CheckBox()
        Me.txtPOPMailUser = New System.Windows.Forms.TextBox()
        Me.Label372 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Panel272 = New System.Windows.Forms.Panel()
        Me.txtPOPMailServer = New System.Windows.Forms.TextBox()
        Me.Label373 = New System.Windows.Forms.Label()
        Me.Label374 = New System.Windows.Forms.Label()
        Me.txtPOPMailPort = New System.Windows.Forms.TextBox()
        Me.Label375 = New System.Windows.Forms.Label()
        Me.Panel156 = New System.Windows.Forms.Panel()
        Me.txtMailEmail = New System.Windows.Forms.TextBox()
        Me.Label199 = New System.Windows.Forms.Label()
        Me.Panel153 = New System.Windows.Forms.Panel()
        Me.txtMailPass = New System.Windows.Forms.TextBox()
        Me.Label196 = New System.Windows.Forms.Label()
        Me.btnSMTPTest = New System.Windows.Forms.Button()
        Me.Label376 = New System.Windows.Forms.Label()
        Me.Panel154 = New System.Windows.Forms.Panel()
        Me.txtMailUser = New System.Windows.Forms.TextBox()
        Me.Label197 = New System.Windows.Forms.Label()
        Me.Panel155 = New System.Windows.Forms.Panel()
        Me.txtMailServer = New System.Windows.Forms.TextBox()
        Me.Label231 = New System.Windows.Forms.Label()
        Me.Label198 = New System.Windows.Forms.Label()
        Me.txtSMTPPort = New System.Windows.Forms.TextBox()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnLoadIcon = New System.Windows.Forms.Button()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.txtAddRem = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.pbxTray = New System.Windows.Forms.PictureBox()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.txtTrayText = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.lblAgentLink = New System.Windows.Forms.LinkLabel()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.cbxPlugin = New System.Windows.Forms.ComboBox()
        Me.llConnectwiseHelp = New System.Windows.Forms.LinkLabel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnSkip = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlContact.SuspendLayout()
        Me.pnlCityInfo.SuspendLayout()
        Me.pnlAddress1.SuspendLayout()
        Me.pnlCompany.SuspendLayout()
        Me.pnlName.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.pnlContact3.SuspendLayout()
        Me.pnlContact1.SuspendLayout()
        Me.pnlCityState.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.gbxCSV.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.pnlcountry.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.Panel270.SuspendLayout()
        Me.Panel271.SuspendLayout()
        Me.Panel272.SuspendLayout()
        Me.Panel156.SuspendLayout()
        Me.Panel153.SuspendLayout()
        Me.Panel154.SuspendLayout()
        Me.Panel155.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel21.SuspendLayout()
        CType(Me.pbxTray, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel28.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.ItemSize = New System.Drawing.Size(0, 1)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(524, 327)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackgroundImage = CType(resources.GetObject("TabPage1.BackgroundImage"), System.Drawing.Image)
        Me.TabPage1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 5)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(516, 318)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(163, 118)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(328, 43)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "This wizard will guide you through getting your initial EvvaLin system setup and " & _
    "configured so you can get started working with EvvaLin and monitoring computers."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(340, 173)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Click Next to begin..."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(160, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(137, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Configuration Wizard"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(159, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(209, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Welcome to EvvaLin"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel23)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.pnlContact)
        Me.TabPage2.Controls.Add(Me.pnlCityInfo)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.pnlAddress1)
        Me.TabPage2.Controls.Add(Me.pnlCompany)
        Me.TabPage2.Controls.Add(Me.pnlName)
        Me.TabPage2.Location = New System.Drawing.Point(4, 5)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(516, 318)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txtCEmail)
        Me.Panel23.Controls.Add(Me.Label12)
        Me.Panel23.Location = New System.Drawing.Point(37, 275)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel23.Size = New System.Drawing.Size(419, 31)
        Me.Panel23.TabIndex = 6
        '
        'txtCEmail
        '
        Me.txtCEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtCEmail.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtCEmail.Location = New System.Drawing.Point(96, 5)
        Me.txtCEmail.Name = "txtCEmail"
        Me.txtCEmail.Size = New System.Drawing.Size(198, 21)
        Me.txtCEmail.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Location = New System.Drawing.Point(5, 5)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(91, 21)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Email"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtCCountry)
        Me.Panel2.Controls.Add(Me.Splitter4)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Location = New System.Drawing.Point(37, 136)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel2.Size = New System.Drawing.Size(419, 30)
        Me.Panel2.TabIndex = 3
        '
        'txtCCountry
        '
        Me.txtCCountry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCCountry.Location = New System.Drawing.Point(293, 5)
        Me.txtCCountry.MaxLength = 20
        Me.txtCCountry.Name = "txtCCountry"
        Me.txtCCountry.Size = New System.Drawing.Size(121, 21)
        Me.txtCCountry.TabIndex = 0
        '
        'Splitter4
        '
        Me.Splitter4.Location = New System.Drawing.Point(286, 5)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(7, 20)
        Me.Splitter4.TabIndex = 29
        Me.Splitter4.TabStop = False
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label22.Location = New System.Drawing.Point(5, 5)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(281, 20)
        Me.Label22.TabIndex = 27
        Me.Label22.Text = "    Country"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(34, 188)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(152, 23)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "Company Contact"
        '
        'pnlContact
        '
        Me.pnlContact.Controls.Add(Me.txtFax)
        Me.pnlContact.Controls.Add(Me.Splitter3)
        Me.pnlContact.Controls.Add(Me.lblFax)
        Me.pnlContact.Controls.Add(Me.txtPhone)
        Me.pnlContact.Controls.Add(Me.lblPhone)
        Me.pnlContact.Location = New System.Drawing.Point(37, 246)
        Me.pnlContact.Name = "pnlContact"
        Me.pnlContact.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlContact.Size = New System.Drawing.Size(419, 31)
        Me.pnlContact.TabIndex = 5
        '
        'txtFax
        '
        Me.txtFax.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtFax.Location = New System.Drawing.Point(244, 5)
        Me.txtFax.MaxLength = 30
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(85, 21)
        Me.txtFax.TabIndex = 1
        '
        'Splitter3
        '
        Me.Splitter3.Location = New System.Drawing.Point(238, 5)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(6, 21)
        Me.Splitter3.TabIndex = 28
        Me.Splitter3.TabStop = False
        '
        'lblFax
        '
        Me.lblFax.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFax.Location = New System.Drawing.Point(188, 5)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(50, 21)
        Me.lblFax.TabIndex = 23
        Me.lblFax.Text = "     Fax"
        Me.lblFax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPhone
        '
        Me.txtPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtPhone.Location = New System.Drawing.Point(96, 5)
        Me.txtPhone.MaxLength = 30
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(92, 21)
        Me.txtPhone.TabIndex = 0
        '
        'lblPhone
        '
        Me.lblPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPhone.Location = New System.Drawing.Point(5, 5)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(91, 21)
        Me.lblPhone.TabIndex = 21
        Me.lblPhone.Text = "Phone"
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCityInfo
        '
        Me.pnlCityInfo.Controls.Add(Me.txtCZip)
        Me.pnlCityInfo.Controls.Add(Me.Splitter2)
        Me.pnlCityInfo.Controls.Add(Me.lblZip)
        Me.pnlCityInfo.Controls.Add(Me.txtCState)
        Me.pnlCityInfo.Controls.Add(Me.Splitter1)
        Me.pnlCityInfo.Controls.Add(Me.lblState)
        Me.pnlCityInfo.Controls.Add(Me.txtCCity)
        Me.pnlCityInfo.Controls.Add(Me.lblCity)
        Me.pnlCityInfo.Location = New System.Drawing.Point(37, 106)
        Me.pnlCityInfo.Name = "pnlCityInfo"
        Me.pnlCityInfo.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlCityInfo.Size = New System.Drawing.Size(419, 31)
        Me.pnlCityInfo.TabIndex = 2
        '
        'txtCZip
        '
        Me.txtCZip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCZip.Location = New System.Drawing.Point(354, 5)
        Me.txtCZip.MaxLength = 10
        Me.txtCZip.Name = "txtCZip"
        Me.txtCZip.Size = New System.Drawing.Size(60, 21)
        Me.txtCZip.TabIndex = 2
        '
        'Splitter2
        '
        Me.Splitter2.Location = New System.Drawing.Point(346, 5)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(8, 21)
        Me.Splitter2.TabIndex = 22
        Me.Splitter2.TabStop = False
        '
        'lblZip
        '
        Me.lblZip.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblZip.Location = New System.Drawing.Point(321, 5)
        Me.lblZip.Name = "lblZip"
        Me.lblZip.Size = New System.Drawing.Size(25, 21)
        Me.lblZip.TabIndex = 20
        Me.lblZip.Text = "Zip"
        Me.lblZip.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCState
        '
        Me.txtCState.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtCState.Location = New System.Drawing.Point(239, 5)
        Me.txtCState.MaxLength = 20
        Me.txtCState.Name = "txtCState"
        Me.txtCState.Size = New System.Drawing.Size(82, 21)
        Me.txtCState.TabIndex = 1
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(232, 5)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(7, 21)
        Me.Splitter1.TabIndex = 21
        Me.Splitter1.TabStop = False
        '
        'lblState
        '
        Me.lblState.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblState.Location = New System.Drawing.Point(188, 5)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(44, 21)
        Me.lblState.TabIndex = 19
        Me.lblState.Text = "State"
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCCity
        '
        Me.txtCCity.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtCCity.Location = New System.Drawing.Point(96, 5)
        Me.txtCCity.MaxLength = 30
        Me.txtCCity.Name = "txtCCity"
        Me.txtCCity.Size = New System.Drawing.Size(92, 21)
        Me.txtCCity.TabIndex = 0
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
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(33, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(212, 23)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Your Company Setup"
        '
        'pnlAddress1
        '
        Me.pnlAddress1.Controls.Add(Me.txtCAddress1)
        Me.pnlAddress1.Controls.Add(Me.lblAddress1)
        Me.pnlAddress1.Location = New System.Drawing.Point(37, 75)
        Me.pnlAddress1.Name = "pnlAddress1"
        Me.pnlAddress1.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlAddress1.Size = New System.Drawing.Size(419, 31)
        Me.pnlAddress1.TabIndex = 1
        '
        'txtCAddress1
        '
        Me.txtCAddress1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCAddress1.Location = New System.Drawing.Point(96, 5)
        Me.txtCAddress1.MaxLength = 50
        Me.txtCAddress1.Name = "txtCAddress1"
        Me.txtCAddress1.Size = New System.Drawing.Size(318, 21)
        Me.txtCAddress1.TabIndex = 0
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
        'pnlCompany
        '
        Me.pnlCompany.Controls.Add(Me.txtCCompany)
        Me.pnlCompany.Controls.Add(Me.lblCompany)
        Me.pnlCompany.Location = New System.Drawing.Point(37, 44)
        Me.pnlCompany.Name = "pnlCompany"
        Me.pnlCompany.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlCompany.Size = New System.Drawing.Size(419, 31)
        Me.pnlCompany.TabIndex = 0
        '
        'txtCCompany
        '
        Me.txtCCompany.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCCompany.Location = New System.Drawing.Point(96, 5)
        Me.txtCCompany.MaxLength = 100
        Me.txtCCompany.Name = "txtCCompany"
        Me.txtCCompany.Size = New System.Drawing.Size(318, 21)
        Me.txtCCompany.TabIndex = 0
        '
        'lblCompany
        '
        Me.lblCompany.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCompany.Location = New System.Drawing.Point(5, 5)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(91, 21)
        Me.lblCompany.TabIndex = 15
        Me.lblCompany.Text = "Company Name"
        Me.lblCompany.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlName
        '
        Me.pnlName.Controls.Add(Me.txtLastName)
        Me.pnlName.Controls.Add(Me.Splitter6)
        Me.pnlName.Controls.Add(Me.lblLName)
        Me.pnlName.Controls.Add(Me.txtFirstName)
        Me.pnlName.Controls.Add(Me.lblFName)
        Me.pnlName.Location = New System.Drawing.Point(37, 214)
        Me.pnlName.Name = "pnlName"
        Me.pnlName.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlName.Size = New System.Drawing.Size(419, 31)
        Me.pnlName.TabIndex = 4
        '
        'txtLastName
        '
        Me.txtLastName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLastName.Location = New System.Drawing.Point(286, 5)
        Me.txtLastName.MaxLength = 50
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(128, 21)
        Me.txtLastName.TabIndex = 1
        '
        'Splitter6
        '
        Me.Splitter6.Location = New System.Drawing.Point(280, 5)
        Me.Splitter6.Name = "Splitter6"
        Me.Splitter6.Size = New System.Drawing.Size(6, 21)
        Me.Splitter6.TabIndex = 30
        Me.Splitter6.TabStop = False
        '
        'lblLName
        '
        Me.lblLName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLName.Location = New System.Drawing.Point(201, 5)
        Me.lblLName.Name = "lblLName"
        Me.lblLName.Size = New System.Drawing.Size(79, 21)
        Me.lblLName.TabIndex = 14
        Me.lblLName.Text = "     Last Name"
        Me.lblLName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFirstName
        '
        Me.txtFirstName.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtFirstName.Location = New System.Drawing.Point(96, 5)
        Me.txtFirstName.MaxLength = 50
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(105, 21)
        Me.txtFirstName.TabIndex = 0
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
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.pnlContact3)
        Me.TabPage3.Controls.Add(Me.pnlContact1)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.pnlCityState)
        Me.TabPage3.Controls.Add(Me.Panel5)
        Me.TabPage3.Controls.Add(Me.Panel6)
        Me.TabPage3.Location = New System.Drawing.Point(4, 5)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(516, 318)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pnlContact3
        '
        Me.pnlContact3.Controls.Add(Me.txtAEmail)
        Me.pnlContact3.Controls.Add(Me.lblEmail)
        Me.pnlContact3.Location = New System.Drawing.Point(43, 188)
        Me.pnlContact3.Name = "pnlContact3"
        Me.pnlContact3.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlContact3.Size = New System.Drawing.Size(413, 31)
        Me.pnlContact3.TabIndex = 4
        '
        'txtAEmail
        '
        Me.txtAEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtAEmail.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtAEmail.Location = New System.Drawing.Point(80, 5)
        Me.txtAEmail.Name = "txtAEmail"
        Me.txtAEmail.Size = New System.Drawing.Size(198, 21)
        Me.txtAEmail.TabIndex = 0
        '
        'lblEmail
        '
        Me.lblEmail.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblEmail.Location = New System.Drawing.Point(5, 5)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(75, 21)
        Me.lblEmail.TabIndex = 0
        Me.lblEmail.Text = "Email"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlContact1
        '
        Me.pnlContact1.Controls.Add(Me.txtACell)
        Me.pnlContact1.Controls.Add(Me.lblCell)
        Me.pnlContact1.Controls.Add(Me.txtAFax)
        Me.pnlContact1.Controls.Add(Me.Label23)
        Me.pnlContact1.Controls.Add(Me.txtAPhone)
        Me.pnlContact1.Controls.Add(Me.Label24)
        Me.pnlContact1.Location = New System.Drawing.Point(43, 154)
        Me.pnlContact1.Name = "pnlContact1"
        Me.pnlContact1.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlContact1.Size = New System.Drawing.Size(413, 31)
        Me.pnlContact1.TabIndex = 3
        '
        'txtACell
        '
        Me.txtACell.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtACell.Location = New System.Drawing.Point(335, 5)
        Me.txtACell.Name = "txtACell"
        Me.txtACell.Size = New System.Drawing.Size(73, 21)
        Me.txtACell.TabIndex = 2
        '
        'lblCell
        '
        Me.lblCell.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCell.Location = New System.Drawing.Point(289, 5)
        Me.lblCell.Name = "lblCell"
        Me.lblCell.Size = New System.Drawing.Size(46, 21)
        Me.lblCell.TabIndex = 6
        Me.lblCell.Text = "    Cell"
        Me.lblCell.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAFax
        '
        Me.txtAFax.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtAFax.Location = New System.Drawing.Point(208, 5)
        Me.txtAFax.Name = "txtAFax"
        Me.txtAFax.Size = New System.Drawing.Size(81, 21)
        Me.txtAFax.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label23.Location = New System.Drawing.Point(167, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(41, 21)
        Me.Label23.TabIndex = 3
        Me.Label23.Text = " Fax"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAPhone
        '
        Me.txtAPhone.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtAPhone.Location = New System.Drawing.Point(80, 5)
        Me.txtAPhone.Name = "txtAPhone"
        Me.txtAPhone.Size = New System.Drawing.Size(87, 21)
        Me.txtAPhone.TabIndex = 0
        '
        'Label24
        '
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label24.Location = New System.Drawing.Point(5, 5)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(75, 21)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Phone"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(39, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(385, 23)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Default Alerting Contact"
        '
        'pnlCityState
        '
        Me.pnlCityState.Controls.Add(Me.txtAZip)
        Me.pnlCityState.Controls.Add(Me.Label25)
        Me.pnlCityState.Controls.Add(Me.txtAState)
        Me.pnlCityState.Controls.Add(Me.Label26)
        Me.pnlCityState.Controls.Add(Me.txtACity)
        Me.pnlCityState.Controls.Add(Me.Label27)
        Me.pnlCityState.Location = New System.Drawing.Point(43, 123)
        Me.pnlCityState.Name = "pnlCityState"
        Me.pnlCityState.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlCityState.Size = New System.Drawing.Size(413, 31)
        Me.pnlCityState.TabIndex = 2
        '
        'txtAZip
        '
        Me.txtAZip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAZip.Location = New System.Drawing.Point(352, 5)
        Me.txtAZip.Name = "txtAZip"
        Me.txtAZip.Size = New System.Drawing.Size(56, 21)
        Me.txtAZip.TabIndex = 2
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label25.Location = New System.Drawing.Point(317, 5)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(35, 21)
        Me.Label25.TabIndex = 4
        Me.Label25.Text = "Zip"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAState
        '
        Me.txtAState.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtAState.Location = New System.Drawing.Point(236, 5)
        Me.txtAState.MaxLength = 20
        Me.txtAState.Name = "txtAState"
        Me.txtAState.Size = New System.Drawing.Size(81, 21)
        Me.txtAState.TabIndex = 1
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label26.Location = New System.Drawing.Point(193, 5)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(43, 21)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "State"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtACity
        '
        Me.txtACity.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtACity.Location = New System.Drawing.Point(80, 5)
        Me.txtACity.Name = "txtACity"
        Me.txtACity.Size = New System.Drawing.Size(113, 21)
        Me.txtACity.TabIndex = 0
        '
        'Label27
        '
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label27.Location = New System.Drawing.Point(5, 5)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(75, 21)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "City"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtAAddress)
        Me.Panel5.Controls.Add(Me.Label28)
        Me.Panel5.Location = New System.Drawing.Point(43, 90)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel5.Size = New System.Drawing.Size(413, 31)
        Me.Panel5.TabIndex = 1
        '
        'txtAAddress
        '
        Me.txtAAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAAddress.Location = New System.Drawing.Point(80, 5)
        Me.txtAAddress.Name = "txtAAddress"
        Me.txtAAddress.Size = New System.Drawing.Size(328, 21)
        Me.txtAAddress.TabIndex = 0
        '
        'Label28
        '
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label28.Location = New System.Drawing.Point(5, 5)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(75, 21)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Address"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txtALastName)
        Me.Panel6.Controls.Add(Me.Label29)
        Me.Panel6.Controls.Add(Me.txtAFirstName)
        Me.Panel6.Controls.Add(Me.Label30)
        Me.Panel6.Location = New System.Drawing.Point(43, 59)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel6.Size = New System.Drawing.Size(413, 31)
        Me.Panel6.TabIndex = 0
        '
        'txtALastName
        '
        Me.txtALastName.BackColor = System.Drawing.Color.White
        Me.txtALastName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtALastName.Location = New System.Drawing.Point(275, 5)
        Me.txtALastName.Name = "txtALastName"
        Me.txtALastName.Size = New System.Drawing.Size(133, 21)
        Me.txtALastName.TabIndex = 1
        '
        'Label29
        '
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label29.Location = New System.Drawing.Point(199, 5)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(76, 21)
        Me.Label29.TabIndex = 2
        Me.Label29.Text = "     Last Name"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAFirstName
        '
        Me.txtAFirstName.BackColor = System.Drawing.Color.White
        Me.txtAFirstName.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtAFirstName.Location = New System.Drawing.Point(80, 5)
        Me.txtAFirstName.Name = "txtAFirstName"
        Me.txtAFirstName.Size = New System.Drawing.Size(119, 21)
        Me.txtAFirstName.TabIndex = 0
        '
        'Label30
        '
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label30.Location = New System.Drawing.Point(5, 5)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(75, 21)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "First Name"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox1)
        Me.TabPage4.Controls.Add(Me.Label17)
        Me.TabPage4.Controls.Add(Me.Label7)
        Me.TabPage4.Location = New System.Drawing.Point(4, 5)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(516, 318)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label69)
        Me.GroupBox1.Controls.Add(Me.Panel24)
        Me.GroupBox1.Location = New System.Drawing.Point(105, 91)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(30, 20, 3, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(284, 145)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Alert Defaults"
        '
        'Label69
        '
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(30, 65)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(248, 48)
        Me.Label69.TabIndex = 5
        Me.Label69.Text = "**If you would like to use EvvaLin Ignite's alerting please SKIP this step."
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.cboAlertTemplates)
        Me.Panel24.Controls.Add(Me.Label68)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(30, 34)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(251, 25)
        Me.Panel24.TabIndex = 4
        '
        'cboAlertTemplates
        '
        Me.cboAlertTemplates.Dock = System.Windows.Forms.DockStyle.Left
        Me.cboAlertTemplates.FormattingEnabled = True
        Me.cboAlertTemplates.Location = New System.Drawing.Point(82, 0)
        Me.cboAlertTemplates.Name = "cboAlertTemplates"
        Me.cboAlertTemplates.Size = New System.Drawing.Size(166, 21)
        Me.cboAlertTemplates.TabIndex = 1
        '
        'Label68
        '
        Me.Label68.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label68.Location = New System.Drawing.Point(0, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(82, 25)
        Me.Label68.TabIndex = 0
        Me.Label68.Text = "Alert Template"
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(33, 25)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(385, 23)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "Monitor Alert Defaults"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(507, 451)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 23)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Monitor Defaults"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label34)
        Me.TabPage5.Controls.Add(Me.lblMapped)
        Me.TabPage5.Controls.Add(Me.lblConn)
        Me.TabPage5.Controls.Add(Me.Label31)
        Me.TabPage5.Controls.Add(Me.Label20)
        Me.TabPage5.Controls.Add(Me.Panel3)
        Me.TabPage5.Controls.Add(Me.Label18)
        Me.TabPage5.Controls.Add(Me.lstUsers)
        Me.TabPage5.Controls.Add(Me.lblConfig)
        Me.TabPage5.Controls.Add(Me.Label8)
        Me.TabPage5.Location = New System.Drawing.Point(4, 5)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(516, 318)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "TabPage5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(302, 243)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(125, 13)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "Connection Settings:"
        '
        'lblMapped
        '
        Me.lblMapped.AutoSize = True
        Me.lblMapped.Location = New System.Drawing.Point(311, 210)
        Me.lblMapped.Name = "lblMapped"
        Me.lblMapped.Size = New System.Drawing.Size(181, 26)
        Me.lblMapped.TabIndex = 10
        Me.lblMapped.Text = "Share        \\Myservername\ElnoLin" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Drive         L:"
        '
        'lblConn
        '
        Me.lblConn.AutoSize = True
        Me.lblConn.Location = New System.Drawing.Point(311, 263)
        Me.lblConn.Name = "lblConn"
        Me.lblConn.Size = New System.Drawing.Size(120, 39)
        Me.lblConn.TabIndex = 9
        Me.lblConn.Text = "Server       192.168.0.2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Port           3306" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Database  Evvalin"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(302, 193)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(90, 13)
        Me.Label31.TabIndex = 8
        Me.Label31.Text = "Mapped Drive:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(21, 191)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(275, 15)
        Me.Label20.TabIndex = 7
        Me.Label20.Text = "Workstation Configuration and Installation"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnAddUser)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.Panel7)
        Me.Panel3.Controls.Add(Me.Panel9)
        Me.Panel3.Controls.Add(Me.Panel10)
        Me.Panel3.Location = New System.Drawing.Point(214, 73)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(257, 121)
        Me.Panel3.TabIndex = 1
        '
        'btnAddUser
        '
        Me.btnAddUser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddUser.Location = New System.Drawing.Point(179, 93)
        Me.btnAddUser.Name = "btnAddUser"
        Me.btnAddUser.Size = New System.Drawing.Size(75, 23)
        Me.btnAddUser.TabIndex = 4
        Me.btnAddUser.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.btnAddUser, "Adds new user to the system.")
        Me.btnAddUser.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtUEmail)
        Me.Panel4.Controls.Add(Me.Label21)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 67)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(257, 22)
        Me.Panel4.TabIndex = 3
        '
        'txtUEmail
        '
        Me.txtUEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtUEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUEmail.Location = New System.Drawing.Point(100, 0)
        Me.txtUEmail.Name = "txtUEmail"
        Me.txtUEmail.Size = New System.Drawing.Size(157, 21)
        Me.txtUEmail.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtUEmail, "Used to match emails to this user, make" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " sure to use the same email the user will" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " send from. It will also be us" & _
        "ed to find" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " the exchange mailbox in outlook.")
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(100, 22)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Email Address"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txtConfirm)
        Me.Panel7.Controls.Add(Me.lblConfirm)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 44)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(257, 23)
        Me.Panel7.TabIndex = 2
        '
        'txtConfirm
        '
        Me.txtConfirm.BackColor = System.Drawing.Color.White
        Me.txtConfirm.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtConfirm.Location = New System.Drawing.Point(100, 0)
        Me.txtConfirm.Name = "txtConfirm"
        Me.txtConfirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConfirm.Size = New System.Drawing.Size(118, 21)
        Me.txtConfirm.TabIndex = 0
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
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txtPassword)
        Me.Panel9.Controls.Add(Me.lblPassword)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 22)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(257, 22)
        Me.Panel9.TabIndex = 1
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.Color.White
        Me.txtPassword.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtPassword.Location = New System.Drawing.Point(100, 0)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(118, 21)
        Me.txtPassword.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtPassword, "Should be more than 4 characters and is case sensitive.")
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
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txtUserName)
        Me.Panel10.Controls.Add(Me.lblUserName)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(257, 22)
        Me.Panel10.TabIndex = 0
        '
        'txtUserName
        '
        Me.txtUserName.BackColor = System.Drawing.Color.White
        Me.txtUserName.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtUserName.Location = New System.Drawing.Point(100, 0)
        Me.txtUserName.MaxLength = 15
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(118, 21)
        Me.txtUserName.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtUserName, "The username is case sensitive and will be user to login to the system.")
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
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(33, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(385, 23)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Creating Technicians"
        '
        'lstUsers
        '
        Me.lstUsers.FormattingEnabled = True
        Me.lstUsers.Location = New System.Drawing.Point(46, 73)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.Size = New System.Drawing.Size(148, 108)
        Me.lstUsers.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstUsers, "List of current users.")
        '
        'lblConfig
        '
        Me.lblConfig.Location = New System.Drawing.Point(21, 210)
        Me.lblConfig.Name = "lblConfig"
        Me.lblConfig.Size = New System.Drawing.Size(275, 82)
        Me.lblConfig.TabIndex = 3
        Me.lblConfig.Text = resources.GetString("lblConfig.Text")
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(34, 57)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 23)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "User Accounts"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Label66)
        Me.TabPage6.Controls.Add(Me.Panel20)
        Me.TabPage6.Controls.Add(Me.gbxCSV)
        Me.TabPage6.Controls.Add(Me.btnImport)
        Me.TabPage6.Controls.Add(Me.btnDatasource)
        Me.TabPage6.Controls.Add(Me.Panel19)
        Me.TabPage6.Controls.Add(Me.Panel17)
        Me.TabPage6.Controls.Add(Me.Panel18)
        Me.TabPage6.Controls.Add(Me.pnlcountry)
        Me.TabPage6.Controls.Add(Me.Panel16)
        Me.TabPage6.Controls.Add(Me.Panel15)
        Me.TabPage6.Controls.Add(Me.Panel14)
        Me.TabPage6.Controls.Add(Me.Panel13)
        Me.TabPage6.Controls.Add(Me.Panel12)
        Me.TabPage6.Controls.Add(Me.Panel11)
        Me.TabPage6.Controls.Add(Me.Panel8)
        Me.TabPage6.Controls.Add(Me.lblRecords)
        Me.TabPage6.Controls.Add(Me.lblDatasource)
        Me.TabPage6.Controls.Add(Me.Label35)
        Me.TabPage6.Location = New System.Drawing.Point(4, 5)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(516, 318)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "TabPage6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(144, 285)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(90, 13)
        Me.Label66.TabIndex = 15
        Me.Label66.Text = "* required field"
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.cbxZip)
        Me.Panel20.Controls.Add(Me.Label63)
        Me.Panel20.Location = New System.Drawing.Point(266, 260)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(209, 23)
        Me.Panel20.TabIndex = 12
        '
        'cbxZip
        '
        Me.cbxZip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxZip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxZip.FormattingEnabled = True
        Me.cbxZip.Location = New System.Drawing.Point(93, 0)
        Me.cbxZip.Name = "cbxZip"
        Me.cbxZip.Size = New System.Drawing.Size(116, 21)
        Me.cbxZip.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbxZip, "Pick the field to match when importing.")
        '
        'Label63
        '
        Me.Label63.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label63.Location = New System.Drawing.Point(0, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(93, 23)
        Me.Label63.TabIndex = 1
        Me.Label63.Text = "Postal Code"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbxCSV
        '
        Me.gbxCSV.Controls.Add(Me.txtFLineEnd)
        Me.gbxCSV.Controls.Add(Me.Label39)
        Me.gbxCSV.Controls.Add(Me.txtFEnc)
        Me.gbxCSV.Controls.Add(Me.Label37)
        Me.gbxCSV.Controls.Add(Me.txtFSep)
        Me.gbxCSV.Controls.Add(Me.Label36)
        Me.gbxCSV.Location = New System.Drawing.Point(308, 35)
        Me.gbxCSV.Name = "gbxCSV"
        Me.gbxCSV.Size = New System.Drawing.Size(180, 91)
        Me.gbxCSV.TabIndex = 14
        Me.gbxCSV.TabStop = False
        Me.gbxCSV.Text = "Comma Seperated Options"
        Me.gbxCSV.Visible = False
        '
        'txtFLineEnd
        '
        Me.txtFLineEnd.Location = New System.Drawing.Point(126, 62)
        Me.txtFLineEnd.Name = "txtFLineEnd"
        Me.txtFLineEnd.Size = New System.Drawing.Size(31, 21)
        Me.txtFLineEnd.TabIndex = 2
        Me.txtFLineEnd.Text = "\r\n"
        Me.ToolTip1.SetToolTip(Me.txtFLineEnd, "Use \r\n for carriage return and line feed.")
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(18, 65)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(103, 13)
        Me.Label39.TabIndex = 4
        Me.Label39.Text = "Lines Terminated by"
        '
        'txtFEnc
        '
        Me.txtFEnc.Location = New System.Drawing.Point(135, 39)
        Me.txtFEnc.Name = "txtFEnc"
        Me.txtFEnc.Size = New System.Drawing.Size(13, 21)
        Me.txtFEnc.TabIndex = 1
        Me.txtFEnc.Text = """"
        Me.ToolTip1.SetToolTip(Me.txtFEnc, "All fields are inclosed in these")
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(18, 42)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(90, 13)
        Me.Label37.TabIndex = 2
        Me.Label37.Text = "Fields Enclosed in"
        '
        'txtFSep
        '
        Me.txtFSep.Location = New System.Drawing.Point(135, 17)
        Me.txtFSep.Name = "txtFSep"
        Me.txtFSep.Size = New System.Drawing.Size(13, 21)
        Me.txtFSep.TabIndex = 0
        Me.txtFSep.Text = ","
        Me.ToolTip1.SetToolTip(Me.txtFSep, "All fields are seperated by.")
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(18, 20)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(102, 13)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Fields Seperated by"
        '
        'btnImport
        '
        Me.btnImport.Enabled = False
        Me.btnImport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImport.Location = New System.Drawing.Point(359, 288)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(116, 23)
        Me.btnImport.TabIndex = 13
        Me.btnImport.Text = "Import Loaded Clients"
        Me.ToolTip1.SetToolTip(Me.btnImport, "Import all client records and create locations and contacts for each one.")
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnDatasource
        '
        Me.btnDatasource.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDatasource.Location = New System.Drawing.Point(25, 56)
        Me.btnDatasource.Name = "btnDatasource"
        Me.btnDatasource.Size = New System.Drawing.Size(116, 23)
        Me.btnDatasource.TabIndex = 0
        Me.btnDatasource.Text = "Select DataSource"
        Me.ToolTip1.SetToolTip(Me.btnDatasource, "Load a Comma Seperated File, Excel spreadsheet or ODBC datasource. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Excel files will only use the f" & _
        "irst sheet and the first row should have column names.")
        Me.btnDatasource.UseVisualStyleBackColor = True
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.cbxPhone)
        Me.Panel19.Controls.Add(Me.Label51)
        Me.Panel19.Location = New System.Drawing.Point(266, 180)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(209, 23)
        Me.Panel19.TabIndex = 9
        '
        'cbxPhone
        '
        Me.cbxPhone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPhone.FormattingEnabled = True
        Me.cbxPhone.Location = New System.Drawing.Point(93, 0)
        Me.cbxPhone.Name = "cbxPhone"
        Me.cbxPhone.Size = New System.Drawing.Size(116, 21)
        Me.cbxPhone.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbxPhone, "Pick the field to match when importing.")
        '
        'Label51
        '
        Me.Label51.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label51.Location = New System.Drawing.Point(0, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(93, 23)
        Me.Label51.TabIndex = 1
        Me.Label51.Text = "Phone"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.cbxEmail)
        Me.Panel17.Controls.Add(Me.Label49)
        Me.Panel17.Location = New System.Drawing.Point(266, 232)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(209, 23)
        Me.Panel17.TabIndex = 11
        '
        'cbxEmail
        '
        Me.cbxEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxEmail.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxEmail.FormattingEnabled = True
        Me.cbxEmail.Location = New System.Drawing.Point(93, 0)
        Me.cbxEmail.Name = "cbxEmail"
        Me.cbxEmail.Size = New System.Drawing.Size(116, 21)
        Me.cbxEmail.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbxEmail, "Pick the field to match when importing.")
        '
        'Label49
        '
        Me.Label49.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label49.Location = New System.Drawing.Point(0, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(93, 23)
        Me.Label49.TabIndex = 1
        Me.Label49.Text = "Email*"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.cbxFax)
        Me.Panel18.Controls.Add(Me.Label50)
        Me.Panel18.Location = New System.Drawing.Point(266, 206)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(209, 23)
        Me.Panel18.TabIndex = 10
        '
        'cbxFax
        '
        Me.cbxFax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxFax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFax.FormattingEnabled = True
        Me.cbxFax.Location = New System.Drawing.Point(93, 0)
        Me.cbxFax.Name = "cbxFax"
        Me.cbxFax.Size = New System.Drawing.Size(116, 21)
        Me.cbxFax.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbxFax, "Pick the field to match when importing.")
        '
        'Label50
        '
        Me.Label50.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label50.Location = New System.Drawing.Point(0, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(93, 23)
        Me.Label50.TabIndex = 1
        Me.Label50.Text = "Fax"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlcountry
        '
        Me.pnlcountry.Controls.Add(Me.cbxCountry)
        Me.pnlcountry.Controls.Add(Me.Label52)
        Me.pnlcountry.Location = New System.Drawing.Point(266, 154)
        Me.pnlcountry.Name = "pnlcountry"
        Me.pnlcountry.Size = New System.Drawing.Size(209, 24)
        Me.pnlcountry.TabIndex = 8
        '
        'cbxCountry
        '
        Me.cbxCountry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCountry.FormattingEnabled = True
        Me.cbxCountry.Location = New System.Drawing.Point(93, 0)
        Me.cbxCountry.Name = "cbxCountry"
        Me.cbxCountry.Size = New System.Drawing.Size(116, 21)
        Me.cbxCountry.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbxCountry, "Pick the field to match when importing.")
        '
        'Label52
        '
        Me.Label52.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label52.Location = New System.Drawing.Point(0, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(93, 24)
        Me.Label52.TabIndex = 1
        Me.Label52.Text = "County"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.cbxState)
        Me.Panel16.Controls.Add(Me.Label48)
        Me.Panel16.Location = New System.Drawing.Point(266, 128)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(209, 23)
        Me.Panel16.TabIndex = 7
        '
        'cbxState
        '
        Me.cbxState.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxState.FormattingEnabled = True
        Me.cbxState.Location = New System.Drawing.Point(93, 0)
        Me.cbxState.Name = "cbxState"
        Me.cbxState.Size = New System.Drawing.Size(116, 21)
        Me.cbxState.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbxState, "Pick the field to match when importing.")
        '
        'Label48
        '
        Me.Label48.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label48.Location = New System.Drawing.Point(0, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(93, 23)
        Me.Label48.TabIndex = 1
        Me.Label48.Text = "State"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.cbxCity)
        Me.Panel15.Controls.Add(Me.Label47)
        Me.Panel15.Location = New System.Drawing.Point(25, 260)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(209, 23)
        Me.Panel15.TabIndex = 6
        '
        'cbxCity
        '
        Me.cbxCity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCity.FormattingEnabled = True
        Me.cbxCity.Location = New System.Drawing.Point(93, 0)
        Me.cbxCity.Name = "cbxCity"
        Me.cbxCity.Size = New System.Drawing.Size(116, 21)
        Me.cbxCity.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbxCity, "Pick the field to match when importing.")
        '
        'Label47
        '
        Me.Label47.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label47.Location = New System.Drawing.Point(0, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(93, 23)
        Me.Label47.TabIndex = 1
        Me.Label47.Text = "City"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.cbxAddress2)
        Me.Panel14.Controls.Add(Me.Label46)
        Me.Panel14.Location = New System.Drawing.Point(25, 233)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(209, 23)
        Me.Panel14.TabIndex = 5
        '
        'cbxAddress2
        '
        Me.cbxAddress2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAddress2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAddress2.FormattingEnabled = True
        Me.cbxAddress2.Location = New System.Drawing.Point(93, 0)
        Me.cbxAddress2.Name = "cbxAddress2"
        Me.cbxAddress2.Size = New System.Drawing.Size(116, 21)
        Me.cbxAddress2.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbxAddress2, "Pick the field to match when importing.")
        '
        'Label46
        '
        Me.Label46.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label46.Location = New System.Drawing.Point(0, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(93, 23)
        Me.Label46.TabIndex = 1
        Me.Label46.Text = "Address2"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.cbxAddress1)
        Me.Panel13.Controls.Add(Me.Label45)
        Me.Panel13.Location = New System.Drawing.Point(25, 206)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(209, 23)
        Me.Panel13.TabIndex = 4
        '
        'cbxAddress1
        '
        Me.cbxAddress1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAddress1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAddress1.FormattingEnabled = True
        Me.cbxAddress1.Location = New System.Drawing.Point(93, 0)
        Me.cbxAddress1.Name = "cbxAddress1"
        Me.cbxAddress1.Size = New System.Drawing.Size(116, 21)
        Me.cbxAddress1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbxAddress1, "Pick the field to match when importing.")
        '
        'Label45
        '
        Me.Label45.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label45.Location = New System.Drawing.Point(0, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(93, 23)
        Me.Label45.TabIndex = 1
        Me.Label45.Text = "Address"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.cbxLastName)
        Me.Panel12.Controls.Add(Me.Label44)
        Me.Panel12.Location = New System.Drawing.Point(25, 180)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(209, 23)
        Me.Panel12.TabIndex = 3
        '
        'cbxLastName
        '
        Me.cbxLastName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxLastName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxLastName.FormattingEnabled = True
        Me.cbxLastName.Location = New System.Drawing.Point(93, 0)
        Me.cbxLastName.Name = "cbxLastName"
        Me.cbxLastName.Size = New System.Drawing.Size(116, 21)
        Me.cbxLastName.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbxLastName, "Pick the field to match when importing.")
        '
        'Label44
        '
        Me.Label44.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label44.Location = New System.Drawing.Point(0, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(93, 23)
        Me.Label44.TabIndex = 1
        Me.Label44.Text = "Last Name*"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.cbxFirstName)
        Me.Panel11.Controls.Add(Me.Label43)
        Me.Panel11.Location = New System.Drawing.Point(25, 154)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(209, 23)
        Me.Panel11.TabIndex = 2
        '
        'cbxFirstName
        '
        Me.cbxFirstName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxFirstName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFirstName.FormattingEnabled = True
        Me.cbxFirstName.Location = New System.Drawing.Point(93, 0)
        Me.cbxFirstName.Name = "cbxFirstName"
        Me.cbxFirstName.Size = New System.Drawing.Size(116, 21)
        Me.cbxFirstName.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbxFirstName, "Pick the field to match when importing.")
        '
        'Label43
        '
        Me.Label43.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label43.Location = New System.Drawing.Point(0, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(93, 23)
        Me.Label43.TabIndex = 1
        Me.Label43.Text = "First Name*"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.cbxCompany)
        Me.Panel8.Controls.Add(Me.Label42)
        Me.Panel8.Location = New System.Drawing.Point(25, 128)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(209, 23)
        Me.Panel8.TabIndex = 1
        '
        'cbxCompany
        '
        Me.cbxCompany.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxCompany.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCompany.FormattingEnabled = True
        Me.cbxCompany.Location = New System.Drawing.Point(93, 0)
        Me.cbxCompany.Name = "cbxCompany"
        Me.cbxCompany.Size = New System.Drawing.Size(116, 21)
        Me.cbxCompany.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbxCompany, "Pick the field to match when importing.")
        '
        'Label42
        '
        Me.Label42.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label42.Location = New System.Drawing.Point(0, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(93, 23)
        Me.Label42.TabIndex = 1
        Me.Label42.Text = "Company*"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRecords
        '
        Me.lblRecords.Location = New System.Drawing.Point(25, 103)
        Me.lblRecords.Name = "lblRecords"
        Me.lblRecords.Size = New System.Drawing.Size(265, 13)
        Me.lblRecords.TabIndex = 10
        Me.lblRecords.Text = "Number of records: 0"
        '
        'lblDatasource
        '
        Me.lblDatasource.Location = New System.Drawing.Point(25, 86)
        Me.lblDatasource.Name = "lblDatasource"
        Me.lblDatasource.Size = New System.Drawing.Size(419, 13)
        Me.lblDatasource.TabIndex = 8
        Me.lblDatasource.Text = "No Datasource Selected"
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(33, 16)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(385, 23)
        Me.Label35.TabIndex = 6
        Me.Label35.Text = "Importing Clients"
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Label64)
        Me.TabPage7.Controls.Add(Me.Label33)
        Me.TabPage7.Controls.Add(Me.Label32)
        Me.TabPage7.Controls.Add(Me.Label40)
        Me.TabPage7.Controls.Add(Me.Label38)
        Me.TabPage7.Controls.Add(Me.btnTestR)
        Me.TabPage7.Controls.Add(Me.btnTestH)
        Me.TabPage7.Controls.Add(Me.txtFQDN)
        Me.TabPage7.Controls.Add(Me.Label9)
        Me.TabPage7.Controls.Add(Me.Label11)
        Me.TabPage7.Location = New System.Drawing.Point(4, 5)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(516, 318)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "TabPage7"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(373, 325)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(214, 13)
        Me.Label64.TabIndex = 17
        Me.Label64.Text = "To continue both tests must be successfull."
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(103, 261)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(296, 43)
        Me.Label33.TabIndex = 16
        Me.Label33.Text = "The FQDN of the server should resolve to the Internal IP of the Evvalin Server fo" & _
    "r computers on the same network."
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(188, 87)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(204, 42)
        Me.Label32.TabIndex = 15
        Me.Label32.Text = "This should resolve to the router that is forwarding ports 70 and 80."
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(293, 141)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(187, 82)
        Me.Label40.TabIndex = 14
        Me.Label40.Text = "All Redirectors including the built-in VNC use port 70 for traffic. Forward port " & _
    "70 on your router to the EvvaLin server. Make sure the firewall has exceptions f" & _
    "or LTRedirSvc.exe." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(24, 141)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(207, 82)
        Me.Label38.TabIndex = 13
        Me.Label38.Text = resources.GetString("Label38.Text")
        '
        'btnTestR
        '
        Me.btnTestR.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTestR.Location = New System.Drawing.Point(329, 226)
        Me.btnTestR.Name = "btnTestR"
        Me.btnTestR.Size = New System.Drawing.Size(89, 23)
        Me.btnTestR.TabIndex = 2
        Me.btnTestR.Text = "Test Redirector"
        Me.ToolTip1.SetToolTip(Me.btnTestR, "Test that the Redirectors port 70 forwarding is enabled on the router.")
        Me.btnTestR.UseVisualStyleBackColor = True
        '
        'btnTestH
        '
        Me.btnTestH.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTestH.Location = New System.Drawing.Point(85, 226)
        Me.btnTestH.Name = "btnTestH"
        Me.btnTestH.Size = New System.Drawing.Size(75, 23)
        Me.btnTestH.TabIndex = 1
        Me.btnTestH.Text = "Test HTTP"
        Me.ToolTip1.SetToolTip(Me.btnTestH, "Test that the HTTP port 80 forwarding is enabled on the router.")
        Me.btnTestH.UseVisualStyleBackColor = True
        '
        'txtFQDN
        '
        Me.txtFQDN.Location = New System.Drawing.Point(191, 64)
        Me.txtFQDN.Name = "txtFQDN"
        Me.txtFQDN.Size = New System.Drawing.Size(184, 21)
        Me.txtFQDN.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtFQDN, "This is the address customers will use to connect to the server.")
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(33, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(385, 23)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Networking Configuration"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(24, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(163, 23)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "FQDN of the EvvaLin Server."
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.Label65)
        Me.TabPage8.Controls.Add(Me.Panel270)
        Me.TabPage8.Controls.Add(Me.Panel271)
        Me.TabPage8.Controls.Add(Me.Label41)
        Me.TabPage8.Controls.Add(Me.Panel272)
        Me.TabPage8.Controls.Add(Me.Label375)
        Me.TabPage8.Controls.Add(Me.Panel156)
        Me.TabPage8.Controls.Add(Me.Panel153)
        Me.TabPage8.Controls.Add(Me.Label376)
        Me.TabPage8.Controls.Add(Me.Panel154)
        Me.TabPage8.Controls.Add(Me.Panel155)
        Me.TabPage8.Location = New System.Drawing.Point(4, 5)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(516, 318)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "TabPage8"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(364, 325)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(214, 13)
        Me.Label65.TabIndex = 18
        Me.Label65.Text = "To continue both tests must be successfull."
        '
        'Panel270
        '
        Me.Panel270.Controls.Add(Me.txtPOPMailPass)
        Me.Panel270.Controls.Add(Me.btnPOPTest)
        Me.Panel270.Controls.Add(Me.Label371)
        Me.Panel270.Location = New System.Drawing.Point(52, 250)
        Me.Panel270.Name = "Panel270"
        Me.Panel270.Size = New System.Drawing.Size(392, 22)
        Me.Panel270.TabIndex = 7
        '
        'txtPOPMailPass
        '
        Me.txtPOPMailPass.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtPOPMailPass.Location = New System.Drawing.Point(100, 0)
        Me.txtPOPMailPass.Name = "txtPOPMailPass"
        Me.txtPOPMailPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPOPMailPass.Size = New System.Drawing.Size(119, 21)
        Me.txtPOPMailPass.TabIndex = 0
        '
        'btnPOPTest
        '
        Me.btnPOPTest.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPOPTest.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPOPTest.Location = New System.Drawing.Point(341, 0)
        Me.btnPOPTest.Name = "btnPOPTest"
        Me.btnPOPTest.Size = New System.Drawing.Size(51, 22)
        Me.btnPOPTest.TabIndex = 1
        Me.btnPOPTest.Text = "Test"
        Me.ToolTip1.SetToolTip(Me.btnPOPTest, "Test the connection to the POP3 mail server.")
        Me.btnPOPTest.UseVisualStyleBackColor = True
        '
        'Label371
        '
        Me.Label371.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label371.Location = New System.Drawing.Point(0, 0)
        Me.Label371.Name = "Label371"
        Me.Label371.Size = New System.Drawing.Size(100, 22)
        Me.Label371.TabIndex = 0
        Me.Label371.Text = "POP Password"
        Me.Label371.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel271
        '
        Me.Panel271.Controls.Add(Me.chkDisableEmail)
        Me.Panel271.Controls.Add(Me.txtPOPMailUser)
        Me.Panel271.Controls.Add(Me.Label372)
        Me.Panel271.Location = New System.Drawing.Point(52, 228)
        Me.Panel271.Name = "Panel271"
        Me.Panel271.Size = New System.Drawing.Size(392, 22)
        Me.Panel271.TabIndex = 6
        '
        'chkDisableEmail
        '
        Me.chkDisableEmail.AutoSize = True
        Me.chkDisableEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDisableEmail.Location = New System.Drawing.Point(225, 2)
        Me.chkDisableEmail.Name = "chkDisableEmail"
        Me.chkDisableEmail.Size = New System.Drawing.Size(139, 18)
        Me.chkDisableEmail.TabIndex = 20
        Me.chkDisableEmail.TabStop = False
        Me.chkDisableEmail.Text = "Disable Incoming Email"
        Me.ToolTip1.SetToolTip(Me.chkDisableEmail, "This set the POP Server address to a blank and this will disable the POP incomming" & _
        " mail.")
        Me.chkDisableEmail.UseVisualStyleBackColor = True
        '
        'txtPOPMailUser
        '
        Me.txtPOPMailUser.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtPOPMailUser.Location = New System.Drawing.Point(100, 0)
        Me.txtPOPMailUser.Name = "txtPOPMailUser"
        Me.txtPOPMailUser.Size = New System.Drawing.Size(119, 21)
        Me.txtPOPMailUser.TabIndex = 0
        '
        'Label372
        '
        Me.Label372.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label372.Location = New System.Drawing.Point(0, 0)
        Me.Label372.Name = "Label372"
        Me.Label372.Size = New System.Drawing.Size(100, 22)
        Me.Label372.TabIndex = 0
        Me.Label372.Text = "POP Username"
        Me.Label372.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(33, 22)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(385, 23)
        Me.Label41.TabIndex = 8
        Me.Label41.Text = "Mail Configuration"
        '
        'Panel272
        '
        Me.Panel272.Controls.Add(Me.txtPOPMailServer)
        Me.Panel272.Controls.Add(Me.Label373)
        Me.Panel272.Controls.Add(Me.Label374)
        Me.Panel272.Controls.Add(Me.txtPOPMailPort)
        Me.Panel272.Location = New System.Drawing.Point(52, 206)
        Me.Panel272.Name = "Panel272"
        Me.Panel272.Size = New System.Drawing.Size(392, 22)
        Me.Panel272.TabIndex = 5
        '
        'txtPOPMailServer
        '
        Me.txtPOPMailServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPOPMailServer.Location = New System.Drawing.Point(100, 0)
        Me.txtPOPMailServer.Name = "txtPOPMailServer"
        Me.txtPOPMailServer.Size = New System.Drawing.Size(175, 21)
        Me.txtPOPMailServer.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtPOPMailServer, "The POP3 server will only be accessed by the evvalin server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " If you are using exchange you will hav" & _
        "e to enable POP3," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Plaintext passwords and access from the evvalin servers IP address.")
        '
        'Label373
        '
        Me.Label373.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label373.Location = New System.Drawing.Point(275, 0)
        Me.Label373.Name = "Label373"
        Me.Label373.Size = New System.Drawing.Size(66, 22)
        Me.Label373.TabIndex = 2
        Me.Label373.Text = "POP Port"
        Me.Label373.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label374
        '
        Me.Label374.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label374.Location = New System.Drawing.Point(0, 0)
        Me.Label374.Name = "Label374"
        Me.Label374.Size = New System.Drawing.Size(100, 22)
        Me.Label374.TabIndex = 0
        Me.Label374.Text = "POP Address"
        Me.Label374.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPOPMailPort
        '
        Me.txtPOPMailPort.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtPOPMailPort.Location = New System.Drawing.Point(341, 0)
        Me.txtPOPMailPort.Name = "txtPOPMailPort"
        Me.txtPOPMailPort.Size = New System.Drawing.Size(51, 21)
        Me.txtPOPMailPort.TabIndex = 1
        '
        'Label375
        '
        Me.Label375.Location = New System.Drawing.Point(52, 179)
        Me.Label375.Name = "Label375"
        Me.Label375.Size = New System.Drawing.Size(392, 10)
        Me.Label375.TabIndex = 16
        '
        'Panel156
        '
        Me.Panel156.Controls.Add(Me.txtMailEmail)
        Me.Panel156.Controls.Add(Me.Label199)
        Me.Panel156.Location = New System.Drawing.Point(52, 64)
        Me.Panel156.Name = "Panel156"
        Me.Panel156.Size = New System.Drawing.Size(392, 22)
        Me.Panel156.TabIndex = 1
        '
        'txtMailEmail
        '
        Me.txtMailEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMailEmail.Location = New System.Drawing.Point(100, 0)
        Me.txtMailEmail.Name = "txtMailEmail"
        Me.txtMailEmail.Size = New System.Drawing.Size(292, 21)
        Me.txtMailEmail.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtMailEmail, "Every Email sent from the system will be stamped from this address." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Email delivered to this address sho" & _
        "uld be available to the POP account below.")
        '
        'Label199
        '
        Me.Label199.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label199.Location = New System.Drawing.Point(0, 0)
        Me.Label199.Name = "Label199"
        Me.Label199.Size = New System.Drawing.Size(100, 22)
        Me.Label199.TabIndex = 0
        Me.Label199.Text = "Support Email"
        Me.Label199.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel153
        '
        Me.Panel153.Controls.Add(Me.txtMailPass)
        Me.Panel153.Controls.Add(Me.Label196)
        Me.Panel153.Controls.Add(Me.btnSMTPTest)
        Me.Panel153.Location = New System.Drawing.Point(52, 157)
        Me.Panel153.Name = "Panel153"
        Me.Panel153.Size = New System.Drawing.Size(392, 22)
        Me.Panel153.TabIndex = 4
        '
        'txtMailPass
        '
        Me.txtMailPass.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtMailPass.Location = New System.Drawing.Point(100, 0)
        Me.txtMailPass.Name = "txtMailPass"
        Me.txtMailPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtMailPass.Size = New System.Drawing.Size(119, 21)
        Me.txtMailPass.TabIndex = 0
        '
        'Label196
        '
        Me.Label196.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label196.Location = New System.Drawing.Point(0, 0)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(100, 22)
        Me.Label196.TabIndex = 0
        Me.Label196.Text = "SMTP Password"
        Me.Label196.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSMTPTest
        '
        Me.btnSMTPTest.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSMTPTest.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSMTPTest.Location = New System.Drawing.Point(341, 0)
        Me.btnSMTPTest.Name = "btnSMTPTest"
        Me.btnSMTPTest.Size = New System.Drawing.Size(51, 22)
        Me.btnSMTPTest.TabIndex = 1
        Me.btnSMTPTest.Text = "Test"
        Me.ToolTip1.SetToolTip(Me.btnSMTPTest, "Test connection to the SMTP mail server.")
        Me.btnSMTPTest.UseVisualStyleBackColor = True
        '
        'Label376
        '
        Me.Label376.Location = New System.Drawing.Point(52, 86)
        Me.Label376.Name = "Label376"
        Me.Label376.Size = New System.Drawing.Size(392, 10)
        Me.Label376.TabIndex = 17
        '
        'Panel154
        '
        Me.Panel154.Controls.Add(Me.txtMailUser)
        Me.Panel154.Controls.Add(Me.Label197)
        Me.Panel154.Location = New System.Drawing.Point(52, 135)
        Me.Panel154.Name = "Panel154"
        Me.Panel154.Size = New System.Drawing.Size(392, 22)
        Me.Panel154.TabIndex = 3
        '
        'txtMailUser
        '
        Me.txtMailUser.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtMailUser.Location = New System.Drawing.Point(100, 0)
        Me.txtMailUser.Name = "txtMailUser"
        Me.txtMailUser.Size = New System.Drawing.Size(119, 21)
        Me.txtMailUser.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtMailUser, "All mail sent will use smtp authentication and this username and password.")
        '
        'Label197
        '
        Me.Label197.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label197.Location = New System.Drawing.Point(0, 0)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(100, 22)
        Me.Label197.TabIndex = 0
        Me.Label197.Text = "SMTP Username"
        Me.Label197.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel155
        '
        Me.Panel155.Controls.Add(Me.txtMailServer)
        Me.Panel155.Controls.Add(Me.Label231)
        Me.Panel155.Controls.Add(Me.Label198)
        Me.Panel155.Controls.Add(Me.txtSMTPPort)
        Me.Panel155.Location = New System.Drawing.Point(52, 113)
        Me.Panel155.Name = "Panel155"
        Me.Panel155.Size = New System.Drawing.Size(392, 22)
        Me.Panel155.TabIndex = 2
        '
        'txtMailServer
        '
        Me.txtMailServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMailServer.Location = New System.Drawing.Point(100, 0)
        Me.txtMailServer.Name = "txtMailServer"
        Me.txtMailServer.Size = New System.Drawing.Size(175, 21)
        Me.txtMailServer.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtMailServer, "The SMTP server will be connected to from every" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " control center and the server to send email.")
        '
        'Label231
        '
        Me.Label231.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label231.Location = New System.Drawing.Point(275, 0)
        Me.Label231.Name = "Label231"
        Me.Label231.Size = New System.Drawing.Size(66, 22)
        Me.Label231.TabIndex = 2
        Me.Label231.Text = "SMTP Port"
        Me.Label231.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label198
        '
        Me.Label198.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label198.Location = New System.Drawing.Point(0, 0)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(100, 22)
        Me.Label198.TabIndex = 0
        Me.Label198.Text = "SMTP Address"
        Me.Label198.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSMTPPort
        '
        Me.txtSMTPPort.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtSMTPPort.Location = New System.Drawing.Point(341, 0)
        Me.txtSMTPPort.Name = "txtSMTPPort"
        Me.txtSMTPPort.Size = New System.Drawing.Size(51, 21)
        Me.txtSMTPPort.TabIndex = 1
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.Label10)
        Me.TabPage10.Controls.Add(Me.btnLoadIcon)
        Me.TabPage10.Controls.Add(Me.Label62)
        Me.TabPage10.Controls.Add(Me.Panel22)
        Me.TabPage10.Controls.Add(Me.Label58)
        Me.TabPage10.Controls.Add(Me.Label57)
        Me.TabPage10.Controls.Add(Me.Label56)
        Me.TabPage10.Controls.Add(Me.Panel21)
        Me.TabPage10.Controls.Add(Me.Label60)
        Me.TabPage10.Controls.Add(Me.pbxTray)
        Me.TabPage10.Controls.Add(Me.Panel28)
        Me.TabPage10.Controls.Add(Me.Label19)
        Me.TabPage10.Location = New System.Drawing.Point(4, 5)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(516, 318)
        Me.TabPage10.TabIndex = 9
        Me.TabPage10.Text = "TabPage10"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(276, 92)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(207, 13)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Ideal size 16 by 16 pixels and 256 colors. "
        '
        'btnLoadIcon
        '
        Me.btnLoadIcon.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLoadIcon.Location = New System.Drawing.Point(195, 87)
        Me.btnLoadIcon.Name = "btnLoadIcon"
        Me.btnLoadIcon.Size = New System.Drawing.Size(75, 23)
        Me.btnLoadIcon.TabIndex = 0
        Me.btnLoadIcon.Text = "Load Icon"
        Me.ToolTip1.SetToolTip(Me.btnLoadIcon, "Load a new icon to brand the control center and agent with.")
        Me.btnLoadIcon.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(145, 263)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(258, 13)
        Me.Label62.TabIndex = 12
        Me.Label62.Text = "Navigated to when the user clicks Help in the Agent."
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.txtHelp)
        Me.Panel22.Controls.Add(Me.Label59)
        Me.Panel22.Location = New System.Drawing.Point(40, 239)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(364, 22)
        Me.Panel22.TabIndex = 3
        '
        'txtHelp
        '
        Me.txtHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHelp.Location = New System.Drawing.Point(100, 0)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.Size = New System.Drawing.Size(264, 21)
        Me.txtHelp.TabIndex = 0
        Me.txtHelp.Tag = LocalizationResources.frmMain_WindowsUpdateLog
        Me.ToolTip1.SetToolTip(Me.txtHelp, "The URL Navigated to when the user clicks on the help menu in the remote tray.")
        '
        'Label59
        '
        Me.Label59.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label59.Location = New System.Drawing.Point(0, 0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(100, 22)
        Me.Label59.TabIndex = 0
        Me.Label59.Text = "Help URL"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(155, 113)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(137, 13)
        Me.Label58.TabIndex = 10
        Me.Label58.Text = "Shown in the Agent's Tray."
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(145, 164)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(230, 13)
        Me.Label57.TabIndex = 9
        Me.Label57.Text = "Shown in the Agents Tray and Control Center."
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(145, 214)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(274, 13)
        Me.Label56.TabIndex = 8
        Me.Label56.Text = "Name of the Service installed on the Remote Computer."
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.txtAddRem)
        Me.Panel21.Controls.Add(Me.Label53)
        Me.Panel21.Location = New System.Drawing.Point(40, 190)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(224, 22)
        Me.Panel21.TabIndex = 2
        '
        'txtAddRem
        '
        Me.txtAddRem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAddRem.Location = New System.Drawing.Point(100, 0)
        Me.txtAddRem.Name = "txtAddRem"
        Me.txtAddRem.Size = New System.Drawing.Size(124, 21)
        Me.txtAddRem.TabIndex = 0
        Me.txtAddRem.Tag = LocalizationResources.frmMain_WindowsUpdateLog
        Me.ToolTip1.SetToolTip(Me.txtAddRem, "The Name of the Agent as seen in the services manager.")
        '
        'Label53
        '
        Me.Label53.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label53.Location = New System.Drawing.Point(0, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(100, 22)
        Me.Label53.TabIndex = 0
        Me.Label53.Text = "Agent Name"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(40, 88)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(94, 22)
        Me.Label60.TabIndex = 2
        Me.Label60.Text = "System  Icon"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbxTray
        '
        Me.pbxTray.Enabled = False
        Me.pbxTray.Image = CType(resources.GetObject("pbxTray.Image"), System.Drawing.Image)
        Me.pbxTray.Location = New System.Drawing.Point(158, 91)
        Me.pbxTray.Name = "pbxTray"
        Me.pbxTray.Size = New System.Drawing.Size(16, 16)
        Me.pbxTray.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxTray.TabIndex = 3
        Me.pbxTray.TabStop = False
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.txtTrayText)
        Me.Panel28.Controls.Add(Me.Label61)
        Me.Panel28.Location = New System.Drawing.Point(40, 141)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(364, 22)
        Me.Panel28.TabIndex = 1
        '
        'txtTrayText
        '
        Me.txtTrayText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTrayText.Location = New System.Drawing.Point(100, 0)
        Me.txtTrayText.Name = "txtTrayText"
        Me.txtTrayText.Size = New System.Drawing.Size(264, 21)
        Me.txtTrayText.TabIndex = 0
        Me.txtTrayText.Tag = LocalizationResources.frmMain_WindowsUpdateLog
        Me.ToolTip1.SetToolTip(Me.txtTrayText, "The text that will be shown in the tray on the remote agent and the title of the " & _
        "control center.")
        '
        'Label61
        '
        Me.Label61.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label61.Location = New System.Drawing.Point(0, 0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(100, 22)
        Me.Label61.TabIndex = 0
        Me.Label61.Text = "System Title"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(33, 22)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(385, 23)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "Agent Branding"
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.Label55)
        Me.TabPage9.Controls.Add(Me.lblAgentLink)
        Me.TabPage9.Controls.Add(Me.Label54)
        Me.TabPage9.Controls.Add(Me.Label14)
        Me.TabPage9.Controls.Add(Me.Label13)
        Me.TabPage9.Location = New System.Drawing.Point(4, 5)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(516, 318)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Text = "TabPage9"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(58, 230)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(125, 13)
        Me.Label55.TabIndex = 9
        Me.Label55.Text = "Web Control Center URL"
        '
        'lblAgentLink
        '
        Me.lblAgentLink.AutoSize = True
        Me.lblAgentLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAgentLink.Location = New System.Drawing.Point(58, 247)
        Me.lblAgentLink.Name = "lblAgentLink"
        Me.lblAgentLink.Size = New System.Drawing.Size(238, 13)
        Me.lblAgentLink.TabIndex = 8
        Me.lblAgentLink.TabStop = True
        Me.lblAgentLink.Text = "http://www.myserver.example/webcc/"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(33, 23)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(240, 20)
        Me.Label54.TabIndex = 7
        Me.Label54.Text = "Installing the EvvaLin Agent"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(58, 77)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(191, 20)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Installing an Agent"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(58, 97)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(388, 133)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = resources.GetString("Label13.Text")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label67)
        Me.Panel1.Controls.Add(Me.cbxPlugin)
        Me.Panel1.Controls.Add(Me.llConnectwiseHelp)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.btnBack)
        Me.Panel1.Controls.Add(Me.btnSkip)
        Me.Panel1.Controls.Add(Me.btnNext)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 327)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(524, 54)
        Me.Panel1.TabIndex = 1
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(165, 22)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(107, 13)
        Me.Label67.TabIndex = 7
        Me.Label67.Text = "External PSA System"
        Me.Label67.Visible = False
        '
        'cbxPlugin
        '
        Me.cbxPlugin.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxPlugin.FormattingEnabled = True
        Me.cbxPlugin.Items.AddRange(New Object() {"None", "ConnectWise", "Autotask", "TigerPaw", "Commit CRM", "Microsoft CRM"})
        Me.cbxPlugin.Location = New System.Drawing.Point(273, 19)
        Me.cbxPlugin.Name = "cbxPlugin"
        Me.cbxPlugin.Size = New System.Drawing.Size(121, 21)
        Me.cbxPlugin.TabIndex = 6
        Me.cbxPlugin.Visible = False
        '
        'llConnectwiseHelp
        '
        Me.llConnectwiseHelp.AutoSize = True
        Me.llConnectwiseHelp.Location = New System.Drawing.Point(139, 24)
        Me.llConnectwiseHelp.Name = "llConnectwiseHelp"
        Me.llConnectwiseHelp.Size = New System.Drawing.Size(171, 13)
        Me.llConnectwiseHelp.TabIndex = 5
        Me.llConnectwiseHelp.TabStop = True
        Me.llConnectwiseHelp.Text = "ConnectWise Sync Documentation"
        Me.llConnectwiseHelp.Visible = False
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.Location = New System.Drawing.Point(1, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(640, 1)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "Label15"
        '
        'btnBack
        '
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBack.Location = New System.Drawing.Point(27, 19)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(75, 23)
        Me.btnBack.TabIndex = 2
        Me.btnBack.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.btnBack, "Cancel this Wizard.")
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnSkip
        '
        Me.btnSkip.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSkip.Location = New System.Drawing.Point(333, 19)
        Me.btnSkip.Name = "btnSkip"
        Me.btnSkip.Size = New System.Drawing.Size(75, 23)
        Me.btnSkip.TabIndex = 1
        Me.btnSkip.Text = "Skip"
        Me.ToolTip1.SetToolTip(Me.btnSkip, "Skip this section and do not make changes to the system.")
        Me.btnSkip.UseVisualStyleBackColor = True
        Me.btnSkip.Visible = False
        '
        'btnNext
        '
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNext.Location = New System.Drawing.Point(419, 19)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "Next"
        Me.ToolTip1.SetToolTip(Me.btnNext, "Proceed to the next step committing any changes made.")
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'frmGetStarted
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 381)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGetStarted"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Getting Started Wizard"
        Me.TopMost = True
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlContact.ResumeLayout(False)
        Me.pnlContact.PerformLayout()
        Me.pnlCityInfo.ResumeLayout(False)
        Me.pnlCityInfo.PerformLayout()
        Me.pnlAddress1.ResumeLayout(False)
        Me.pnlAddress1.PerformLayout()
        Me.pnlCompany.ResumeLayout(False)
        Me.pnlCompany.PerformLayout()
        Me.pnlName.ResumeLayout(False)
        Me.pnlName.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.pnlContact3.ResumeLayout(False)
        Me.pnlContact3.PerformLayout()
        Me.pnlContact1.ResumeLayout(False)
        Me.pnlContact1.PerformLayout()
        Me.pnlCityState.ResumeLayout(False)
        Me.pnlCityState.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.gbxCSV.ResumeLayout(False)
        Me.gbxCSV.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.pnlcountry.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.Panel270.ResumeLayout(False)
        Me.Panel270.PerformLayout()
        Me.Panel271.ResumeLayout(False)
        Me.Panel271.PerformLayout()
        Me.Panel272.ResumeLayout(False)
        Me.Panel272.PerformLayout()
        Me.Panel156.ResumeLayout(False)
        Me.Panel156.PerformLayout()
        Me.Panel153.ResumeLayout(False)
        Me.Panel153.PerformLayout()
        Me.Panel154.ResumeLayout(False)
        Me.Panel154.PerformLayout()
        Me.Panel155.ResumeLayout(False)
        Me.Panel155.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        CType(Me.pbxTray, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
