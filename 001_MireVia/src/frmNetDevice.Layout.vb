Partial Public Class frmNetDevice
    Inherits System.Windows.Forms.Form
#Region "New Init Code"
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.mnuConnect = New System.Windows.Forms.ContextMenu()
        Me.MenuItem44 = New MenuItem()
        Me.MenuItem42 = New MenuItem()
        Me.MenuItem43 = New MenuItem()
        Me.tcNetDeviceTabs = New System.Windows.Forms.TabControl()
        Me.tpMain = New System.Windows.Forms.TabPage()
        Me.scMainTab = New System.Windows.Forms.SplitContainer()
        Me.pMainTabLeftSide = New System.Windows.Forms.Panel()
        Me.gbMainComments = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlExtraProbeData = New System.Windows.Forms.Panel()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.gbMainPingResults = New System.Windows.Forms.GroupBox()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.txtPingLastUpdate = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.txtPingLatencyLastTen = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Panel48 = New System.Windows.Forms.Panel()
        Me.txtPingLatencyLast = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Panel49 = New System.Windows.Forms.Panel()
        Me.txtPingLatency = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Panel51 = New System.Windows.Forms.Panel()
        Me.txtPingSuccesses = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Panel54 = New System.Windows.Forms.Panel()
        Me.txtPingAttempts = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.lblPingResultsSpacer = New System.Windows.Forms.Label()
        Me.gbMainSystemInfo = New System.Windows.Forms.GroupBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.txtSysLastContact = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.txtSysUpTime = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.txtSysServices = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.txtSysObjectID = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.txtSysContact = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.txtSysDescription = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.txtSysLocation = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.txtSysName = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.lblSystemInfoSpacer = New System.Windows.Forms.Label()
        Me.gbMainIdentify = New System.Windows.Forms.GroupBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.TextBoxModel = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.txtProbe = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Panel45 = New System.Windows.Forms.Panel()
        Me.txtClient = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.txtMACCompany = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel53 = New System.Windows.Forms.Panel()
        Me.txtOS = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.txtMAC = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlIPs_lbls = New System.Windows.Forms.Panel()
        Me.txtLocalAddress = New System.Windows.Forms.TextBox()
        Me.lblLocalAddress = New System.Windows.Forms.Label()
        Me.Panel52 = New System.Windows.Forms.Panel()
        Me.txtNETBIOS = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gbMainIdentification = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.ComboBoxAccessPassword = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Panel82 = New System.Windows.Forms.Panel()
        Me.dtpAssetDate = New System.Windows.Forms.DateTimePicker()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Panel43 = New System.Windows.Forms.Panel()
        Me.txtSNMPCommSet = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.txtSNMPComm = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.cbxType = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pMainTabRightSide = New System.Windows.Forms.Panel()
        Me.gbMainAdditionalAlertMessage = New System.Windows.Forms.GroupBox()
        Me.txtAlertMessage = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.lblAlertMessage = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.AlertTemplateSelector = New MireVia.ucAlertTemplateSelector()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.gbMainSnmpV3Settings = New System.Windows.Forms.GroupBox()
        Me.cbxSnmpVersions = New System.Windows.Forms.ComboBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.chkSnmpV3ShowPasswords = New System.Windows.Forms.CheckBox()
        Me.cbxSnmpV3EncMethod = New System.Windows.Forms.ComboBox()
        Me.cbxSnmpV3AuthMethod = New System.Windows.Forms.ComboBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.txtSnmpV3EncPassword = New System.Windows.Forms.TextBox()
        Me.txtSnmpV3AuthPassword = New System.Windows.Forms.TextBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.txtSnmpV3Username = New System.Windows.Forms.TextBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gbMainCollectionTemplate = New System.Windows.Forms.GroupBox()
        Me.Panel41 = New System.Windows.Forms.Panel()
        Me.cbxCollectionTemplate = New System.Windows.Forms.ComboBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.gbMainLastContact = New System.Windows.Forms.GroupBox()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.txtLastContact = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.txtLastInventory = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.gbMainNetwork = New System.Windows.Forms.GroupBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.chkSync = New System.Windows.Forms.CheckBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.cbxMonitorInterface = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.chkDynamic = New System.Windows.Forms.CheckBox()
        Me.chkSNMP = New System.Windows.Forms.CheckBox()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.txtInterfaces = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.txtDataIN = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.txtDataOut = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.gbMainStatus = New System.Windows.Forms.GroupBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkSendAlert = New System.Windows.Forms.CheckBox()
        Me.pnlIPs_txts = New System.Windows.Forms.Panel()
        Me.txtUpTime = New System.Windows.Forms.TextBox()
        Me.lblRouterAddress = New System.Windows.Forms.Label()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.btnPush = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.tpPortsMonitors = New System.Windows.Forms.TabPage()
        Me.Panel46 = New System.Windows.Forms.Panel()
        Me.lstPorts = New System.Windows.Forms.ListView()
        Me.ColumnHeader91 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader90 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader92 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label39 = New System.Windows.Forms.Label()
        Me.tpSnmpExplorer = New System.Windows.Forms.TabPage()
        Me.scSMNPExplorerContainer = New System.Windows.Forms.SplitContainer()
        Me.gbSnmpExplorerDisplayOptions = New System.Windows.Forms.GroupBox()
        Me.chkSnmpWalkSeparateListResults = New System.Windows.Forms.CheckBox()
        Me.chkSnmpWalkResultsSince = New System.Windows.Forms.CheckBox()
        Me.rbSnmpWalkViewStyleList = New System.Windows.Forms.RadioButton()
        Me.btnSnmpWalk = New System.Windows.Forms.Button()
        Me.btnSnmpWalkRefresh = New System.Windows.Forms.Button()
        Me.dtpSnmpWalkFromDate = New System.Windows.Forms.DateTimePicker()
        Me.rbSnmpWalkViewStyleTree = New System.Windows.Forms.RadioButton()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.pnlSnmpWalkResultCount = New System.Windows.Forms.Panel()
        Me.lblSnmpWalkResultCount = New System.Windows.Forms.Label()
        Me.btnSnmpWalkCollapseAll = New System.Windows.Forms.Button()
        Me.btnSnmpWalkExpandAll = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gbSnmpWalkResults = New System.Windows.Forms.GroupBox()
        Me.ProgressBarOidParsing = New System.Windows.Forms.ProgressBar()
        Me.lblSnmpResultsPlaceHolder = New System.Windows.Forms.Label()
        Me.tvMIBWalkTree = New System.Windows.Forms.TreeView()
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.gbMibFileResults = New System.Windows.Forms.GroupBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtSnmpWalkMibOid = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtSnmpWalkModule = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.rtbSnmpWalkDescription = New System.Windows.Forms.RichTextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtSnmpWalkAccessString = New System.Windows.Forms.TextBox()
        Me.txtSnmpWalkName = New System.Windows.Forms.TextBox()
        Me.gbSnmpWalkValues = New System.Windows.Forms.GroupBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtSnmpWalkUpdateDate = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtSnmpWalkOid = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtSnmpWalkValue = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtSnmpWalkType = New System.Windows.Forms.TextBox()
        Me.tpSNMPCollectedData = New System.Windows.Forms.TabPage()
        Me.lstSNMPCollectedData = New System.Windows.Forms.ListView()
        Me.lvchSNMPDataOIDKey = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchSNMPDataOIDName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchSNMPDataCollectedValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchSNMPDataValueAverage = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchSNMPDataValueCount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchSNMPDataValueMin = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchSNMPDataValueMax = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchSNMPDataValueLast = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchSNMPDataInterpretAs = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchSNMPDataLastUpdate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label66 = New System.Windows.Forms.Label()
        Me.tpPrinterInfo = New System.Windows.Forms.TabPage()
        Me.scPrinterDetails = New System.Windows.Forms.SplitContainer()
        Me.gbPrinterStatuses = New System.Windows.Forms.GroupBox()
        Me.lblPrinterErrorLastUpdate = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lvPrinterStatuses = New System.Windows.Forms.ListView()
        Me.lvchPrinterErrorName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchPrinterErrorState = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.zgPrinterInkLevels = New ZedGraph.ZedGraphControl()
        Me.lvPrinterDetails = New System.Windows.Forms.ListView()
        Me.lvchSupplyNumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchSupplyDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchLevel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tpInterfaceData = New System.Windows.Forms.TabPage()
        Me.tcInterfaceDataTabs = New System.Windows.Forms.TabControl()
        Me.tpInterfaceGraphSummary = New System.Windows.Forms.TabPage()
        Me.gbInterfaceSummaryProgress = New System.Windows.Forms.GroupBox()
        Me.btnInterfaceSummaryLoadCancel = New System.Windows.Forms.Button()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.pbarInterfaceSummary = New System.Windows.Forms.ProgressBar()
        Me.gbInterfaceSummaryZoom = New System.Windows.Forms.GroupBox()
        Me.tbarInterfaceSummaryZoom = New System.Windows.Forms.TrackBar()
        Me.lblInterfaceSummaryZoomOut = New System.Windows.Forms.Label()
        Me.lblInterfaceSummaryZoomIn = New System.Windows.Forms.Label()
        Me.hbarInterfaceSummary = New System.Windows.Forms.HScrollBar()
        Me.zgInterfaceGraphSummary = New ZedGraph.ZedGraphControl()
        Me.gbInterfaceSummaryParameters = New System.Windows.Forms.GroupBox()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.chkInterfaceSummaryGridlines = New System.Windows.Forms.CheckBox()
        Me.chkInterfaceSummaryLegend = New System.Windows.Forms.CheckBox()
        Me.cmbTimeRange = New System.Windows.Forms.ComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.btnInterfaceSummaryRefresh = New System.Windows.Forms.Button()
        Me.tpInterfaceGraphBreakdown = New System.Windows.Forms.TabPage()
        Me.gbInterfaceBreakdownParameters = New System.Windows.Forms.GroupBox()
        Me.pInterfaceParameters = New System.Windows.Forms.Panel()
        Me.pbInterfaceBreakdownBookmark = New System.Windows.Forms.PictureBox()
        Me.chkInterfaceBreakdownBookmark = New System.Windows.Forms.CheckBox()
        Me.chkInterfaceBreakdownPointLabels = New System.Windows.Forms.CheckBox()
        Me.chkInterfaceBreakdownGridlines = New System.Windows.Forms.CheckBox()
        Me.chkInterfaceBreakdownLegend = New System.Windows.Forms.CheckBox()
        Me.cmbInterfaceBreakdownScale = New System.Windows.Forms.ComboBox()
        Me.cmbInterfaceBreakdownIndex = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.btnInterfaceBreakdownRefresh = New System.Windows.Forms.Button()
        Me.dtpInterfaceBreakdownToDate = New System.Windows.Forms.DateTimePicker()
        Me.cmbInterfaceBreakdownField1 = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.dtpInterfaceBreakdownFromDate = New System.Windows.Forms.DateTimePicker()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cmbInterfaceBreakdownField2 = New System.Windows.Forms.ComboBox()
        Me.hbarInterfaceBreakdown = New System.Windows.Forms.HScrollBar()
        Me.gbInterfaceBreakdownZoom = New System.Windows.Forms.GroupBox()
        Me.tbarInterfaceBreakdownZoom = New System.Windows.Forms.TrackBar()
        Me.lblInterfaceBreakdownZoomOut = New System.Windows.Forms.Label()
        Me.lblInterfaceBreakdownZoomIn = New System.Windows.Forms.Label()
        Me.zgInterfaceGraphBreakdown = New ZedGraph.ZedGraphControl()
        Me.tpInterfaceSampledData = New System.Windows.Forms.TabPage()
        Me.graphInterfaceSampledData = New MireVia.ucInterfaceSampledDataGraph()
        Me.tpInterfaceSampledDataHistorical = New System.Windows.Forms.TabPage()
        Me.graphInterfaceSampledHistoricalData = New MireVia.ucInterfaceSampledDataHistoricalGraph()
        Me.tpInterfaceHCSampledData = New System.Windows.Forms.TabPage()
        Me.graphInterfaceHCSampledData = New MireVia.ucInterfaceSampledDataGraph()
        Me.tpInterfaceHCSampledDataHistorical = New System.Windows.Forms.TabPage()
        Me.graphInterfaceHCSampledHistoricalData = New MireVia.ucInterfaceSampledDataHistoricalGraph()
        Me.tpStorageDetails = New System.Windows.Forms.TabPage()
        Me.scStorageDetails = New System.Windows.Forms.SplitContainer()
        Me.scStorageDetailGraphs = New System.Windows.Forms.SplitContainer()
        Me.zgStorageSummary = New ZedGraph.ZedGraphControl()
        Me.zgStorageTotalSize = New ZedGraph.ZedGraphControl()
        Me.scStorageDetailsBottom = New System.Windows.Forms.SplitContainer()
        Me.pStorageDeviceDetails = New System.Windows.Forms.Panel()
        Me.lvStorageDevices = New System.Windows.Forms.ListView()
        Me.lvchStorageColor = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchStorageIndex = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchStorageType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchStorageDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchStorageUnits = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchStorageSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchStorageUsed = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvchStorageFailures = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label64 = New System.Windows.Forms.Label()
        Me.zgStorageBreakdown = New ZedGraph.ZedGraphControl()
        Me.TabPageCustomData = New System.Windows.Forms.TabPage()
        Me.TabControlCustomDataDisplay = New System.Windows.Forms.TabControl()
        Me.TabPageCustomDataCurrent = New System.Windows.Forms.TabPage()
        Me.ButtonRefreshData = New System.Windows.Forms.Button()
        Me.ListViewCustomCurrentData = New System.Windows.Forms.ListView()
        Me.TabPageCustomHistoricalDataGraph = New System.Windows.Forms.TabPage()
        Me.ZedGraphControlCustomData = New ZedGraph.ZedGraphControl()
        Me.GroupBoxCustonDataParameters = New System.Windows.Forms.GroupBox()
        Me.Panel47 = New System.Windows.Forms.Panel()
        Me.LabelCustomDataNoHistorical = New System.Windows.Forms.Label()
        Me.CheckBoxCustomDataPointLabels = New System.Windows.Forms.CheckBox()
        Me.CheckBoxCustomDataGridLines = New System.Windows.Forms.CheckBox()
        Me.CheckBoxCustomDataLegend = New System.Windows.Forms.CheckBox()
        Me.ComboBoxCustomGraphIndex = New System.Windows.Forms.ComboBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.ButtonCustomDataRefresh = New System.Windows.Forms.Button()
        Me.DateTimePickerCustomDataEnd = New System.Windows.Forms.DateTimePicker()
        Me.ComboBoxCustomDataFieldOne = New System.Windows.Forms.ComboBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.DateTimePickerCustomDataStart = New System.Windows.Forms.DateTimePicker()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.ComboBoxCustomDataFieldTwo = New System.Windows.Forms.ComboBox()
        Me.ButtonRefreshTemplates = New System.Windows.Forms.Button()
        Me.ComboBoxCustomDataTemplate = New System.Windows.Forms.ComboBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.TabPageTickets = New System.Windows.Forms.TabPage()
        Me.UcTicketsList = New MireVia.ucTicketsList()
        Me.TabPageMonitors = New System.Windows.Forms.TabPage()
        Me.ListViewMonitors = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.mnuBeginButton = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiProbeCommands = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCollectAsap = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRediscover = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGetOidValue = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSetOidValue = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSnmpWalk = New System.Windows.Forms.ToolStripMenuItem()
        Me.imgSNMP = New System.Windows.Forms.ImageList(Me.components)
        Me.barStatus = New System.Windows.Forms.StatusBar()
        Me.tmrStatus = New System.Windows.Forms.Timer(Me.components)
        Me.barCommon = New System.Windows.Forms.Panel()
        Me.splitBar_Refresh = New System.Windows.Forms.Splitter()
        Me.btnFasTalk = New System.Windows.Forms.Button()
        Me.imgFastTalk = New System.Windows.Forms.ImageList(Me.components)
        Me.splitBar_FastTalk = New System.Windows.Forms.Splitter()
        Me.btnCommonBarRefresh = New System.Windows.Forms.Button()
        Me.splitBar_Begin = New System.Windows.Forms.Splitter()
        Me.btnBegin = New System.Windows.Forms.Button()
        Me.ttFormTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.hbarGraphHorizontalBar = New System.Windows.Forms.HScrollBar()
        Me.bgwInterfaceSummaryLoad = New System.ComponentModel.BackgroundWorker()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.btnExpand = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btnTree = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.mnuSnmpTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiSnmpSetValue = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSnmpCreateMonitor = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPageHistoricalData = New System.Windows.Forms.TabPage()
        Me.LabListViewHistoricalData = New MireVia.LabListView()
        Me.LabelNoHistoricalData = New System.Windows.Forms.Label()
        Me.tcNetDeviceTabs.SuspendLayout()
        Me.tpMain.SuspendLayout()
        Me.scMainTab.Panel1.SuspendLayout()
        Me.scMainTab.Panel2.SuspendLayout()
        Me.scMainTab.SuspendLayout()
        Me.pMainTabLeftSide.SuspendLayout()
        Me.gbMainComments.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlExtraProbeData.SuspendLayout()
        Me.gbMainPingResults.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.Panel48.SuspendLayout()
        Me.Panel49.SuspendLayout()
        Me.Panel51.SuspendLayout()
        Me.Panel54.SuspendLayout()
        Me.gbMainSystemInfo.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.gbMainIdentify.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel53.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.pnlIPs_lbls.SuspendLayout()
        Me.Panel52.SuspendLayout()
        Me.gbMainIdentification.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.Panel82.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.pMainTabRightSide.SuspendLayout()
        Me.gbMainAdditionalAlertMessage.SuspendLayout()
        Me.gbMainSnmpV3Settings.SuspendLayout()
        Me.gbMainCollectionTemplate.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.gbMainLastContact.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.gbMainNetwork.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.gbMainStatus.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlIPs_txts.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.tpPortsMonitors.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.tpSnmpExplorer.SuspendLayout()
        Me.scSMNPExplorerContainer.Panel1.SuspendLayout()
        Me.scSMNPExplorerContainer.Panel2.SuspendLayout()
        Me.scSMNPExplorerContainer.SuspendLayout()
        Me.gbSnmpExplorerDisplayOptions.SuspendLayout()
        Me.pnlSnmpWalkResultCount.SuspendLayout()
        Me.gbSnmpWalkResults.SuspendLayout()
        Me.gbMibFileResults.SuspendLayout()
        Me.gbSnmpWalkValues.SuspendLayout()
        Me.tpSNMPCollectedData.SuspendLayout()
        Me.tpPrinterInfo.SuspendLayout()
        Me.scPrinterDetails.Panel1.SuspendLayout()
        Me.scPrinterDetails.Panel2.SuspendLayout()
        Me.scPrinterDetails.SuspendLayout()
        Me.gbPrinterStatuses.SuspendLayout()
        Me.tpInterfaceData.SuspendLayout()
        Me.tcInterfaceDataTabs.SuspendLayout()
        Me.tpInterfaceGraphSummary.SuspendLayout()
        Me.gbInterfaceSummaryProgress.SuspendLayout()
        Me.gbInterfaceSummaryZoom.SuspendLayout()
        CType(Me.tbarInterfaceSummaryZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInterfaceSummaryParameters.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.tpInterfaceGraphBreakdown.SuspendLayout()
        Me.gbInterfaceBreakdownParameters.SuspendLayout()
        Me.pInterfaceParameters.SuspendLayout()
        CType(Me.pbInterfaceBreakdownBookmark, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInterfaceBreakdownZoom.SuspendLayout()
        CType(Me.tbarInterfaceBreakdownZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpInterfaceSampledData.SuspendLayout()
        Me.tpInterfaceSampledDataHistorical.SuspendLayout()
        Me.tpInterfaceHCSampledData.SuspendLayout()
        Me.tpInterfaceHCSampledDataHistorical.SuspendLayout()
        Me.tpStorageDetails.SuspendLayout()
        Me.scStorageDetails.Panel1.SuspendLayout()
        Me.scStorageDetails.Panel2.SuspendLayout()
        Me.scStorageDetails.SuspendLayout()
        Me.scStorageDetailGraphs.Panel1.SuspendLayout()
        Me.scStorageDetailGraphs.Panel2.SuspendLayout()
        Me.scStorageDetailGraphs.SuspendLayout()
        Me.scStorageDetailsBottom.Panel1.SuspendLayout()
        Me.scStorageDetailsBottom.Panel2.SuspendLayout()
        Me.scStorageDetailsBottom.SuspendLayout()
        Me.pStorageDeviceDetails.SuspendLayout()
        Me.TabPageCustomData.SuspendLayout()
        Me.TabControlCustomDataDisplay.SuspendLayout()
        Me.TabPageCustomDataCurrent.SuspendLayout()
        Me.TabPageCustomHistoricalDataGraph.SuspendLayout()
        Me.GroupBoxCustonDataParameters.SuspendLayout()
        Me.Panel47.SuspendLayout()
        Me.TabPageTickets.SuspendLayout()
        Me.TabPageMonitors.SuspendLayout()
        Me.mnuBeginButton.SuspendLayout()
        Me.barCommon.SuspendLayout()
        Me.mnuSnmpTree.SuspendLayout()
        Me.TabPageHistoricalData.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuConnect
        '
        Me.mnuConnect.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem44, Me.MenuItem42, Me.MenuItem43})
        '
        'MenuItem44
        '
        Me.MenuItem44.Index = 0
        Me.MenuItem44.Text = "Connect"
        '
        'MenuItem42
        '
        Me.MenuItem42.Index = 1
        Me.MenuItem42.Text = "Create Monitor"
        '
        'MenuItem43
        '
        Me.MenuItem43.Index = 2
        Me.MenuItem43.Text = "Custom Monitor"
        Me.MenuItem43.Visible = False
        '
        'tcNetDeviceTabs
        '
        Me.tcNetDeviceTabs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tcNetDeviceTabs.Controls.Add(Me.tpMain)
        Me.tcNetDeviceTabs.Controls.Add(Me.tpPortsMonitors)
        Me.tcNetDeviceTabs.Controls.Add(Me.tpSnmpExplorer)
        Me.tcNetDeviceTabs.Controls.Add(Me.tpSNMPCollectedData)
        Me.tcNetDeviceTabs.Controls.Add(Me.tpPrinterInfo)
        Me.tcNetDeviceTabs.Controls.Add(Me.tpInterfaceData)
        Me.tcNetDeviceTabs.Controls.Add(Me.tpStorageDetails)
        Me.tcNetDeviceTabs.Controls.Add(Me.TabPageCustomData)
        Me.tcNetDeviceTabs.Controls.Add(Me.TabPageTickets)
        Me.tcNetDeviceTabs.Controls.Add(Me.TabPageMonitors)
        Me.tcNetDeviceTabs.Location = New System.Drawing.Point(0, 3)
        Me.tcNetDeviceTabs.Name = "tcNetDeviceTabs"
        Me.tcNetDeviceTabs.SelectedIndex = 0
        Me.tcNetDeviceTabs.Size = New System.Drawing.Size(1117, 812)
        Me.tcNetDeviceTabs.TabIndex = 0
        '
        'tpMain
        '
        Me.tpMain.BackColor = System.Drawing.Color.Gray
        Me.tpMain.Controls.Add(Me.scMainTab)
        Me.tpMain.Location = New System.Drawing.Point(4, 22)
        Me.tpMain.Name = "tpMain"
        Me.tpMain.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMain.Size = New System.Drawing.Size(1109, 786)
        Me.tpMain.TabIndex = 0
        Me.tpMain.Text = "Main"
        '
        'scMainTab
        '
        Me.scMainTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMainTab.Location = New System.Drawing.Point(3, 3)
        Me.scMainTab.Name = "scMainTab"
        '
        'scMainTab.Panel1
        '
        Me.scMainTab.Panel1.Controls.Add(Me.pMainTabLeftSide)
        '
        'scMainTab.Panel2
        '
        Me.scMainTab.Panel2.Controls.Add(Me.pMainTabRightSide)
        Me.scMainTab.Panel2.Controls.Add(Me.Panel31)
        Me.scMainTab.Panel2.Controls.Add(Me.Panel32)
        Me.scMainTab.Panel2.Controls.Add(Me.Panel21)
        Me.scMainTab.Size = New System.Drawing.Size(1103, 780)
        Me.scMainTab.SplitterDistance = 539
        Me.scMainTab.SplitterWidth = 6
        Me.scMainTab.TabIndex = 27
        '
        'pMainTabLeftSide
        '
        Me.pMainTabLeftSide.AutoScroll = True
        Me.pMainTabLeftSide.AutoSize = True
        Me.pMainTabLeftSide.Controls.Add(Me.gbMainComments)
        Me.pMainTabLeftSide.Controls.Add(Me.Label4)
        Me.pMainTabLeftSide.Controls.Add(Me.gbMainPingResults)
        Me.pMainTabLeftSide.Controls.Add(Me.lblPingResultsSpacer)
        Me.pMainTabLeftSide.Controls.Add(Me.gbMainSystemInfo)
        Me.pMainTabLeftSide.Controls.Add(Me.lblSystemInfoSpacer)
        Me.pMainTabLeftSide.Controls.Add(Me.gbMainIdentify)
        Me.pMainTabLeftSide.Controls.Add(Me.Label2)
        Me.pMainTabLeftSide.Controls.Add(Me.gbMainIdentification)
        Me.pMainTabLeftSide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pMainTabLeftSide.Location = New System.Drawing.Point(0, 0)
        Me.pMainTabLeftSide.Name = "pMainTabLeftSide"
        Me.pMainTabLeftSide.Size = New System.Drawing.Size(539, 780)
        Me.pMainTabLeftSide.TabIndex = 27
        '
        'gbMainComments
        '
        Me.gbMainComments.Controls.Add(Me.Panel2)
        Me.gbMainComments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbMainComments.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbMainComments.Location = New System.Drawing.Point(0, 715)
        Me.gbMainComments.MinimumSize = New System.Drawing.Size(300, 150)
        Me.gbMainComments.Name = "gbMainComments"
        Me.gbMainComments.Size = New System.Drawing.Size(539, 150)
        Me.gbMainComments.TabIndex = 4
        Me.gbMainComments.TabStop = False
        Me.gbMainComments.Text = "Comments and Information"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlExtraProbeData)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 17)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel2.Size = New System.Drawing.Size(533, 130)
        Me.Panel2.TabIndex = 2
        '
        'pnlExtraProbeData
        '
        Me.pnlExtraProbeData.AutoScroll = True
        Me.pnlExtraProbeData.Controls.Add(Me.txtDesc)
        Me.pnlExtraProbeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExtraProbeData.Location = New System.Drawing.Point(5, 5)
        Me.pnlExtraProbeData.Name = "pnlExtraProbeData"
        Me.pnlExtraProbeData.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.pnlExtraProbeData.Size = New System.Drawing.Size(523, 120)
        Me.pnlExtraProbeData.TabIndex = 2
        '
        'txtDesc
        '
        Me.txtDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtDesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtDesc.Location = New System.Drawing.Point(0, 3)
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(523, 114)
        Me.txtDesc.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Location = New System.Drawing.Point(0, 702)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(539, 13)
        Me.Label4.TabIndex = 37
        '
        'gbMainPingResults
        '
        Me.gbMainPingResults.Controls.Add(Me.Panel26)
        Me.gbMainPingResults.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbMainPingResults.Location = New System.Drawing.Point(0, 570)
        Me.gbMainPingResults.Name = "gbMainPingResults"
        Me.gbMainPingResults.Size = New System.Drawing.Size(539, 132)
        Me.gbMainPingResults.TabIndex = 3
        Me.gbMainPingResults.TabStop = False
        Me.gbMainPingResults.Text = "Ping Results"
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.Panel39)
        Me.Panel26.Controls.Add(Me.Panel40)
        Me.Panel26.Controls.Add(Me.Panel48)
        Me.Panel26.Controls.Add(Me.Panel49)
        Me.Panel26.Controls.Add(Me.Panel51)
        Me.Panel26.Controls.Add(Me.Panel54)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel26.Location = New System.Drawing.Point(3, 17)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel26.Size = New System.Drawing.Size(533, 112)
        Me.Panel26.TabIndex = 1
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.txtPingLastUpdate)
        Me.Panel39.Controls.Add(Me.Label52)
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel39.Location = New System.Drawing.Point(5, 90)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel39.Size = New System.Drawing.Size(523, 17)
        Me.Panel39.TabIndex = 30
        '
        'txtPingLastUpdate
        '
        Me.txtPingLastUpdate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPingLastUpdate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPingLastUpdate.Location = New System.Drawing.Point(92, 2)
        Me.txtPingLastUpdate.Name = "txtPingLastUpdate"
        Me.txtPingLastUpdate.ReadOnly = True
        Me.txtPingLastUpdate.Size = New System.Drawing.Size(429, 14)
        Me.txtPingLastUpdate.TabIndex = 5
        Me.txtPingLastUpdate.TabStop = False
        '
        'Label52
        '
        Me.Label52.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label52.Location = New System.Drawing.Point(2, 2)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(90, 13)
        Me.Label52.TabIndex = 4
        Me.Label52.Tag = ""
        Me.Label52.Text = "Last Update"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.txtPingLatencyLastTen)
        Me.Panel40.Controls.Add(Me.Label65)
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel40.Location = New System.Drawing.Point(5, 73)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel40.Size = New System.Drawing.Size(523, 17)
        Me.Panel40.TabIndex = 29
        '
        'txtPingLatencyLastTen
        '
        Me.txtPingLatencyLastTen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPingLatencyLastTen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPingLatencyLastTen.Location = New System.Drawing.Point(92, 2)
        Me.txtPingLatencyLastTen.Name = "txtPingLatencyLastTen"
        Me.txtPingLatencyLastTen.ReadOnly = True
        Me.txtPingLatencyLastTen.Size = New System.Drawing.Size(429, 14)
        Me.txtPingLatencyLastTen.TabIndex = 4
        Me.txtPingLatencyLastTen.TabStop = False
        '
        'Label65
        '
        Me.Label65.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label65.Location = New System.Drawing.Point(2, 2)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(90, 13)
        Me.Label65.TabIndex = 4
        Me.Label65.Tag = ""
        Me.Label65.Text = "Latency (last 10)"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel48
        '
        Me.Panel48.Controls.Add(Me.txtPingLatencyLast)
        Me.Panel48.Controls.Add(Me.Label68)
        Me.Panel48.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel48.Location = New System.Drawing.Point(5, 56)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel48.Size = New System.Drawing.Size(523, 17)
        Me.Panel48.TabIndex = 27
        '
        'txtPingLatencyLast
        '
        Me.txtPingLatencyLast.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPingLatencyLast.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPingLatencyLast.Location = New System.Drawing.Point(92, 2)
        Me.txtPingLatencyLast.Name = "txtPingLatencyLast"
        Me.txtPingLatencyLast.ReadOnly = True
        Me.txtPingLatencyLast.Size = New System.Drawing.Size(429, 14)
        Me.txtPingLatencyLast.TabIndex = 3
        Me.txtPingLatencyLast.TabStop = False
        '
        'Label68
        '
        Me.Label68.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label68.Location = New System.Drawing.Point(2, 2)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(90, 13)
        Me.Label68.TabIndex = 4
        Me.Label68.Tag = ""
        Me.Label68.Text = "Latency (last)"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel49
        '
        Me.Panel49.Controls.Add(Me.txtPingLatency)
        Me.Panel49.Controls.Add(Me.Label69)
        Me.Panel49.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel49.Location = New System.Drawing.Point(5, 39)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel49.Size = New System.Drawing.Size(523, 17)
        Me.Panel49.TabIndex = 24
        '
        'txtPingLatency
        '
        Me.txtPingLatency.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPingLatency.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPingLatency.Location = New System.Drawing.Point(92, 2)
        Me.txtPingLatency.Name = "txtPingLatency"
        Me.txtPingLatency.ReadOnly = True
        Me.txtPingLatency.Size = New System.Drawing.Size(429, 14)
        Me.txtPingLatency.TabIndex = 2
        Me.txtPingLatency.TabStop = False
        '
        'Label69
        '
        Me.Label69.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label69.Location = New System.Drawing.Point(2, 2)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(90, 13)
        Me.Label69.TabIndex = 4
        Me.Label69.Tag = ""
        Me.Label69.Text = "Latency"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel51
        '
        Me.Panel51.Controls.Add(Me.txtPingSuccesses)
        Me.Panel51.Controls.Add(Me.Label70)
        Me.Panel51.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel51.Location = New System.Drawing.Point(5, 22)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel51.Size = New System.Drawing.Size(523, 17)
        Me.Panel51.TabIndex = 26
        '
        'txtPingSuccesses
        '
        Me.txtPingSuccesses.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPingSuccesses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPingSuccesses.Location = New System.Drawing.Point(92, 2)
        Me.txtPingSuccesses.Name = "txtPingSuccesses"
        Me.txtPingSuccesses.ReadOnly = True
        Me.txtPingSuccesses.Size = New System.Drawing.Size(429, 14)
        Me.txtPingSuccesses.TabIndex = 1
        Me.txtPingSuccesses.TabStop = False
        '
        'Label70
        '
        Me.Label70.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label70.Location = New System.Drawing.Point(2, 2)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(90, 13)
        Me.Label70.TabIndex = 4
        Me.Label70.Tag = ""
        Me.Label70.Text = "Successes"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel54
        '
        Me.Panel54.Controls.Add(Me.txtPingAttempts)
        Me.Panel54.Controls.Add(Me.Label71)
        Me.Panel54.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel54.Location = New System.Drawing.Point(5, 5)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel54.Size = New System.Drawing.Size(523, 17)
        Me.Panel54.TabIndex = 28
        '
        'txtPingAttempts
        '
        Me.txtPingAttempts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPingAttempts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPingAttempts.Location = New System.Drawing.Point(92, 2)
        Me.txtPingAttempts.Name = "txtPingAttempts"
        Me.txtPingAttempts.ReadOnly = True
        Me.txtPingAttempts.Size = New System.Drawing.Size(429, 14)
        Me.txtPingAttempts.TabIndex = 0
        Me.txtPingAttempts.TabStop = False
        '
        'Label71
        '
        Me.Label71.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label71.Location = New System.Drawing.Point(2, 2)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(90, 13)
        Me.Label71.TabIndex = 4
        Me.Label71.Tag = ""
        Me.Label71.Text = "Attempts"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPingResultsSpacer
        '
        Me.lblPingResultsSpacer.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPingResultsSpacer.Location = New System.Drawing.Point(0, 557)
        Me.lblPingResultsSpacer.Name = "lblPingResultsSpacer"
        Me.lblPingResultsSpacer.Size = New System.Drawing.Size(539, 13)
        Me.lblPingResultsSpacer.TabIndex = 39
        '
        'gbMainSystemInfo
        '
        Me.gbMainSystemInfo.Controls.Add(Me.Panel4)
        Me.gbMainSystemInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbMainSystemInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbMainSystemInfo.Location = New System.Drawing.Point(0, 391)
        Me.gbMainSystemInfo.Name = "gbMainSystemInfo"
        Me.gbMainSystemInfo.Size = New System.Drawing.Size(539, 166)
        Me.gbMainSystemInfo.TabIndex = 2
        Me.gbMainSystemInfo.TabStop = False
        Me.gbMainSystemInfo.Text = "System Info (SNMP)"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel36)
        Me.Panel4.Controls.Add(Me.Panel38)
        Me.Panel4.Controls.Add(Me.Panel37)
        Me.Panel4.Controls.Add(Me.Panel20)
        Me.Panel4.Controls.Add(Me.Panel29)
        Me.Panel4.Controls.Add(Me.Panel19)
        Me.Panel4.Controls.Add(Me.Panel28)
        Me.Panel4.Controls.Add(Me.Panel30)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 17)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel4.Size = New System.Drawing.Size(533, 146)
        Me.Panel4.TabIndex = 0
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.txtSysLastContact)
        Me.Panel36.Controls.Add(Me.Label61)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(5, 124)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel36.Size = New System.Drawing.Size(523, 17)
        Me.Panel36.TabIndex = 31
        '
        'txtSysLastContact
        '
        Me.txtSysLastContact.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSysLastContact.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSysLastContact.Location = New System.Drawing.Point(92, 2)
        Me.txtSysLastContact.Name = "txtSysLastContact"
        Me.txtSysLastContact.ReadOnly = True
        Me.txtSysLastContact.Size = New System.Drawing.Size(429, 14)
        Me.txtSysLastContact.TabIndex = 7
        Me.txtSysLastContact.TabStop = False
        '
        'Label61
        '
        Me.Label61.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label61.Location = New System.Drawing.Point(2, 2)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(90, 13)
        Me.Label61.TabIndex = 4
        Me.Label61.Tag = ""
        Me.Label61.Text = "Last Contact"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.txtSysUpTime)
        Me.Panel38.Controls.Add(Me.Label63)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel38.Location = New System.Drawing.Point(5, 107)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel38.Size = New System.Drawing.Size(523, 17)
        Me.Panel38.TabIndex = 29
        '
        'txtSysUpTime
        '
        Me.txtSysUpTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSysUpTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSysUpTime.Location = New System.Drawing.Point(92, 2)
        Me.txtSysUpTime.Name = "txtSysUpTime"
        Me.txtSysUpTime.ReadOnly = True
        Me.txtSysUpTime.Size = New System.Drawing.Size(429, 14)
        Me.txtSysUpTime.TabIndex = 6
        Me.txtSysUpTime.TabStop = False
        '
        'Label63
        '
        Me.Label63.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label63.Location = New System.Drawing.Point(2, 2)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(90, 13)
        Me.Label63.TabIndex = 4
        Me.Label63.Tag = ""
        Me.Label63.Text = "Uptime"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.txtSysServices)
        Me.Panel37.Controls.Add(Me.Label62)
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel37.Location = New System.Drawing.Point(5, 90)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel37.Size = New System.Drawing.Size(523, 17)
        Me.Panel37.TabIndex = 30
        '
        'txtSysServices
        '
        Me.txtSysServices.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSysServices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSysServices.Location = New System.Drawing.Point(92, 2)
        Me.txtSysServices.Name = "txtSysServices"
        Me.txtSysServices.ReadOnly = True
        Me.txtSysServices.Size = New System.Drawing.Size(429, 14)
        Me.txtSysServices.TabIndex = 5
        Me.txtSysServices.TabStop = False
        '
        'Label62
        '
        Me.Label62.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label62.Location = New System.Drawing.Point(2, 2)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(90, 13)
        Me.Label62.TabIndex = 4
        Me.Label62.Tag = ""
        Me.Label62.Text = "Services"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.txtSysObjectID)
        Me.Panel20.Controls.Add(Me.Label56)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(5, 73)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel20.Size = New System.Drawing.Size(523, 17)
        Me.Panel20.TabIndex = 25
        '
        'txtSysObjectID
        '
        Me.txtSysObjectID.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSysObjectID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSysObjectID.Location = New System.Drawing.Point(92, 2)
        Me.txtSysObjectID.Name = "txtSysObjectID"
        Me.txtSysObjectID.ReadOnly = True
        Me.txtSysObjectID.Size = New System.Drawing.Size(429, 14)
        Me.txtSysObjectID.TabIndex = 4
        Me.txtSysObjectID.TabStop = False
        '
        'Label56
        '
        Me.Label56.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label56.Location = New System.Drawing.Point(2, 2)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(90, 13)
        Me.Label56.TabIndex = 4
        Me.Label56.Tag = ""
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
#End Region
End Class
