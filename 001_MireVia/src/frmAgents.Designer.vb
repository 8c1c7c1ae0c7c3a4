Partial Class frmAgents
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtAlertMessage = New System.Windows.Forms.TextBox()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAddSaveClose = New System.Windows.Forms.Button()
        Me.pnlResults = New System.Windows.Forms.Panel()
        Me.CheckBoxIsExpression = New System.Windows.Forms.CheckBox()
        Me.ComboBoxValueToUse = New System.Windows.Forms.ComboBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.lblComparor = New System.Windows.Forms.Label()
        Me.cbxComparor = New System.Windows.Forms.ComboBox()
        Me.lblDataIN = New System.Windows.Forms.Label()
        Me.advancedOptionsBtn = New System.Windows.Forms.Button()
        Me.txtInterval = New System.Windows.Forms.TextBox()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.txtDataOUT = New System.Windows.Forms.TextBox()
        Me.lblDataOUT = New System.Windows.Forms.Label()
        Me.cbxCheckAction = New System.Windows.Forms.ComboBox()
        Me.lblCheckAction = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lblWhat = New System.Windows.Forms.Label()
        Me.lblWhere = New System.Windows.Forms.Label()
        Me.lblAlertMessage = New System.Windows.Forms.Label()
        Me.LocationTableLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.cbxComputers = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComputerLabel = New System.Windows.Forms.Label()
        Me.cbxClients = New System.Windows.Forms.ComboBox()
        Me.cbxLocations = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NetworkDeviceLabel = New System.Windows.Forms.Label()
        Me.NetworkDeviceCombo = New System.Windows.Forms.ComboBox()
        Me.AlertTargetGroupBox = New System.Windows.Forms.GroupBox()
        Me.lblExplain = New System.Windows.Forms.Label()
        Me.pnlComputerSelector = New System.Windows.Forms.Panel()
        Me.cbxTarComputers = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.cbxTarLocations = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cbxTarClients = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.cbxTargetingMode = New System.Windows.Forms.ComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel46 = New System.Windows.Forms.Panel()
        Me.ComboBoxTicketCategory = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtAlertMessageFailure = New System.Windows.Forms.TextBox()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.cbxAutoFixAction = New System.Windows.Forms.ComboBox()
        Me.lblAutofixAction = New System.Windows.Forms.Label()
        Me.Panel43 = New System.Windows.Forms.Panel()
        Me.cbxReportCategory = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.txtSubjectFailure = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.txtSubjectSuccess = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbxAlertStyle = New System.Windows.Forms.ComboBox()
        Me.lblAlertStyle = New System.Windows.Forms.Label()
        Me.txtFailCount = New System.Windows.Forms.TextBox()
        Me.lblFailCount = New System.Windows.Forms.Label()
        Me.txtInstalled = New System.Windows.Forms.TextBox()
        Me.lblInstalled = New System.Windows.Forms.Label()
        Me.pnl_inBoxScanDates = New System.Windows.Forms.Panel()
        Me.GroupBoxAutoCreatedMonitor = New System.Windows.Forms.GroupBox()
        Me.LabelAutoAlterationInstructions = New System.Windows.Forms.Label()
        Me.CheckBoxOverrideAutoSettings = New System.Windows.Forms.CheckBox()
        Me.LabelAutoGenerationMethod = New System.Windows.Forms.Label()
        Me.gbxGroupControl = New System.Windows.Forms.GroupBox()
        Me.Panel45 = New System.Windows.Forms.Panel()
        Me.lblSourceGroup = New System.Windows.Forms.Label()
        Me.lblMonitorCreatedBy = New System.Windows.Forms.Label()
        Me.chkGroupOverride = New System.Windows.Forms.CheckBox()
        Me.txtStatusInfo = New System.Windows.Forms.TextBox()
        Me.lblStatusInfo = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.txtLastScan = New System.Windows.Forms.TextBox()
        Me.lblLastScan = New System.Windows.Forms.Label()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.txtNextScan = New System.Windows.Forms.TextBox()
        Me.lblNextScan = New System.Windows.Forms.Label()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.txtDuration = New System.Windows.Forms.TextBox()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabStatus = New System.Windows.Forms.TabPage()
        Me.TabMonitor = New System.Windows.Forms.TabPage()
        Me.tabAlerting = New System.Windows.Forms.TabPage()
        Me.gbxAlertExtra = New System.Windows.Forms.GroupBox()
        Me.TabSettings = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.tabDescription = New System.Windows.Forms.TabControl()
        Me.tabNetwork = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtWhere = New System.Windows.Forms.TextBox()
        Me.txtWhat = New System.Windows.Forms.ComboBox()
        Me.MonitorTabHelpLabel = New System.Windows.Forms.Label()
        Me.tabSNMP = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.cbxSNMPGroup = New System.Windows.Forms.ComboBox()
        Me.cbxSNMPMan = New System.Windows.Forms.ComboBox()
        Me.cbxSNMPModel = New System.Windows.Forms.ComboBox()
        Me.cbxSNMPCheck = New System.Windows.Forms.ComboBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.txtNetOID = New System.Windows.Forms.TextBox()
        Me.txtNetCommunity = New System.Windows.Forms.TextBox()
        Me.txtNETSNMPServer = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.chkNetSNMPV2 = New System.Windows.Forms.CheckBox()
        Me.tabPerf = New System.Windows.Forms.TabPage()
        Me.btnLoadList = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pnlPerf3 = New System.Windows.Forms.Panel()
        Me.cbxPerfInstance = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.pnlPerf2 = New System.Windows.Forms.Panel()
        Me.cbxPerfCounter = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.pnlPerf1 = New System.Windows.Forms.Panel()
        Me.cbxPerfObject = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.cbxPerfPresets = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.tabFile = New System.Windows.Forms.TabPage()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.txtFileDir = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tabSVCPRODisk = New System.Windows.Forms.TabPage()
        Me.lblSrvProcNameDESC = New System.Windows.Forms.Label()
        Me.lblSVCPROLoad = New System.Windows.Forms.Label()
        Me.pnlSVC2 = New System.Windows.Forms.Panel()
        Me.cbxSrvProcName = New System.Windows.Forms.ComboBox()
        Me.lblSrvProcName = New System.Windows.Forms.Label()
        Me.tabRegistry = New System.Windows.Forms.TabPage()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.txtRegValue = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.txtRegistryKey = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.cbxRegistryHive = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tabEvent = New System.Windows.Forms.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.lblEvtMsgI = New System.Windows.Forms.Label()
        Me.pnlEvent5 = New System.Windows.Forms.Panel()
        Me.txtEventMsg = New System.Windows.Forms.TextBox()
        Me.lblEvtMsg = New System.Windows.Forms.Label()
        Me.pnlEvent4 = New System.Windows.Forms.Panel()
        Me.txtEventID = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblEventLoad = New System.Windows.Forms.Label()
        Me.pnlEvent3 = New System.Windows.Forms.Panel()
        Me.txtEvtSource = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlEvent2 = New System.Windows.Forms.Panel()
        Me.cbxEvtType = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.pnlEvent1 = New System.Windows.Forms.Panel()
        Me.cbxEvtLogFile = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.tabEXE = New System.Windows.Forms.TabPage()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.txtEXERegExpression = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.txtEXEArgs = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.cbxExeToRun = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.tabWMI = New System.Windows.Forms.TabPage()
        Me.btnWMITest = New System.Windows.Forms.Button()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.cbxWMIQuery = New System.Windows.Forms.ComboBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.tabPingWeb = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblPingAddress = New System.Windows.Forms.Label()
        Me.lblPingAddressDesc = New System.Windows.Forms.Label()
        Me.txtPingAddress = New System.Windows.Forms.TextBox()
        Me.pnlPingEnableCheckCondition = New System.Windows.Forms.Panel()
        Me.chkEnablePingCheckCondition = New System.Windows.Forms.CheckBox()
        Me.tabBandwidth = New System.Windows.Forms.TabPage()
        Me.pnlBandwidthScrollPanel = New System.Windows.Forms.Panel()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.btnBandwidthIndexWalk = New System.Windows.Forms.Button()
        Me.cbxBandwidthInterfaceIndex = New System.Windows.Forms.ComboBox()
        Me.cbxBandwidthDataWatch = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtBandwidthSnmpDataDescription = New System.Windows.Forms.TextBox()
        Me.pnlBandwidthIndexWalkProgress = New System.Windows.Forms.Panel()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.pbarBandwidthIndexWalkProgress = New System.Windows.Forms.ProgressBar()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.pnlBandwidthSnmpVersion3Fields = New System.Windows.Forms.Panel()
        Me.chkBandwidthSnmpRevealPasswords = New System.Windows.Forms.CheckBox()
        Me.lblBandwidthSnmpUsername = New System.Windows.Forms.Label()
        Me.lblBandwidthSnmpEncMethod = New System.Windows.Forms.Label()
        Me.cbxBandwidthSnmpAuthMethod = New System.Windows.Forms.ComboBox()
        Me.lblBandwidthSnmpAuthMethod = New System.Windows.Forms.Label()
        Me.cbxBandwidthSnmpEncMethod = New System.Windows.Forms.ComboBox()
        Me.txtBandwidthSnmpEncPassword = New System.Windows.Forms.TextBox()
        Me.txtBandwidthSnmpUsername = New System.Windows.Forms.TextBox()
        Me.lblBandwidthSnmpEncPassword = New System.Windows.Forms.Label()
        Me.lblBandwidthSnmpAuthPassword = New System.Windows.Forms.Label()
        Me.txtBandwidthSnmpAuthPassword = New System.Windows.Forms.TextBox()
        Me.txtBandwidthSnmpCommunityString = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cbxBandwidthSnmpVersion = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBandwidthIPAddress = New System.Windows.Forms.TextBox()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.tabSensor = New System.Windows.Forms.TabPage()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Panel41 = New System.Windows.Forms.Panel()
        Me.cbxSensorType = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.txtSensorNumber = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.tabPLUGIN = New System.Windows.Forms.TabPage()
        Me.ConfigurePluginButton = New System.Windows.Forms.Button()
        Me.txtPluginData = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.tabNetworkWBEM = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBoxWbemNamespace = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.NetworkWBEMTitleLabel = New System.Windows.Forms.Label()
        Me.NetworkWBEMQueryLabel = New System.Windows.Forms.Label()
        Me.NetworkWBEMQueryTextBox = New System.Windows.Forms.TextBox()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.TabHistory = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.objListView = New System.Windows.Forms.ListView()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbDeleteAll = New System.Windows.Forms.ToolStripButton()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.TabDataCollector = New System.Windows.Forms.TabPage()
        Me.DataCollector_ValueAndUnitName_Panel = New System.Windows.Forms.Panel()
        Me.txtdcUnitName = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtdcValueName = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.DataCollector_MaxAndYAxisValues_Panel = New System.Windows.Forms.Panel()
        Me.cbxdcYAxis = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtdcMaxValue = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.tsbDeleteData = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbClearData = New System.Windows.Forms.ToolStripButton()
        Me.chkDataCollection = New System.Windows.Forms.CheckBox()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.TabPageTrending = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ButtonRefreshDaily = New System.Windows.Forms.Button()
        Me.ltgHistory = New MireVia.LTGauge()
        Me.ltgReliablity = New MireVia.LTGauge()
        Me.AlertTemplateSelector = New MireVia.ucAlertTemplateSelector()
        Me.UcComparerData = New MireVia.ucComparerData()
        Me.LabListViewDataCollector = New MireVia.LabListView()
        Me.ltgCurrent = New MireVia.LTGauge()
        Me.ltgDaily = New MireVia.LTGauge()
        Me.ltgWeekly = New MireVia.LTGauge()
        Me.ltgMonthly = New MireVia.LTGauge()
        Me.UcTrendingSlider = New MireVia.ucTrendingSlider()
        Me.MainTrendChart = New MireVia.TrendChart()
        Me.pnlButtons.SuspendLayout()
        Me.pnlResults.SuspendLayout()
        Me.LocationTableLayout.SuspendLayout()
        Me.AlertTargetGroupBox.SuspendLayout()
        Me.pnlComputerSelector.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.pnl_inBoxScanDates.SuspendLayout()
        Me.GroupBoxAutoCreatedMonitor.SuspendLayout()
        Me.gbxGroupControl.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabStatus.SuspendLayout()
        Me.TabMonitor.SuspendLayout()
        Me.tabAlerting.SuspendLayout()
        Me.gbxAlertExtra.SuspendLayout()
        Me.TabSettings.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tabDescription.SuspendLayout()
        Me.tabNetwork.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.tabSNMP.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.tabPerf.SuspendLayout()
        Me.pnlPerf3.SuspendLayout()
        Me.pnlPerf2.SuspendLayout()
        Me.pnlPerf1.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.tabFile.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.tabSVCPRODisk.SuspendLayout()
        Me.pnlSVC2.SuspendLayout()
        Me.tabRegistry.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.tabEvent.SuspendLayout()
        Me.pnlEvent5.SuspendLayout()
        Me.pnlEvent4.SuspendLayout()
        Me.pnlEvent3.SuspendLayout()
        Me.pnlEvent2.SuspendLayout()
        Me.pnlEvent1.SuspendLayout()
        Me.tabEXE.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.tabWMI.SuspendLayout()
        Me.tabPingWeb.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.pnlPingEnableCheckCondition.SuspendLayout()
        Me.tabBandwidth.SuspendLayout()
        Me.pnlBandwidthScrollPanel.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.pnlBandwidthIndexWalkProgress.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.pnlBandwidthSnmpVersion3Fields.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.tabSensor.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.tabPLUGIN.SuspendLayout()
        Me.tabNetworkWBEM.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.TabHistory.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabDataCollector.SuspendLayout()
        Me.DataCollector_ValueAndUnitName_Panel.SuspendLayout()
        Me.DataCollector_MaxAndYAxisValues_Panel.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.TabPageTrending.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtAlertMessage
        '
        Me.txtAlertMessage.BackColor = System.Drawing.SystemColors.Info
        Me.txtAlertMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtAlertMessage.Location = New System.Drawing.Point(0, 86)
        Me.txtAlertMessage.Multiline = True
        Me.txtAlertMessage.Name = "txtAlertMessage"
        Me.txtAlertMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAlertMessage.Size = New System.Drawing.Size(718, 62)
        Me.txtAlertMessage.TabIndex = 3
        '
        'pnlButtons
        '
        Me.pnlButtons.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.pnlButtons.Controls.Add(Me.btnTest)
        Me.pnlButtons.Controls.Add(Me.btnExport)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Controls.Add(Me.btnAddSaveClose)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(4, 674)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlButtons.Size = New System.Drawing.Size(754, 25)
        Me.pnlButtons.TabIndex = 3
        '
        'btnTest
        '
        Me.btnTest.BackColor = System.Drawing.SystemColors.Control
        Me.btnTest.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnTest.Location = New System.Drawing.Point(527, 2)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(75, 21)
        Me.btnTest.TabIndex = 0
        Me.btnTest.Text = "Test"
        Me.btnTest.UseVisualStyleBackColor = False
        '
        'btnExport
        '
        Me.btnExport.BackColor = System.Drawing.SystemColors.Control
        Me.btnExport.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnExport.Location = New System.Drawing.Point(2, 2)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(75, 21)
        Me.btnExport.TabIndex = 3
        Me.btnExport.Text = "Export"
        Me.btnExport.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.Location = New System.Drawing.Point(602, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnAddSaveClose
        '
        Me.btnAddSaveClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddSaveClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAddSaveClose.Enabled = False
        Me.btnAddSaveClose.Location = New System.Drawing.Point(677, 2)
        Me.btnAddSaveClose.Name = "btnAddSaveClose"
        Me.btnAddSaveClose.Size = New System.Drawing.Size(75, 21)
        Me.btnAddSaveClose.TabIndex = 2
        Me.btnAddSaveClose.Text = "Close"
        Me.btnAddSaveClose.UseVisualStyleBackColor = False
        '
        'pnlResults
        '
        Me.pnlResults.Controls.Add(Me.CheckBoxIsExpression)
        Me.pnlResults.Controls.Add(Me.UcComparerData)
        Me.pnlResults.Controls.Add(Me.ComboBoxValueToUse)
        Me.pnlResults.Controls.Add(Me.Label55)
        Me.pnlResults.Controls.Add(Me.lblComparor)
        Me.pnlResults.Controls.Add(Me.cbxComparor)
        Me.pnlResults.Controls.Add(Me.lblDataIN)
        Me.pnlResults.Controls.Add(Me.advancedOptionsBtn)
        Me.pnlResults.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlResults.Location = New System.Drawing.Point(3, 388)
        Me.pnlResults.Name = "pnlResults"
        Me.pnlResults.Padding = New System.Windows.Forms.Padding(6, 0, 6, 5)
        Me.pnlResults.Size = New System.Drawing.Size(718, 180)
        Me.pnlResults.TabIndex = 1
        '
        'CheckBoxIsExpression
        '
        Me.CheckBoxIsExpression.AutoSize = True
        Me.CheckBoxIsExpression.Location = New System.Drawing.Point(221, 9)
        Me.CheckBoxIsExpression.Name = "CheckBoxIsExpression"
        Me.CheckBoxIsExpression.Size = New System.Drawing.Size(99, 17)
        Me.CheckBoxIsExpression.TabIndex = 2
        Me.CheckBoxIsExpression.Text = "Use Expression"
        Me.CheckBoxIsExpression.UseVisualStyleBackColor = True
        '
        'ComboBoxValueToUse
        '
        Me.ComboBoxValueToUse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxValueToUse.FormattingEnabled = True
        Me.ComboBoxValueToUse.Items.AddRange(New Object() {"Sample", "Smoothed", "Daily Smoothed", "DOW Smoothed"})
        Me.ComboBoxValueToUse.Location = New System.Drawing.Point(94, 7)
        Me.ComboBoxValueToUse.Name = "ComboBoxValueToUse"
        Me.ComboBoxValueToUse.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxValueToUse.TabIndex = 1
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(9, 3)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(79, 26)
        Me.Label55.TabIndex = 3
        Me.Label55.Text = "Value To Use:"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblComparor
        '
        Me.lblComparor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblComparor.Location = New System.Drawing.Point(467, 3)
        Me.lblComparor.Name = "lblComparor"
        Me.lblComparor.Size = New System.Drawing.Size(65, 26)
        Me.lblComparor.TabIndex = 0
        Me.lblComparor.Text = "Condition:"
        Me.lblComparor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxComparor
        '
        Me.cbxComparor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxComparor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxComparor.Location = New System.Drawing.Point(536, 7)
        Me.cbxComparor.Name = "cbxComparor"
        Me.cbxComparor.Size = New System.Drawing.Size(173, 21)
        Me.cbxComparor.TabIndex = 4
        '
        'lblDataIN
        '
        Me.lblDataIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDataIN.Location = New System.Drawing.Point(9, 28)
        Me.lblDataIN.Name = "lblDataIN"
        Me.lblDataIN.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblDataIN.Size = New System.Drawing.Size(554, 20)
        Me.lblDataIN.TabIndex = 0
        Me.lblDataIN.Text = "Result"
        Me.lblDataIN.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'advancedOptionsBtn
        '
        Me.advancedOptionsBtn.Location = New System.Drawing.Point(319, 5)
        Me.advancedOptionsBtn.Name = "advancedOptionsBtn"
        Me.advancedOptionsBtn.Size = New System.Drawing.Size(119, 23)
        Me.advancedOptionsBtn.TabIndex = 3
        Me.advancedOptionsBtn.Text = "Language Override"
        Me.advancedOptionsBtn.UseVisualStyleBackColor = True
        '
        'txtInterval
        '
        Me.txtInterval.BackColor = System.Drawing.Color.White
        Me.txtInterval.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtInterval.Location = New System.Drawing.Point(0, 20)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(99, 21)
        Me.txtInterval.TabIndex = 0
        '
        'lblInterval
        '
        Me.lblInterval.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInterval.Location = New System.Drawing.Point(0, 0)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblInterval.Size = New System.Drawing.Size(99, 20)
        Me.lblInterval.TabIndex = 0
        Me.lblInterval.Text = "Interval"
        Me.lblInterval.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtDataOUT
        '
        Me.txtDataOUT.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel6.SetColumnSpan(Me.txtDataOUT, 2)
        Me.txtDataOUT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDataOUT.Location = New System.Drawing.Point(3, 78)
        Me.txtDataOUT.Multiline = True
        Me.txtDataOUT.Name = "txtDataOUT"
        Me.txtDataOUT.Size = New System.Drawing.Size(704, 56)
        Me.txtDataOUT.TabIndex = 2
        '
        'lblDataOUT
        '
        Me.lblDataOUT.AutoSize = True
        Me.lblDataOUT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDataOUT.Location = New System.Drawing.Point(3, 54)
        Me.lblDataOUT.Name = "lblDataOUT"
        Me.lblDataOUT.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.lblDataOUT.Size = New System.Drawing.Size(85, 21)
        Me.lblDataOUT.TabIndex = 2
        Me.lblDataOUT.Text = "Data to Send:"
        Me.lblDataOUT.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cbxCheckAction
        '
        Me.cbxCheckAction.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxCheckAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCheckAction.Location = New System.Drawing.Point(0, 20)
        Me.cbxCheckAction.Name = "cbxCheckAction"
        Me.cbxCheckAction.Size = New System.Drawing.Size(231, 21)
        Me.cbxCheckAction.TabIndex = 0
        '
        'lblCheckAction
        '
        Me.lblCheckAction.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCheckAction.Location = New System.Drawing.Point(0, 0)
        Me.lblCheckAction.Name = "lblCheckAction"
        Me.lblCheckAction.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblCheckAction.Size = New System.Drawing.Size(231, 20)
        Me.lblCheckAction.TabIndex = 0
        Me.lblCheckAction.Text = "Monitor Type"
        Me.lblCheckAction.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.TableLayoutPanel6.SetColumnSpan(Me.Label32, 2)
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label32.Location = New System.Drawing.Point(3, 137)
        Me.Label32.Name = "Label32"
        Me.Label32.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.Label32.Size = New System.Drawing.Size(704, 17)
        Me.Label32.TabIndex = 5
        Me.Label32.Text = "Press F2 to see a List of Replacements to use for doing advanced checks."
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblWhat
        '
        Me.lblWhat.AutoSize = True
        Me.lblWhat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWhat.Location = New System.Drawing.Point(3, 27)
        Me.lblWhat.Name = "lblWhat"
        Me.lblWhat.Size = New System.Drawing.Size(85, 27)
        Me.lblWhat.TabIndex = 2
        Me.lblWhat.Text = "Port:"
        Me.lblWhat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere
        '
        Me.lblWhere.AutoSize = True
        Me.lblWhere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWhere.Location = New System.Drawing.Point(3, 0)
        Me.lblWhere.Name = "lblWhere"
        Me.lblWhere.Size = New System.Drawing.Size(85, 27)
        Me.lblWhere.TabIndex = 0
        Me.lblWhere.Text = "Server Address:"
        Me.lblWhere.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAlertMessage
        '
        Me.lblAlertMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAlertMessage.Location = New System.Drawing.Point(0, 66)
        Me.lblAlertMessage.Name = "lblAlertMessage"
        Me.lblAlertMessage.Padding = New System.Windows.Forms.Padding(2)
        Me.lblAlertMessage.Size = New System.Drawing.Size(718, 20)
        Me.lblAlertMessage.TabIndex = 0
        Me.lblAlertMessage.Text = "Alert Message on Success"
        Me.lblAlertMessage.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LocationTableLayout
        '
        Me.LocationTableLayout.ColumnCount = 1
        Me.LocationTableLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LocationTableLayout.Controls.Add(Me.lblName, 0, 0)
        Me.LocationTableLayout.Controls.Add(Me.txtName, 0, 1)
        Me.LocationTableLayout.Controls.Add(Me.cbxComputers, 0, 7)
        Me.LocationTableLayout.Controls.Add(Me.Label4, 0, 2)
        Me.LocationTableLayout.Controls.Add(Me.ComputerLabel, 0, 6)
        Me.LocationTableLayout.Controls.Add(Me.cbxClients, 0, 3)
        Me.LocationTableLayout.Controls.Add(Me.cbxLocations, 0, 5)
        Me.LocationTableLayout.Controls.Add(Me.Label2, 0, 4)
        Me.LocationTableLayout.Controls.Add(Me.NetworkDeviceLabel, 0, 8)
        Me.LocationTableLayout.Controls.Add(Me.NetworkDeviceCombo, 0, 9)
        Me.LocationTableLayout.Dock = System.Windows.Forms.DockStyle.Top
        Me.LocationTableLayout.Location = New System.Drawing.Point(10, 10)
        Me.LocationTableLayout.Name = "LocationTableLayout"
        Me.LocationTableLayout.RowCount = 10
        Me.LocationTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LocationTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LocationTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LocationTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LocationTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LocationTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LocationTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LocationTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LocationTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.LocationTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.LocationTableLayout.Size = New System.Drawing.Size(724, 294)
        Me.LocationTableLayout.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblName.Location = New System.Drawing.Point(3, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(718, 25)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Monitor Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.SystemColors.Info
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(3, 28)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(718, 21)
        Me.txtName.TabIndex = 0
        '
        'cbxComputers
        '
        Me.cbxComputers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxComputers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxComputers.Location = New System.Drawing.Point(3, 184)
        Me.cbxComputers.Name = "cbxComputers"
        Me.cbxComputers.Size = New System.Drawing.Size(718, 21)
        Me.cbxComputers.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(3, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(718, 35)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Client"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'ComputerLabel
        '
        Me.ComputerLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComputerLabel.Location = New System.Drawing.Point(3, 161)
        Me.ComputerLabel.Name = "ComputerLabel"
        Me.ComputerLabel.Size = New System.Drawing.Size(718, 20)
        Me.ComputerLabel.TabIndex = 2
        Me.ComputerLabel.Text = "Agent Computer"
        Me.ComputerLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cbxClients
        '
        Me.cbxClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxClients.Location = New System.Drawing.Point(3, 90)
        Me.cbxClients.Name = "cbxClients"
        Me.cbxClients.Size = New System.Drawing.Size(718, 21)
        Me.cbxClients.TabIndex = 1
        '
        'cbxLocations
        '
        Me.cbxLocations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxLocations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxLocations.Location = New System.Drawing.Point(3, 137)
        Me.cbxLocations.Name = "cbxLocations"
        Me.cbxLocations.Size = New System.Drawing.Size(718, 21)
        Me.cbxLocations.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(3, 114)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(718, 20)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Location"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'NetworkDeviceLabel
        '
        Me.NetworkDeviceLabel.AutoSize = True
        Me.NetworkDeviceLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NetworkDeviceLabel.Location = New System.Drawing.Point(3, 208)
        Me.NetworkDeviceLabel.Name = "NetworkDeviceLabel"
        Me.NetworkDeviceLabel.Size = New System.Drawing.Size(718, 20)
        Me.NetworkDeviceLabel.TabIndex = 17
        Me.NetworkDeviceLabel.Text = "Network Device"
        Me.NetworkDeviceLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'NetworkDeviceCombo
        '
        Me.NetworkDeviceCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NetworkDeviceCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NetworkDeviceCombo.FormattingEnabled = True
        Me.NetworkDeviceCombo.Location = New System.Drawing.Point(3, 231)
        Me.NetworkDeviceCombo.Name = "NetworkDeviceCombo"
        Me.NetworkDeviceCombo.Size = New System.Drawing.Size(718, 21)
        Me.NetworkDeviceCombo.TabIndex = 4
        '
        'AlertTargetGroupBox
        '
        Me.AlertTargetGroupBox.Controls.Add(Me.lblExplain)
        Me.AlertTargetGroupBox.Controls.Add(Me.pnlComputerSelector)
        Me.AlertTargetGroupBox.Controls.Add(Me.cbxTargetingMode)
        Me.AlertTargetGroupBox.Controls.Add(Me.Label54)
        Me.AlertTargetGroupBox.Location = New System.Drawing.Point(49, 329)
        Me.AlertTargetGroupBox.Name = "AlertTargetGroupBox"
        Me.AlertTargetGroupBox.Size = New System.Drawing.Size(322, 193)
        Me.AlertTargetGroupBox.TabIndex = 2
        Me.AlertTargetGroupBox.TabStop = False
        Me.AlertTargetGroupBox.Text = "Alert Target"
        '
        'lblExplain
        '
        Me.lblExplain.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblExplain.Location = New System.Drawing.Point(3, 189)
        Me.lblExplain.Name = "lblExplain"
        Me.lblExplain.Size = New System.Drawing.Size(316, 68)
        Me.lblExplain.TabIndex = 25
        Me.lblExplain.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'pnlComputerSelector
        '
        Me.pnlComputerSelector.Controls.Add(Me.cbxTarComputers)
        Me.pnlComputerSelector.Controls.Add(Me.Label51)
        Me.pnlComputerSelector.Controls.Add(Me.cbxTarLocations)
        Me.pnlComputerSelector.Controls.Add(Me.Label52)
        Me.pnlComputerSelector.Controls.Add(Me.cbxTarClients)
        Me.pnlComputerSelector.Controls.Add(Me.Label53)
        Me.pnlComputerSelector.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlComputerSelector.Location = New System.Drawing.Point(3, 58)
        Me.pnlComputerSelector.Name = "pnlComputerSelector"
        Me.pnlComputerSelector.Size = New System.Drawing.Size(316, 131)
        Me.pnlComputerSelector.TabIndex = 18
        Me.pnlComputerSelector.Visible = False
        '
        'cbxTarComputers
        '
        Me.cbxTarComputers.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxTarComputers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTarComputers.Location = New System.Drawing.Point(0, 104)
        Me.cbxTarComputers.Name = "cbxTarComputers"
        Me.cbxTarComputers.Size = New System.Drawing.Size(316, 21)
        Me.cbxTarComputers.TabIndex = 2
        '
        'Label51
        '
        Me.Label51.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label51.Location = New System.Drawing.Point(0, 84)
        Me.Label51.Name = "Label51"
        Me.Label51.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Label51.Size = New System.Drawing.Size(316, 20)
        Me.Label51.TabIndex = 20
        Me.Label51.Text = "Target Computer"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cbxTarLocations
        '
        Me.cbxTarLocations.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxTarLocations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTarLocations.Location = New System.Drawing.Point(0, 63)
        Me.cbxTarLocations.Name = "cbxTarLocations"
        Me.cbxTarLocations.Size = New System.Drawing.Size(316, 21)
        Me.cbxTarLocations.TabIndex = 1
        '
        'Label52
        '
        Me.Label52.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label52.Location = New System.Drawing.Point(0, 40)
        Me.Label52.Name = "Label52"
        Me.Label52.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Label52.Size = New System.Drawing.Size(316, 23)
        Me.Label52.TabIndex = 21
        Me.Label52.Text = "Location"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cbxTarClients
        '
        Me.cbxTarClients.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxTarClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTarClients.Location = New System.Drawing.Point(0, 19)
        Me.cbxTarClients.Name = "cbxTarClients"
        Me.cbxTarClients.Size = New System.Drawing.Size(316, 21)
        Me.cbxTarClients.TabIndex = 0
        '
        'Label53
        '
        Me.Label53.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label53.Location = New System.Drawing.Point(0, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Label53.Size = New System.Drawing.Size(316, 19)
        Me.Label53.TabIndex = 22
        Me.Label53.Text = "Client"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cbxTargetingMode
        '
        Me.cbxTargetingMode.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxTargetingMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTargetingMode.Items.AddRange(New Object() {"Local Computer", "Assigned Computer", "Automatic Network Device", "Automatic Computer", "Automatic External Computer "})
        Me.cbxTargetingMode.Location = New System.Drawing.Point(3, 37)
        Me.cbxTargetingMode.Name = "cbxTargetingMode"
        Me.cbxTargetingMode.Size = New System.Drawing.Size(316, 21)
        Me.cbxTargetingMode.TabIndex = 0
        '
        'Label54
        '
        Me.Label54.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label54.Location = New System.Drawing.Point(3, 17)
        Me.Label54.Name = "Label54"
        Me.Label54.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Label54.Size = New System.Drawing.Size(316, 20)
        Me.Label54.TabIndex = 24
        Me.Label54.Text = "Targeting Mode"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.Control
        Me.Panel5.Controls.Add(Me.Panel46)
        Me.Panel5.Controls.Add(Me.txtAlertMessageFailure)
        Me.Panel5.Controls.Add(Me.Panel44)
        Me.Panel5.Controls.Add(Me.Panel43)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.Panel26)
        Me.Panel5.Controls.Add(Me.txtAlertMessage)
        Me.Panel5.Controls.Add(Me.lblAlertMessage)
        Me.Panel5.Controls.Add(Me.Panel25)
        Me.Panel5.Controls.Add(Me.cbxAlertStyle)
        Me.Panel5.Controls.Add(Me.lblAlertStyle)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(3, 17)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(718, 502)
        Me.Panel5.TabIndex = 0
        '
        'Panel46
        '
        Me.Panel46.Controls.Add(Me.ComboBoxTicketCategory)
        Me.Panel46.Controls.Add(Me.Label50)
        Me.Panel46.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel46.Location = New System.Drawing.Point(0, 430)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(718, 24)
        Me.Panel46.TabIndex = 6
        '
        'ComboBoxTicketCategory
        '
        Me.ComboBoxTicketCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxTicketCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTicketCategory.DropDownWidth = 300
        Me.ComboBoxTicketCategory.Location = New System.Drawing.Point(92, 0)
        Me.ComboBoxTicketCategory.Name = "ComboBoxTicketCategory"
        Me.ComboBoxTicketCategory.Size = New System.Drawing.Size(626, 21)
        Me.ComboBoxTicketCategory.TabIndex = 6
        '
        'Label50
        '
        Me.Label50.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label50.Location = New System.Drawing.Point(0, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(92, 24)
        Me.Label50.TabIndex = 11
        Me.Label50.Text = "Ticket Category"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAlertMessageFailure
        '
        Me.txtAlertMessageFailure.BackColor = System.Drawing.SystemColors.Info
        Me.txtAlertMessageFailure.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtAlertMessageFailure.Location = New System.Drawing.Point(0, 192)
        Me.txtAlertMessageFailure.Multiline = True
        Me.txtAlertMessageFailure.Name = "txtAlertMessageFailure"
        Me.txtAlertMessageFailure.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAlertMessageFailure.Size = New System.Drawing.Size(718, 44)
        Me.txtAlertMessageFailure.TabIndex = 5
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.cbxAutoFixAction)
        Me.Panel44.Controls.Add(Me.lblAutofixAction)
        Me.Panel44.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel44.Location = New System.Drawing.Point(0, 454)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(718, 24)
        Me.Panel44.TabIndex = 7
        '
        'cbxAutoFixAction
        '
        Me.cbxAutoFixAction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAutoFixAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAutoFixAction.DropDownWidth = 300
        Me.cbxAutoFixAction.Location = New System.Drawing.Point(92, 0)
        Me.cbxAutoFixAction.Name = "cbxAutoFixAction"
        Me.cbxAutoFixAction.Size = New System.Drawing.Size(626, 21)
        Me.cbxAutoFixAction.TabIndex = 7
        '
        'lblAutofixAction
        '
        Me.lblAutofixAction.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAutofixAction.Location = New System.Drawing.Point(0, 0)
        Me.lblAutofixAction.Name = "lblAutofixAction"
        Me.lblAutofixAction.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblAutofixAction.Size = New System.Drawing.Size(92, 24)
        Me.lblAutofixAction.TabIndex = 23
        Me.lblAutofixAction.Text = "Script To Run"
        Me.lblAutofixAction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.cbxReportCategory)
        Me.Panel43.Controls.Add(Me.Label48)
        Me.Panel43.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel43.Location = New System.Drawing.Point(0, 478)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(718, 24)
        Me.Panel43.TabIndex = 8
        '
        'cbxReportCategory
        '
        Me.cbxReportCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxReportCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxReportCategory.DropDownWidth = 300
        Me.cbxReportCategory.Location = New System.Drawing.Point(92, 0)
        Me.cbxReportCategory.Name = "cbxReportCategory"
        Me.cbxReportCategory.Size = New System.Drawing.Size(626, 21)
        Me.cbxReportCategory.TabIndex = 8
        '
        'Label48
        '
        Me.Label48.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label48.Location = New System.Drawing.Point(0, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(92, 24)
        Me.Label48.TabIndex = 11
        Me.Label48.Text = "Report Category"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(0, 172)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(2)
        Me.Label3.Size = New System.Drawing.Size(718, 20)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Alert Message on Failure"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
