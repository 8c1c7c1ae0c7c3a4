Partial Class frmAgentWizard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabStart = New System.Windows.Forms.TabPage()
        Me.pnlStart_Top = New System.Windows.Forms.Panel()
        Me.pnlStart_Mid = New System.Windows.Forms.Panel()
        Me.rbMME = New System.Windows.Forms.RadioButton()
        Me.rbMMW = New System.Windows.Forms.RadioButton()
        Me.rbMMF = New System.Windows.Forms.RadioButton()
        Me.rbMMS = New System.Windows.Forms.RadioButton()
        Me.rbMMPC = New System.Windows.Forms.RadioButton()
        Me.rbMMSI = New System.Windows.Forms.RadioButton()
        Me.rbMML = New System.Windows.Forms.RadioButton()
        Me.rbMNW = New System.Windows.Forms.RadioButton()
        Me.rbMMN = New System.Windows.Forms.RadioButton()
        Me.rbMSM = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlStart_Bottom = New System.Windows.Forms.Panel()
        Me.btnCancel1 = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btnMainNext = New System.Windows.Forms.Button()
        Me.TabMaint = New System.Windows.Forms.TabPage()
        Me.pnlTask_Top = New System.Windows.Forms.Panel()
        Me.pnlTask_Mid = New System.Windows.Forms.Panel()
        Me.txtParam = New System.Windows.Forms.TextBox()
        Me.lblParam = New System.Windows.Forms.Label()
        Me.cbxMaintTask = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlTask_Bottom = New System.Windows.Forms.Panel()
        Me.btnTaskBack = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.btnTaskNext = New System.Windows.Forms.Button()
        Me.TabNet = New System.Windows.Forms.TabPage()
        Me.pnlNet_Top = New System.Windows.Forms.Panel()
        Me.pnlNet_Mid = New System.Windows.Forms.Panel()
        Me.rbPSNMP = New System.Windows.Forms.RadioButton()
        Me.rbPUDP = New System.Windows.Forms.RadioButton()
        Me.rbPTCP = New System.Windows.Forms.RadioButton()
        Me.rbPPing = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlNet_Bottom = New System.Windows.Forms.Panel()
        Me.btnProtoBack = New System.Windows.Forms.Button()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.btnProtoNext = New System.Windows.Forms.Button()
        Me.TabEvent = New System.Windows.Forms.TabPage()
        Me.pnlEvent_Top = New System.Windows.Forms.Panel()
        Me.pnlEvent_Mid = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkEvtLocal = New System.Windows.Forms.CheckBox()
        Me.lblEvtMsgI = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.pnlEvent5 = New System.Windows.Forms.Panel()
        Me.txtEventMsg = New System.Windows.Forms.TextBox()
        Me.lblEvtMsg = New System.Windows.Forms.Label()
        Me.pnlEvent4 = New System.Windows.Forms.Panel()
        Me.txtEventID = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlEvent3 = New System.Windows.Forms.Panel()
        Me.txtEvtSource = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlEvent2 = New System.Windows.Forms.Panel()
        Me.cbxEvtType = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.pnlEvent1 = New System.Windows.Forms.Panel()
        Me.cbxEvtLogFile = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlEvent_Bottom = New System.Windows.Forms.Panel()
        Me.btnEventBack = New System.Windows.Forms.Button()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.btnEventNext = New System.Windows.Forms.Button()
        Me.TabSystemInfo = New System.Windows.Forms.TabPage()
        Me.pnlSystem_Top = New System.Windows.Forms.Panel()
        Me.pnlSystem_Mid = New System.Windows.Forms.Panel()
        Me.pnlSystem1 = New System.Windows.Forms.Panel()
        Me.cbxSystemInfo = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlSystem_Bottom = New System.Windows.Forms.Panel()
        Me.btnSysBack = New System.Windows.Forms.Button()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.btnSysNext = New System.Windows.Forms.Button()
        Me.TabPerf = New System.Windows.Forms.TabPage()
        Me.pnlPerf_Top = New System.Windows.Forms.Panel()
        Me.pnlPerf_Mid = New System.Windows.Forms.Panel()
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
        Me.cbxPerfPresets = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.pnlPerf_Bottom = New System.Windows.Forms.Panel()
        Me.btnPerfBack = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.btnPerfNext = New System.Windows.Forms.Button()
        Me.TabServices = New System.Windows.Forms.TabPage()
        Me.pnlSVC_Top = New System.Windows.Forms.Panel()
        Me.pnlSVC_Mid = New System.Windows.Forms.Panel()
        Me.pnlSVC3 = New System.Windows.Forms.Panel()
        Me.ChkSrvProcType = New System.Windows.Forms.CheckBox()
        Me.pnlSVC2 = New System.Windows.Forms.Panel()
        Me.cbxSrvProcName = New System.Windows.Forms.ComboBox()
        Me.lblSrvProcName = New System.Windows.Forms.Label()
        Me.pnlSVC1 = New System.Windows.Forms.Panel()
        Me.cbxSvcProcess = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.pnlSVC_Bottom = New System.Windows.Forms.Panel()
        Me.btnSvcBack = New System.Windows.Forms.Button()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.btnSvcNext = New System.Windows.Forms.Button()
        Me.TabFiles = New System.Windows.Forms.TabPage()
        Me.pnlFiles_Top = New System.Windows.Forms.Panel()
        Me.pnlFiles_Mid = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlFiles1 = New System.Windows.Forms.Panel()
        Me.gbxFDSize = New System.Windows.Forms.GroupBox()
        Me.pnlgbxFDSize2 = New System.Windows.Forms.Panel()
        Me.txtFileDirSizeL = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.lblFileDirSizeL = New System.Windows.Forms.Label()
        Me.pnlgbxFDSize1 = New System.Windows.Forms.Panel()
        Me.txtFileDirSizeG = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.lblFileDirSizeG = New System.Windows.Forms.Label()
        Me.gbxFileOptions = New System.Windows.Forms.GroupBox()
        Me.ChkFileSize = New System.Windows.Forms.CheckBox()
        Me.chkFileDirExists = New System.Windows.Forms.CheckBox()
        Me.chkFileDirectory = New System.Windows.Forms.CheckBox()
        Me.txtFileDir = New System.Windows.Forms.TextBox()
        Me.mnuEnvironment = New System.Windows.Forms.ContextMenu()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.MenuItem16 = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.MenuItem18 = New System.Windows.Forms.MenuItem()
        Me.MenuItem19 = New System.Windows.Forms.MenuItem()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.pnlFiles_Bottom = New System.Windows.Forms.Panel()
        Me.btnFileBack = New System.Windows.Forms.Button()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.btnFileNext = New System.Windows.Forms.Button()
        Me.TabHost = New System.Windows.Forms.TabPage()
        Me.pnlHost_Top = New System.Windows.Forms.Panel()
        Me.pnlHost_Mid = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtNetHost = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.pnlHost_Bottom = New System.Windows.Forms.Panel()
        Me.btnHostBack = New System.Windows.Forms.Button()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.btnHostNext = New System.Windows.Forms.Button()
        Me.TabTCPUDP = New System.Windows.Forms.TabPage()
        Me.pnlTCP_Top = New System.Windows.Forms.Panel()
        Me.pnlTCP_Mid = New System.Windows.Forms.Panel()
        Me.txtDataOut = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.pnlTCP1 = New System.Windows.Forms.Panel()
        Me.cbxPort = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblTCPTitle = New System.Windows.Forms.Label()
        Me.pnlTCP_Bottom = New System.Windows.Forms.Panel()
        Me.btnTCPBack = New System.Windows.Forms.Button()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.btnTCPNext = New System.Windows.Forms.Button()
        Me.TabSNMP = New System.Windows.Forms.TabPage()
        Me.pnlOID_Top = New System.Windows.Forms.Panel()
        Me.pnlOID_Mid = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.cbxSNMPCheck = New System.Windows.Forms.ComboBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.cbxSNMPModel = New System.Windows.Forms.ComboBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.cbxSNMPMan = New System.Windows.Forms.ComboBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cbxSNMPGroup = New System.Windows.Forms.ComboBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.txtNetOID = New System.Windows.Forms.TextBox()
        Me.pnlOID2 = New System.Windows.Forms.Panel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.pnlOID1 = New System.Windows.Forms.Panel()
        Me.txtNetCommunity = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.pnlOID_Bottom = New System.Windows.Forms.Panel()
        Me.btnSNMPBack = New System.Windows.Forms.Button()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.btnSNMPNext = New System.Windows.Forms.Button()
        Me.TabCompare = New System.Windows.Forms.TabPage()
        Me.pnlCompare_Top = New System.Windows.Forms.Panel()
        Me.pnlCompare_Mid = New System.Windows.Forms.Panel()
        Me.pnlCompare2 = New System.Windows.Forms.Panel()
        Me.lblCompareAgainst = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.pnlCompare1 = New System.Windows.Forms.Panel()
        Me.cbxComparor = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lblComparisonTitle = New System.Windows.Forms.Label()
        Me.pnlCompare_Bottom = New System.Windows.Forms.Panel()
        Me.btnCompareBack = New System.Windows.Forms.Button()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.btnCompareNext = New System.Windows.Forms.Button()
        Me.TabWhere = New System.Windows.Forms.TabPage()
        Me.pnlWhere_Top = New System.Windows.Forms.Panel()
        Me.pnlWhere_Mid = New System.Windows.Forms.Panel()
        Me.pnlWhere3 = New System.Windows.Forms.Panel()
        Me.cbxComputers = New System.Windows.Forms.ComboBox()
        Me.lblComputer = New System.Windows.Forms.Label()
        Me.cbxLocations = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbxClients = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlWhere2 = New System.Windows.Forms.Panel()
        Me.cbxAgentGroup = New System.Windows.Forms.ComboBox()
        Me.pnlWhere1 = New System.Windows.Forms.Panel()
        Me.lblGroups = New System.Windows.Forms.Label()
        Me.btnGroupEd = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlWhere_Bottom = New System.Windows.Forms.Panel()
        Me.btnWhereBack = New System.Windows.Forms.Button()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.btnWhereNext = New System.Windows.Forms.Button()
        Me.TabOften = New System.Windows.Forms.TabPage()
        Me.pnlOften_Top = New System.Windows.Forms.Panel()
        Me.pnlOften_Mid = New System.Windows.Forms.Panel()
        Me.pnlOften3 = New System.Windows.Forms.Panel()
        Me.pnlOften2 = New System.Windows.Forms.Panel()
        Me.TxtInterval = New System.Windows.Forms.TextBox()
        Me.lblSeconds = New System.Windows.Forms.Label()
        Me.pnlOften1 = New System.Windows.Forms.Panel()
        Me.cbxInterval = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.gbxDaysOfWeek = New System.Windows.Forms.GroupBox()
        Me.chkDay7 = New System.Windows.Forms.CheckBox()
        Me.chkDay6 = New System.Windows.Forms.CheckBox()
        Me.chkDay5 = New System.Windows.Forms.CheckBox()
        Me.chkDay4 = New System.Windows.Forms.CheckBox()
        Me.chkDay3 = New System.Windows.Forms.CheckBox()
        Me.chkDay2 = New System.Windows.Forms.CheckBox()
        Me.chkDay1 = New System.Windows.Forms.CheckBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.pnlOften_Bottom = New System.Windows.Forms.Panel()
        Me.btnOftenBack = New System.Windows.Forms.Button()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.btnOftenNext = New System.Windows.Forms.Button()
        Me.TabContact = New System.Windows.Forms.TabPage()
        Me.pnlContact_Top = New System.Windows.Forms.Panel()
        Me.pnlContact_Mid = New System.Windows.Forms.Panel()
        Me.AlertTemplateSelector = New MireVia.ucAlertTemplateSelector()
        Me.pnlAlertFreq = New System.Windows.Forms.Panel()
        Me.cbxAlertFreq = New System.Windows.Forms.ComboBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.pnlAlertStyle = New System.Windows.Forms.Panel()
        Me.cbxAlertStyle = New System.Windows.Forms.ComboBox()
        Me.lblAlertStyle = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.pnlContact_Bottom = New System.Windows.Forms.Panel()
        Me.btnContactBack = New System.Windows.Forms.Button()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.btnContactNext = New System.Windows.Forms.Button()
        Me.TabMessage = New System.Windows.Forms.TabPage()
        Me.pnlMessage_Top = New System.Windows.Forms.Panel()
        Me.pnlMessage_Mid = New System.Windows.Forms.Panel()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtAlertMessageFailure = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.txtSubjectFailure = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.txtAlertMessage = New System.Windows.Forms.TextBox()
        Me.lblAlertMessage = New System.Windows.Forms.Label()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.txtSubjectSuccess = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.pnlMessage_Bottom = New System.Windows.Forms.Panel()
        Me.btnMessageBack = New System.Windows.Forms.Button()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.btnMessageNext = New System.Windows.Forms.Button()
        Me.TabFinish = New System.Windows.Forms.TabPage()
        Me.pnlFinish_Top = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSummary = New System.Windows.Forms.TextBox()
        Me.txtAgentName = New System.Windows.Forms.TextBox()
        Me.lblFinishMessage = New System.Windows.Forms.Label()
        Me.pnlFinish_Bottom = New System.Windows.Forms.Panel()
        Me.btnFinishBack = New System.Windows.Forms.Button()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.btnFinish = New System.Windows.Forms.Button()
        Me.tabWMI = New System.Windows.Forms.TabPage()
        Me.pnlWMI_Top = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnWMITest = New System.Windows.Forms.Button()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.cbxWMIQuery = New System.Windows.Forms.ComboBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.pnlWMI_Bot = New System.Windows.Forms.Panel()
        Me.btnWMIBack = New System.Windows.Forms.Button()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.btnWMINext = New System.Windows.Forms.Button()
        Me.tabEXE = New System.Windows.Forms.TabPage()
        Me.pnlEXE_Top = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.txtEXEArgs = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.cbxExeToRun = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.pnlEXE_Bottom = New System.Windows.Forms.Panel()
        Me.btnEXEBack = New System.Windows.Forms.Button()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.btnEXENext = New System.Windows.Forms.Button()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.cbxReportCategory = New System.Windows.Forms.ComboBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.PanelRemoteMonitorTicketCategory = New System.Windows.Forms.Panel()
        Me.ComboBoxRemoteMonitorTicketCategory = New System.Windows.Forms.ComboBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.UcComparerData1 = New MireVia.ucComparerData()
        Me.TabControl1.SuspendLayout()
        Me.TabStart.SuspendLayout()
        Me.pnlStart_Top.SuspendLayout()
        Me.pnlStart_Mid.SuspendLayout()
        Me.pnlStart_Bottom.SuspendLayout()
        Me.TabMaint.SuspendLayout()
        Me.pnlTask_Top.SuspendLayout()
        Me.pnlTask_Mid.SuspendLayout()
        Me.pnlTask_Bottom.SuspendLayout()
        Me.TabNet.SuspendLayout()
        Me.pnlNet_Top.SuspendLayout()
        Me.pnlNet_Mid.SuspendLayout()
        Me.pnlNet_Bottom.SuspendLayout()
        Me.TabEvent.SuspendLayout()
        Me.pnlEvent_Top.SuspendLayout()
        Me.pnlEvent_Mid.SuspendLayout()
        Me.pnlEvent5.SuspendLayout()
        Me.pnlEvent4.SuspendLayout()
        Me.pnlEvent3.SuspendLayout()
        Me.pnlEvent2.SuspendLayout()
        Me.pnlEvent1.SuspendLayout()
        Me.pnlEvent_Bottom.SuspendLayout()
        Me.TabSystemInfo.SuspendLayout()
        Me.pnlSystem_Top.SuspendLayout()
        Me.pnlSystem_Mid.SuspendLayout()
        Me.pnlSystem1.SuspendLayout()
        Me.pnlSystem_Bottom.SuspendLayout()
        Me.TabPerf.SuspendLayout()
        Me.pnlPerf_Top.SuspendLayout()
        Me.pnlPerf_Mid.SuspendLayout()
        Me.pnlPerf3.SuspendLayout()
        Me.pnlPerf2.SuspendLayout()
        Me.pnlPerf1.SuspendLayout()
        Me.pnlPerf_Bottom.SuspendLayout()
        Me.TabServices.SuspendLayout()
        Me.pnlSVC_Top.SuspendLayout()
        Me.pnlSVC_Mid.SuspendLayout()
        Me.pnlSVC3.SuspendLayout()
        Me.pnlSVC2.SuspendLayout()
        Me.pnlSVC1.SuspendLayout()
        Me.pnlSVC_Bottom.SuspendLayout()
        Me.TabFiles.SuspendLayout()
        Me.pnlFiles_Top.SuspendLayout()
        Me.pnlFiles_Mid.SuspendLayout()
        Me.pnlFiles1.SuspendLayout()
        Me.gbxFDSize.SuspendLayout()
        Me.pnlgbxFDSize2.SuspendLayout()
        Me.pnlgbxFDSize1.SuspendLayout()
        Me.gbxFileOptions.SuspendLayout()
        Me.pnlFiles_Bottom.SuspendLayout()
        Me.TabHost.SuspendLayout()
        Me.pnlHost_Top.SuspendLayout()
        Me.pnlHost_Mid.SuspendLayout()
        Me.pnlHost_Bottom.SuspendLayout()
        Me.TabTCPUDP.SuspendLayout()
        Me.pnlTCP_Top.SuspendLayout()
        Me.pnlTCP_Mid.SuspendLayout()
        Me.pnlTCP1.SuspendLayout()
        Me.pnlTCP_Bottom.SuspendLayout()
        Me.TabSNMP.SuspendLayout()
        Me.pnlOID_Top.SuspendLayout()
        Me.pnlOID_Mid.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlOID2.SuspendLayout()
        Me.pnlOID1.SuspendLayout()
        Me.pnlOID_Bottom.SuspendLayout()
        Me.TabCompare.SuspendLayout()
        Me.pnlCompare_Top.SuspendLayout()
        Me.pnlCompare_Mid.SuspendLayout()
        Me.pnlCompare2.SuspendLayout()
        Me.pnlCompare1.SuspendLayout()
        Me.pnlCompare_Bottom.SuspendLayout()
        Me.TabWhere.SuspendLayout()
        Me.pnlWhere_Top.SuspendLayout()
        Me.pnlWhere_Mid.SuspendLayout()
        Me.pnlWhere3.SuspendLayout()
        Me.pnlWhere2.SuspendLayout()
        Me.pnlWhere1.SuspendLayout()
        Me.pnlWhere_Bottom.SuspendLayout()
        Me.TabOften.SuspendLayout()
        Me.pnlOften_Top.SuspendLayout()
        Me.pnlOften_Mid.SuspendLayout()
        Me.pnlOften3.SuspendLayout()
        Me.pnlOften2.SuspendLayout()
        Me.pnlOften1.SuspendLayout()
        Me.gbxDaysOfWeek.SuspendLayout()
        Me.pnlOften_Bottom.SuspendLayout()
        Me.TabContact.SuspendLayout()
        Me.pnlContact_Top.SuspendLayout()
        Me.pnlContact_Mid.SuspendLayout()
        Me.pnlAlertFreq.SuspendLayout()
        Me.pnlAlertStyle.SuspendLayout()
        Me.pnlContact_Bottom.SuspendLayout()
        Me.TabMessage.SuspendLayout()
        Me.pnlMessage_Top.SuspendLayout()
        Me.pnlMessage_Mid.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.pnlMessage_Bottom.SuspendLayout()
        Me.TabFinish.SuspendLayout()
        Me.pnlFinish_Top.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlFinish_Bottom.SuspendLayout()
        Me.tabWMI.SuspendLayout()
        Me.pnlWMI_Top.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlWMI_Bot.SuspendLayout()
        Me.tabEXE.SuspendLayout()
        Me.pnlEXE_Top.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.pnlEXE_Bottom.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.PanelRemoteMonitorTicketCategory.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl1.Controls.Add(Me.TabStart)
        Me.TabControl1.Controls.Add(Me.TabMaint)
        Me.TabControl1.Controls.Add(Me.TabNet)
        Me.TabControl1.Controls.Add(Me.TabEvent)
        Me.TabControl1.Controls.Add(Me.TabSystemInfo)
        Me.TabControl1.Controls.Add(Me.TabPerf)
        Me.TabControl1.Controls.Add(Me.TabServices)
        Me.TabControl1.Controls.Add(Me.TabFiles)
        Me.TabControl1.Controls.Add(Me.TabHost)
        Me.TabControl1.Controls.Add(Me.TabTCPUDP)
        Me.TabControl1.Controls.Add(Me.TabSNMP)
        Me.TabControl1.Controls.Add(Me.TabCompare)
        Me.TabControl1.Controls.Add(Me.TabWhere)
        Me.TabControl1.Controls.Add(Me.TabOften)
        Me.TabControl1.Controls.Add(Me.TabContact)
        Me.TabControl1.Controls.Add(Me.TabMessage)
        Me.TabControl1.Controls.Add(Me.TabFinish)
        Me.TabControl1.Controls.Add(Me.tabWMI)
        Me.TabControl1.Controls.Add(Me.tabEXE)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.ItemSize = New System.Drawing.Size(0, 1)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(499, 336)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.TabStop = False
        '
        'TabStart
        '
        Me.TabStart.Controls.Add(Me.pnlStart_Top)
        Me.TabStart.Controls.Add(Me.pnlStart_Bottom)
        Me.TabStart.Location = New System.Drawing.Point(4, 5)
        Me.TabStart.Name = "TabStart"
        Me.TabStart.Size = New System.Drawing.Size(491, 327)
        Me.TabStart.TabIndex = 0
        Me.TabStart.Text = "Start"
        Me.TabStart.UseVisualStyleBackColor = True
        '
        'pnlStart_Top
        '
        Me.pnlStart_Top.Controls.Add(Me.pnlStart_Mid)
        Me.pnlStart_Top.Controls.Add(Me.Label1)
        Me.pnlStart_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlStart_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlStart_Top.Name = "pnlStart_Top"
        Me.pnlStart_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlStart_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlStart_Top.TabIndex = 11
        '
        'pnlStart_Mid
        '
        Me.pnlStart_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlStart_Mid.Controls.Add(Me.rbMME)
        Me.pnlStart_Mid.Controls.Add(Me.rbMMW)
        Me.pnlStart_Mid.Controls.Add(Me.rbMMF)
        Me.pnlStart_Mid.Controls.Add(Me.rbMMS)
        Me.pnlStart_Mid.Controls.Add(Me.rbMMPC)
        Me.pnlStart_Mid.Controls.Add(Me.rbMMSI)
        Me.pnlStart_Mid.Controls.Add(Me.rbMML)
        Me.pnlStart_Mid.Controls.Add(Me.rbMNW)
        Me.pnlStart_Mid.Controls.Add(Me.rbMMN)
        Me.pnlStart_Mid.Controls.Add(Me.rbMSM)
        Me.pnlStart_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlStart_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlStart_Mid.Name = "pnlStart_Mid"
        Me.pnlStart_Mid.Padding = New System.Windows.Forms.Padding(100, 25, 100, 25)
        Me.pnlStart_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlStart_Mid.TabIndex = 9
        '
        'rbMME
        '
        Me.rbMME.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbMME.Location = New System.Drawing.Point(100, 205)
        Me.rbMME.Name = "rbMME"
        Me.rbMME.Size = New System.Drawing.Size(269, 20)
        Me.rbMME.TabIndex = 10
        Me.rbMME.Text = "Monitor the results of an Executable"
        '
        'rbMMW
        '
        Me.rbMMW.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbMMW.Location = New System.Drawing.Point(100, 185)
        Me.rbMMW.Name = "rbMMW"
        Me.rbMMW.Size = New System.Drawing.Size(269, 20)
        Me.rbMMW.TabIndex = 9
        Me.rbMMW.Text = "Monitor a WMI Query"
        '
        'rbMMF
        '
        Me.rbMMF.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbMMF.Location = New System.Drawing.Point(100, 165)
        Me.rbMMF.Name = "rbMMF"
        Me.rbMMF.Size = New System.Drawing.Size(269, 20)
        Me.rbMMF.TabIndex = 4
        Me.rbMMF.Text = "Monitor Files or Directories"
        '
        'rbMMS
        '
        Me.rbMMS.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbMMS.Location = New System.Drawing.Point(100, 145)
        Me.rbMMS.Name = "rbMMS"
        Me.rbMMS.Size = New System.Drawing.Size(269, 20)
        Me.rbMMS.TabIndex = 8
        Me.rbMMS.Text = "Monitor Services and Processes"
        '
        'rbMMPC
        '
        Me.rbMMPC.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbMMPC.Location = New System.Drawing.Point(100, 125)
        Me.rbMMPC.Name = "rbMMPC"
        Me.rbMMPC.Size = New System.Drawing.Size(269, 20)
        Me.rbMMPC.TabIndex = 7
        Me.rbMMPC.Text = "Monitor Performance Counters"
        '
        'rbMMSI
        '
        Me.rbMMSI.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbMMSI.Location = New System.Drawing.Point(100, 105)
        Me.rbMMSI.Name = "rbMMSI"
        Me.rbMMSI.Size = New System.Drawing.Size(269, 20)
        Me.rbMMSI.TabIndex = 6
        Me.rbMMSI.Text = "Monitor System Information"
        '
        'rbMML
        '
        Me.rbMML.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbMML.Location = New System.Drawing.Point(100, 85)
        Me.rbMML.Name = "rbMML"
        Me.rbMML.Size = New System.Drawing.Size(269, 20)
        Me.rbMML.TabIndex = 5
        Me.rbMML.Text = "Monitor Event Logs"
        '
        'rbMNW
        '
        Me.rbMNW.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbMNW.Location = New System.Drawing.Point(100, 65)
        Me.rbMNW.Name = "rbMNW"
        Me.rbMNW.Size = New System.Drawing.Size(269, 20)
        Me.rbMNW.TabIndex = 11
        Me.rbMNW.Text = "Monitor a Website's Latency"
        '
        'rbMMN
        '
        Me.rbMMN.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbMMN.Location = New System.Drawing.Point(100, 45)
        Me.rbMMN.Name = "rbMMN"
        Me.rbMMN.Size = New System.Drawing.Size(269, 20)
        Me.rbMMN.TabIndex = 3
        Me.rbMMN.Text = "Monitor the Network"
        '
        'rbMSM
        '
        Me.rbMSM.Checked = True
        Me.rbMSM.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbMSM.Location = New System.Drawing.Point(100, 25)
        Me.rbMSM.Name = "rbMSM"
        Me.rbMSM.Size = New System.Drawing.Size(269, 20)
        Me.rbMSM.TabIndex = 2
        Me.rbMSM.TabStop = True
        Me.rbMSM.Text = "Scheduled Maintenance"
        Me.rbMSM.Visible = False
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(471, 22)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "What would you like to do..."
        '
        'pnlStart_Bottom
        '
        Me.pnlStart_Bottom.Controls.Add(Me.btnCancel1)
        Me.pnlStart_Bottom.Controls.Add(Me.Label39)
        Me.pnlStart_Bottom.Controls.Add(Me.btnMainNext)
        Me.pnlStart_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlStart_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlStart_Bottom.Name = "pnlStart_Bottom"
        Me.pnlStart_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlStart_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlStart_Bottom.TabIndex = 10
        '
        'btnCancel1
        '
        Me.btnCancel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel1.Location = New System.Drawing.Point(321, 5)
        Me.btnCancel1.Name = "btnCancel1"
        Me.btnCancel1.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel1.TabIndex = 9
        Me.btnCancel1.Text = "Cancel"
        '
        'Label39
        '
        Me.Label39.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label39.Location = New System.Drawing.Point(396, 5)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(10, 21)
        Me.Label39.TabIndex = 10
        '
        'btnMainNext
        '
        Me.btnMainNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMainNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMainNext.Location = New System.Drawing.Point(406, 5)
        Me.btnMainNext.Name = "btnMainNext"
        Me.btnMainNext.Size = New System.Drawing.Size(75, 21)
        Me.btnMainNext.TabIndex = 0
        Me.btnMainNext.Text = "Next"
        '
        'TabMaint
        '
        Me.TabMaint.Controls.Add(Me.pnlTask_Top)
        Me.TabMaint.Controls.Add(Me.pnlTask_Bottom)
        Me.TabMaint.Location = New System.Drawing.Point(4, 5)
        Me.TabMaint.Name = "TabMaint"
        Me.TabMaint.Size = New System.Drawing.Size(491, 327)
        Me.TabMaint.TabIndex = 1
        Me.TabMaint.Text = "Task"
        Me.TabMaint.UseVisualStyleBackColor = True
        '
        'pnlTask_Top
        '
        Me.pnlTask_Top.Controls.Add(Me.pnlTask_Mid)
        Me.pnlTask_Top.Controls.Add(Me.Label2)
        Me.pnlTask_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTask_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlTask_Top.Name = "pnlTask_Top"
        Me.pnlTask_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlTask_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlTask_Top.TabIndex = 13
        '
        'pnlTask_Mid
        '
        Me.pnlTask_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTask_Mid.Controls.Add(Me.txtParam)
        Me.pnlTask_Mid.Controls.Add(Me.lblParam)
        Me.pnlTask_Mid.Controls.Add(Me.cbxMaintTask)
        Me.pnlTask_Mid.Controls.Add(Me.Label43)
        Me.pnlTask_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTask_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlTask_Mid.Name = "pnlTask_Mid"
        Me.pnlTask_Mid.Padding = New System.Windows.Forms.Padding(100, 50, 100, 25)
        Me.pnlTask_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlTask_Mid.TabIndex = 12
        '
        'txtParam
        '
        Me.txtParam.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtParam.Location = New System.Drawing.Point(100, 121)
        Me.txtParam.Name = "txtParam"
        Me.txtParam.Size = New System.Drawing.Size(269, 21)
        Me.txtParam.TabIndex = 5
        Me.txtParam.Visible = False
        '
        'lblParam
        '
        Me.lblParam.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblParam.Location = New System.Drawing.Point(100, 96)
        Me.lblParam.Name = "lblParam"
        Me.lblParam.Size = New System.Drawing.Size(269, 25)
        Me.lblParam.TabIndex = 6
        Me.lblParam.Text = "Drive Letter"
        Me.lblParam.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblParam.Visible = False
        '
        'cbxMaintTask
        '
        Me.cbxMaintTask.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxMaintTask.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMaintTask.Items.AddRange(New Object() {"Defragment Drive", "Scan Drive", "Run Command", "Restart Service", "Clean Temp Files", "Reboot Server", "Logoff User", "Update Event Logs", "Update Processes", "Update Services", "Run Software Inventory", "Run Hardware Inventory", "Run Windows Update"})
        Me.cbxMaintTask.Location = New System.Drawing.Point(100, 75)
        Me.cbxMaintTask.Name = "cbxMaintTask"
        Me.cbxMaintTask.Size = New System.Drawing.Size(269, 21)
        Me.cbxMaintTask.TabIndex = 3
        '
        'Label43
        '
        Me.Label43.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label43.Location = New System.Drawing.Point(100, 50)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(269, 25)
        Me.Label43.TabIndex = 11
        Me.Label43.Text = "Task"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(471, 22)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Select the task to perform..."
        '
        'pnlTask_Bottom
        '
        Me.pnlTask_Bottom.Controls.Add(Me.btnTaskBack)
        Me.pnlTask_Bottom.Controls.Add(Me.Label44)
        Me.pnlTask_Bottom.Controls.Add(Me.btnTaskNext)
        Me.pnlTask_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTask_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlTask_Bottom.Name = "pnlTask_Bottom"
        Me.pnlTask_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlTask_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlTask_Bottom.TabIndex = 12
        '
        'btnTaskBack
        '
        Me.btnTaskBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnTaskBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTaskBack.Location = New System.Drawing.Point(321, 5)
        Me.btnTaskBack.Name = "btnTaskBack"
        Me.btnTaskBack.Size = New System.Drawing.Size(75, 21)
        Me.btnTaskBack.TabIndex = 10
        Me.btnTaskBack.Text = "Back"
        '
        'Label44
        '
        Me.Label44.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label44.Location = New System.Drawing.Point(396, 5)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(10, 21)
        Me.Label44.TabIndex = 11
        '
        'btnTaskNext
        '
        Me.btnTaskNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnTaskNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTaskNext.Location = New System.Drawing.Point(406, 5)
        Me.btnTaskNext.Name = "btnTaskNext"
        Me.btnTaskNext.Size = New System.Drawing.Size(75, 21)
        Me.btnTaskNext.TabIndex = 4
        Me.btnTaskNext.Text = "Next"
        '
        'TabNet
        '
        Me.TabNet.Controls.Add(Me.pnlNet_Top)
        Me.TabNet.Controls.Add(Me.pnlNet_Bottom)
        Me.TabNet.Location = New System.Drawing.Point(4, 5)
        Me.TabNet.Name = "TabNet"
        Me.TabNet.Size = New System.Drawing.Size(491, 327)
        Me.TabNet.TabIndex = 5
        Me.TabNet.Text = "Net"
        Me.TabNet.UseVisualStyleBackColor = True
        '
        'pnlNet_Top
        '
        Me.pnlNet_Top.Controls.Add(Me.pnlNet_Mid)
        Me.pnlNet_Top.Controls.Add(Me.Label3)
        Me.pnlNet_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNet_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlNet_Top.Name = "pnlNet_Top"
        Me.pnlNet_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlNet_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlNet_Top.TabIndex = 13
        '
        'pnlNet_Mid
        '
        Me.pnlNet_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlNet_Mid.Controls.Add(Me.rbPSNMP)
        Me.pnlNet_Mid.Controls.Add(Me.rbPUDP)
        Me.pnlNet_Mid.Controls.Add(Me.rbPTCP)
        Me.pnlNet_Mid.Controls.Add(Me.rbPPing)
        Me.pnlNet_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNet_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlNet_Mid.Name = "pnlNet_Mid"
        Me.pnlNet_Mid.Padding = New System.Windows.Forms.Padding(100, 50, 100, 25)
        Me.pnlNet_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlNet_Mid.TabIndex = 8
        '
        'rbPSNMP
        '
        Me.rbPSNMP.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbPSNMP.Location = New System.Drawing.Point(100, 122)
        Me.rbPSNMP.Name = "rbPSNMP"
        Me.rbPSNMP.Size = New System.Drawing.Size(269, 24)
        Me.rbPSNMP.TabIndex = 7
        Me.rbPSNMP.Text = "SNMP  -  Simple Network Management Protocol"
        '
        'rbPUDP
        '
        Me.rbPUDP.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbPUDP.Location = New System.Drawing.Point(100, 98)
        Me.rbPUDP.Name = "rbPUDP"
        Me.rbPUDP.Size = New System.Drawing.Size(269, 24)
        Me.rbPUDP.TabIndex = 6
        Me.rbPUDP.Text = "UDP  -  Radius, DNS and others."
        '
        'rbPTCP
        '
        Me.rbPTCP.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbPTCP.Location = New System.Drawing.Point(100, 74)
        Me.rbPTCP.Name = "rbPTCP"
        Me.rbPTCP.Size = New System.Drawing.Size(269, 24)
        Me.rbPTCP.TabIndex = 5
        Me.rbPTCP.Text = "TCP  -  POP,SMTP,HTTP and others."
        '
        'rbPPing
        '
        Me.rbPPing.Checked = True
        Me.rbPPing.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbPPing.Location = New System.Drawing.Point(100, 50)
        Me.rbPPing.Name = "rbPPing"
        Me.rbPPing.Size = New System.Drawing.Size(269, 24)
        Me.rbPPing.TabIndex = 4
        Me.rbPPing.TabStop = True
        Me.rbPPing.Text = "Ping"
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(471, 22)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Select the protocol..."
        '
        'pnlNet_Bottom
        '
        Me.pnlNet_Bottom.Controls.Add(Me.btnProtoBack)
        Me.pnlNet_Bottom.Controls.Add(Me.Label45)
        Me.pnlNet_Bottom.Controls.Add(Me.btnProtoNext)
        Me.pnlNet_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlNet_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlNet_Bottom.Name = "pnlNet_Bottom"
        Me.pnlNet_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlNet_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlNet_Bottom.TabIndex = 12
        '
        'btnProtoBack
        '
        Me.btnProtoBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnProtoBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnProtoBack.Location = New System.Drawing.Point(321, 5)
        Me.btnProtoBack.Name = "btnProtoBack"
        Me.btnProtoBack.Size = New System.Drawing.Size(75, 21)
        Me.btnProtoBack.TabIndex = 11
        Me.btnProtoBack.Text = "Back"
        '
        'Label45
        '
        Me.Label45.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label45.Location = New System.Drawing.Point(396, 5)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(10, 21)
        Me.Label45.TabIndex = 12
        '
        'btnProtoNext
        '
        Me.btnProtoNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnProtoNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnProtoNext.Location = New System.Drawing.Point(406, 5)
        Me.btnProtoNext.Name = "btnProtoNext"
        Me.btnProtoNext.Size = New System.Drawing.Size(75, 21)
        Me.btnProtoNext.TabIndex = 8
        Me.btnProtoNext.Text = "Next"
        '
        'TabEvent
        '
        Me.TabEvent.Controls.Add(Me.pnlEvent_Top)
        Me.TabEvent.Controls.Add(Me.pnlEvent_Bottom)
        Me.TabEvent.Location = New System.Drawing.Point(4, 5)
        Me.TabEvent.Name = "TabEvent"
        Me.TabEvent.Size = New System.Drawing.Size(491, 327)
        Me.TabEvent.TabIndex = 2
        Me.TabEvent.Text = "Event"
        Me.TabEvent.UseVisualStyleBackColor = True
        '
        'pnlEvent_Top
        '
        Me.pnlEvent_Top.Controls.Add(Me.pnlEvent_Mid)
        Me.pnlEvent_Top.Controls.Add(Me.Label8)
        Me.pnlEvent_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEvent_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlEvent_Top.Name = "pnlEvent_Top"
        Me.pnlEvent_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlEvent_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlEvent_Top.TabIndex = 46
        '
        'pnlEvent_Mid
        '
        Me.pnlEvent_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlEvent_Mid.Controls.Add(Me.Label9)
        Me.pnlEvent_Mid.Controls.Add(Me.chkEvtLocal)
        Me.pnlEvent_Mid.Controls.Add(Me.lblEvtMsgI)
        Me.pnlEvent_Mid.Controls.Add(Me.Label47)
        Me.pnlEvent_Mid.Controls.Add(Me.pnlEvent5)
        Me.pnlEvent_Mid.Controls.Add(Me.pnlEvent4)
        Me.pnlEvent_Mid.Controls.Add(Me.pnlEvent3)
        Me.pnlEvent_Mid.Controls.Add(Me.pnlEvent2)
        Me.pnlEvent_Mid.Controls.Add(Me.pnlEvent1)
        Me.pnlEvent_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEvent_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlEvent_Mid.Name = "pnlEvent_Mid"
        Me.pnlEvent_Mid.Padding = New System.Windows.Forms.Padding(50, 25, 50, 25)
        Me.pnlEvent_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlEvent_Mid.TabIndex = 44
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label9.Location = New System.Drawing.Point(50, 201)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(369, 21)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "This will add load to the monitored server but decrease response time."
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Visible = False
        '
        'chkEvtLocal
        '
        Me.chkEvtLocal.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkEvtLocal.Location = New System.Drawing.Point(50, 180)
        Me.chkEvtLocal.Name = "chkEvtLocal"
        Me.chkEvtLocal.Size = New System.Drawing.Size(369, 21)
        Me.chkEvtLocal.TabIndex = 28
        Me.chkEvtLocal.Text = "Monitor Locally on the Agent"
        '
        'lblEvtMsgI
        '
        Me.lblEvtMsgI.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblEvtMsgI.Location = New System.Drawing.Point(50, 155)
        Me.lblEvtMsgI.Name = "lblEvtMsgI"
        Me.lblEvtMsgI.Size = New System.Drawing.Size(369, 25)
        Me.lblEvtMsgI.TabIndex = 36
        Me.lblEvtMsgI.Text = "The check will match if the message contains this text."
        '
        'Label47
        '
        Me.Label47.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label47.Location = New System.Drawing.Point(50, 150)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(369, 5)
        Me.Label47.TabIndex = 49
        '
        'pnlEvent5
        '
        Me.pnlEvent5.Controls.Add(Me.txtEventMsg)
        Me.pnlEvent5.Controls.Add(Me.lblEvtMsg)
        Me.pnlEvent5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEvent5.Location = New System.Drawing.Point(50, 125)
        Me.pnlEvent5.Name = "pnlEvent5"
        Me.pnlEvent5.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlEvent5.Size = New System.Drawing.Size(369, 25)
        Me.pnlEvent5.TabIndex = 48
        '
        'txtEventMsg
        '
        Me.txtEventMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEventMsg.Location = New System.Drawing.Point(102, 2)
        Me.txtEventMsg.Name = "txtEventMsg"
        Me.txtEventMsg.Size = New System.Drawing.Size(265, 21)
        Me.txtEventMsg.TabIndex = 35
        Me.txtEventMsg.Text = "*"
        '
        'lblEvtMsg
        '
        Me.lblEvtMsg.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblEvtMsg.Location = New System.Drawing.Point(2, 2)
        Me.lblEvtMsg.Name = "lblEvtMsg"
        Me.lblEvtMsg.Size = New System.Drawing.Size(100, 21)
        Me.lblEvtMsg.TabIndex = 32
        Me.lblEvtMsg.Text = "Event Message"
        Me.lblEvtMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlEvent4
        '
        Me.pnlEvent4.Controls.Add(Me.txtEventID)
        Me.pnlEvent4.Controls.Add(Me.Label10)
        Me.pnlEvent4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEvent4.Location = New System.Drawing.Point(50, 100)
        Me.pnlEvent4.Name = "pnlEvent4"
        Me.pnlEvent4.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlEvent4.Size = New System.Drawing.Size(369, 25)
        Me.pnlEvent4.TabIndex = 47
        '
        'txtEventID
        '
        Me.txtEventID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEventID.Location = New System.Drawing.Point(102, 2)
        Me.txtEventID.Name = "txtEventID"
        Me.txtEventID.Size = New System.Drawing.Size(265, 21)
        Me.txtEventID.TabIndex = 34
        Me.txtEventID.Text = "0"
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Location = New System.Drawing.Point(2, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 21)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Event ID"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlEvent3
        '
        Me.pnlEvent3.Controls.Add(Me.txtEvtSource)
        Me.pnlEvent3.Controls.Add(Me.Label11)
        Me.pnlEvent3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEvent3.Location = New System.Drawing.Point(50, 75)
        Me.pnlEvent3.Name = "pnlEvent3"
        Me.pnlEvent3.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlEvent3.Size = New System.Drawing.Size(369, 25)
        Me.pnlEvent3.TabIndex = 46
        '
        'txtEvtSource
        '
        Me.txtEvtSource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEvtSource.Location = New System.Drawing.Point(102, 2)
        Me.txtEvtSource.Name = "txtEvtSource"
        Me.txtEvtSource.Size = New System.Drawing.Size(265, 21)
        Me.txtEvtSource.TabIndex = 33
        Me.txtEvtSource.Text = "*"
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Location = New System.Drawing.Point(2, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 21)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "Event Source"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlEvent2
        '
        Me.pnlEvent2.Controls.Add(Me.cbxEvtType)
        Me.pnlEvent2.Controls.Add(Me.Label25)
        Me.pnlEvent2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEvent2.Location = New System.Drawing.Point(50, 50)
        Me.pnlEvent2.Name = "pnlEvent2"
        Me.pnlEvent2.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlEvent2.Size = New System.Drawing.Size(369, 25)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

End Class
