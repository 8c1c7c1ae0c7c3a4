Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

    'NOTICE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.txtLastContactProbe = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.gbxNetProbeIdentification = New System.Windows.Forms.GroupBox()
        Me.Panel52 = New System.Windows.Forms.Panel()
        Me.txtRouterProbe = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Panel53 = New System.Windows.Forms.Panel()
        Me.txtLocalProbe = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.txtLocationProbe = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Panel45 = New System.Windows.Forms.Panel()
        Me.txtClientProbe = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.txtNameProbe = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.pProbeConfigRightSide = New MireVia.ScrollCorrectedPanel()
        Me.gbxScanSettings = New System.Windows.Forms.GroupBox()
        Me.pScanSettingsBottom = New System.Windows.Forms.Panel()
        Me.Panel108 = New System.Windows.Forms.Panel()
        Me.lstSubnets = New System.Windows.Forms.ListView()
        Me.col_IPAddress = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Count = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.btnProbeSubnetDown = New System.Windows.Forms.Button()
        Me.btnProbeSubnetUp = New System.Windows.Forms.Button()
        Me.Panel109 = New System.Windows.Forms.Panel()
        Me.CheckBoxEnableCollection = New System.Windows.Forms.CheckBox()
        Me.Panel111 = New System.Windows.Forms.Panel()
        Me.btnRemoveIP = New System.Windows.Forms.Button()
        Me.btnAddIP = New System.Windows.Forms.Button()
        Me.Panel110 = New System.Windows.Forms.Panel()
        Me.txtIPAddress = New System.Windows.Forms.TextBox()
        Me.lblIPCount = New System.Windows.Forms.Label()
        Me.txtIPCount = New System.Windows.Forms.TextBox()
        Me.lblSubnetInfo = New System.Windows.Forms.Label()
        Me.pScanSettingsTop = New System.Windows.Forms.Panel()
        Me.chkProbeScanWindowEnabled = New System.Windows.Forms.CheckBox()
        Me.dtpProbeScanWindowStop = New System.Windows.Forms.DateTimePicker()
        Me.dtpProbeScanWindowStart = New System.Windows.Forms.DateTimePicker()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.nudProbePortScanTimeout = New System.Windows.Forms.NumericUpDown()
        Me.nudProbePingTimeout = New System.Windows.Forms.NumericUpDown()
        Me.cbxProbeScanFrequency = New System.Windows.Forms.ComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtSNMPScanningPorts = New System.Windows.Forms.TextBox()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.gbxNetProbeTFTP = New System.Windows.Forms.GroupBox()
        Me.Panel48 = New System.Windows.Forms.Panel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtTFTPListeningPort = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.chkTFTPUpload = New System.Windows.Forms.CheckBox()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.txtTFTPFilter = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.gbxNetProbeSyslog = New System.Windows.Forms.GroupBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.txtSyslogTrapPort = New System.Windows.Forms.TextBox()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Panel61 = New System.Windows.Forms.Panel()
        Me.txtSyslogFilter = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.gbxNetProbeSNMPScanner = New System.Windows.Forms.GroupBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.txtProbeCommunityStringsSet = New System.Windows.Forms.TextBox()
        Me.txtProbeCommunityStringsGet = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtSNMPNetflowPort = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtSNMPTimeout = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtSNMPTrapPort = New System.Windows.Forms.TextBox()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.chkSNMPV3ShowPasswords = New System.Windows.Forms.CheckBox()
        Me.cbxSNMPV3EncMethod = New System.Windows.Forms.ComboBox()
        Me.cbxSNMPV3AuthMethod = New System.Windows.Forms.ComboBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.txtSNMPV3EncPassword = New System.Windows.Forms.TextBox()
        Me.txtSNMPV3AuthPassword = New System.Windows.Forms.TextBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.txtSNMPV3Username = New System.Windows.Forms.TextBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.ProbeAlertTemplateSelector = New MireVia.ucAlertTemplateSelector()
        Me.llvSyslogLog = New MireVia.LabListView()
        Me.pieDrive = New MireVia.DalteVo()
        Me.keyFreeSpace = New Legend()
        Me.keyUsedSpace = New Legend()
        Me.lstSoftware = New MireVia.LabListView()
        Me.lstHotFixes = New MireVia.LabListView()
        Me.llvApplicationLog = New MireVia.LabListView()
        Me.llvSecurityLog = New MireVia.LabListView()
        Me.llvSystemLog = New MireVia.LabListView()
        Me.llvOtherLogs = New MireVia.LabListView()
        Me.llvWUpdateLog = New MireVia.LabListView()
        Me.objTickets = New MireVia.ucTicketsList()
        Me.ucTelnet = New MireVia.ucTelnetConsole()
        Me.tabClients.SuspendLayout()
        Me.tabWelcome.SuspendLayout()
        Me.pnlWelcome_Top.SuspendLayout()
        Me.pnlWelcome_Left.SuspendLayout()
        Me.pnlWelcome_TopLeft.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.tabScreenShot.SuspendLayout()
        CType(Me.pbxScreenShot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabChat.SuspendLayout()
        Me.Panel93.SuspendLayout()
        Me.pnlHistoryGraphs.SuspendLayout()
        Me.Panel64.SuspendLayout()
        Me.pnlWelcome_BottomLeft.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.boxID.SuspendLayout()
        Me.Panel98.SuspendLayout()
        Me.Panel82.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.pnlLocationID.SuspendLayout()
        Me.pnlClientID.SuspendLayout()
        Me.pnlWelcome_Middle.SuspendLayout()
        Me.boxMaintMode.SuspendLayout()
        CType(Me.pbMaintStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel50.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel63.SuspendLayout()
        Me.boxServiceInfo.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.pnlServiceVersion.SuspendLayout()
        Me.Panel95.SuspendLayout()
        Me.pnlLastContact.SuspendLayout()
        Me.boxIPs.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel94.SuspendLayout()
        Me.pnlIPs_txts.SuspendLayout()
        Me.pnlIPs_lbls.SuspendLayout()
        Me.boxLogin.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.pnlStartup.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel97.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.pnlUser.SuspendLayout()
        Me.pnlDomain.SuspendLayout()
        Me.pnlName.SuspendLayout()
        Me.boxVirusScanner.SuspendLayout()
        Me.Panel113.SuspendLayout()
        Me.pnlVirusScanner.SuspendLayout()
        Me.pnlWelcome_Right.SuspendLayout()
        Me.gbxAlerts.SuspendLayout()
        Me.boxOS.SuspendLayout()
        Me.Panel107.SuspendLayout()
        Me.pnpPowerProfile.SuspendLayout()
        Me.pnlVistaScore.SuspendLayout()
        Me.Panel105.SuspendLayout()
        Me.Panel100.SuspendLayout()
        Me.Panel99.SuspendLayout()
        Me.Panel96.SuspendLayout()
        Me.Panel102.SuspendLayout()
        Me.Panel103.SuspendLayout()
        Me.Panel106.SuspendLayout()
        Me.Panel104.SuspendLayout()
        Me.Panel101.SuspendLayout()
        Me.boxFlags.SuspendLayout()
        Me.tabInfo.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.boxComments.SuspendLayout()
        Me.pnlComments.SuspendLayout()
        Me.pnlCommentSave.SuspendLayout()
        Me.tabProbe.SuspendLayout()
        Me.tcProbePages.SuspendLayout()
        Me.tabProbeGeneral.SuspendLayout()
        CType(Me.scNetworkProbe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scNetworkProbe.Panel1.SuspendLayout()
        Me.scNetworkProbe.Panel2.SuspendLayout()
        Me.scNetworkProbe.SuspendLayout()
        Me.Panel60.SuspendLayout()
        Me.tabProbeCommands.SuspendLayout()
        Me.tabSNMPTraps.SuspendLayout()
        Me.tabSNMPTrapsReceived.SuspendLayout()
        Me.Panel114.SuspendLayout()
        CType(Me.nudSNMPTrapsReceivedShowLast, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProbeEvents.SuspendLayout()
        Me.Panel115.SuspendLayout()
        CType(Me.nudProbeEventsShowLast, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSyslogEvents.SuspendLayout()
        Me.tabLogSyslog.SuspendLayout()
        Me.tabTFTP.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.tabShadow.SuspendLayout()
        Me.pnlSellShadowProtect.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabJobs.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.tabSPBAsic.SuspendLayout()
        Me.Panel65.SuspendLayout()
        Me.Panel70.SuspendLayout()
        Me.pnlTotalTime.SuspendLayout()
        Me.Panel79.SuspendLayout()
        Me.Panel78.SuspendLayout()
        Me.Panel71.SuspendLayout()
        Me.Panel68.SuspendLayout()
        Me.Panel69.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.Panel77.SuspendLayout()
        Me.Panel76.SuspendLayout()
        Me.Panel75.SuspendLayout()
        Me.Panel74.SuspendLayout()
        Me.Panel73.SuspendLayout()
        Me.Panel72.SuspendLayout()
        Me.Panel67.SuspendLayout()
        Me.tabSPDetails.SuspendLayout()
        Me.Panel66.SuspendLayout()
        Me.Panel80.SuspendLayout()
        Me.Panel81.SuspendLayout()
        Me.tabHistory.SuspendLayout()
        Me.tabHardware.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.boxCPU.SuspendLayout()
        Me.pnlProcessors.SuspendLayout()
        Me.pnlOsBios.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.boxMemory.SuspendLayout()
        Me.boxIRQ.SuspendLayout()
        Me.boxAddress.SuspendLayout()
        Me.boxDMA.SuspendLayout()
        Me.boxCOMPorts.SuspendLayout()
        Me.tabDevices.SuspendLayout()
        Me.tabDevices_Sub.SuspendLayout()
        Me.tabDevice_Video.SuspendLayout()
        Me.pnlVideo.SuspendLayout()
        Me.boxVideo.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.tabDevice_SCSI.SuspendLayout()
        Me.pnlSCSI.SuspendLayout()
        Me.boxSCSI.SuspendLayout()
        Me.tabDevice_Tape.SuspendLayout()
        Me.pnlTapes.SuspendLayout()
        Me.boxTapes.SuspendLayout()
        Me.tabDevice_USB.SuspendLayout()
        Me.pnlUSB.SuspendLayout()
        Me.boxUSB.SuspendLayout()
        Me.tabDevice_Audio.SuspendLayout()
        Me.pnlSound.SuspendLayout()
        Me.boxSound.SuspendLayout()
        Me.tabDevice_Modem.SuspendLayout()
        Me.pnlModems.SuspendLayout()
        Me.boxModems.SuspendLayout()
        Me.tabDrives.SuspendLayout()
        Me.pnlDrives.SuspendLayout()
        Me.boxSystem.SuspendLayout()
        Me.pnlDriveInfo.SuspendLayout()
        Me.boxDefragDisplay.SuspendLayout()
        CType(Me.pbDefragDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabNetwork.SuspendLayout()
        Me.pnlDNS.SuspendLayout()
        Me.boxLAN.SuspendLayout()
        Me.pnlBrowseList.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.boxLocalShares.SuspendLayout()
        Me.pnlShares.SuspendLayout()
        Me.boxNicIPs.SuspendLayout()
        Me.pnl_NicIps.SuspendLayout()
        Me.boxPorts.SuspendLayout()
        Me.pnlPorts.SuspendLayout()
        Me.pnlNic.SuspendLayout()
        Me.boxNIC.SuspendLayout()
        Me.tabPrinters.SuspendLayout()
        Me.pnlPrinterAttribs.SuspendLayout()
        Me.tabProcesses.SuspendLayout()
        Me.tabSoftware.SuspendLayout()
        Me.tabServices.SuspendLayout()
        Me.TabControl4.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.tabCMD.SuspendLayout()
        Me.tabCommands.SuspendLayout()
        Me.tabDistributedApps.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.Panel55.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel91.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.Panel84.SuspendLayout()
        Me.Panel89.SuspendLayout()
        Me.Panel90.SuspendLayout()
        Me.Panel88.SuspendLayout()
        Me.Panel87.SuspendLayout()
        Me.Panel86.SuspendLayout()
        Me.Panel85.SuspendLayout()
        Me.Panel57.SuspendLayout()
        Me.Panel92.SuspendLayout()
        Me.Panel83.SuspendLayout()
        Me.Panel58.SuspendLayout()
        Me.tabHotfix.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.tabLogs.SuspendLayout()
        Me.TAppagesLogs.SuspendLayout()
        Me.tabLogApplication.SuspendLayout()
        Me.tabLogSecurity.SuspendLayout()
        Me.tabLogSystem.SuspendLayout()
        Me.tablogother.SuspendLayout()
        Me.tabLogUpdate.SuspendLayout()
        Me.tabSpyware.SuspendLayout()
        Me.tabBackup.SuspendLayout()
        Me.gbxBackup.SuspendLayout()
        Me.gbxBackupPath.SuspendLayout()
        Me.Panel62.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel19.SuspendLayout()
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
        Me.Panel25.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.tabIncidents.SuspendLayout()
        Me.tabMonitors.SuspendLayout()
        Me.tabScripts.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tabRSOP.SuspendLayout()
        Me.tabTelnet.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.tabSelfProbing.SuspendLayout()
        Me.gbMainSnmpV3Settings.SuspendLayout()
        Me.gbSelfProbingSnmpV3.SuspendLayout()
        Me.barCommon.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pProbeConfigLeftSide.SuspendLayout()
        Me.gbxNetProbeComments.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.gbxNetProbeRemotePushSettings.SuspendLayout()
        Me.pnlPasswords.SuspendLayout()
        Me.pnlPasswordUD.SuspendLayout()
        Me.Panel51.SuspendLayout()
        Me.pnlPasswordsAD.SuspendLayout()
        Me.Panel56.SuspendLayout()
        Me.Panel112.SuspendLayout()
        Me.gbxNetProbeIdentification2.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.gbxNetProbeIdentification.SuspendLayout()
        Me.Panel52.SuspendLayout()
        Me.Panel53.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.pProbeConfigRightSide.SuspendLayout()
        Me.gbxScanSettings.SuspendLayout()
        Me.pScanSettingsBottom.SuspendLayout()
        Me.Panel108.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.Panel109.SuspendLayout()
        Me.Panel111.SuspendLayout()
        Me.Panel110.SuspendLayout()
        Me.pScanSettingsTop.SuspendLayout()
        CType(Me.nudProbePortScanTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudProbePingTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxNetProbeTFTP.SuspendLayout()
        Me.Panel48.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.gbxNetProbeSyslog.SuspendLayout()
        Me.Panel61.SuspendLayout()
        Me.gbxNetProbeSNMPScanner.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabClients
        '
        Me.tabClients.Controls.Add(Me.tabWelcome)
        Me.tabClients.Controls.Add(Me.tabInfo)
        Me.tabClients.Controls.Add(Me.tabProbe)
        Me.tabClients.Controls.Add(Me.tabShadow)
        Me.tabClients.Controls.Add(Me.tabHardware)
        Me.tabClients.Controls.Add(Me.tabDevices)
        Me.tabClients.Controls.Add(Me.tabDrives)
        Me.tabClients.Controls.Add(Me.tabNetwork)
        Me.tabClients.Controls.Add(Me.tabPrinters)
        Me.tabClients.Controls.Add(Me.tabProcesses)
        Me.tabClients.Controls.Add(Me.tabSoftware)
        Me.tabClients.Controls.Add(Me.tabServices)
        Me.tabClients.Controls.Add(Me.tabCMD)
        Me.tabClients.Controls.Add(Me.tabCommands)
        Me.tabClients.Controls.Add(Me.tabDistributedApps)
        Me.tabClients.Controls.Add(Me.tabHotfix)
        Me.tabClients.Controls.Add(Me.tabLogs)
        Me.tabClients.Controls.Add(Me.tabSpyware)
        Me.tabClients.Controls.Add(Me.tabBackup)
        Me.tabClients.Controls.Add(Me.tabIncidents)
        Me.tabClients.Controls.Add(Me.tabMonitors)
        Me.tabClients.Controls.Add(Me.tabScripts)
        Me.tabClients.Controls.Add(Me.tabRSOP)
        Me.tabClients.Controls.Add(Me.tabTelnet)
        Me.tabClients.Controls.Add(Me.tabSelfProbing)
        Me.tabClients.Controls.Add(Me.RoleDefTabPage)
        Me.tabClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabClients.HotTrack = True
        Me.tabClients.ImageList = Me.imgHardware
        Me.tabClients.ItemSize = New System.Drawing.Size(81, 18)
        Me.tabClients.Location = New System.Drawing.Point(0, 0)
        Me.tabClients.Multiline = True
        Me.tabClients.Name = "tabClients"
        Me.tabClients.SelectedIndex = 0
        Me.tabClients.ShowToolTips = True
        Me.tabClients.Size = New System.Drawing.Size(1077, 677)
        Me.tabClients.TabIndex = 0
        '
        'tabWelcome
        '
        Me.tabWelcome.AutoScroll = True
        Me.tabWelcome.AutoScrollMargin = New System.Drawing.Size(5, 5)
        Me.tabWelcome.AutoScrollMinSize = New System.Drawing.Size(995, 535)
        Me.tabWelcome.BackColor = System.Drawing.Color.Gray
        Me.tabWelcome.Controls.Add(Me.pnlWelcome_Top)
        Me.tabWelcome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabWelcome.ImageIndex = 43
        Me.tabWelcome.Location = New System.Drawing.Point(4, 40)
        Me.tabWelcome.Name = "tabWelcome"
        Me.tabWelcome.Size = New System.Drawing.Size(1069, 633)
        Me.tabWelcome.TabIndex = 13
        Me.tabWelcome.Tag = "Welcome"
        Me.tabWelcome.Text = "Welcome"
        Me.tabWelcome.ToolTipText = "General Information"
        Me.tabWelcome.UseVisualStyleBackColor = True
        '
        'pnlWelcome_Top
        '
        Me.pnlWelcome_Top.Controls.Add(Me.pnlWelcome_Left)
        Me.pnlWelcome_Top.Controls.Add(Me.Splitter33)
        Me.pnlWelcome_Top.Controls.Add(Me.pnlWelcome_Middle)
        Me.pnlWelcome_Top.Controls.Add(Me.Splitter42)
        Me.pnlWelcome_Top.Controls.Add(Me.pnlWelcome_Right)
        Me.pnlWelcome_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWelcome_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlWelcome_Top.Name = "pnlWelcome_Top"
        Me.pnlWelcome_Top.Size = New System.Drawing.Size(1069, 633)
        Me.pnlWelcome_Top.TabIndex = 19
        '
        'pnlWelcome_Left
        '
        Me.pnlWelcome_Left.Controls.Add(Me.pnlWelcome_TopLeft)
        Me.pnlWelcome_Left.Controls.Add(Me.Splitter43)
        Me.pnlWelcome_Left.Controls.Add(Me.pnlWelcome_BottomLeft)
        Me.pnlWelcome_Left.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWelcome_Left.Location = New System.Drawing.Point(0, 0)
        Me.pnlWelcome_Left.MinimumSize = New System.Drawing.Size(450, 0)
        Me.pnlWelcome_Left.Name = "pnlWelcome_Left"
        Me.pnlWelcome_Left.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlWelcome_Left.Size = New System.Drawing.Size(513, 633)
        Me.pnlWelcome_Left.TabIndex = 19
        '
        'pnlWelcome_TopLeft
        '
        Me.pnlWelcome_TopLeft.Controls.Add(Me.TabControl3)
        Me.pnlWelcome_TopLeft.Controls.Add(Me.Panel93)
        Me.pnlWelcome_TopLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWelcome_TopLeft.Location = New System.Drawing.Point(2, 2)
        Me.pnlWelcome_TopLeft.Name = "pnlWelcome_TopLeft"
        Me.pnlWelcome_TopLeft.Size = New System.Drawing.Size(509, 484)
        Me.pnlWelcome_TopLeft.TabIndex = 18
        '
        'TabControl3
        '
        Me.TabControl3.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControl3.Controls.Add(Me.tabScreenShot)
        Me.TabControl3.Controls.Add(Me.tabChat)
        Me.TabControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl3.Location = New System.Drawing.Point(0, 0)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(509, 353)
        Me.TabControl3.TabIndex = 16
        '
        'tabScreenShot
        '
        Me.tabScreenShot.Controls.Add(Me.pbxScreenShot)
        Me.tabScreenShot.Location = New System.Drawing.Point(4, 4)
        Me.tabScreenShot.Name = "tabScreenShot"
        Me.tabScreenShot.Size = New System.Drawing.Size(501, 327)
        Me.tabScreenShot.TabIndex = 0
        Me.tabScreenShot.Text = "Screenshot"
        Me.tabScreenShot.UseVisualStyleBackColor = True
        '
        'pbxScreenShot
        '
        Me.pbxScreenShot.BackColor = System.Drawing.Color.Black
        Me.pbxScreenShot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxScreenShot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxScreenShot.Location = New System.Drawing.Point(0, 0)
        Me.pbxScreenShot.Name = "pbxScreenShot"
        Me.pbxScreenShot.Size = New System.Drawing.Size(501, 327)
        Me.pbxScreenShot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxScreenShot.TabIndex = 4
        Me.pbxScreenShot.TabStop = False
        '
        'tabChat
        '
        Me.tabChat.BackColor = System.Drawing.SystemColors.Control
        Me.tabChat.Controls.Add(Me.ltChat)
        Me.tabChat.Location = New System.Drawing.Point(4, 4)
        Me.tabChat.Name = "tabChat"
        Me.tabChat.Size = New System.Drawing.Size(501, 327)
        Me.tabChat.TabIndex = 1
        Me.tabChat.Text = "Chat with the User"
        '
        'Panel93
        '
        Me.Panel93.Controls.Add(Me.pnlHistoryGraphs)
        Me.Panel93.Controls.Add(Me.Panel64)
        Me.Panel93.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel93.Location = New System.Drawing.Point(0, 353)
        Me.Panel93.Name = "Panel93"
        Me.Panel93.Size = New System.Drawing.Size(509, 131)
        Me.Panel93.TabIndex = 18
        '
        'pnlHistoryGraphs
        '
        Me.pnlHistoryGraphs.Controls.Add(Me.LtGCPU)
        Me.pnlHistoryGraphs.Controls.Add(Me.Label139)
        Me.pnlHistoryGraphs.Controls.Add(Me.ltgMemory)
        Me.pnlHistoryGraphs.Controls.Add(Me.Label138)
        Me.pnlHistoryGraphs.Controls.Add(Me.ltgBandwidth)
        Me.pnlHistoryGraphs.Controls.Add(Me.lblHistorySpacer)
        Me.pnlHistoryGraphs.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHistoryGraphs.Location = New System.Drawing.Point(0, 52)
        Me.pnlHistoryGraphs.Name = "pnlHistoryGraphs"
        Me.pnlHistoryGraphs.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.pnlHistoryGraphs.Size = New System.Drawing.Size(509, 79)
        Me.pnlHistoryGraphs.TabIndex = 19
        '
        'Label139
        '
        Me.Label139.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label139.Location = New System.Drawing.Point(165, 2)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(10, 77)
        Me.Label139.TabIndex = 22
        Me.Label139.Text = " "
        '
        'Label138
        '
        Me.Label138.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label138.Location = New System.Drawing.Point(325, 2)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(10, 77)
        Me.Label138.TabIndex = 21
        Me.Label138.Text = " "
        '
        'lblHistorySpacer
        '
        Me.lblHistorySpacer.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblHistorySpacer.Location = New System.Drawing.Point(485, 2)
        Me.lblHistorySpacer.Name = "lblHistorySpacer"
        Me.lblHistorySpacer.Size = New System.Drawing.Size(24, 77)
        Me.lblHistorySpacer.TabIndex = 23
        Me.lblHistorySpacer.Text = " "
        '
        'Panel64
        '
        Me.Panel64.Controls.Add(Me.barMemory)
        Me.Panel64.Controls.Add(Me.barMeter)
        Me.Panel64.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel64.Location = New System.Drawing.Point(0, 0)
        Me.Panel64.Name = "Panel64"
        Me.Panel64.Size = New System.Drawing.Size(509, 52)
        Me.Panel64.TabIndex = 17
        '
        'Splitter43
        '
        Me.Splitter43.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter43.Location = New System.Drawing.Point(2, 486)
        Me.Splitter43.Name = "Splitter43"
        Me.Splitter43.Size = New System.Drawing.Size(509, 3)
        Me.Splitter43.TabIndex = 22
        Me.Splitter43.TabStop = False
        '
        'pnlWelcome_BottomLeft
        '
        Me.pnlWelcome_BottomLeft.Controls.Add(Me.GroupBox3)
        Me.pnlWelcome_BottomLeft.Controls.Add(Me.Label150)
        Me.pnlWelcome_BottomLeft.Controls.Add(Me.boxID)
        Me.pnlWelcome_BottomLeft.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlWelcome_BottomLeft.Location = New System.Drawing.Point(2, 489)
        Me.pnlWelcome_BottomLeft.MinimumSize = New System.Drawing.Size(0, 142)
        Me.pnlWelcome_BottomLeft.Name = "pnlWelcome_BottomLeft"
        Me.pnlWelcome_BottomLeft.Size = New System.Drawing.Size(509, 142)
        Me.pnlWelcome_BottomLeft.TabIndex = 23
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Gray
        Me.GroupBox3.Controls.Add(Me.Panel16)
        Me.GroupBox3.Controls.Add(Me.Panel15)
        Me.GroupBox3.Controls.Add(Me.Panel14)
        Me.GroupBox3.Controls.Add(Me.Panel13)
        Me.GroupBox3.Controls.Add(Me.Panel12)
        Me.GroupBox3.Controls.Add(Me.Panel11)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(252, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(257, 142)
        Me.GroupBox3.TabIndex = 25
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Contact Info"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.txtCEmail)
        Me.Panel16.Controls.Add(Me.Label11)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(3, 101)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel16.Size = New System.Drawing.Size(251, 17)
        Me.Panel16.TabIndex = 22
        '
        'txtCEmail
        '
        Me.txtCEmail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCEmail.Location = New System.Drawing.Point(92, 2)
        Me.txtCEmail.Name = "txtCEmail"
        Me.txtCEmail.ReadOnly = True
        Me.txtCEmail.Size = New System.Drawing.Size(157, 13)
        Me.txtCEmail.TabIndex = 5
        Me.txtCEmail.TabStop = False
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Location = New System.Drawing.Point(2, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Tag = "computers|LocationtID|||Computers.Name||1"
        Me.Label11.Text = "Email"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txtCFax)
        Me.Panel15.Controls.Add(Me.Label10)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(3, 84)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel15.Size = New System.Drawing.Size(251, 17)
        Me.Panel15.TabIndex = 21
        '
        'txtCFax
        '
        Me.txtCFax.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCFax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCFax.Location = New System.Drawing.Point(92, 2)
        Me.txtCFax.Name = "txtCFax"
        Me.txtCFax.ReadOnly = True
        Me.txtCFax.Size = New System.Drawing.Size(157, 13)
        Me.txtCFax.TabIndex = 5
        Me.txtCFax.TabStop = False
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Location = New System.Drawing.Point(2, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Tag = "computers|LocationtID|||Computers.Name||1"
        Me.Label10.Text = "Fax"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txtCCell)
        Me.Panel14.Controls.Add(Me.Label9)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(3, 67)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel14.Size = New System.Drawing.Size(251, 17)
        Me.Panel14.TabIndex = 20
        '
        'txtCCell
        '
        Me.txtCCell.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCCell.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCCell.Location = New System.Drawing.Point(92, 2)
        Me.txtCCell.MaxLength = 32768
        Me.txtCCell.Name = "txtCCell"
        Me.txtCCell.ReadOnly = True
        Me.txtCCell.Size = New System.Drawing.Size(157, 13)
        Me.txtCCell.TabIndex = 5
        Me.txtCCell.TabStop = False
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label9.Location = New System.Drawing.Point(2, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Tag = "computers|LocationtID|||Computers.Name||1"
        Me.Label9.Text = "Cell"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txtCPhone)
        Me.Panel13.Controls.Add(Me.Label8)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(3, 50)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel13.Size = New System.Drawing.Size(251, 17)
        Me.Panel13.TabIndex = 19
        '
        'txtCPhone
        '
        Me.txtCPhone.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCPhone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCPhone.Location = New System.Drawing.Point(92, 2)
        Me.txtCPhone.MaxLength = 1000000
        Me.txtCPhone.Name = "txtCPhone"
        Me.txtCPhone.ReadOnly = True
        Me.txtCPhone.Size = New System.Drawing.Size(157, 13)
        Me.txtCPhone.TabIndex = 5
        Me.txtCPhone.TabStop = False
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Location = New System.Drawing.Point(2, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Tag = "computers|LocationtID|||Computers.Name||1"
        Me.Label8.Text = "Phone"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txtCLN)
        Me.Panel12.Controls.Add(Me.Label7)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(3, 33)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel12.Size = New System.Drawing.Size(251, 17)
        Me.Panel12.TabIndex = 18
        '
        'txtCLN
        '
        Me.txtCLN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCLN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCLN.Location = New System.Drawing.Point(92, 2)
        Me.txtCLN.Name = "txtCLN"
        Me.txtCLN.ReadOnly = True
        Me.txtCLN.Size = New System.Drawing.Size(157, 13)
        Me.txtCLN.TabIndex = 5
        Me.txtCLN.TabStop = False
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Location = New System.Drawing.Point(2, 2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Tag = "computers|LocationtID|||Computers.Name||1"
        Me.Label7.Text = "Last Name"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txtCFN)
        Me.Panel11.Controls.Add(Me.Label6)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(3, 16)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel11.Size = New System.Drawing.Size(251, 17)
        Me.Panel11.TabIndex = 17
        '
        'txtCFN
        '
        Me.txtCFN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCFN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCFN.Location = New System.Drawing.Point(92, 2)
        Me.txtCFN.Name = "txtCFN"
        Me.txtCFN.ReadOnly = True
        Me.txtCFN.Size = New System.Drawing.Size(157, 13)
        Me.txtCFN.TabIndex = 5
        Me.txtCFN.TabStop = False
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Location = New System.Drawing.Point(2, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Tag = "computers|LocationtID|||Computers.Name||1"
        Me.Label6.Text = "First Name"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label150
        '
        Me.Label150.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label150.Location = New System.Drawing.Point(246, 0)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(6, 142)
        Me.Label150.TabIndex = 31
        '
        'boxID
        '
        Me.boxID.BackColor = System.Drawing.Color.Gray
        Me.boxID.Controls.Add(Me.Panel98)
        Me.boxID.Controls.Add(Me.Panel82)
        Me.boxID.Controls.Add(Me.Panel6)
        Me.boxID.Controls.Add(Me.Panel10)
        Me.boxID.Controls.Add(Me.pnlLocationID)
        Me.boxID.Controls.Add(Me.pnlClientID)
        Me.boxID.Dock = System.Windows.Forms.DockStyle.Left
        Me.boxID.Location = New System.Drawing.Point(0, 0)
        Me.boxID.Name = "boxID"
        Me.boxID.Size = New System.Drawing.Size(246, 142)
        Me.boxID.TabIndex = 21
        Me.boxID.TabStop = False
        Me.boxID.Text = "Identification"
        '
        'Panel98
        '
        Me.Panel98.Controls.Add(Me.txtInstalledDate)
        Me.Panel98.Controls.Add(Me.Label96)
        Me.Panel98.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel98.Location = New System.Drawing.Point(3, 119)
        Me.Panel98.Name = "Panel98"
        Me.Panel98.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel98.Size = New System.Drawing.Size(240, 18)
        Me.Panel98.TabIndex = 17
        '
        'txtInstalledDate
        '
        Me.txtInstalledDate.BackColor = System.Drawing.SystemColors.Control
        Me.txtInstalledDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtInstalledDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtInstalledDate.Location = New System.Drawing.Point(92, 2)
        Me.txtInstalledDate.Name = "txtInstalledDate"
        Me.txtInstalledDate.ReadOnly = True
        Me.txtInstalledDate.Size = New System.Drawing.Size(146, 13)
        Me.txtInstalledDate.TabIndex = 0
        '
        'Label96
        '
        Me.Label96.ContextMenu = Me.DAgentMnu
        Me.Label96.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label96.Location = New System.Drawing.Point(2, 2)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(90, 14)
        Me.Label96.TabIndex = 4
        Me.Label96.Tag = ""
        Me.Label96.Text = "Installed Date"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel82
        '
        Me.Panel82.Controls.Add(Me.dtpAssetDate)
        Me.Panel82.Controls.Add(Me.Label78)
        Me.Panel82.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel82.Location = New System.Drawing.Point(3, 95)
        Me.Panel82.Name = "Panel82"
        Me.Panel82.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel82.Size = New System.Drawing.Size(240, 24)
        Me.Panel82.TabIndex = 2
        '
        'dtpAssetDate
        '
        Me.dtpAssetDate.CustomFormat = "ddd dd/MM/yyyy"
        Me.dtpAssetDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpAssetDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpAssetDate.Location = New System.Drawing.Point(92, 2)
        Me.dtpAssetDate.Name = "dtpAssetDate"
        Me.dtpAssetDate.Size = New System.Drawing.Size(146, 20)
        Me.dtpAssetDate.TabIndex = 0
        '
        'Label78
        '
        Me.Label78.ContextMenu = Me.DAgentMnu
        Me.Label78.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label78.Location = New System.Drawing.Point(2, 2)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(90, 20)
        Me.Label78.TabIndex = 4
        Me.Label78.Tag = "computers|AssetTag|||Computers.Name|txtAssetTag|1"
        Me.Label78.Text = "Asset Date"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txtAssetTag)
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(3, 77)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel6.Size = New System.Drawing.Size(240, 18)
        Me.Panel6.TabIndex = 1
        '
        'txtAssetTag
        '
        Me.txtAssetTag.BackColor = System.Drawing.Color.White
        Me.txtAssetTag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAssetTag.Location = New System.Drawing.Point(92, 2)
        Me.txtAssetTag.Name = "txtAssetTag"
        Me.txtAssetTag.Size = New System.Drawing.Size(146, 20)
        Me.txtAssetTag.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.ContextMenu = Me.DAgentMnu
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(2, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 14)
        Me.Label3.TabIndex = 4
        Me.Label3.Tag = "computers|AssetTag|||Computers.Name|txtAssetTag|1"
        Me.Label3.Text = "Asset Tag"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.cbxContacts)
        Me.Panel10.Controls.Add(Me.Label5)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(3, 52)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel10.Size = New System.Drawing.Size(240, 25)
        Me.Panel10.TabIndex = 0
        '
        'cbxContacts
        '
        Me.cbxContacts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxContacts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxContacts.Location = New System.Drawing.Point(92, 2)
        Me.cbxContacts.Name = "cbxContacts"
        Me.cbxContacts.Size = New System.Drawing.Size(146, 21)
        Me.cbxContacts.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.ContextMenu = Me.DAgentMnu
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(2, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 21)
        Me.Label5.TabIndex = 4
        Me.Label5.Tag = "computers|AssetTag|||Computers.Name|txtAssetTag|1"
        Me.Label5.Text = "Contact"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlLocationID
        '
        Me.pnlLocationID.Controls.Add(Me.txtLocationID)
        Me.pnlLocationID.Controls.Add(Me.lblLocationID)
        Me.pnlLocationID.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLocationID.Location = New System.Drawing.Point(3, 34)
        Me.pnlLocationID.Name = "pnlLocationID"
        Me.pnlLocationID.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlLocationID.Size = New System.Drawing.Size(240, 18)
        Me.pnlLocationID.TabIndex = 16
        '
        'txtLocationID
        '
        Me.txtLocationID.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLocationID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLocationID.Location = New System.Drawing.Point(92, 2)
        Me.txtLocationID.Name = "txtLocationID"
        Me.txtLocationID.ReadOnly = True
        Me.txtLocationID.Size = New System.Drawing.Size(146, 13)
        Me.txtLocationID.TabIndex = 5
        Me.txtLocationID.TabStop = False
        '
        'lblLocationID
        '
        Me.lblLocationID.ContextMenu = Me.DAgentMnu
        Me.lblLocationID.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLocationID.Location = New System.Drawing.Point(2, 2)
        Me.lblLocationID.Name = "lblLocationID"
        Me.lblLocationID.Size = New System.Drawing.Size(90, 14)
        Me.lblLocationID.TabIndex = 4
        Me.lblLocationID.Tag = "computers|LocationtID|||Computers.Name||1"
        Me.lblLocationID.Text = "Location"
        Me.lblLocationID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlClientID
        '
        Me.pnlClientID.Controls.Add(Me.txtClientID)
        Me.pnlClientID.Controls.Add(Me.lblClientID)
        Me.pnlClientID.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlClientID.Location = New System.Drawing.Point(3, 16)
        Me.pnlClientID.Name = "pnlClientID"
        Me.pnlClientID.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlClientID.Size = New System.Drawing.Size(240, 18)
        Me.pnlClientID.TabIndex = 15
        '
        'txtClientID
        '
        Me.txtClientID.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtClientID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtClientID.Location = New System.Drawing.Point(92, 2)
        Me.txtClientID.Name = "txtClientID"
        Me.txtClientID.ReadOnly = True
        Me.txtClientID.Size = New System.Drawing.Size(146, 13)
        Me.txtClientID.TabIndex = 3
        Me.txtClientID.TabStop = False
        '
        'lblClientID
        '
        Me.lblClientID.ContextMenu = Me.DAgentMnu
        Me.lblClientID.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblClientID.Location = New System.Drawing.Point(2, 2)
        Me.lblClientID.Name = "lblClientID"
        Me.lblClientID.Size = New System.Drawing.Size(90, 14)
        Me.lblClientID.TabIndex = 2
        Me.lblClientID.Tag = "computers|ClientID|||Computers.Name||1"
        Me.lblClientID.Text = "Client"
        Me.lblClientID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter33
        '
        Me.Splitter33.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter33.Location = New System.Drawing.Point(513, 0)
        Me.Splitter33.Name = "Splitter33"
        Me.Splitter33.Size = New System.Drawing.Size(3, 633)
        Me.Splitter33.TabIndex = 20
        Me.Splitter33.TabStop = False
        '
        'pnlWelcome_Middle
        '
        Me.pnlWelcome_Middle.Controls.Add(Me.boxMaintMode)
        Me.pnlWelcome_Middle.Controls.Add(Me.Label147)
        Me.pnlWelcome_Middle.Controls.Add(Me.boxServiceInfo)
        Me.pnlWelcome_Middle.Controls.Add(Me.Label146)
        Me.pnlWelcome_Middle.Controls.Add(Me.boxIPs)
        Me.pnlWelcome_Middle.Controls.Add(Me.Label145)
        Me.pnlWelcome_Middle.Controls.Add(Me.Label140)
        Me.pnlWelcome_Middle.Controls.Add(Me.boxLogin)
        Me.pnlWelcome_Middle.Controls.Add(Me.Label144)
        Me.pnlWelcome_Middle.Controls.Add(Me.Label143)
        Me.pnlWelcome_Middle.Controls.Add(Me.boxVirusScanner)
        Me.pnlWelcome_Middle.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlWelcome_Middle.Location = New System.Drawing.Point(516, 0)
        Me.pnlWelcome_Middle.MinimumSize = New System.Drawing.Size(250, 0)
        Me.pnlWelcome_Middle.Name = "pnlWelcome_Middle"
        Me.pnlWelcome_Middle.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlWelcome_Middle.Size = New System.Drawing.Size(250, 633)
        Me.pnlWelcome_Middle.TabIndex = 19
        '
        'boxMaintMode
        '
        Me.boxMaintMode.Controls.Add(Me.pbMaintStatus)
        Me.boxMaintMode.Controls.Add(Me.Panel50)
        Me.boxMaintMode.Controls.Add(Me.Panel41)
        Me.boxMaintMode.Controls.Add(Me.Panel43)
        Me.boxMaintMode.Controls.Add(Me.Panel63)
        Me.boxMaintMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxMaintMode.Location = New System.Drawing.Point(2, 490)
        Me.boxMaintMode.Name = "boxMaintMode"
        Me.boxMaintMode.Size = New System.Drawing.Size(246, 141)
        Me.boxMaintMode.TabIndex = 29
        Me.boxMaintMode.TabStop = False
        Me.boxMaintMode.Text = "Maintenance Mode"
        '
        'pbMaintStatus
        '
        Me.pbMaintStatus.Location = New System.Drawing.Point(79, 14)
        Me.pbMaintStatus.Name = "pbMaintStatus"
        Me.pbMaintStatus.Size = New System.Drawing.Size(22, 22)
        Me.pbMaintStatus.TabIndex = 2
        Me.pbMaintStatus.TabStop = False
        '
        'Panel50
        '
        Me.Panel50.Controls.Add(Me.txtMaintDuration)
        Me.Panel50.Controls.Add(Me.Label128)
        Me.Panel50.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel50.Location = New System.Drawing.Point(3, 70)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel50.Size = New System.Drawing.Size(240, 18)
        Me.Panel50.TabIndex = 7
        '
        'txtMaintDuration
        '
        Me.txtMaintDuration.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMaintDuration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMaintDuration.Location = New System.Drawing.Point(100, 2)
        Me.txtMaintDuration.Name = "txtMaintDuration"
        Me.txtMaintDuration.ReadOnly = True
        Me.txtMaintDuration.Size = New System.Drawing.Size(138, 13)
        Me.txtMaintDuration.TabIndex = 3
        Me.txtMaintDuration.TabStop = False
        '
        'Label128
        '
        Me.Label128.ContextMenu = Me.DAgentMnu
        Me.Label128.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label128.Location = New System.Drawing.Point(2, 2)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(98, 14)
        Me.Label128.TabIndex = 2
        Me.Label128.Tag = ""
        Me.Label128.Text = "Duration"
        Me.Label128.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.txtMaintStartTime)
    End Sub
#End Region

End Class
