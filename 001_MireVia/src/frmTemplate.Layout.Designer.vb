Partial Class frmTemplate
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmUserGroups = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.barStatus = New System.Windows.Forms.StatusBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkFrequency = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbxFreq = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkDebug = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtSvrAddress = New System.Windows.Forms.TextBox()
        Me.chkSvrAddress = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.cbxSDay = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbxSTime = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbxSWindow = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkS = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.cbxBDay = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbxBTime = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbxBWindow = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkB = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.cbxPDay = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cbxPTime = New System.Windows.Forms.DateTimePicker()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbxPWindow = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkP = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.cbxUDay = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cbxUTime = New System.Windows.Forms.DateTimePicker()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cbxUWindow = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.chkU = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.txtCacheDir = New System.Windows.Forms.TextBox()
        Me.chkCacheDir = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.txtTempDir = New System.Windows.Forms.TextBox()
        Me.chkTempDir = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.chkCUpdate = New System.Windows.Forms.CheckBox()
        Me.chkCApps = New System.Windows.Forms.CheckBox()
        Me.chkCPatch = New System.Windows.Forms.CheckBox()
        Me.chkAllowVNC = New System.Windows.Forms.CheckBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.cbxVNCMode = New System.Windows.Forms.ComboBox()
        Me.chkVNCMode = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.cbxReboot = New System.Windows.Forms.ComboBox()
        Me.chkReboot = New System.Windows.Forms.CheckBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.cbxSchedule = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.btnNewSched = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.btnEditSched = New System.Windows.Forms.Button()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me.chkHelp = New System.Windows.Forms.CheckBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.chkShowHelp = New System.Windows.Forms.CheckBox()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.txtSupport = New System.Windows.Forms.TextBox()
        Me.chkSupport = New System.Windows.Forms.CheckBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.chkShowSupport = New System.Windows.Forms.CheckBox()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.txtCustom = New System.Windows.Forms.TextBox()
        Me.chkCustom = New System.Windows.Forms.CheckBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtCustomMenu = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.chkShowCustom = New System.Windows.Forms.CheckBox()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.txtTrayText = New System.Windows.Forms.TextBox()
        Me.chkTrayText = New System.Windows.Forms.CheckBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.pbxTray = New System.Windows.Forms.PictureBox()
        Me.chkShowTray = New System.Windows.Forms.CheckBox()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.txtAddRem = New System.Windows.Forms.TextBox()
        Me.chkAddRem = New System.Windows.Forms.CheckBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.txtNASDrive = New System.Windows.Forms.TextBox()
        Me.chkNASDrive = New System.Windows.Forms.CheckBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.txtBackupPass = New System.Windows.Forms.TextBox()
        Me.chkBackupPass = New System.Windows.Forms.CheckBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.txtBackupUser = New System.Windows.Forms.TextBox()
        Me.chkBackupUser = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.txtBackupSvr = New System.Windows.Forms.TextBox()
        Me.chkBackupSvr = New System.Windows.Forms.CheckBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel72 = New System.Windows.Forms.Panel()
        Me.HeartbeatIntervalTextBox = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.HeartbeatTurnOnCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.HeartbeatSettingsCheckBox = New System.Windows.Forms.CheckBox()
        Me.Panel71 = New System.Windows.Forms.Panel()
        Me.DefaultEvvaLinLanguagePackCombo = New System.Windows.Forms.ComboBox()
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox = New System.Windows.Forms.CheckBox()
        Me.DefaultEvvaLinLanguagePackLabel = New System.Windows.Forms.Label()
        Me.Panel63 = New System.Windows.Forms.Panel()
        Me.ChkSSL16All = New System.Windows.Forms.CheckBox()
        Me.ChkSSL4Revoke = New System.Windows.Forms.CheckBox()
        Me.ChkSSL3Name = New System.Windows.Forms.CheckBox()
        Me.ChkSSL2CA = New System.Windows.Forms.CheckBox()
        Me.ChkSSL1Expired = New System.Windows.Forms.CheckBox()
        Me.chkSSLPolicy = New System.Windows.Forms.CheckBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Panel49 = New System.Windows.Forms.Panel()
        Me.cbxWindowsUpdateMode = New System.Windows.Forms.ComboBox()
        Me.chkWindowsUpdateMode = New System.Windows.Forms.CheckBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Panel50 = New System.Windows.Forms.Panel()
        Me.cbxEventLogMode = New System.Windows.Forms.ComboBox()
        Me.chkEventLogMode = New System.Windows.Forms.CheckBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.Panel69 = New System.Windows.Forms.Panel()
        Me.chkPatchReboot = New System.Windows.Forms.CheckBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel54 = New System.Windows.Forms.Panel()
        Me.Panel56 = New System.Windows.Forms.Panel()
        Me.Panel55 = New System.Windows.Forms.Panel()
        Me.Panel65 = New System.Windows.Forms.Panel()
        Me.txtCachePassword = New System.Windows.Forms.TextBox()
        Me.chkCachePassword = New System.Windows.Forms.CheckBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Panel64 = New System.Windows.Forms.Panel()
        Me.txtCacheUsername = New System.Windows.Forms.TextBox()
        Me.chkCacheUsername = New System.Windows.Forms.CheckBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.Panel61 = New System.Windows.Forms.Panel()
        Me.Panel62 = New System.Windows.Forms.Panel()
        Me.btnLoadIcon = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.chkTrayIcon = New System.Windows.Forms.CheckBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Panel57 = New System.Windows.Forms.Panel()
        Me.Panel59 = New System.Windows.Forms.Panel()
        Me.chkDisablePoweredBy = New System.Windows.Forms.CheckBox()
        Me.Panel58 = New System.Windows.Forms.Panel()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Panel60 = New System.Windows.Forms.Panel()
        Me.chkNoExit = New System.Windows.Forms.CheckBox()
        Me.Panel48 = New System.Windows.Forms.Panel()
        Me.cbxScreenShotMode = New System.Windows.Forms.ComboBox()
        Me.chkScreenShotMode = New System.Windows.Forms.CheckBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Panel46 = New System.Windows.Forms.Panel()
        Me.cbxRegEditMode = New System.Windows.Forms.ComboBox()
        Me.chkRegEditMode = New System.Windows.Forms.CheckBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Panel47 = New System.Windows.Forms.Panel()
        Me.cbxFileExMode = New System.Windows.Forms.ComboBox()
        Me.chkFileExMode = New System.Windows.Forms.CheckBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Panel70 = New System.Windows.Forms.Panel()
        Me.cbxPatchReboot = New System.Windows.Forms.ComboBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.trayMenus = New MireVia.ucTrayMenus()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.Panel45 = New System.Windows.Forms.Panel()
        Me.txtScreenShotMessage = New System.Windows.Forms.TextBox()
        Me.chkScreenShotMessage = New System.Windows.Forms.CheckBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.txtRegExpMessage = New System.Windows.Forms.TextBox()
        Me.chkRegExpMessage = New System.Windows.Forms.CheckBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.txtFileExpMessage = New System.Windows.Forms.TextBox()
        Me.chkFileExpMessage = New System.Windows.Forms.CheckBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Panel41 = New System.Windows.Forms.Panel()
        Me.txtVNCConnectMessage = New System.Windows.Forms.TextBox()
        Me.chkVNCConnectMessage = New System.Windows.Forms.CheckBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.txtShutdownMessage = New System.Windows.Forms.TextBox()
        Me.chkShutdownMessage = New System.Windows.Forms.CheckBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.txtRestartLogoffMessage = New System.Windows.Forms.TextBox()
        Me.chkRestartLogoffMessage = New System.Windows.Forms.CheckBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Panel51 = New System.Windows.Forms.Panel()
        Me.chkVerifyLookupEmail = New System.Windows.Forms.CheckBox()
        Me.chkShowTicketStatus = New System.Windows.Forms.CheckBox()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.txtTicketSubjectName = New System.Windows.Forms.TextBox()
        Me.chkTicketSubjectName = New System.Windows.Forms.CheckBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.txtTicketFromName = New System.Windows.Forms.TextBox()
        Me.chkTicketFromName = New System.Windows.Forms.CheckBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.txtServiceTicketTitle = New System.Windows.Forms.TextBox()
        Me.chkServiceTicketTitle = New System.Windows.Forms.CheckBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.Panel52 = New System.Windows.Forms.Panel()
        Me.chkEnableRSS = New System.Windows.Forms.CheckBox()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.txtRSSFeedAddress4 = New System.Windows.Forms.TextBox()
        Me.chkRSSFeedAddress4 = New System.Windows.Forms.CheckBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Panel43 = New System.Windows.Forms.Panel()
        Me.txtRSSFeedAddress3 = New System.Windows.Forms.TextBox()
        Me.chkRSSFeedAddress3 = New System.Windows.Forms.CheckBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.txtRSSFeedAddress2 = New System.Windows.Forms.TextBox()
        Me.chkRSSFeedAddress2 = New System.Windows.Forms.CheckBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.txtRSSFeedAddress1 = New System.Windows.Forms.TextBox()
        Me.chkRSSFeedAddress1 = New System.Windows.Forms.CheckBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.Panel66 = New System.Windows.Forms.Panel()
        Me.txtProxyPass = New System.Windows.Forms.TextBox()
        Me.chkProxyPass = New System.Windows.Forms.CheckBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Panel67 = New System.Windows.Forms.Panel()
        Me.txtProxyUser = New System.Windows.Forms.TextBox()
        Me.chkProxyUser = New System.Windows.Forms.CheckBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Panel68 = New System.Windows.Forms.Panel()
        Me.txtProxyServer = New System.Windows.Forms.TextBox()
        Me.chkProxyServer = New System.Windows.Forms.CheckBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Panel53 = New System.Windows.Forms.Panel()
        Me.chkInterruptUserWithChat = New System.Windows.Forms.CheckBox()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.txtChatTitle = New System.Windows.Forms.TextBox()
        Me.chkChatTitle = New System.Windows.Forms.CheckBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.txtNewTechChatMessage = New System.Windows.Forms.TextBox()
        Me.chkNewTechChatMessage = New System.Windows.Forms.CheckBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.txtSystemMessageTitle = New System.Windows.Forms.TextBox()
        Me.chkSystemMessageTitle = New System.Windows.Forms.CheckBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.txtTechConnectedTitle = New System.Windows.Forms.TextBox()
        Me.chkTechConnectedTitle = New System.Windows.Forms.CheckBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.txtNewRSSFeedText = New System.Windows.Forms.TextBox()
        Me.chkNewRSSFeedText = New System.Windows.Forms.CheckBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.txtNewMessageText = New System.Windows.Forms.TextBox()
        Me.chkNewMessageText = New System.Windows.Forms.CheckBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.txtBalloonTipTitleText = New System.Windows.Forms.TextBox()
        Me.chkBalloonTipTitleText = New System.Windows.Forms.CheckBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TabPageProperties = New System.Windows.Forms.TabPage()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.LabelPropertyDescription = New System.Windows.Forms.Label()
        Me.ButtonManageProperties = New System.Windows.Forms.Button()
        Me.ComboBoxPropertyNames = New System.Windows.Forms.ComboBox()
        Me.lstProperties = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStripProperties = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeletePropertyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonClearProperty = New System.Windows.Forms.Button()
        Me.ButtonAddProperty = New System.Windows.Forms.Button()
        Me.TextBoxPropertyValue = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.TabPage13 = New System.Windows.Forms.TabPage()
        Me.EditAvPolicyLabel = New System.Windows.Forms.Label()
        Me.EffectiveTemplatePolicyLabel = New System.Windows.Forms.Label()
        Me.AvPolicyComboBox = New System.Windows.Forms.ComboBox()
        Me.DeleteAvPolicyButton = New System.Windows.Forms.Button()
        Me.EditAvPolicyButton = New System.Windows.Forms.Button()
        Me.NewAvPolicyButton = New System.Windows.Forms.Button()
        Me.imglistTemplate = New System.Windows.Forms.ImageList(Me.components)
        Me.gbxName = New System.Windows.Forms.GroupBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel18.SuspendLayout()
        CType(Me.pbxTray, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel19.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel72.SuspendLayout()
        Me.Panel71.SuspendLayout()
        Me.Panel63.SuspendLayout()
        Me.Panel49.SuspendLayout()
        Me.Panel50.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.Panel69.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel54.SuspendLayout()
        Me.Panel56.SuspendLayout()
        Me.Panel65.SuspendLayout()
        Me.Panel64.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.Panel62.SuspendLayout()
        Me.Panel57.SuspendLayout()
        Me.Panel59.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel60.SuspendLayout()
        Me.Panel48.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.Panel47.SuspendLayout()
        Me.Panel70.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel51.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.Panel52.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.Panel66.SuspendLayout()
        Me.Panel67.SuspendLayout()
        Me.Panel68.SuspendLayout()
        Me.Panel53.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPageProperties.SuspendLayout()
        Me.ContextMenuStripProperties.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.gbxName.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmUserGroups
        '
        Me.cmUserGroups.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Load Icon"
        '
        'barStatus
        '
        Me.barStatus.Location = New System.Drawing.Point(5, 393)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.Size = New System.Drawing.Size(670, 18)
        Me.barStatus.SizingGrip = False
        Me.barStatus.TabIndex = 3
        Me.barStatus.Text = "Leave fields disabled to use values from other templates or the agents current se" &
    "ttings."
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.Label67)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(5, 368)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel1.Size = New System.Drawing.Size(670, 25)
        Me.Panel1.TabIndex = 2
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.CheckBox1.Location = New System.Drawing.Point(191, 6)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.ThreeState = True
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(45, 6)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(364, 13)
        Me.Label67.TabIndex = 1
        Me.Label67.Text = "Check boxes that are filled in       are disabled and will not apply to agents."
        '
        'btnSave
        '
        Me.btnSave.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(595, 2)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 21)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtName)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(13, 13)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(506, 24)
        Me.Panel2.TabIndex = 0
        '
        'txtName
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(143, 0)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(363, 21)
        Me.txtName.TabIndex = 1
        Me.txtName.Tag = ""
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(143, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Template Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkFrequency)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.cbxFreq)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(25, 90)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel3.Size = New System.Drawing.Size(587, 25)
        Me.Panel3.TabIndex = 3
        Me.Panel3.Visible = False
        '
        'chkFrequency
        '
        Me.chkFrequency.AutoSize = True
        Me.chkFrequency.BackColor = System.Drawing.SystemColors.Control
        Me.chkFrequency.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFrequency.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkFrequency.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFrequency.Location = New System.Drawing.Point(276, 2)
        Me.chkFrequency.Name = "chkFrequency"
        Me.chkFrequency.Size = New System.Drawing.Size(64, 21)
        Me.chkFrequency.TabIndex = 1
        Me.chkFrequency.Tag = "1"
        Me.chkFrequency.Text = "Enable"
        Me.chkFrequency.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFrequency.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(223, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(53, 21)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Seconds"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxFreq
        '
        Me.cbxFreq.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxFreq.Enabled = False
        Me.cbxFreq.Items.AddRange(New Object() {"30", "60", "120", "300", "600", "900", "1200", "1500"})
        Me.cbxFreq.Location = New System.Drawing.Point(153, 2)
        Me.cbxFreq.Name = "cbxFreq"
        Me.cbxFreq.Size = New System.Drawing.Size(70, 21)
        Me.cbxFreq.TabIndex = 0
        Me.cbxFreq.Tag = ""
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(151, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Report In Frequency"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkDebug
        '
        Me.chkDebug.BackColor = System.Drawing.SystemColors.Control
        Me.chkDebug.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDebug.Checked = True
        Me.chkDebug.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkDebug.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDebug.Location = New System.Drawing.Point(320, 252)
        Me.chkDebug.Name = "chkDebug"
        Me.chkDebug.Size = New System.Drawing.Size(292, 21)
        Me.chkDebug.TabIndex = 2
        Me.chkDebug.Tag = ""
        Me.chkDebug.Text = "Turn on Agent Debug Logging"
        Me.chkDebug.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDebug.ThreeState = True
        Me.chkDebug.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtSvrAddress)
        Me.Panel4.Controls.Add(Me.chkSvrAddress)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(25, 15)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel4.Size = New System.Drawing.Size(587, 25)
        Me.Panel4.TabIndex = 0
        '
        'txtSvrAddress
        '
        Me.txtSvrAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSvrAddress.Enabled = False
        Me.txtSvrAddress.Location = New System.Drawing.Point(126, 2)
        Me.txtSvrAddress.Name = "txtSvrAddress"
        Me.txtSvrAddress.Size = New System.Drawing.Size(395, 21)
        Me.txtSvrAddress.TabIndex = 0
        Me.txtSvrAddress.Tag = ""
        '
        'chkSvrAddress
        '
        Me.chkSvrAddress.AutoSize = True
        Me.chkSvrAddress.BackColor = System.Drawing.SystemColors.Control
        Me.chkSvrAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSvrAddress.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkSvrAddress.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSvrAddress.Location = New System.Drawing.Point(521, 2)
        Me.chkSvrAddress.Name = "chkSvrAddress"
        Me.chkSvrAddress.Size = New System.Drawing.Size(64, 21)
        Me.chkSvrAddress.TabIndex = 1
        Me.chkSvrAddress.Tag = "1"
        Me.chkSvrAddress.Text = "Enable"
        Me.chkSvrAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSvrAddress.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(2, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(124, 21)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Server Address"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.cbxSDay)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Controls.Add(Me.cbxSTime)
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Controls.Add(Me.cbxSWindow)
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Controls.Add(Me.chkS)
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(25, 115)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel5.Size = New System.Drawing.Size(587, 25)
        Me.Panel5.TabIndex = 3
        '
        'cbxSDay
        '
        Me.cbxSDay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSDay.Enabled = False
        Me.cbxSDay.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday", "Never"})
        Me.cbxSDay.Location = New System.Drawing.Point(126, 2)
        Me.cbxSDay.Name = "cbxSDay"
        Me.cbxSDay.Size = New System.Drawing.Size(191, 21)
        Me.cbxSDay.TabIndex = 0
        Me.cbxSDay.Tag = ""
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label6.Enabled = False
        Me.Label6.Location = New System.Drawing.Point(317, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(18, 21)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "@"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxSTime
        '
        Me.cbxSTime.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbxSTime.Enabled = False
        Me.cbxSTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxSTime.Location = New System.Drawing.Point(335, 2)
        Me.cbxSTime.Name = "cbxSTime"
        Me.cbxSTime.ShowUpDown = True
        Me.cbxSTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxSTime.TabIndex = 1
        Me.cbxSTime.Tag = ""
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label7.Enabled = False
        Me.Label7.Location = New System.Drawing.Point(428, 2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 21)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "for"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxSWindow
        '
        Me.cbxSWindow.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbxSWindow.Enabled = False
        Me.cbxSWindow.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.cbxSWindow.Location = New System.Drawing.Point(449, 2)
        Me.cbxSWindow.Name = "cbxSWindow"
        Me.cbxSWindow.Size = New System.Drawing.Size(38, 21)
        Me.cbxSWindow.TabIndex = 2
        Me.cbxSWindow.Tag = ""
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label8.Enabled = False
        Me.Label8.Location = New System.Drawing.Point(487, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 21)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "hours"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkS
        '
        Me.chkS.AutoSize = True
        Me.chkS.BackColor = System.Drawing.SystemColors.Control
        Me.chkS.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkS.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkS.Location = New System.Drawing.Point(521, 2)
        Me.chkS.Name = "chkS"
        Me.chkS.Size = New System.Drawing.Size(64, 21)
        Me.chkS.TabIndex = 3
        Me.chkS.Tag = "1"
        Me.chkS.Text = "Enable"
        Me.chkS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkS.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(2, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 21)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Patch Reboot Window"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.cbxBDay)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Controls.Add(Me.cbxBTime)
        Me.Panel6.Controls.Add(Me.Label10)
        Me.Panel6.Controls.Add(Me.cbxBWindow)
        Me.Panel6.Controls.Add(Me.Label9)
        Me.Panel6.Controls.Add(Me.chkB)
        Me.Panel6.Controls.Add(Me.Label12)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(25, 65)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel6.Size = New System.Drawing.Size(587, 25)
        Me.Panel6.TabIndex = 4
        Me.Panel6.Visible = False
        '
        'cbxBDay
        '
        Me.cbxBDay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxBDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxBDay.Enabled = False
        Me.cbxBDay.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxBDay.Location = New System.Drawing.Point(126, 2)
        Me.cbxBDay.Name = "cbxBDay"
        Me.cbxBDay.Size = New System.Drawing.Size(191, 21)
        Me.cbxBDay.TabIndex = 0
        Me.cbxBDay.Tag = ""
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label11.Enabled = False
        Me.Label11.Location = New System.Drawing.Point(317, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(18, 21)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "@"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxBTime
        '
        Me.cbxBTime.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbxBTime.Enabled = False
        Me.cbxBTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxBTime.Location = New System.Drawing.Point(335, 2)
        Me.cbxBTime.Name = "cbxBTime"
        Me.cbxBTime.ShowUpDown = True
        Me.cbxBTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxBTime.TabIndex = 1
        Me.cbxBTime.Tag = ""
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label10.Enabled = False
        Me.Label10.Location = New System.Drawing.Point(428, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(21, 21)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "for"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxBWindow
        '
        Me.cbxBWindow.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbxBWindow.Enabled = False
        Me.cbxBWindow.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.cbxBWindow.Location = New System.Drawing.Point(449, 2)
        Me.cbxBWindow.Name = "cbxBWindow"
        Me.cbxBWindow.Size = New System.Drawing.Size(38, 21)
        Me.cbxBWindow.TabIndex = 2
        Me.cbxBWindow.Tag = ""
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label9.Enabled = False
        Me.Label9.Location = New System.Drawing.Point(487, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 21)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "hours"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkB
        '
        Me.chkB.AutoSize = True
        Me.chkB.BackColor = System.Drawing.SystemColors.Control
        Me.chkB.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkB.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkB.Location = New System.Drawing.Point(521, 2)
        Me.chkB.Name = "chkB"
        Me.chkB.Size = New System.Drawing.Size(64, 21)
        Me.chkB.TabIndex = 3
        Me.chkB.Tag = "1"
        Me.chkB.Text = "Enable"
        Me.chkB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkB.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Location = New System.Drawing.Point(2, 2)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(124, 21)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Backup Window"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.cbxPDay)
        Me.Panel7.Controls.Add(Me.Label15)
        Me.Panel7.Controls.Add(Me.cbxPTime)
        Me.Panel7.Controls.Add(Me.Label14)
        Me.Panel7.Controls.Add(Me.cbxPWindow)
        Me.Panel7.Controls.Add(Me.Label13)
        Me.Panel7.Controls.Add(Me.chkP)
        Me.Panel7.Controls.Add(Me.Label16)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(25, 90)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel7.Size = New System.Drawing.Size(587, 25)
        Me.Panel7.TabIndex = 2
        '
        'cbxPDay
        '
        Me.cbxPDay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPDay.Enabled = False
        Me.cbxPDay.Items.AddRange(New Object() {"Never", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday", "Everyday"})
        Me.cbxPDay.Location = New System.Drawing.Point(126, 2)
        Me.cbxPDay.Name = "cbxPDay"
        Me.cbxPDay.Size = New System.Drawing.Size(191, 21)
        Me.cbxPDay.TabIndex = 0
        Me.cbxPDay.Tag = ""
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label15.Enabled = False
        Me.Label15.Location = New System.Drawing.Point(317, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(18, 21)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "@"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxPTime
        '
        Me.cbxPTime.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbxPTime.Enabled = False
        Me.cbxPTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxPTime.Location = New System.Drawing.Point(335, 2)
        Me.cbxPTime.Name = "cbxPTime"
        Me.cbxPTime.ShowUpDown = True
        Me.cbxPTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxPTime.TabIndex = 1
        Me.cbxPTime.Tag = ""
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label14.Enabled = False
        Me.Label14.Location = New System.Drawing.Point(428, 2)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(21, 21)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "for"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxPWindow
        '
        Me.cbxPWindow.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbxPWindow.Enabled = False
        Me.cbxPWindow.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.cbxPWindow.Location = New System.Drawing.Point(449, 2)
        Me.cbxPWindow.Name = "cbxPWindow"
        Me.cbxPWindow.Size = New System.Drawing.Size(38, 21)
        Me.cbxPWindow.TabIndex = 2
        Me.cbxPWindow.Tag = ""
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label13.Enabled = False
        Me.Label13.Location = New System.Drawing.Point(487, 2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(34, 21)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "hours"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkP
        '
        Me.chkP.AutoSize = True
        Me.chkP.BackColor = System.Drawing.SystemColors.Control
        Me.chkP.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkP.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkP.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkP.Location = New System.Drawing.Point(521, 2)
        Me.chkP.Name = "chkP"
        Me.chkP.Size = New System.Drawing.Size(64, 21)
        Me.chkP.TabIndex = 3
        Me.chkP.Tag = "1"
        Me.chkP.Text = "Enable"
        Me.chkP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkP.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(2, 2)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(124, 21)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Patch Install Window"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.cbxUDay)
        Me.Panel8.Controls.Add(Me.Label19)
        Me.Panel8.Controls.Add(Me.cbxUTime)
        Me.Panel8.Controls.Add(Me.Label18)
        Me.Panel8.Controls.Add(Me.cbxUWindow)
        Me.Panel8.Controls.Add(Me.Label17)
        Me.Panel8.Controls.Add(Me.chkU)
        Me.Panel8.Controls.Add(Me.Label20)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(25, 40)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel8.Size = New System.Drawing.Size(587, 25)
        Me.Panel8.TabIndex = 1
        '
        'cbxUDay
        '
        Me.cbxUDay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxUDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxUDay.Enabled = False
        Me.cbxUDay.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxUDay.Location = New System.Drawing.Point(126, 2)
        Me.cbxUDay.Name = "cbxUDay"
        Me.cbxUDay.Size = New System.Drawing.Size(191, 21)
        Me.cbxUDay.TabIndex = 0
        Me.cbxUDay.Tag = ""
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label19.Enabled = False
        Me.Label19.Location = New System.Drawing.Point(317, 2)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(18, 21)
        Me.Label19.TabIndex = 7
        Me.Label19.Text = "@"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxUTime
        '
        Me.cbxUTime.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbxUTime.Enabled = False
        Me.cbxUTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxUTime.Location = New System.Drawing.Point(335, 2)
        Me.cbxUTime.Name = "cbxUTime"
        Me.cbxUTime.ShowUpDown = True
        Me.cbxUTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxUTime.TabIndex = 1
        Me.cbxUTime.Tag = ""
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label18.Enabled = False
        Me.Label18.Location = New System.Drawing.Point(428, 2)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(21, 21)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "for"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxUWindow
        '
        Me.cbxUWindow.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbxUWindow.Enabled = False
        Me.cbxUWindow.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.cbxUWindow.Location = New System.Drawing.Point(449, 2)
        Me.cbxUWindow.Name = "cbxUWindow"
        Me.cbxUWindow.Size = New System.Drawing.Size(38, 21)
        Me.cbxUWindow.TabIndex = 2
        Me.cbxUWindow.Tag = ""
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label17.Enabled = False
        Me.Label17.Location = New System.Drawing.Point(487, 2)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(34, 21)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "hours"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkU
        '
        Me.chkU.AutoSize = True
        Me.chkU.BackColor = System.Drawing.SystemColors.Control
        Me.chkU.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkU.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkU.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkU.Location = New System.Drawing.Point(521, 2)
        Me.chkU.Name = "chkU"
        Me.chkU.Size = New System.Drawing.Size(64, 21)
        Me.chkU.TabIndex = 3
        Me.chkU.Tag = "1"
        Me.chkU.Text = "Enable"
        Me.chkU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkU.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label20.Location = New System.Drawing.Point(2, 2)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(124, 21)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Agent Update Window"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txtCacheDir)
        Me.Panel9.Controls.Add(Me.chkCacheDir)
        Me.Panel9.Controls.Add(Me.Label21)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(25, 40)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel9.Size = New System.Drawing.Size(587, 25)
        Me.Panel9.TabIndex = 1
        '
        'txtCacheDir
        '
        Me.txtCacheDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCacheDir.Enabled = False
        Me.txtCacheDir.Location = New System.Drawing.Point(126, 2)
        Me.txtCacheDir.Name = "txtCacheDir"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
