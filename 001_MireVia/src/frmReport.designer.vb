Partial Class frmReport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport))
        Me.tvReports = New System.Windows.Forms.TreeView()
        Me.imgListNav = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.XtraTabControlRecordSelections = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPageRecordSelection = New DevExpress.XtraTab.XtraTabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pnlTicketRequestor = New System.Windows.Forms.Panel()
        Me.cbxRequestor = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlTicketPriority = New System.Windows.Forms.Panel()
        Me.cbxPriority = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.pnlTicketStatus = New System.Windows.Forms.Panel()
        Me.cbxStatus = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pnlTicketID = New System.Windows.Forms.Panel()
        Me.btnSearchTicketID = New System.Windows.Forms.Button()
        Me.txtTicketID = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.pnlMobile = New System.Windows.Forms.Panel()
        Me.cbxMobile = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlGroup = New System.Windows.Forms.Panel()
        Me.cbxGroupID = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlComputer = New System.Windows.Forms.Panel()
        Me.cbxComputerID = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlComputerType = New System.Windows.Forms.Panel()
        Me.cbxComputerType = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.pnlLocation = New System.Windows.Forms.Panel()
        Me.cbxLocationID = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBoxSort = New System.Windows.Forms.GroupBox()
        Me.pnlClient = New System.Windows.Forms.Panel()
        Me.cbxClientID = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.FieldsPanel = New System.Windows.Forms.Panel()
        Me.XtraTabPageAdvanced = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.pnlAdv6 = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cbxAdv6 = New System.Windows.Forms.ComboBox()
        Me.chkAdv6 = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.pnlAdv5 = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cbxAdv5 = New System.Windows.Forms.ComboBox()
        Me.chkAdv5 = New System.Windows.Forms.CheckBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.pnlAdv4 = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cbxAdv4 = New System.Windows.Forms.ComboBox()
        Me.chkAdv4 = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.pnlAdv3 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cbxAdv3 = New System.Windows.Forms.ComboBox()
        Me.chkAdv3 = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.pnlAdv2 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cbxAdv2 = New System.Windows.Forms.ComboBox()
        Me.chkAdv2 = New System.Windows.Forms.CheckBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.pnlAdv1 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbxAdv1 = New System.Windows.Forms.ComboBox()
        Me.chkAdv1 = New System.Windows.Forms.CheckBox()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.XtraTabPageReportBranding = New DevExpress.XtraTab.XtraTabPage()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.pbReportPic = New System.Windows.Forms.PictureBox()
        Me.txtReportTitle = New System.Windows.Forms.TextBox()
        Me.cmdColor1 = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtColor1 = New System.Windows.Forms.TextBox()
        Me.txtMainText = New System.Windows.Forms.TextBox()
        Me.cmdLogo = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtLogo = New System.Windows.Forms.TextBox()
        Me.txtFooter = New System.Windows.Forms.TextBox()
        Me.cmdColor2 = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtColor2 = New System.Windows.Forms.TextBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdColor3 = New System.Windows.Forms.Button()
        Me.lblColor5 = New System.Windows.Forms.Label()
        Me.txtColor3 = New System.Windows.Forms.TextBox()
        Me.lblColor4 = New System.Windows.Forms.Label()
        Me.cmdColor4 = New System.Windows.Forms.Button()
        Me.lblColor3 = New System.Windows.Forms.Label()
        Me.txtColor4 = New System.Windows.Forms.TextBox()
        Me.lblColor1 = New System.Windows.Forms.Label()
        Me.cmdColor5 = New System.Windows.Forms.Button()
        Me.lblColor2 = New System.Windows.Forms.Label()
        Me.txtColor5 = New System.Windows.Forms.TextBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.btnSortDir3 = New System.Windows.Forms.Button()
        Me.cbxSort3 = New System.Windows.Forms.ComboBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.btnSortDir2 = New System.Windows.Forms.Button()
        Me.cbxSort2 = New System.Windows.Forms.ComboBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.btnSortDir1 = New System.Windows.Forms.Button()
        Me.cbxSort1 = New System.Windows.Forms.ComboBox()
        Me.rbCustomSort = New System.Windows.Forms.RadioButton()
        Me.rbDefaultSort = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnEmailReport = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnScheduleReport = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnPrintReport = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnPrintPreview = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.xtraTabReportManager = New DevExpress.XtraTab.XtraTabControl()
        Me.xtraTabPage_Reports = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutReportList = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SplitterItem1 = New DevExpress.XtraLayout.SplitterItem()
        Me.xtraTabPage_ReportSchedule = New DevExpress.XtraTab.XtraTabPage()
        Me.lablistviewReportSchedule = New LabListView()
        Me.xtraTabPage_ReportBranding = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.pictureReportLogo = New System.Windows.Forms.PictureBox()
        Me.pictureDefaultLogo = New System.Windows.Forms.PictureBox()
        Me.txtPropertiesReportLogoPath = New DevExpress.XtraEditors.TextEdit()
        Me.buttonEditLogoPath = New DevExpress.XtraEditors.SimpleButton()
        Me.checkUseResizeImage = New DevExpress.XtraEditors.CheckEdit()
        Me.checkEnableSSL = New DevExpress.XtraEditors.CheckEdit()
        Me.labelReportBrandingDescription = New DevExpress.XtraEditors.LabelControl()
        Me.txtLogoFileLocation = New DevExpress.XtraEditors.TextEdit()
        Me.ButtonFileSelect = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.DocumentManager1 = New DevExpress.XtraBars.Docking2010.DocumentManager(Me.components)
        Me.TabbedView1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel1.SuspendLayout()
        CType(Me.XtraTabControlRecordSelections, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControlRecordSelections.SuspendLayout()
        Me.XtraTabPageRecordSelection.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlTicketRequestor.SuspendLayout()
        Me.pnlTicketPriority.SuspendLayout()
        Me.pnlTicketStatus.SuspendLayout()
        Me.pnlTicketID.SuspendLayout()
        Me.pnlMobile.SuspendLayout()
        Me.pnlGroup.SuspendLayout()
        Me.pnlComputer.SuspendLayout()
        Me.pnlComputerType.SuspendLayout()
        Me.pnlLocation.SuspendLayout()
        Me.pnlClient.SuspendLayout()
        Me.XtraTabPageAdvanced.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.pnlAdv6.SuspendLayout()
        Me.pnlAdv5.SuspendLayout()
        Me.pnlAdv4.SuspendLayout()
        Me.pnlAdv3.SuspendLayout()
        Me.pnlAdv2.SuspendLayout()
        Me.pnlAdv1.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.XtraTabPageReportBranding.SuspendLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbReportPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.xtraTabReportManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xtraTabReportManager.SuspendLayout()
        Me.xtraTabPage_Reports.SuspendLayout()
        CType(Me.LayoutReportList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutReportList.SuspendLayout()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xtraTabPage_ReportSchedule.SuspendLayout()
        Me.xtraTabPage_ReportBranding.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.pictureReportLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureDefaultLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPropertiesReportLogoPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.checkUseResizeImage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.checkEnableSSL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLogoFileLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tvReports
        '
        Me.tvReports.FullRowSelect = True
        Me.tvReports.HideSelection = False
        Me.tvReports.ImageIndex = 0
        Me.tvReports.ImageList = Me.imgListNav
        Me.tvReports.Location = New System.Drawing.Point(12, 12)
        Me.tvReports.MinimumSize = New System.Drawing.Size(200, 4)
        Me.tvReports.Name = "tvReports"
        Me.tvReports.SelectedImageIndex = 1
        Me.tvReports.ShowLines = False
        Me.tvReports.Size = New System.Drawing.Size(200, 457)
        Me.tvReports.TabIndex = 0
        '
        'imgListNav
        '
        Me.imgListNav.ImageStream = CType(resources.GetObject("imgListNav.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListNav.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListNav.Images.SetKeyName(0, "")
        Me.imgListNav.Images.SetKeyName(1, "")
        Me.imgListNav.Images.SetKeyName(2, "")
        Me.imgListNav.Images.SetKeyName(3, "EvvaLinApp.ico")
        Me.imgListNav.Images.SetKeyName(4, "")
        Me.imgListNav.Images.SetKeyName(5, "")
        Me.imgListNav.Images.SetKeyName(6, "")
        Me.imgListNav.Images.SetKeyName(7, "")
        Me.imgListNav.Images.SetKeyName(8, "")
        Me.imgListNav.Images.SetKeyName(9, "")
        Me.imgListNav.Images.SetKeyName(10, "")
        Me.imgListNav.Images.SetKeyName(11, "SortUp.ICO")
        Me.imgListNav.Images.SetKeyName(12, "SortDown.ICO")
        Me.imgListNav.Images.SetKeyName(13, "Search.ICO")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.XtraTabControlRecordSelections)
        Me.Panel1.Location = New System.Drawing.Point(221, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(10, 20, 2, 2)
        Me.Panel1.Size = New System.Drawing.Size(564, 426)
        Me.Panel1.TabIndex = 1
        '
        'XtraTabControlRecordSelections
        '
        Me.XtraTabControlRecordSelections.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControlRecordSelections.Location = New System.Drawing.Point(10, 20)
        Me.XtraTabControlRecordSelections.LookAndFeel.SkinName = "Seven Classic"
        Me.XtraTabControlRecordSelections.LookAndFeel.UseDefaultLookAndFeel = False
        Me.XtraTabControlRecordSelections.Name = "XtraTabControlRecordSelections"
        Me.XtraTabControlRecordSelections.SelectedTabPage = Me.XtraTabPageRecordSelection
        Me.XtraTabControlRecordSelections.Size = New System.Drawing.Size(552, 404)
        Me.XtraTabControlRecordSelections.TabIndex = 5
        Me.XtraTabControlRecordSelections.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPageRecordSelection, Me.XtraTabPageAdvanced, Me.XtraTabPageReportBranding})
        Me.XtraTabControlRecordSelections.Visible = False
        '
        'XtraTabPageRecordSelection
        '
        Me.XtraTabPageRecordSelection.Controls.Add(Me.SplitContainer1)
        Me.XtraTabPageRecordSelection.Name = "XtraTabPageRecordSelection"
        Me.XtraTabPageRecordSelection.Size = New System.Drawing.Size(549, 379)
        Me.XtraTabPageRecordSelection.Text = "Record Selections"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlTicketRequestor)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlTicketPriority)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlTicketStatus)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlTicketID)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlMobile)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlGroup)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlComputer)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlComputerType)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlLocation)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBoxSort)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlClient)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.FieldsPanel)
        Me.SplitContainer1.Size = New System.Drawing.Size(549, 379)
        Me.SplitContainer1.SplitterDistance = 269
        Me.SplitContainer1.TabIndex = 4
        '
        'pnlTicketRequestor
        '
        Me.pnlTicketRequestor.Controls.Add(Me.cbxRequestor)
        Me.pnlTicketRequestor.Controls.Add(Me.Label10)
        Me.pnlTicketRequestor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTicketRequestor.Location = New System.Drawing.Point(0, 231)
        Me.pnlTicketRequestor.Name = "pnlTicketRequestor"
        Me.pnlTicketRequestor.Size = New System.Drawing.Size(269, 26)
        Me.pnlTicketRequestor.TabIndex = 9
        '
        'cbxRequestor
        '
        Me.cbxRequestor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxRequestor.DropDownWidth = 300
        Me.cbxRequestor.Location = New System.Drawing.Point(83, 0)
        Me.cbxRequestor.Name = "cbxRequestor"
        Me.cbxRequestor.Size = New System.Drawing.Size(186, 21)
        Me.cbxRequestor.TabIndex = 0
        Me.cbxRequestor.Tag = "Computers.OS"
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 26)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Requestor:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTicketPriority
        '
        Me.pnlTicketPriority.Controls.Add(Me.cbxPriority)
        Me.pnlTicketPriority.Controls.Add(Me.Label20)
        Me.pnlTicketPriority.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTicketPriority.Location = New System.Drawing.Point(0, 205)
        Me.pnlTicketPriority.Name = "pnlTicketPriority"
        Me.pnlTicketPriority.Size = New System.Drawing.Size(269, 26)
        Me.pnlTicketPriority.TabIndex = 8
        '
        'cbxPriority
        '
        Me.cbxPriority.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPriority.DropDownWidth = 300
        Me.cbxPriority.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxPriority.Items.AddRange(New Object() {"Lowest", "1", "2", "Very Low", "Low", "5", "6", "7", "8", "Below Normal", "Normal", "Above Normal", "Important", "Very Important", "High", "Very High", "Urgent", "Critical", "Super Critical", "Emergency"})
        Me.cbxPriority.Location = New System.Drawing.Point(83, 0)
        Me.cbxPriority.Name = "cbxPriority"
        Me.cbxPriority.Size = New System.Drawing.Size(186, 21)
        Me.cbxPriority.TabIndex = 0
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(83, 26)
        Me.Label20.TabIndex = 5
        Me.Label20.Text = "Priority:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTicketStatus
        '
        Me.pnlTicketStatus.Controls.Add(Me.cbxStatus)
        Me.pnlTicketStatus.Controls.Add(Me.Label13)
        Me.pnlTicketStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTicketStatus.Location = New System.Drawing.Point(0, 179)
        Me.pnlTicketStatus.Name = "pnlTicketStatus"
        Me.pnlTicketStatus.Size = New System.Drawing.Size(269, 26)
        Me.pnlTicketStatus.TabIndex = 7
        '
        'cbxStatus
        '
        Me.cbxStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxStatus.DropDownWidth = 300
        Me.cbxStatus.Location = New System.Drawing.Point(83, 0)
        Me.cbxStatus.Name = "cbxStatus"
        Me.cbxStatus.Size = New System.Drawing.Size(186, 21)
        Me.cbxStatus.TabIndex = 0
        Me.cbxStatus.Tag = "v_processors.Bits"
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(83, 26)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Status:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTicketID
        '
        Me.pnlTicketID.Controls.Add(Me.btnSearchTicketID)
        Me.pnlTicketID.Controls.Add(Me.txtTicketID)
        Me.pnlTicketID.Controls.Add(Me.Label22)
        Me.pnlTicketID.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTicketID.Location = New System.Drawing.Point(0, 153)
        Me.pnlTicketID.Name = "pnlTicketID"
        Me.pnlTicketID.Size = New System.Drawing.Size(269, 26)
        Me.pnlTicketID.TabIndex = 6
        '
        'btnSearchTicketID
        '
        Me.btnSearchTicketID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchTicketID.Image = CType(resources.GetObject("btnSearchTicketID.Image"), System.Drawing.Image)
        Me.btnSearchTicketID.Location = New System.Drawing.Point(245, -1)
        Me.btnSearchTicketID.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSearchTicketID.Name = "btnSearchTicketID"
        Me.btnSearchTicketID.Padding = New System.Windows.Forms.Padding(0, 0, 3, 2)
        Me.btnSearchTicketID.Size = New System.Drawing.Size(24, 24)
        Me.btnSearchTicketID.TabIndex = 1
        Me.btnSearchTicketID.UseVisualStyleBackColor = True
        '
        'txtTicketID
        '
        Me.txtTicketID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTicketID.Location = New System.Drawing.Point(83, 0)
        Me.txtTicketID.Name = "txtTicketID"
        Me.txtTicketID.Size = New System.Drawing.Size(186, 20)
        Me.txtTicketID.TabIndex = 0
        Me.txtTicketID.Tag = "{Tickets.TicketID}"
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(83, 26)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Ticket ID:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMobile
        '
        Me.pnlMobile.Controls.Add(Me.cbxMobile)
        Me.pnlMobile.Controls.Add(Me.Label14)
        Me.pnlMobile.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMobile.Location = New System.Drawing.Point(0, 127)
        Me.pnlMobile.Name = "pnlMobile"
        Me.pnlMobile.Size = New System.Drawing.Size(269, 26)
        Me.pnlMobile.TabIndex = 5
        '
        'cbxMobile
        '
        Me.cbxMobile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxMobile.DropDownWidth = 300
        Me.cbxMobile.Location = New System.Drawing.Point(83, 0)
        Me.cbxMobile.Name = "cbxMobile"
        Me.cbxMobile.Size = New System.Drawing.Size(186, 21)
        Me.cbxMobile.TabIndex = 0
        Me.cbxMobile.Tag = "mobiledevices.mobileID"
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 26)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Mobile:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlGroup
        '
        Me.pnlGroup.Controls.Add(Me.cbxGroupID)
        Me.pnlGroup.Controls.Add(Me.Label8)
        Me.pnlGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGroup.Location = New System.Drawing.Point(0, 101)
        Me.pnlGroup.Name = "pnlGroup"
        Me.pnlGroup.Size = New System.Drawing.Size(269, 26)
        Me.pnlGroup.TabIndex = 4
        '
        'cbxGroupID
        '
        Me.cbxGroupID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxGroupID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxGroupID.DropDownWidth = 300
        Me.cbxGroupID.FormattingEnabled = True
        Me.cbxGroupID.Location = New System.Drawing.Point(83, 0)
        Me.cbxGroupID.Name = "cbxGroupID"
        Me.cbxGroupID.Size = New System.Drawing.Size(186, 21)
        Me.cbxGroupID.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(83, 26)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Group:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlComputer
        '
        Me.pnlComputer.Controls.Add(Me.cbxComputerID)
        Me.pnlComputer.Controls.Add(Me.Label7)
        Me.pnlComputer.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlComputer.Location = New System.Drawing.Point(0, 75)
        Me.pnlComputer.Name = "pnlComputer"
        Me.pnlComputer.Size = New System.Drawing.Size(269, 26)
        Me.pnlComputer.TabIndex = 3
        '
        'cbxComputerID
        '
        Me.cbxComputerID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxComputerID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxComputerID.DropDownWidth = 300
        Me.cbxComputerID.FormattingEnabled = True
        Me.cbxComputerID.Location = New System.Drawing.Point(83, 0)
        Me.cbxComputerID.Name = "cbxComputerID"
        Me.cbxComputerID.Size = New System.Drawing.Size(186, 21)
        Me.cbxComputerID.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 26)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Computer:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlComputerType
        '
        Me.pnlComputerType.Controls.Add(Me.cbxComputerType)
        Me.pnlComputerType.Controls.Add(Me.Label33)
        Me.pnlComputerType.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlComputerType.Location = New System.Drawing.Point(0, 49)
        Me.pnlComputerType.Name = "pnlComputerType"
        Me.pnlComputerType.Size = New System.Drawing.Size(269, 26)
        Me.pnlComputerType.TabIndex = 2
        '
        'cbxComputerType
        '
        Me.cbxComputerType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxComputerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxComputerType.DropDownWidth = 300
        Me.cbxComputerType.FormattingEnabled = True
        Me.cbxComputerType.Location = New System.Drawing.Point(83, 0)
        Me.cbxComputerType.Name = "cbxComputerType"
        Me.cbxComputerType.Size = New System.Drawing.Size(186, 21)
        Me.cbxComputerType.TabIndex = 2
        '
        'Label33
        '
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label33.Location = New System.Drawing.Point(0, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(83, 26)
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "Computer Type:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlLocation
        '
        Me.pnlLocation.Controls.Add(Me.cbxLocationID)
        Me.pnlLocation.Controls.Add(Me.Label6)
        Me.pnlLocation.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLocation.Location = New System.Drawing.Point(0, 23)
        Me.pnlLocation.Name = "pnlLocation"
        Me.pnlLocation.Size = New System.Drawing.Size(269, 26)
        Me.pnlLocation.TabIndex = 1
        '
        'cbxLocationID
        '
        Me.cbxLocationID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxLocationID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxLocationID.DropDownWidth = 300
        Me.cbxLocationID.FormattingEnabled = True
        Me.cbxLocationID.Location = New System.Drawing.Point(83, 0)
        Me.cbxLocationID.Name = "cbxLocationID"
        Me.cbxLocationID.Size = New System.Drawing.Size(186, 21)
        Me.cbxLocationID.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 26)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Location:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBoxSort
        '
        Me.GroupBoxSort.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBoxSort.Location = New System.Drawing.Point(0, 263)
        Me.GroupBoxSort.Name = "GroupBoxSort"
        Me.GroupBoxSort.Size = New System.Drawing.Size(269, 116)
        Me.GroupBoxSort.TabIndex = 9
        Me.GroupBoxSort.TabStop = False
        Me.GroupBoxSort.Text = "Sorting"
        Me.GroupBoxSort.Visible = False
        '
        'pnlClient
        '
        Me.pnlClient.Controls.Add(Me.cbxClientID)
        Me.pnlClient.Controls.Add(Me.Label5)
        Me.pnlClient.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlClient.Location = New System.Drawing.Point(0, 0)
        Me.pnlClient.Name = "pnlClient"
        Me.pnlClient.Size = New System.Drawing.Size(269, 23)
        Me.pnlClient.TabIndex = 0
        '
        'cbxClientID
        '
        Me.cbxClientID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxClientID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxClientID.DropDownWidth = 300
        Me.cbxClientID.FormattingEnabled = True
        Me.cbxClientID.Location = New System.Drawing.Point(83, 0)
        Me.cbxClientID.Name = "cbxClientID"
        Me.cbxClientID.Size = New System.Drawing.Size(186, 21)
        Me.cbxClientID.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 23)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Client:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FieldsPanel
        '
        Me.FieldsPanel.AutoScroll = True
        Me.FieldsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldsPanel.Location = New System.Drawing.Point(0, 0)
        Me.FieldsPanel.Name = "FieldsPanel"
        Me.FieldsPanel.Size = New System.Drawing.Size(276, 379)
        Me.FieldsPanel.TabIndex = 3
        '
        'XtraTabPageAdvanced
        '
        Me.XtraTabPageAdvanced.Controls.Add(Me.Panel12)
        Me.XtraTabPageAdvanced.Name = "XtraTabPageAdvanced"
        Me.XtraTabPageAdvanced.Size = New System.Drawing.Size(549, 379)
        Me.XtraTabPageAdvanced.Text = "Advanced"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.pnlAdv6)
        Me.Panel12.Controls.Add(Me.Label27)
        Me.Panel12.Controls.Add(Me.pnlAdv5)
        Me.Panel12.Controls.Add(Me.Label26)
        Me.Panel12.Controls.Add(Me.pnlAdv4)
        Me.Panel12.Controls.Add(Me.Label25)
        Me.Panel12.Controls.Add(Me.pnlAdv3)
        Me.Panel12.Controls.Add(Me.Label24)
        Me.Panel12.Controls.Add(Me.pnlAdv2)
        Me.Panel12.Controls.Add(Me.Label23)
        Me.Panel12.Controls.Add(Me.pnlAdv1)
        Me.Panel12.Controls.Add(Me.Panel13)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel12.Location = New System.Drawing.Point(0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Padding = New System.Windows.Forms.Padding(10, 50, 10, 10)
        Me.Panel12.Size = New System.Drawing.Size(549, 379)
        Me.Panel12.TabIndex = 1
        '
        'pnlAdv6
        '
        Me.pnlAdv6.Controls.Add(Me.Label19)
        Me.pnlAdv6.Controls.Add(Me.cbxAdv6)
        Me.pnlAdv6.Controls.Add(Me.chkAdv6)
        Me.pnlAdv6.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAdv6.Location = New System.Drawing.Point(10, 204)
        Me.pnlAdv6.Name = "pnlAdv6"
        Me.pnlAdv6.Size = New System.Drawing.Size(529, 21)
        Me.pnlAdv6.TabIndex = 6
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Location = New System.Drawing.Point(222, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(10, 21)
        Me.Label19.TabIndex = 2
        '
        'cbxAdv6
        '
        Me.cbxAdv6.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxAdv6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAdv6.Enabled = False
        Me.cbxAdv6.FormattingEnabled = True
        Me.cbxAdv6.Location = New System.Drawing.Point(15, 0)
        Me.cbxAdv6.Name = "cbxAdv6"
        Me.cbxAdv6.Size = New System.Drawing.Size(207, 21)
        Me.cbxAdv6.TabIndex = 1
        '
        'chkAdv6
        '
        Me.chkAdv6.AutoSize = True
        Me.chkAdv6.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkAdv6.Location = New System.Drawing.Point(0, 0)
        Me.chkAdv6.Name = "chkAdv6"
        Me.chkAdv6.Size = New System.Drawing.Size(15, 21)
        Me.chkAdv6.TabIndex = 0
        Me.chkAdv6.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label27.Location = New System.Drawing.Point(10, 199)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(529, 5)
        Me.Label27.TabIndex = 11
        '
        'pnlAdv5
        '
        Me.pnlAdv5.Controls.Add(Me.Label18)
        Me.pnlAdv5.Controls.Add(Me.cbxAdv5)
        Me.pnlAdv5.Controls.Add(Me.chkAdv5)
        Me.pnlAdv5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAdv5.Location = New System.Drawing.Point(10, 178)
        Me.pnlAdv5.Name = "pnlAdv5"
        Me.pnlAdv5.Size = New System.Drawing.Size(529, 21)
        Me.pnlAdv5.TabIndex = 5
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label18.Location = New System.Drawing.Point(222, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(10, 21)
        Me.Label18.TabIndex = 2
        '
        'cbxAdv5
        '
        Me.cbxAdv5.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxAdv5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAdv5.Enabled = False
        Me.cbxAdv5.FormattingEnabled = True
        Me.cbxAdv5.Location = New System.Drawing.Point(15, 0)
        Me.cbxAdv5.Name = "cbxAdv5"
        Me.cbxAdv5.Size = New System.Drawing.Size(207, 21)
        Me.cbxAdv5.TabIndex = 1
        '
        'chkAdv5
        '
        Me.chkAdv5.AutoSize = True
        Me.chkAdv5.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkAdv5.Location = New System.Drawing.Point(0, 0)
        Me.chkAdv5.Name = "chkAdv5"
        Me.chkAdv5.Size = New System.Drawing.Size(15, 21)
        Me.chkAdv5.TabIndex = 0
        Me.chkAdv5.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label26.Location = New System.Drawing.Point(10, 173)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(529, 5)
        Me.Label26.TabIndex = 10
        '
        'pnlAdv4
        '
        Me.pnlAdv4.Controls.Add(Me.Label17)
        Me.pnlAdv4.Controls.Add(Me.cbxAdv4)
        Me.pnlAdv4.Controls.Add(Me.chkAdv4)
        Me.pnlAdv4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAdv4.Location = New System.Drawing.Point(10, 152)
        Me.pnlAdv4.Name = "pnlAdv4"
        Me.pnlAdv4.Size = New System.Drawing.Size(529, 21)
        Me.pnlAdv4.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label17.Location = New System.Drawing.Point(222, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(10, 21)
        Me.Label17.TabIndex = 2
        '
        'cbxAdv4
        '
        Me.cbxAdv4.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxAdv4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAdv4.Enabled = False
        Me.cbxAdv4.FormattingEnabled = True
        Me.cbxAdv4.Location = New System.Drawing.Point(15, 0)
        Me.cbxAdv4.Name = "cbxAdv4"
        Me.cbxAdv4.Size = New System.Drawing.Size(207, 21)
        Me.cbxAdv4.TabIndex = 1
        '
        'chkAdv4
        '
        Me.chkAdv4.AutoSize = True
        Me.chkAdv4.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkAdv4.Location = New System.Drawing.Point(0, 0)
        Me.chkAdv4.Name = "chkAdv4"
        Me.chkAdv4.Size = New System.Drawing.Size(15, 21)
        Me.chkAdv4.TabIndex = 0
        Me.chkAdv4.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label25.Location = New System.Drawing.Point(10, 147)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(529, 5)
        Me.Label25.TabIndex = 9
        '
        'pnlAdv3
        '
        Me.pnlAdv3.Controls.Add(Me.Label16)
        Me.pnlAdv3.Controls.Add(Me.cbxAdv3)
        Me.pnlAdv3.Controls.Add(Me.chkAdv3)
        Me.pnlAdv3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAdv3.Location = New System.Drawing.Point(10, 126)
        Me.pnlAdv3.Name = "pnlAdv3"
        Me.pnlAdv3.Size = New System.Drawing.Size(529, 21)
        Me.pnlAdv3.TabIndex = 3
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(222, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(10, 21)
        Me.Label16.TabIndex = 2
        '
        'cbxAdv3
        '
        Me.cbxAdv3.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxAdv3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAdv3.Enabled = False
        Me.cbxAdv3.FormattingEnabled = True
        Me.cbxAdv3.Location = New System.Drawing.Point(15, 0)
        Me.cbxAdv3.Name = "cbxAdv3"
        Me.cbxAdv3.Size = New System.Drawing.Size(207, 21)
        Me.cbxAdv3.TabIndex = 1
        '
        'chkAdv3
        '
        Me.chkAdv3.AutoSize = True
        Me.chkAdv3.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkAdv3.Location = New System.Drawing.Point(0, 0)
        Me.chkAdv3.Name = "chkAdv3"
        Me.chkAdv3.Size = New System.Drawing.Size(15, 21)
        Me.chkAdv3.TabIndex = 0
        Me.chkAdv3.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label24.Location = New System.Drawing.Point(10, 121)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(529, 5)
        Me.Label24.TabIndex = 8
        '
        'pnlAdv2
        '
        Me.pnlAdv2.Controls.Add(Me.Label15)
        Me.pnlAdv2.Controls.Add(Me.cbxAdv2)
        Me.pnlAdv2.Controls.Add(Me.chkAdv2)
        Me.pnlAdv2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAdv2.Location = New System.Drawing.Point(10, 100)
        Me.pnlAdv2.Name = "pnlAdv2"
        Me.pnlAdv2.Size = New System.Drawing.Size(529, 21)
        Me.pnlAdv2.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label15.Location = New System.Drawing.Point(222, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(10, 21)
        Me.Label15.TabIndex = 2
        '
        'cbxAdv2
        '
        Me.cbxAdv2.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxAdv2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAdv2.Enabled = False
        Me.cbxAdv2.FormattingEnabled = True
        Me.cbxAdv2.Location = New System.Drawing.Point(15, 0)
        Me.cbxAdv2.Name = "cbxAdv2"
        Me.cbxAdv2.Size = New System.Drawing.Size(207, 21)
        Me.cbxAdv2.TabIndex = 1
        '
        'chkAdv2
        '
        Me.chkAdv2.AutoSize = True
        Me.chkAdv2.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkAdv2.Location = New System.Drawing.Point(0, 0)
        Me.chkAdv2.Name = "chkAdv2"
        Me.chkAdv2.Size = New System.Drawing.Size(15, 21)
        Me.chkAdv2.TabIndex = 0
        Me.chkAdv2.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label23.Location = New System.Drawing.Point(10, 95)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(529, 5)
        Me.Label23.TabIndex = 7
        '
        'pnlAdv1
        '
        Me.pnlAdv1.Controls.Add(Me.Label11)
        Me.pnlAdv1.Controls.Add(Me.cbxAdv1)
        Me.pnlAdv1.Controls.Add(Me.chkAdv1)
        Me.pnlAdv1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAdv1.Location = New System.Drawing.Point(10, 74)
        Me.pnlAdv1.Name = "pnlAdv1"
        Me.pnlAdv1.Size = New System.Drawing.Size(529, 21)
        Me.pnlAdv1.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Location = New System.Drawing.Point(222, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(10, 21)
        Me.Label11.TabIndex = 2
        '
        'cbxAdv1
        '
        Me.cbxAdv1.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxAdv1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAdv1.Enabled = False
        Me.cbxAdv1.FormattingEnabled = True
        Me.cbxAdv1.Location = New System.Drawing.Point(15, 0)
        Me.cbxAdv1.Name = "cbxAdv1"
        Me.cbxAdv1.Size = New System.Drawing.Size(207, 21)
        Me.cbxAdv1.TabIndex = 1
        '
        'chkAdv1
        '
        Me.chkAdv1.AutoSize = True
        Me.chkAdv1.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkAdv1.Location = New System.Drawing.Point(0, 0)
        Me.chkAdv1.Name = "chkAdv1"
        Me.chkAdv1.Size = New System.Drawing.Size(15, 21)
        Me.chkAdv1.TabIndex = 0
        Me.chkAdv1.UseVisualStyleBackColor = True
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.Label12)
        Me.Panel13.Controls.Add(Me.Label9)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(10, 50)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(529, 24)
        Me.Panel13.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Location = New System.Drawing.Point(226, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Padding = New System.Windows.Forms.Padding(30, 0, 0, 0)
        Me.Label12.Size = New System.Drawing.Size(144, 24)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Condition:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(30, 0, 0, 0)
        Me.Label9.Size = New System.Drawing.Size(226, 24)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Field Name:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'XtraTabPageReportBranding
        '
        Me.XtraTabPageReportBranding.Controls.Add(Me.Label32)
        Me.XtraTabPageReportBranding.Controls.Add(Me.pbLogo)
        Me.XtraTabPageReportBranding.Controls.Add(Me.Label31)
        Me.XtraTabPageReportBranding.Controls.Add(Me.pbReportPic)
        Me.XtraTabPageReportBranding.Controls.Add(Me.txtReportTitle)
        Me.XtraTabPageReportBranding.Controls.Add(Me.cmdColor1)
        Me.XtraTabPageReportBranding.Controls.Add(Me.Label30)
        Me.XtraTabPageReportBranding.Controls.Add(Me.txtColor1)
        Me.XtraTabPageReportBranding.Controls.Add(Me.txtMainText)
        Me.XtraTabPageReportBranding.Controls.Add(Me.cmdLogo)
        Me.XtraTabPageReportBranding.Controls.Add(Me.Label29)
        Me.XtraTabPageReportBranding.Controls.Add(Me.txtLogo)
        Me.XtraTabPageReportBranding.Controls.Add(Me.txtFooter)
        Me.XtraTabPageReportBranding.Controls.Add(Me.cmdColor2)
        Me.XtraTabPageReportBranding.Controls.Add(Me.Label28)
        Me.XtraTabPageReportBranding.Controls.Add(Me.txtColor2)
        Me.XtraTabPageReportBranding.Controls.Add(Me.cmdSave)
        Me.XtraTabPageReportBranding.Controls.Add(Me.cmdColor3)
        Me.XtraTabPageReportBranding.Controls.Add(Me.lblColor5)
        Me.XtraTabPageReportBranding.Controls.Add(Me.txtColor3)
        Me.XtraTabPageReportBranding.Controls.Add(Me.lblColor4)
        Me.XtraTabPageReportBranding.Controls.Add(Me.cmdColor4)
        Me.XtraTabPageReportBranding.Controls.Add(Me.lblColor3)
        Me.XtraTabPageReportBranding.Controls.Add(Me.txtColor4)
        Me.XtraTabPageReportBranding.Controls.Add(Me.lblColor1)
        Me.XtraTabPageReportBranding.Controls.Add(Me.cmdColor5)
        Me.XtraTabPageReportBranding.Controls.Add(Me.lblColor2)
        Me.XtraTabPageReportBranding.Controls.Add(Me.txtColor5)
        Me.XtraTabPageReportBranding.Name = "XtraTabPageReportBranding"
        Me.XtraTabPageReportBranding.Size = New System.Drawing.Size(549, 379)
        Me.XtraTabPageReportBranding.Text = "XtraTabPageReportBranding"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(118, 3)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(206, 38)
        Me.Label32.TabIndex = 49
        Me.Label32.Text = "*If you can't see the logo, this means you don't have access to %elnolin%\Reports\" & _
    ""
        '
        'pbLogo
        '
        Me.pbLogo.Location = New System.Drawing.Point(43, 3)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(69, 64)
        Me.pbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbLogo.TabIndex = 22
        Me.pbLogo.TabStop = False
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(23, 294)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(220, 41)
        Me.Label31.TabIndex = 48
        Me.Label31.Text = "*These are global settings for all reports that have Branding capabilities. Not a" & _
    "ll settings are used in all reports."
        '
        'pbReportPic
        '
        Me.pbReportPic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pbReportPic.Image = CType(resources.GetObject("pbReportPic.Image"), System.Drawing.Image)
        Me.pbReportPic.InitialImage = CType(resources.GetObject("pbReportPic.InitialImage"), System.Drawing.Image)
        Me.pbReportPic.Location = New System.Drawing.Point(330, -9)
        Me.pbReportPic.MaximumSize = New System.Drawing.Size(400, 600)
        Me.pbReportPic.Name = "pbReportPic"
        Me.pbReportPic.Size = New System.Drawing.Size(102, 297)
        Me.pbReportPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbReportPic.TabIndex = 23
        Me.pbReportPic.TabStop = False
        '
        'txtReportTitle
        '
        Me.txtReportTitle.Location = New System.Drawing.Point(87, 211)
        Me.txtReportTitle.Name = "txtReportTitle"
        Me.txtReportTitle.Size = New System.Drawing.Size(237, 20)
        Me.txtReportTitle.TabIndex = 47
        Me.txtReportTitle.Text = "Management Report"
        '
        'cmdColor1
        '
        Me.cmdColor1.Location = New System.Drawing.Point(249, 78)
        Me.cmdColor1.Name = "cmdColor1"
        Me.cmdColor1.Size = New System.Drawing.Size(75, 23)
        Me.cmdColor1.TabIndex = 24
        Me.cmdColor1.Text = "Color1"
        Me.cmdColor1.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(20, 240)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(54, 13)
        Me.Label30.TabIndex = 46
        Me.Label30.Text = "Main Text"
        '
        'txtColor1
        '
        Me.txtColor1.Location = New System.Drawing.Point(118, 80)
        Me.txtColor1.Name = "txtColor1"
        Me.txtColor1.Size = New System.Drawing.Size(125, 20)
        Me.txtColor1.TabIndex = 25
        Me.txtColor1.Text = "51 70 179"
        '
        'txtMainText
        '
        Me.txtMainText.Location = New System.Drawing.Point(87, 237)
        Me.txtMainText.Name = "txtMainText"
        Me.txtMainText.Size = New System.Drawing.Size(237, 20)
        Me.txtMainText.TabIndex = 45
        Me.txtMainText.Text = "The Systems Management Report\r\n\r\n3346b3"
        '
        'cmdLogo
        '
        Me.cmdLogo.Location = New System.Drawing.Point(249, 47)
        Me.cmdLogo.Name = "cmdLogo"
        Me.cmdLogo.Size = New System.Drawing.Size(75, 23)
        Me.cmdLogo.TabIndex = 26
        Me.cmdLogo.Text = "Logo"
        Me.cmdLogo.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(20, 214)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(27, 13)
        Me.Label29.TabIndex = 44
        Me.Label29.Text = "Title"
        '
        'txtLogo
        '
        Me.txtLogo.Location = New System.Drawing.Point(118, 47)
        Me.txtLogo.Name = "txtLogo"
        Me.txtLogo.Size = New System.Drawing.Size(125, 20)
        Me.txtLogo.TabIndex = 27
        Me.txtLogo.Text = "L:\Reports\LOGO.png"
        '
        'txtFooter
        '
        Me.txtFooter.Location = New System.Drawing.Point(87, 263)
        Me.txtFooter.Name = "txtFooter"
        Me.txtFooter.Size = New System.Drawing.Size(237, 20)
        Me.txtFooter.TabIndex = 43
        Me.txtFooter.Text = "Evvalin Software"
        '
        'cmdColor2
        '
        Me.cmdColor2.Location = New System.Drawing.Point(249, 104)
        Me.cmdColor2.Name = "cmdColor2"
        Me.cmdColor2.Size = New System.Drawing.Size(75, 23)
        Me.cmdColor2.TabIndex = 28
        Me.cmdColor2.Text = "Color2"
        Me.cmdColor2.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(20, 266)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(61, 13)
        Me.Label28.TabIndex = 42
        Me.Label28.Text = "Footer Text"
        '
        'txtColor2
        '
        Me.txtColor2.Location = New System.Drawing.Point(118, 106)
        Me.txtColor2.Name = "txtColor2"
        Me.txtColor2.Size = New System.Drawing.Size(125, 20)
        Me.txtColor2.TabIndex = 29
        Me.txtColor2.Text = "36 117 39"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(249, 289)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 41
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdColor3
        '
        Me.cmdColor3.Location = New System.Drawing.Point(249, 130)
        Me.cmdColor3.Name = "cmdColor3"
        Me.cmdColor3.Size = New System.Drawing.Size(75, 23)
        Me.cmdColor3.TabIndex = 30
        Me.cmdColor3.Text = "Color3"
        Me.cmdColor3.UseVisualStyleBackColor = True
        '
        'lblColor5
        '
        Me.lblColor5.BackColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.lblColor5.Location = New System.Drawing.Point(89, 184)
        Me.lblColor5.Name = "lblColor5"
        Me.lblColor5.Size = New System.Drawing.Size(23, 21)
        Me.lblColor5.TabIndex = 40
        '
        'txtColor3
        '
        Me.txtColor3.Location = New System.Drawing.Point(118, 132)
        Me.txtColor3.Name = "txtColor3"
        Me.txtColor3.Size = New System.Drawing.Size(125, 20)
        Me.txtColor3.TabIndex = 31
        Me.txtColor3.Text = "36 114 117"
        '
        'lblColor4
        '
        Me.lblColor4.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblColor4.Location = New System.Drawing.Point(89, 158)
        Me.lblColor4.Name = "lblColor4"
        Me.lblColor4.Size = New System.Drawing.Size(23, 21)
        Me.lblColor4.TabIndex = 39
        '
        'cmdColor4
        '
        Me.cmdColor4.Location = New System.Drawing.Point(249, 156)
        Me.cmdColor4.Name = "cmdColor4"
        Me.cmdColor4.Size = New System.Drawing.Size(75, 23)
        Me.cmdColor4.TabIndex = 32
        Me.cmdColor4.Text = "Color4"
        Me.cmdColor4.UseVisualStyleBackColor = True
        '
        'lblColor3
        '
        Me.lblColor3.BackColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.lblColor3.Location = New System.Drawing.Point(89, 132)
        Me.lblColor3.Name = "lblColor3"
        Me.lblColor3.Size = New System.Drawing.Size(23, 21)
        Me.lblColor3.TabIndex = 38
        '
        'txtColor4
        '
        Me.txtColor4.Location = New System.Drawing.Point(118, 158)
        Me.txtColor4.Name = "txtColor4"
        Me.txtColor4.Size = New System.Drawing.Size(125, 20)
        Me.txtColor4.TabIndex = 33
        Me.txtColor4.Text = "48 165 171"
        '
        'lblColor1
        '
        Me.lblColor1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.lblColor1.Location = New System.Drawing.Point(89, 80)
        Me.lblColor1.Name = "lblColor1"
        Me.lblColor1.Size = New System.Drawing.Size(23, 21)
        Me.lblColor1.TabIndex = 37
        '
        'cmdColor5
        '
        Me.cmdColor5.Location = New System.Drawing.Point(249, 182)
        Me.cmdColor5.Name = "cmdColor5"
        Me.cmdColor5.Size = New System.Drawing.Size(75, 23)
        Me.cmdColor5.TabIndex = 34
        Me.cmdColor5.Text = "Color5"
        Me.cmdColor5.UseVisualStyleBackColor = True
        '
        'lblColor2
        '
        Me.lblColor2.BackColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.lblColor2.Location = New System.Drawing.Point(89, 106)
        Me.lblColor2.Name = "lblColor2"
        Me.lblColor2.Size = New System.Drawing.Size(23, 21)
        Me.lblColor2.TabIndex = 36
        '
        'txtColor5
        '
        Me.txtColor5.Location = New System.Drawing.Point(118, 184)
        Me.txtColor5.Name = "txtColor5"
        Me.txtColor5.Size = New System.Drawing.Size(125, 20)
        Me.txtColor5.TabIndex = 35
        Me.txtColor5.Text = "104 171 48"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Panel11)
        Me.Panel7.Controls.Add(Me.Panel10)
        Me.Panel7.Controls.Add(Me.Panel9)
        Me.Panel7.Controls.Add(Me.rbDefaultSort)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(3, 16)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Panel7.Size = New System.Drawing.Size(324, 97)
        Me.Panel7.TabIndex = 0
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.btnSortDir3)
        Me.Panel11.Controls.Add(Me.cbxSort3)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 71)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Padding = New System.Windows.Forms.Padding(105, 0, 0, 0)
        Me.Panel11.Size = New System.Drawing.Size(324, 21)
        Me.Panel11.TabIndex = 2
        '
        'btnSortDir3
        '
        Me.btnSortDir3.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnSortDir3.Location = New System.Drawing.Point(270, 0)
        Me.btnSortDir3.Name = "btnSortDir3"
        Me.btnSortDir3.Padding = New System.Windows.Forms.Padding(0, 0, 3, 2)
        Me.btnSortDir3.Size = New System.Drawing.Size(21, 21)
        Me.btnSortDir3.TabIndex = 4
        Me.btnSortDir3.Tag = "1"
        Me.btnSortDir3.UseVisualStyleBackColor = True
        '
        'cbxSort3
        '
        Me.cbxSort3.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxSort3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSort3.Enabled = False
        Me.cbxSort3.FormattingEnabled = True
        Me.cbxSort3.Location = New System.Drawing.Point(105, 0)
        Me.cbxSort3.Name = "cbxSort3"
        Me.cbxSort3.Size = New System.Drawing.Size(165, 21)
        Me.cbxSort3.TabIndex = 2
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.btnSortDir2)
        Me.Panel10.Controls.Add(Me.cbxSort2)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 50)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Padding = New System.Windows.Forms.Padding(85, 0, 0, 0)
        Me.Panel10.Size = New System.Drawing.Size(324, 21)
        Me.Panel10.TabIndex = 1
        '
        'btnSortDir2
        '
        Me.btnSortDir2.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnSortDir2.Location = New System.Drawing.Point(250, 0)
        Me.btnSortDir2.Name = "btnSortDir2"
        Me.btnSortDir2.Padding = New System.Windows.Forms.Padding(0, 0, 3, 2)
        Me.btnSortDir2.Size = New System.Drawing.Size(21, 21)
        Me.btnSortDir2.TabIndex = 4
        Me.btnSortDir2.Tag = "1"
        Me.btnSortDir2.UseVisualStyleBackColor = True
        '
        'cbxSort2
        '
        Me.cbxSort2.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxSort2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSort2.Enabled = False
        Me.cbxSort2.FormattingEnabled = True
        Me.cbxSort2.Location = New System.Drawing.Point(85, 0)
        Me.cbxSort2.Name = "cbxSort2"
        Me.cbxSort2.Size = New System.Drawing.Size(165, 21)
        Me.cbxSort2.TabIndex = 2
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.btnSortDir1)
        Me.Panel9.Controls.Add(Me.cbxSort1)
        Me.Panel9.Controls.Add(Me.rbCustomSort)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 29)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(324, 21)
        Me.Panel9.TabIndex = 0
        '
        'btnSortDir1
        '
        Me.btnSortDir1.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnSortDir1.Location = New System.Drawing.Point(231, 0)
        Me.btnSortDir1.Name = "btnSortDir1"
        Me.btnSortDir1.Padding = New System.Windows.Forms.Padding(0, 0, 3, 2)
        Me.btnSortDir1.Size = New System.Drawing.Size(21, 21)
        Me.btnSortDir1.TabIndex = 3
        Me.btnSortDir1.Tag = "1"
        Me.btnSortDir1.UseVisualStyleBackColor = True
        '
        'cbxSort1
        '
        Me.cbxSort1.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxSort1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSort1.Enabled = False
        Me.cbxSort1.FormattingEnabled = True
        Me.cbxSort1.Location = New System.Drawing.Point(66, 0)
        Me.cbxSort1.Name = "cbxSort1"
        Me.cbxSort1.Size = New System.Drawing.Size(165, 21)
        Me.cbxSort1.TabIndex = 2
        '
        'rbCustomSort
        '
        Me.rbCustomSort.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbCustomSort.Location = New System.Drawing.Point(0, 0)
        Me.rbCustomSort.Name = "rbCustomSort"
        Me.rbCustomSort.Size = New System.Drawing.Size(66, 21)
        Me.rbCustomSort.TabIndex = 1
        Me.rbCustomSort.TabStop = True
        Me.rbCustomSort.Text = "Custom"
        Me.rbCustomSort.UseVisualStyleBackColor = True
        '
        'rbDefaultSort
        '
        Me.rbDefaultSort.Checked = True
        Me.rbDefaultSort.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbDefaultSort.Location = New System.Drawing.Point(0, 5)
        Me.rbDefaultSort.Name = "rbDefaultSort"
        Me.rbDefaultSort.Size = New System.Drawing.Size(324, 24)
        Me.rbDefaultSort.TabIndex = 0
        Me.rbDefaultSort.TabStop = True
        Me.rbDefaultSort.Text = "Default Sorting"
        Me.rbDefaultSort.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnEmailReport)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.btnScheduleReport)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.btnPrintReport)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.btnPrintPreview)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Location = New System.Drawing.Point(221, 442)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel2.Size = New System.Drawing.Size(564, 27)
        Me.Panel2.TabIndex = 2
        '
        'btnEmailReport
        '
        Me.btnEmailReport.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEmailReport.Location = New System.Drawing.Point(110, 2)
        Me.btnEmailReport.Name = "btnEmailReport"
        Me.btnEmailReport.Size = New System.Drawing.Size(84, 23)
        Me.btnEmailReport.TabIndex = 5
        Me.btnEmailReport.Text = "Email Report"
        Me.btnEmailReport.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label3.Location = New System.Drawing.Point(194, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(8, 23)
        Me.Label3.TabIndex = 6
        '
        'btnScheduleReport
        '
        Me.btnScheduleReport.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnScheduleReport.Location = New System.Drawing.Point(202, 2)
        Me.btnScheduleReport.Name = "btnScheduleReport"
        Me.btnScheduleReport.Size = New System.Drawing.Size(84, 23)
        Me.btnScheduleReport.TabIndex = 3
        Me.btnScheduleReport.Text = "Schedule"
        Me.btnScheduleReport.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label2.Location = New System.Drawing.Point(286, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(8, 23)
        Me.Label2.TabIndex = 4
        Me.Label2.Visible = False
        '
        'btnPrintReport
        '
        Me.btnPrintReport.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPrintReport.Location = New System.Drawing.Point(294, 2)
        Me.btnPrintReport.Name = "btnPrintReport"
        Me.btnPrintReport.Size = New System.Drawing.Size(84, 23)
        Me.btnPrintReport.TabIndex = 1
        Me.btnPrintReport.Text = "Print"
        Me.btnPrintReport.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label1.Location = New System.Drawing.Point(378, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(8, 23)
        Me.Label1.TabIndex = 2
        '
        'btnPrintPreview
        '
        Me.btnPrintPreview.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPrintPreview.Location = New System.Drawing.Point(386, 2)
        Me.btnPrintPreview.Name = "btnPrintPreview"
        Me.btnPrintPreview.Size = New System.Drawing.Size(84, 23)
        Me.btnPrintPreview.TabIndex = 0
        Me.btnPrintPreview.Text = "Print Preview"
        Me.btnPrintPreview.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label4.Location = New System.Drawing.Point(470, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(8, 23)
        Me.Label4.TabIndex = 8
        '
        'btnClose
        '
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.Location = New System.Drawing.Point(478, 2)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "Logo.png"
        '
        'xtraTabReportManager
        '
        Me.xtraTabReportManager.Appearance.BackColor = System.Drawing.SystemColors.Menu
        Me.xtraTabReportManager.Appearance.ForeColor = System.Drawing.SystemColors.Control
        Me.xtraTabReportManager.Appearance.Options.UseBackColor = True
        Me.xtraTabReportManager.Appearance.Options.UseForeColor = True
        Me.xtraTabReportManager.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xtraTabReportManager.Location = New System.Drawing.Point(5, 5)
        Me.xtraTabReportManager.LookAndFeel.SkinName = "Office 2007 Blue"
        Me.xtraTabReportManager.LookAndFeel.UseDefaultLookAndFeel = False
        Me.xtraTabReportManager.Name = "xtraTabReportManager"
        Me.xtraTabReportManager.SelectedTabPage = Me.xtraTabPage_Reports
        Me.xtraTabReportManager.Size = New System.Drawing.Size(802, 506)
        Me.xtraTabReportManager.TabIndex = 2
        Me.xtraTabReportManager.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.xtraTabPage_Reports, Me.xtraTabPage_ReportSchedule, Me.xtraTabPage_ReportBranding})
        '
        'xtraTabPage_Reports
        '
        Me.xtraTabPage_Reports.Controls.Add(Me.LayoutReportList)
        Me.xtraTabPage_Reports.Name = "xtraTabPage_Reports"
        Me.xtraTabPage_Reports.Size = New System.Drawing.Size(797, 481)
        Me.xtraTabPage_Reports.Text = "Reports"
        '
        'LayoutReportList
        '
        Me.LayoutReportList.Controls.Add(Me.tvReports)
        Me.LayoutReportList.Controls.Add(Me.Panel1)
        Me.LayoutReportList.Controls.Add(Me.Panel2)
        Me.LayoutReportList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutReportList.Location = New System.Drawing.Point(0, 0)
        Me.LayoutReportList.Name = "LayoutReportList"
        Me.LayoutReportList.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(1163, 212, 250, 350)
        Me.LayoutReportList.Root = Me.LayoutControlGroup3
        Me.LayoutReportList.Size = New System.Drawing.Size(797, 481)
        Me.LayoutReportList.TabIndex = 2
        Me.LayoutReportList.Text = "LayoutControl2"
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "Root"
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.SplitterItem1})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup3.Name = "Root"
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(797, 481)
        Me.LayoutControlGroup3.Text = "Root"
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.tvReports
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(204, 461)
        Me.LayoutControlItem6.Text = "LayoutControlItem6"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextToControlDistance = 0
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.Panel1
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(209, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(568, 430)
        Me.LayoutControlItem7.Text = "LayoutControlItem7"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextToControlDistance = 0
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.Panel2
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(209, 430)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(500, 31)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(568, 31)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.Text = "LayoutControlItem8"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextToControlDistance = 0
        Me.LayoutControlItem8.TextVisible = False
        '
        'SplitterItem1
        '
        Me.SplitterItem1.AllowHotTrack = True
        Me.SplitterItem1.CustomizationFormText = "SplitterItem1"
        Me.SplitterItem1.Location = New System.Drawing.Point(204, 0)
        Me.SplitterItem1.Name = "SplitterItem1"
        Me.SplitterItem1.Size = New System.Drawing.Size(5, 461)
        '
        'xtraTabPage_ReportSchedule
        '
        Me.xtraTabPage_ReportSchedule.Controls.Add(Me.lablistviewReportSchedule)
        Me.xtraTabPage_ReportSchedule.Name = "xtraTabPage_ReportSchedule"
        Me.xtraTabPage_ReportSchedule.Size = New System.Drawing.Size(797, 481)
        Me.xtraTabPage_ReportSchedule.Text = "Scheduled Reports"
        '
        'lablistviewReportSchedule
        '
        Me.lablistviewReportSchedule.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lablistviewReportSchedule.AutoRefresh = False
        Me.lablistviewReportSchedule.AutoRefreshTime = -1
        Me.lablistviewReportSchedule.ClientList = Nothing
        Me.lablistviewReportSchedule.ColumnList = Nothing
        Me.lablistviewReportSchedule.ComputersList = Nothing
        Me.lablistviewReportSchedule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lablistviewReportSchedule.FieldList = Nothing
        Me.lablistviewReportSchedule.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lablistviewReportSchedule.GroupField = ""
        Me.lablistviewReportSchedule.HiddenList = Nothing
        Me.lablistviewReportSchedule.IDColumn = ""
        Me.lablistviewReportSchedule.ImageList = Nothing
        Me.lablistviewReportSchedule.LabListName = "LabListView"
        Me.lablistviewReportSchedule.ListTag = Nothing
        Me.lablistviewReportSchedule.Location = New System.Drawing.Point(0, 0)
        Me.lablistviewReportSchedule.LocationsList = Nothing
        Me.lablistviewReportSchedule.Name = "lablistviewReportSchedule"
        Me.lablistviewReportSchedule.objDB = Nothing
        Me.lablistviewReportSchedule.PageNumber = 1
        Me.lablistviewReportSchedule.PageSize = 30
        Me.lablistviewReportSchedule.SettingsName = "Generic"
        Me.lablistviewReportSchedule.ShowFilterMenu = True
        Me.lablistviewReportSchedule.ShowOptionsMenu = True
        Me.lablistviewReportSchedule.Size = New System.Drawing.Size(797, 481)
        Me.lablistviewReportSchedule.SortField = ""
        Me.lablistviewReportSchedule.SortOrder = 1
        Me.lablistviewReportSchedule.SQLBody = ""
        Me.lablistviewReportSchedule.SQLWhere = ""
        Me.lablistviewReportSchedule.TabIndex = 0
        Me.lablistviewReportSchedule.UsersList = Nothing
        '
        'xtraTabPage_ReportBranding
        '
        Me.xtraTabPage_ReportBranding.Controls.Add(Me.LayoutControl1)
        Me.xtraTabPage_ReportBranding.Name = "xtraTabPage_ReportBranding"
        Me.xtraTabPage_ReportBranding.Size = New System.Drawing.Size(797, 481)
        Me.xtraTabPage_ReportBranding.Text = "Report Branding"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.pictureReportLogo)
        Me.LayoutControl1.Controls.Add(Me.pictureDefaultLogo)
        Me.LayoutControl1.Controls.Add(Me.txtPropertiesReportLogoPath)
        Me.LayoutControl1.Controls.Add(Me.buttonEditLogoPath)
        Me.LayoutControl1.Controls.Add(Me.checkUseResizeImage)
        Me.LayoutControl1.Controls.Add(Me.checkEnableSSL)
        Me.LayoutControl1.Controls.Add(Me.labelReportBrandingDescription)
        Me.LayoutControl1.Controls.Add(Me.txtLogoFileLocation)
        Me.LayoutControl1.Controls.Add(Me.ButtonFileSelect)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(2031, 216, 250, 350)
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(797, 481)
        Me.LayoutControl1.TabIndex = 3
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'pictureReportLogo
        '
        Me.pictureReportLogo.ErrorImage = CType(resources.GetObject("pictureReportLogo.ErrorImage"), System.Drawing.Image)
        Me.pictureReportLogo.Location = New System.Drawing.Point(588, 28)
        Me.pictureReportLogo.Name = "pictureReportLogo"
        Me.pictureReportLogo.Size = New System.Drawing.Size(197, 211)
        Me.pictureReportLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pictureReportLogo.TabIndex = 11
        Me.pictureReportLogo.TabStop = False
        '
        'pictureDefaultLogo
        '
        Me.pictureDefaultLogo.ErrorImage = CType(resources.GetObject("pictureDefaultLogo.ErrorImage"), System.Drawing.Image)
        Me.pictureDefaultLogo.Location = New System.Drawing.Point(588, 259)
        Me.pictureDefaultLogo.Name = "pictureDefaultLogo"
        Me.pictureDefaultLogo.Size = New System.Drawing.Size(197, 210)
        Me.pictureDefaultLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pictureDefaultLogo.TabIndex = 12
        Me.pictureDefaultLogo.TabStop = False
        '
        'txtPropertiesReportLogoPath
        '
        Me.txtPropertiesReportLogoPath.Location = New System.Drawing.Point(12, 274)
        Me.txtPropertiesReportLogoPath.Name = "txtPropertiesReportLogoPath"
        Me.txtPropertiesReportLogoPath.Properties.ReadOnly = True
        Me.txtPropertiesReportLogoPath.Size = New System.Drawing.Size(572, 20)
        Me.txtPropertiesReportLogoPath.StyleController = Me.LayoutControl1
        Me.txtPropertiesReportLogoPath.TabIndex = 10
        '
        'buttonEditLogoPath
        '
        Me.buttonEditLogoPath.Location = New System.Drawing.Point(463, 212)
        Me.buttonEditLogoPath.Name = "buttonEditLogoPath"
        Me.buttonEditLogoPath.Size = New System.Drawing.Size(121, 42)
        Me.buttonEditLogoPath.StyleController = Me.LayoutControl1
        Me.buttonEditLogoPath.TabIndex = 7
        Me.buttonEditLogoPath.Text = "Undecided"
        '
        'checkUseResizeImage
        '
        Me.checkUseResizeImage.Location = New System.Drawing.Point(12, 212)
        Me.checkUseResizeImage.Name = "checkUseResizeImage"
        Me.checkUseResizeImage.Properties.Caption = "Use Resize Image"
        Me.checkUseResizeImage.Size = New System.Drawing.Size(108, 19)
        Me.checkUseResizeImage.StyleController = Me.LayoutControl1
        Me.checkUseResizeImage.TabIndex = 6
        '
        'checkEnableSSL
        '
        Me.checkEnableSSL.Location = New System.Drawing.Point(12, 235)
        Me.checkEnableSSL.Name = "checkEnableSSL"
        Me.checkEnableSSL.Properties.Caption = "Enable SSL"
        Me.checkEnableSSL.Size = New System.Drawing.Size(108, 19)
        Me.checkEnableSSL.StyleController = Me.LayoutControl1
        Me.checkEnableSSL.TabIndex = 5
        '
        'labelReportBrandingDescription
        '
        Me.labelReportBrandingDescription.Appearance.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelReportBrandingDescription.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.labelReportBrandingDescription.Location = New System.Drawing.Point(12, 12)
        Me.labelReportBrandingDescription.Name = "labelReportBrandingDescription"
        Me.labelReportBrandingDescription.Size = New System.Drawing.Size(572, 160)
        Me.labelReportBrandingDescription.StyleController = Me.LayoutControl1
        Me.labelReportBrandingDescription.TabIndex = 0
        Me.labelReportBrandingDescription.Text = resources.GetString("labelReportBrandingDescription.Text")
        '
        'txtLogoFileLocation
        '
        Me.txtLogoFileLocation.Location = New System.Drawing.Point(213, 186)
        Me.txtLogoFileLocation.Name = "txtLogoFileLocation"
        Me.txtLogoFileLocation.Size = New System.Drawing.Size(246, 20)
        Me.txtLogoFileLocation.StyleController = Me.LayoutControl1
        Me.txtLogoFileLocation.TabIndex = 1
        '
        'ButtonFileSelect
        '
        Me.ButtonFileSelect.Image = My.Resources.Resources.folder_16
        Me.ButtonFileSelect.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.ButtonFileSelect.Location = New System.Drawing.Point(463, 186)
        Me.ButtonFileSelect.Name = "ButtonFileSelect"
        Me.ButtonFileSelect.Size = New System.Drawing.Size(121, 22)
        Me.ButtonFileSelect.StyleController = Me.LayoutControl1
        Me.ButtonFileSelect.TabIndex = 2
        Me.ButtonFileSelect.Text = "Select..."
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.EmptySpaceItem1, Me.EmptySpaceItem3, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem10, Me.LayoutControlItem9, Me.LayoutControlItem11, Me.EmptySpaceItem2, Me.LayoutControlItem14, Me.LayoutControlItem5, Me.LayoutControlItem12})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(797, 481)
        Me.LayoutControlGroup1.Text = "LayoutControlGroup1"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.labelReportBrandingDescription
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(576, 164)
        Me.LayoutControlItem1.Text = "LayoutControlItem1"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextToControlDistance = 0
        Me.LayoutControlItem1.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 164)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(576, 10)
        Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.CustomizationFormText = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 286)
        Me.EmptySpaceItem3.MinSize = New System.Drawing.Size(104, 24)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(576, 175)
        Me.EmptySpaceItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem3.Text = "EmptySpaceItem3"
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.txtLogoFileLocation
        Me.LayoutControlItem2.CustomizationFormText = "Current Logo Location"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 174)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(451, 26)
        Me.LayoutControlItem2.Text = "Report Logo Selection"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(197, 13)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.ButtonFileSelect
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(451, 174)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(75, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(125, 26)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.Text = "LayoutControlItem3"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextToControlDistance = 0
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.checkUseResizeImage
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 200)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(112, 23)
        Me.LayoutControlItem10.Text = "LayoutControlItem10"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextToControlDistance = 0
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.checkEnableSSL
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 223)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(112, 23)
        Me.LayoutControlItem9.Text = "LayoutControlItem9"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextToControlDistance = 0
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.buttonEditLogoPath
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(451, 200)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(65, 26)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(125, 46)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.Text = "LayoutControlItem11"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextToControlDistance = 0
        Me.LayoutControlItem11.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(112, 200)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(339, 46)
        Me.EmptySpaceItem2.Text = "EmptySpaceItem2"
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.txtPropertiesReportLogoPath
        Me.LayoutControlItem14.CustomizationFormText = "Properties.ReportLogo Path:"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 246)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(576, 40)
        Me.LayoutControlItem14.Text = "Properties.ReportLogo Path:"
        Me.LayoutControlItem14.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(197, 13)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.pictureReportLogo
        Me.LayoutControlItem5.CustomizationFormText = "Current Logo Path (~~)"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(576, 0)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(201, 40)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(201, 231)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.Text = "Current Logo Path (~~)"
        Me.LayoutControlItem5.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(197, 13)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.pictureDefaultLogo
        Me.LayoutControlItem12.CustomizationFormText = "Default Logo Path (L:\Reports\Logo.png)"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(576, 231)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(201, 40)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(201, 230)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.Text = "Default Logo Path (L:\Reports\Logo.png)"
        Me.LayoutControlItem12.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(197, 13)
        '
        'DocumentManager1
        '
        Me.DocumentManager1.MdiParent = Me
        Me.DocumentManager1.View = Me.TabbedView1
        Me.DocumentManager1.ViewCollection.AddRange(New DevExpress.XtraBars.Docking2010.Views.BaseView() {Me.TabbedView1})
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.txtLogoFileLocation
        Me.LayoutControlItem4.CustomizationFormText = "Current Logo Location"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 69)
        Me.LayoutControlItem4.Name = "LayoutControlItem2"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(462, 26)
        Me.LayoutControlItem4.Text = "Current Logo Location"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(106, 13)
        Me.LayoutControlItem4.TextToControlDistance = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel7)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 260)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(330, 116)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sorting"
        Me.GroupBox1.Visible = False
        '
        'frmReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(812, 516)
        Me.Controls.Add(Me.xtraTabReportManager)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "frmReport"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Text = "Report Manager"
        Me.Panel1.ResumeLayout(False)
        CType(Me.XtraTabControlRecordSelections, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControlRecordSelections.ResumeLayout(False)
        Me.XtraTabPageRecordSelection.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlTicketRequestor.ResumeLayout(False)
        Me.pnlTicketPriority.ResumeLayout(False)
        Me.pnlTicketStatus.ResumeLayout(False)
        Me.pnlTicketID.ResumeLayout(False)
        Me.pnlTicketID.PerformLayout()
        Me.pnlMobile.ResumeLayout(False)
        Me.pnlGroup.ResumeLayout(False)
        Me.pnlComputer.ResumeLayout(False)
        Me.pnlComputerType.ResumeLayout(False)
        Me.pnlLocation.ResumeLayout(False)
        Me.pnlClient.ResumeLayout(False)
        Me.XtraTabPageAdvanced.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.pnlAdv6.ResumeLayout(False)
        Me.pnlAdv6.PerformLayout()
        Me.pnlAdv5.ResumeLayout(False)
        Me.pnlAdv5.PerformLayout()
        Me.pnlAdv4.ResumeLayout(False)
        Me.pnlAdv4.PerformLayout()
        Me.pnlAdv3.ResumeLayout(False)
        Me.pnlAdv3.PerformLayout()
        Me.pnlAdv2.ResumeLayout(False)
        Me.pnlAdv2.PerformLayout()
        Me.pnlAdv1.ResumeLayout(False)
        Me.pnlAdv1.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.XtraTabPageReportBranding.ResumeLayout(False)
        Me.XtraTabPageReportBranding.PerformLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbReportPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.xtraTabReportManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xtraTabReportManager.ResumeLayout(False)
        Me.xtraTabPage_Reports.ResumeLayout(False)
        CType(Me.LayoutReportList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutReportList.ResumeLayout(False)
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xtraTabPage_ReportSchedule.ResumeLayout(False)
        Me.xtraTabPage_ReportBranding.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.pictureReportLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureDefaultLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPropertiesReportLogoPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkUseResizeImage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkEnableSSL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLogoFileLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
