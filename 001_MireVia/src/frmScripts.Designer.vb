Partial Public Class frmScripts
    Inherits System.Windows.Forms.Form
    Implements EvvaLin.Interfaces.IEvvaLinWindowInformation

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScripts))
        Me.debugContextMenu = New System.Windows.Forms.ContextMenu()
        Me.addBreakMenu = New System.Windows.Forms.MenuItem()
        Me.remBreakMenu = New System.Windows.Forms.MenuItem()
        Me.menuDivder1 = New System.Windows.Forms.MenuItem()
        Me.OverrideMenu = New System.Windows.Forms.MenuItem()
        Me.remOverAll = New System.Windows.Forms.MenuItem()
        Me.editOverride = New System.Windows.Forms.MenuItem()
        Me.menuDivder2 = New System.Windows.Forms.MenuItem()
        Me.debugSubScript = New System.Windows.Forms.MenuItem()
        Me.menuDivder3 = New System.Windows.Forms.MenuItem()
        Me.menuDivder4 = New System.Windows.Forms.MenuItem()
        Me.deleteDebugInfo = New System.Windows.Forms.MenuItem()
        Me.breakMenu = New System.Windows.Forms.MenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TargetSelectionLabel = New System.Windows.Forms.Label()
        Me.TargetSelectionComboBox = New System.Windows.Forms.ComboBox()
        Me.chkSystem = New System.Windows.Forms.CheckBox()
        Me.targetIDBox = New System.Windows.Forms.TextBox()
        Me.chkFunction = New System.Windows.Forms.CheckBox()
        Me.chkMaintenance = New System.Windows.Forms.CheckBox()
        Me.chkOffline = New System.Windows.Forms.CheckBox()
        Me.targetNameBox = New System.Windows.Forms.TextBox()
        Me.targetLabel = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkLocation = New System.Windows.Forms.CheckBox()
        Me.chkPublic = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.targetIdLabel = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.lstEGroups = New System.Windows.Forms.ListBox()
        Me.cmUserEGroups = New System.Windows.Forms.ContextMenu()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lstGroups = New System.Windows.Forms.ListBox()
        Me.cmUserGroups = New System.Windows.Forms.ContextMenu()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnShowLog = New System.Windows.Forms.Button()
        Me.pnlIF = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblIF = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cbxIF = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lstThen = New System.Windows.Forms.ListView()
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmSteps = New System.Windows.Forms.ContextMenu()
        Me.mniAdd = New System.Windows.Forms.MenuItem()
        Me.mniRemove = New System.Windows.Forms.MenuItem()
        Me.mniEdit = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.mnScriptlets = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.mniMoveThen = New System.Windows.Forms.MenuItem()
        Me.mniMoveElse = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.mniCopy = New System.Windows.Forms.MenuItem()
        Me.mniPaste = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnsDisableFunction = New System.Windows.Forms.MenuItem()
        Me.mnuEnableFunction = New System.Windows.Forms.MenuItem()
        Me.mnuSelectOS = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lstElse = New System.Windows.Forms.ListView()
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.LaunchDebugBtn = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.ButtonIndent = New System.Windows.Forms.Button()
        Me.LabelCounter = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.buttonUnindent = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.pnlFloat = New System.Windows.Forms.Panel()
        Me.pnlFloatInner = New System.Windows.Forms.Panel()
        Me.pnlThen = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.chkContinue = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbxOS = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cbxFunction = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.btnCloseFloat = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnSaveFloat = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lstReplacements = New System.Windows.Forms.ListView()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.lstGlobals = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.txtGValue = New System.Windows.Forms.TextBox()
        Me.btnGClear = New System.Windows.Forms.Button()
        Me.btnGAdd = New System.Windows.Forms.Button()
        Me.btnGRemove = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtGName = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.lstParams = New System.Windows.Forms.ListBox()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.btnPAdd = New System.Windows.Forms.Button()
        Me.btnPRemove = New System.Windows.Forms.Button()
        Me.txtPName = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.lstFields = New System.Windows.Forms.ListBox()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.btnFAdd = New System.Windows.Forms.Button()
        Me.btnFRemove = New System.Windows.Forms.Button()
        Me.cbxField = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnPermissionsCopyAll = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.lstFindScript = New System.Windows.Forms.ListView()
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.btnReplace = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtSearchString = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cbxFunctionSearch = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TabPageLicensing = New System.Windows.Forms.TabPage()
        Me.GroupBoxLicenseControls = New System.Windows.Forms.GroupBox()
        Me.TextBoxScriptGuid = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextBoxUsesLeft = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBoxDaysExpirationValue = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ComboBoxLicenseMode = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TabPageTime = New System.Windows.Forms.TabPage()
        Me.btnTimeSave = New System.Windows.Forms.Button()
        Me.chkSTCreateTime = New System.Windows.Forms.CheckBox()
        Me.chkSTNewTicket = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.txtSTMRecordTime = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.txtSTMOwner = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.txtSTMCategory = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.txtSTMMinutes = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.txtSTMDescription = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.txtSTTTicketID = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.txtSTTCloseTicket = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.txtSTTRequestor = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.txtSTTCategory = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.txtSTTSubject = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.ttFormTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.DebugPanel = New System.Windows.Forms.Panel()
        Me.DebugSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.userVarGroupBox = New System.Windows.Forms.GroupBox()
        Me.UserVarLabel = New System.Windows.Forms.Label()
        Me.EditUserVarBtn = New System.Windows.Forms.Button()
        Me.ListViewScriptVariables = New System.Windows.Forms.ListView()
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.AddVarButton = New System.Windows.Forms.Button()
        Me.internalGroupBox = New System.Windows.Forms.GroupBox()
        Me.InternalVarLabel = New System.Windows.Forms.Label()
        Me.ListViewInternalVariables = New System.Windows.Forms.ListView()
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.EditInternalVarBtn = New System.Windows.Forms.Button()
        Me.controlGroupBox = New System.Windows.Forms.GroupBox()
        Me.controlGroupLabel = New System.Windows.Forms.Label()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ProgressBarStartup = New System.Windows.Forms.ProgressBar()
        Me.LabelProgressText = New System.Windows.Forms.Label()
        Me.KillButton = New System.Windows.Forms.Button()
        Me.StartDebugBtn = New System.Windows.Forms.Button()
        Me.ReloadButton = New System.Windows.Forms.Button()
        Me.FinishButton = New System.Windows.Forms.Button()
        Me.NextStepButton = New System.Windows.Forms.Button()
        Me.NextBreakButton = New System.Windows.Forms.Button()
        Me.mainLoopCtrlTimer = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.pnlFloat.SuspendLayout()
        Me.pnlFloatInner.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.TabPageLicensing.SuspendLayout()
        Me.GroupBoxLicenseControls.SuspendLayout()
        Me.TabPageTime.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.DebugPanel.SuspendLayout()
        Me.DebugSplitContainer.Panel1.SuspendLayout()
        Me.DebugSplitContainer.Panel2.SuspendLayout()
        Me.DebugSplitContainer.SuspendLayout()
        Me.userVarGroupBox.SuspendLayout()
        Me.internalGroupBox.SuspendLayout()
        Me.controlGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'debugContextMenu
        '
        Me.debugContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.addBreakMenu, Me.remBreakMenu, Me.menuDivder1, Me.OverrideMenu, Me.remOverAll, Me.editOverride, Me.menuDivder2, Me.debugSubScript, Me.menuDivder3, Me.menuDivder4, Me.deleteDebugInfo})
        '
        'addBreakMenu
        '
        Me.addBreakMenu.Index = 0
        Me.addBreakMenu.Text = "Add Breakpoint Here"
        '
        'remBreakMenu
        '
        Me.remBreakMenu.Index = 1
        Me.remBreakMenu.Text = "Remove Current Breakpoint"
        '
        'menuDivder1
        '
        Me.menuDivder1.Index = 2
        Me.menuDivder1.Text = "-"
        '
        'OverrideMenu
        '
        Me.OverrideMenu.Index = 3
        Me.OverrideMenu.Text = "Add Override"
        '
        'remOverAll
        '
        Me.remOverAll.Index = 4
        Me.remOverAll.Text = "Remove Override"
        '
        'editOverride
        '
        Me.editOverride.Index = 5
        Me.editOverride.Text = "Edit Override"
        '
        'menuDivder2
        '
        Me.menuDivder2.Index = 6
        Me.menuDivder2.Text = "-"
        '
        'debugSubScript
        '
        Me.debugSubScript.Enabled = False
        Me.debugSubScript.Index = 7
        Me.debugSubScript.Text = "Open Subscript"
        '
        'menuDivder3
        '
        Me.menuDivder3.Index = 8
        Me.menuDivder3.Text = "-"
        '
        'menuDivder4
        '
        Me.menuDivder4.Index = 9
        Me.menuDivder4.Text = "-"
        '
        'deleteDebugInfo
        '
        Me.deleteDebugInfo.Index = 10
        Me.deleteDebugInfo.Text = "Delete All Debug Information"
        '
        'breakMenu
        '
        Me.breakMenu.Index = -1
        Me.breakMenu.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TargetSelectionLabel)
        Me.GroupBox1.Controls.Add(Me.TargetSelectionComboBox)
        Me.GroupBox1.Controls.Add(Me.chkSystem)
        Me.GroupBox1.Controls.Add(Me.targetIDBox)
        Me.GroupBox1.Controls.Add(Me.chkFunction)
        Me.GroupBox1.Controls.Add(Me.chkMaintenance)
        Me.GroupBox1.Controls.Add(Me.chkOffline)
        Me.GroupBox1.Controls.Add(Me.targetNameBox)
        Me.GroupBox1.Controls.Add(Me.targetLabel)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.chkLocation)
        Me.GroupBox1.Controls.Add(Me.chkPublic)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.targetIdLabel)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(10)
        Me.GroupBox1.Size = New System.Drawing.Size(1274, 159)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'TargetSelectionLabel
        '
        Me.TargetSelectionLabel.AutoSize = True
        Me.TargetSelectionLabel.Location = New System.Drawing.Point(434, 29)
        Me.TargetSelectionLabel.Name = "TargetSelectionLabel"
        Me.TargetSelectionLabel.Size = New System.Drawing.Size(39, 13)
        Me.TargetSelectionLabel.TabIndex = 12
        Me.TargetSelectionLabel.Text = "Target"
        '
        'TargetSelectionComboBox
        '
        Me.TargetSelectionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TargetSelectionComboBox.FormattingEnabled = True
        Me.TargetSelectionComboBox.Items.AddRange(New Object() {"Computer", "Client", "Mobile Device", "Network Device", "Contact"})
        Me.TargetSelectionComboBox.Location = New System.Drawing.Point(434, 48)
        Me.TargetSelectionComboBox.Name = "TargetSelectionComboBox"
        Me.TargetSelectionComboBox.Size = New System.Drawing.Size(119, 21)
        Me.TargetSelectionComboBox.TabIndex = 11
        '
        'chkSystem
        '
        Me.chkSystem.Enabled = False
        Me.chkSystem.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSystem.Location = New System.Drawing.Point(585, 112)
        Me.chkSystem.Name = "chkSystem"
        Me.chkSystem.Size = New System.Drawing.Size(95, 20)
        Me.chkSystem.TabIndex = 6
        Me.chkSystem.Text = "System Script"
        '
        'targetIDBox
        '
        Me.targetIDBox.Enabled = False
        Me.targetIDBox.Location = New System.Drawing.Point(723, 112)
        Me.targetIDBox.Name = "targetIDBox"
        Me.targetIDBox.Size = New System.Drawing.Size(134, 21)
        Me.targetIDBox.TabIndex = 8
        Me.targetIDBox.Visible = False
        '
        'chkFunction
        '
        Me.chkFunction.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFunction.Location = New System.Drawing.Point(434, 129)
        Me.chkFunction.Name = "chkFunction"
        Me.chkFunction.Size = New System.Drawing.Size(110, 20)
        Me.chkFunction.TabIndex = 4
        Me.chkFunction.Text = "Function Script"
        '
        'chkMaintenance
        '
        Me.chkMaintenance.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMaintenance.Location = New System.Drawing.Point(434, 112)
        Me.chkMaintenance.Name = "chkMaintenance"
        Me.chkMaintenance.Size = New System.Drawing.Size(136, 20)
        Me.chkMaintenance.TabIndex = 3
        Me.chkMaintenance.Text = "Maintenance Script"
        '
        'chkOffline
        '
        Me.chkOffline.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkOffline.Location = New System.Drawing.Point(434, 95)
        Me.chkOffline.Name = "chkOffline"
        Me.chkOffline.Size = New System.Drawing.Size(144, 20)
        Me.chkOffline.TabIndex = 2
        Me.chkOffline.Text = "Offline Computer Script"
        '
        'targetNameBox
        '
        Me.targetNameBox.Enabled = False
        Me.targetNameBox.Location = New System.Drawing.Point(585, 47)
        Me.targetNameBox.Name = "targetNameBox"
        Me.targetNameBox.Size = New System.Drawing.Size(272, 21)
        Me.targetNameBox.TabIndex = 10
        Me.targetNameBox.Visible = False
        '
        'targetLabel
        '
        Me.targetLabel.AutoSize = True
        Me.targetLabel.Location = New System.Drawing.Point(582, 29)
        Me.targetLabel.Name = "targetLabel"
        Me.targetLabel.Size = New System.Drawing.Size(69, 13)
        Me.targetLabel.TabIndex = 7
        Me.targetLabel.Text = "Target Name"
        Me.targetLabel.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtNotes)
        Me.Panel2.Controls.Add(Me.Panel17)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(10, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.Panel2.Size = New System.Drawing.Size(418, 125)
        Me.Panel2.TabIndex = 0
        '
        'txtNotes
        '
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Location = New System.Drawing.Point(0, 43)
        Me.txtNotes.MaxLength = 4096
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtNotes.Size = New System.Drawing.Size(413, 82)
        Me.txtNotes.TabIndex = 1
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.Label2)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 23)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(413, 20)
        Me.Panel17.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Notes"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtName)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(413, 23)
        Me.Panel1.TabIndex = 0
        '
        'txtName
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(67, 0)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(346, 21)
        Me.txtName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkLocation
        '
        Me.chkLocation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLocation.Location = New System.Drawing.Point(585, 95)
        Me.chkLocation.Name = "chkLocation"
        Me.chkLocation.Size = New System.Drawing.Size(95, 20)
        Me.chkLocation.TabIndex = 5
        Me.chkLocation.Text = "Isolated Script"
        '
        'chkPublic
        '
        Me.chkPublic.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkPublic.Location = New System.Drawing.Point(585, 128)
        Me.chkPublic.Name = "chkPublic"
        Me.chkPublic.Size = New System.Drawing.Size(95, 23)
        Me.chkPublic.TabIndex = 7
        Me.chkPublic.Text = "Public Script"
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label4.Location = New System.Drawing.Point(1254, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(5, 125)
        Me.Label4.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label3.Location = New System.Drawing.Point(1259, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(5, 125)
        Me.Label3.TabIndex = 2
        '
        'targetIdLabel
        '
        Me.targetIdLabel.AutoSize = True
        Me.targetIdLabel.Location = New System.Drawing.Point(720, 95)
        Me.targetIdLabel.Name = "targetIdLabel"
        Me.targetIdLabel.Size = New System.Drawing.Size(53, 13)
        Me.targetIdLabel.TabIndex = 5
        Me.targetIdLabel.Text = "Target ID"
        Me.targetIdLabel.Visible = False
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.lstEGroups)
        Me.Panel11.Controls.Add(Me.Label22)
        Me.Panel11.Location = New System.Drawing.Point(11, 20)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(179, 119)
        Me.Panel11.TabIndex = 0
        '
        'lstEGroups
        '
        Me.lstEGroups.ContextMenu = Me.cmUserEGroups
        Me.lstEGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstEGroups.IntegralHeight = False
        Me.lstEGroups.Location = New System.Drawing.Point(0, 20)
        Me.lstEGroups.Name = "lstEGroups"
        Me.lstEGroups.Size = New System.Drawing.Size(179, 99)
        Me.lstEGroups.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.Label22.Size = New System.Drawing.Size(179, 20)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Edit Permission"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lstGroups)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Location = New System.Drawing.Point(196, 20)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(183, 119)
        Me.Panel3.TabIndex = 1
        '
        'lstGroups
        '
        Me.lstGroups.ContextMenu = Me.cmUserGroups
        Me.lstGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGroups.IntegralHeight = False
        Me.lstGroups.Location = New System.Drawing.Point(0, 20)
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.Size = New System.Drawing.Size(183, 99)
        Me.lstGroups.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.Label6.Size = New System.Drawing.Size(183, 20)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Execute Permission"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btnShowLog
        '
        Me.btnShowLog.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnShowLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnShowLog.Location = New System.Drawing.Point(900, 5)
        Me.btnShowLog.Name = "btnShowLog"
        Me.btnShowLog.Size = New System.Drawing.Size(75, 21)
        Me.btnShowLog.TabIndex = 0
        Me.btnShowLog.Text = "Script &Log"
        '
        'pnlIF
        '
        Me.pnlIF.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIF.Location = New System.Drawing.Point(5, 233)
        Me.pnlIF.Name = "pnlIF"
        Me.pnlIF.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.pnlIF.Size = New System.Drawing.Size(1282, 8)
        Me.pnlIF.TabIndex = 3
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.lblIF)
        Me.Panel5.Controls.Add(Me.Label21)
        Me.Panel5.Controls.Add(Me.cbxIF)
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(5, 209)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Panel5.Size = New System.Drawing.Size(1282, 24)
        Me.Panel5.TabIndex = 2
        '
        'lblIF
        '
        Me.lblIF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIF.Location = New System.Drawing.Point(285, 0)
        Me.lblIF.Name = "lblIF"
        Me.lblIF.Size = New System.Drawing.Size(997, 24)
        Me.lblIF.TabIndex = 2
        Me.lblIF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label21.Location = New System.Drawing.Point(269, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(16, 24)
        Me.Label21.TabIndex = 3
        '
        'cbxIF
        '
        Me.cbxIF.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxIF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxIF.DropDownWidth = 250
        Me.cbxIF.Location = New System.Drawing.Point(50, 0)
        Me.cbxIF.Name = "cbxIF"
        Me.cbxIF.Size = New System.Drawing.Size(219, 21)
        Me.cbxIF.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 24)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = " IF"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label13.Location = New System.Drawing.Point(5, 193)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(1282, 16)
        Me.Label13.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(5, 241)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(1282, 23)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = " Then"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstThen
        '
        Me.lstThen.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader17, Me.ColumnHeader4, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lstThen.ContextMenu = Me.cmSteps
        Me.lstThen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstThen.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstThen.FullRowSelect = True
        Me.lstThen.GridLines = True
        Me.lstThen.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstThen.HideSelection = False
        Me.lstThen.Location = New System.Drawing.Point(5, 264)
        Me.lstThen.Name = "lstThen"
        Me.lstThen.ShowItemToolTips = True
        Me.lstThen.Size = New System.Drawing.Size(1282, 310)
        Me.lstThen.TabIndex = 5
        Me.lstThen.UseCompatibleStateImageBehavior = False
        Me.lstThen.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = ""
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Statement"
        Me.ColumnHeader4.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = ""
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = ""
        Me.ColumnHeader3.Width = 120
        '
        'cmSteps
        '
        Me.cmSteps.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniAdd, Me.mniRemove, Me.mniEdit, Me.MenuItem4, Me.mnScriptlets, Me.MenuItem11, Me.MenuItem7, Me.MenuItem8, Me.MenuItem9, Me.mniMoveThen, Me.mniMoveElse, Me.MenuItem10, Me.mniCopy, Me.mniPaste, Me.MenuItem2, Me.MenuItem1, Me.MenuItem5, Me.MenuItem3, Me.mnsDisableFunction, Me.mnuEnableFunction, Me.mnuSelectOS, Me.MenuItem6, Me.MenuItem12, Me.MenuItem13, Me.MenuItem14})
        '
        'mniAdd
        '
        Me.mniAdd.Index = 0
        Me.mniAdd.Text = "&Add"
        '
        'mniRemove
        '
        Me.mniRemove.Index = 1
        Me.mniRemove.Text = "Remove"
        '
        'mniEdit
        '
        Me.mniEdit.Index = 2
        Me.mniEdit.Text = "Edit"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "-"
        '
        'mnScriptlets
        '
        Me.mnScriptlets.Index = 4
        Me.mnScriptlets.Text = "Scriptlets"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 5
        Me.MenuItem11.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 6
        Me.MenuItem7.Text = "Move Up"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 7
        Me.MenuItem8.Text = "Move Down"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 8
        Me.MenuItem9.Text = "-"
        '
        'mniMoveThen
        '
        Me.mniMoveThen.Index = 9
        Me.mniMoveThen.Text = "Move Then"
        '
        'mniMoveElse
        '
        Me.mniMoveElse.Index = 10
        Me.mniMoveElse.Text = "Move Else"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 11
        Me.MenuItem10.Text = "-"
        '
        'mniCopy
        '
        Me.mniCopy.Index = 12
        Me.mniCopy.Text = "Copy"
        '
        'mniPaste
        '
        Me.mniPaste.Index = 13
        Me.mniPaste.Text = "Paste"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 14
        Me.MenuItem2.Text = "-"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 15
        Me.MenuItem1.Text = "Search Script"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 16
        Me.MenuItem5.Text = "Clear Search Highlight"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 17
        Me.MenuItem3.Text = "-"
        '
        'mnsDisableFunction
        '
        Me.mnsDisableFunction.Index = 18
        Me.mnsDisableFunction.Text = "Disable Function"
        '
        'mnuEnableFunction
        '
        Me.mnuEnableFunction.Index = 19
        Me.mnuEnableFunction.Text = "Enable Function"
        '
        'mnuSelectOS
        '
        Me.mnuSelectOS.Index = 20
        Me.mnuSelectOS.Text = "Select Operating System"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 21
        Me.MenuItem6.Text = "-"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 22
        Me.MenuItem12.Text = "Continue on Failure"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 23
        Me.MenuItem13.Text = ExitOnErrorMessage
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 24
        Me.MenuItem14.Text = "-"
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(5, 574)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(1282, 23)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = " Else"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstElse
        '
        Me.lstElse.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9, Me.ColumnHeader8, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lstElse.ContextMenu = Me.cmSteps
        Me.lstElse.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstElse.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstElse.FullRowSelect = True
        Me.lstElse.GridLines = True
        Me.lstElse.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstElse.HideSelection = False
        Me.lstElse.Location = New System.Drawing.Point(5, 600)
        Me.lstElse.Name = "lstElse"
        Me.lstElse.ShowGroups = False
        Me.lstElse.ShowItemToolTips = True
        Me.lstElse.Size = New System.Drawing.Size(1282, 114)
        Me.lstElse.TabIndex = 6
        Me.lstElse.UseCompatibleStateImageBehavior = False
        Me.lstElse.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = ""
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Statement"
        Me.ColumnHeader8.Width = 120
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = ""
        Me.ColumnHeader6.Width = 120
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = ""
        Me.ColumnHeader7.Width = 100
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.LaunchDebugBtn)
        Me.Panel6.Controls.Add(Me.Label47)
        Me.Panel6.Controls.Add(Me.ButtonIndent)
        Me.Panel6.Controls.Add(Me.LabelCounter)
        Me.Panel6.Controls.Add(Me.Label30)
        Me.Panel6.Controls.Add(Me.buttonUnindent)
        Me.Panel6.Controls.Add(Me.btnShowLog)
        Me.Panel6.Controls.Add(Me.Label26)
        Me.Panel6.Controls.Add(Me.btnExport)
        Me.Panel6.Controls.Add(Me.Label20)
        Me.Panel6.Controls.Add(Me.btnClose)
        Me.Panel6.Controls.Add(Me.Label16)
        Me.Panel6.Controls.Add(Me.btnSave)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(5, 714)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Panel6.Size = New System.Drawing.Size(1282, 26)
        Me.Panel6.TabIndex = 7
        '
        'LaunchDebugBtn
        '
        Me.LaunchDebugBtn.Location = New System.Drawing.Point(203, 5)
        Me.LaunchDebugBtn.Name = "LaunchDebugBtn"
        Me.LaunchDebugBtn.Size = New System.Drawing.Size(85, 21)
        Me.LaunchDebugBtn.TabIndex = 4
        Me.LaunchDebugBtn.Text = "Debug Script"
        Me.LaunchDebugBtn.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(532, 9)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(50, 13)
        Me.Label47.TabIndex = 43
        Me.Label47.Text = "Counter:"
        Me.Label47.Visible = False
        '
        'ButtonIndent
        '
        Me.ButtonIndent.Dock = System.Windows.Forms.DockStyle.Left
        Me.ButtonIndent.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonIndent.Location = New System.Drawing.Point(100, 5)
        Me.ButtonIndent.Name = "ButtonIndent"
        Me.ButtonIndent.Size = New System.Drawing.Size(75, 21)
        Me.ButtonIndent.TabIndex = 9
        Me.ButtonIndent.Text = "&Indent"
        '
        'LabelCounter
        '
        Me.LabelCounter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelCounter.AutoSize = True
        Me.LabelCounter.Location = New System.Drawing.Point(600, 9)
        Me.LabelCounter.Name = "LabelCounter"
        Me.LabelCounter.Size = New System.Drawing.Size(71, 13)
        Me.LabelCounter.TabIndex = 44
        Me.LabelCounter.Text = "LabelCounter"
        Me.LabelCounter.Visible = False
        '
        'Label30
        '
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label30.Location = New System.Drawing.Point(75, 5)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(25, 21)
        Me.Label30.TabIndex = 8
        '
        'buttonUnindent
        '
        Me.buttonUnindent.Dock = System.Windows.Forms.DockStyle.Left
        Me.buttonUnindent.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonUnindent.Location = New System.Drawing.Point(0, 5)
        Me.buttonUnindent.Name = "buttonUnindent"
        Me.buttonUnindent.Size = New System.Drawing.Size(75, 21)
        Me.buttonUnindent.TabIndex = 7
        Me.buttonUnindent.Text = "&Unindent"
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label26.Location = New System.Drawing.Point(975, 5)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(25, 21)
        Me.Label26.TabIndex = 1
        '
        'btnExport
        '
        Me.btnExport.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnExport.Location = New System.Drawing.Point(1000, 5)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(75, 21)
        Me.btnExport.TabIndex = 2
        Me.btnExport.Text = "&Export"
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label20.Location = New System.Drawing.Point(1075, 5)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(52, 21)
        Me.Label20.TabIndex = 3
        '
        'btnClose
        '
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClose.Location = New System.Drawing.Point(1127, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 21)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label16.Location = New System.Drawing.Point(1202, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(5, 21)
        Me.Label16.TabIndex = 5
        '
        'btnSave
        '
        Me.btnSave.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(1207, 5)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 21)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "&Save"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.pnlFloat)
        Me.Panel7.Controls.Add(Me.lstThen)
        Me.Panel7.Controls.Add(Me.Label15)
        Me.Panel7.Controls.Add(Me.Splitter1)
        Me.Panel7.Controls.Add(Me.Label14)
        Me.Panel7.Controls.Add(Me.pnlIF)
        Me.Panel7.Controls.Add(Me.Panel5)
        Me.Panel7.Controls.Add(Me.Label13)
        Me.Panel7.Controls.Add(Me.lstElse)
        Me.Panel7.Controls.Add(Me.Panel6)
        Me.Panel7.Controls.Add(Me.Splitter2)
        Me.Panel7.Controls.Add(Me.TabControl1)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel7.Size = New System.Drawing.Size(1292, 745)
        Me.Panel7.TabIndex = 0
        '
        'pnlFloat
        '
        Me.pnlFloat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFloat.Controls.Add(Me.pnlFloatInner)
        Me.pnlFloat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlFloat.Location = New System.Drawing.Point(55, 209)
        Me.pnlFloat.Name = "pnlFloat"
        Me.pnlFloat.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlFloat.Size = New System.Drawing.Size(588, 318)
        Me.pnlFloat.TabIndex = 2
        Me.pnlFloat.Visible = False
        '
        'pnlFloatInner
        '
        Me.pnlFloatInner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlFloatInner.Controls.Add(Me.pnlThen)
        Me.pnlFloatInner.Controls.Add(Me.Panel8)
        Me.pnlFloatInner.Controls.Add(Me.Label12)
        Me.pnlFloatInner.Controls.Add(Me.Panel4)
        Me.pnlFloatInner.Controls.Add(Me.lblDesc)
        Me.pnlFloatInner.Controls.Add(Me.Label25)
        Me.pnlFloatInner.Controls.Add(Me.lstReplacements)
        Me.pnlFloatInner.Controls.Add(Me.Panel25)
        Me.pnlFloatInner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFloatInner.Location = New System.Drawing.Point(2, 2)
        Me.pnlFloatInner.Name = "pnlFloatInner"
        Me.pnlFloatInner.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.pnlFloatInner.Size = New System.Drawing.Size(582, 312)
        Me.pnlFloatInner.TabIndex = 0
        '
        'pnlThen
        '
        Me.pnlThen.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlThen.Location = New System.Drawing.Point(5, 94)
        Me.pnlThen.Name = "pnlThen"
        Me.pnlThen.Size = New System.Drawing.Size(568, 1)
        Me.pnlThen.TabIndex = 2
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.chkContinue)
        Me.Panel8.Controls.Add(Me.Label11)
        Me.Panel8.Controls.Add(Me.cbxOS)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel8.Location = New System.Drawing.Point(5, 117)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(568, 21)
        Me.Panel8.TabIndex = 3
        '
        'chkContinue
        '
        Me.chkContinue.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkContinue.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkContinue.Location = New System.Drawing.Point(0, 0)
        Me.chkContinue.Name = "chkContinue"
        Me.chkContinue.Size = New System.Drawing.Size(136, 21)
        Me.chkContinue.TabIndex = 0
        Me.chkContinue.Text = "Continue on Failure"
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label11.Location = New System.Drawing.Point(400, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 21)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "OS"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxOS
        '
        Me.cbxOS.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbxOS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxOS.Items.AddRange(New Object() {"All", "Windows 2000", "Windows NT4", "Windows XP", "Windows Vista", "Windows 2000 Server", "Windows 2003 Server", "Windows 32bit", "Windows 64bit", "XP Class (XP or 2003)", "Vista Class (Vista/2008 or 7)", "Windows 2008", "Windows 7", "Macintosh", "Linux", "Windows Mobile", "Non Windows OS", "Windows OS", "Windows Workstation", "Windows Server", "Windows SBS", "Windows 8 Class(2012 or 8)", "Windows 8", "Windows 2012 Server", "Function Disabled"})
        Me.cbxOS.Location = New System.Drawing.Point(424, 0)
        Me.cbxOS.Name = "cbxOS"
        Me.cbxOS.Size = New System.Drawing.Size(144, 21)
        Me.cbxOS.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label12.Location = New System.Drawing.Point(5, 86)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(568, 8)
        Me.Label12.TabIndex = 4
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cbxFunction)
        Me.Panel4.Controls.Add(Me.Label23)
        Me.Panel4.Controls.Add(Me.btnCloseFloat)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.btnSaveFloat)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(5, 65)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Panel4.Size = New System.Drawing.Size(568, 21)
        Me.Panel4.TabIndex = 2
        '
        'cbxFunction
        '
        Me.cbxFunction.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbxFunction.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbxFunction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxFunction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFunction.Location = New System.Drawing.Point(92, 0)
        Me.cbxFunction.Name = "cbxFunction"
        Me.cbxFunction.Size = New System.Drawing.Size(270, 21)
        Me.cbxFunction.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label23.Location = New System.Drawing.Point(362, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(41, 21)
        Me.Label23.TabIndex = 3
        '
        'btnCloseFloat
        '
        Me.btnCloseFloat.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCloseFloat.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCloseFloat.Location = New System.Drawing.Point(403, 0)
        Me.btnCloseFloat.Name = "btnCloseFloat"
        Me.btnCloseFloat.Size = New System.Drawing.Size(75, 21)
        Me.btnCloseFloat.TabIndex = 1
        Me.btnCloseFloat.Text = "Cancel"
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label10.Location = New System.Drawing.Point(478, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(8, 21)
        Me.Label10.TabIndex = 2
        '
        'btnSaveFloat
        '
        Me.btnSaveFloat.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSaveFloat.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSaveFloat.Location = New System.Drawing.Point(486, 0)
        Me.btnSaveFloat.Name = "btnSaveFloat"
        Me.btnSaveFloat.Size = New System.Drawing.Size(82, 21)
        Me.btnSaveFloat.TabIndex = 2
        Me.btnSaveFloat.Text = "&Save Step"
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 21)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Function:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDesc
        '
        Me.lblDesc.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDesc.Location = New System.Drawing.Point(5, 24)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(568, 41)
        Me.lblDesc.TabIndex = 1
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label25.Location = New System.Drawing.Point(5, 138)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(568, 21)
        Me.Label25.TabIndex = 6
        Me.Label25.Text = "Drag variables to parameters or press F2 in the parameter."
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstReplacements
        '
        Me.lstReplacements.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstReplacements.FullRowSelect = True
        Me.lstReplacements.Location = New System.Drawing.Point(5, 159)
        Me.lstReplacements.MultiSelect = False
        Me.lstReplacements.Name = "lstReplacements"
        Me.lstReplacements.Size = New System.Drawing.Size(568, 144)
        Me.lstReplacements.TabIndex = 0
        Me.lstReplacements.UseCompatibleStateImageBehavior = False
        Me.lstReplacements.View = System.Windows.Forms.View.List
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.Label9)
        Me.Panel25.Controls.Add(Me.btnNext)
        Me.Panel25.Controls.Add(Me.btnPrev)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(5, 0)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(568, 24)
        Me.Panel25.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(33, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(502, 24)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Edit Script Step"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnNext
        '
        Me.btnNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNext.Image = My.Resources.Resources.arrowrsm
        Me.btnNext.Location = New System.Drawing.Point(535, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(33, 24)
        Me.btnNext.TabIndex = 2
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrev
        '
        Me.btnPrev.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPrev.Image = My.Resources.Resources.arrowlsm
        Me.btnPrev.Location = New System.Drawing.Point(0, 0)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(33, 24)
        Me.btnPrev.TabIndex = 1
        Me.btnPrev.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrev.UseVisualStyleBackColor = True
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(5, 597)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(1282, 3)
        Me.Splitter1.TabIndex = 11
        Me.Splitter1.TabStop = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(5, 190)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(1282, 3)
        Me.Splitter2.TabIndex = 12
        Me.Splitter2.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPageLicensing)
        Me.TabControl1.Controls.Add(Me.TabPageTime)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(5, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1282, 185)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(1274, 159)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Script"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(1274, 159)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Globals and Parameters"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.Panel15)
        Me.GroupBox2.Controls.Add(Me.Panel12)
        Me.GroupBox2.Controls.Add(Me.Panel10)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1274, 159)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.lstGlobals)
        Me.Panel15.Controls.Add(Me.Panel16)
        Me.Panel15.Controls.Add(Me.Label18)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel15.Location = New System.Drawing.Point(3, 17)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(768, 139)
        Me.Panel15.TabIndex = 0
        '
        'lstGlobals
        '
        Me.lstGlobals.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader5})
        Me.lstGlobals.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGlobals.FullRowSelect = True
        Me.lstGlobals.Location = New System.Drawing.Point(0, 44)
        Me.lstGlobals.Name = "lstGlobals"
        Me.lstGlobals.Size = New System.Drawing.Size(768, 95)
        Me.lstGlobals.TabIndex = 4
        Me.lstGlobals.UseCompatibleStateImageBehavior = False
        Me.lstGlobals.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 120
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Value"
        Me.ColumnHeader5.Width = 280
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.txtGValue)
        Me.Panel16.Controls.Add(Me.btnGClear)
        Me.Panel16.Controls.Add(Me.btnGAdd)
        Me.Panel16.Controls.Add(Me.btnGRemove)
        Me.Panel16.Controls.Add(Me.Label24)
        Me.Panel16.Controls.Add(Me.txtGName)
        Me.Panel16.Controls.Add(Me.Label19)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 23)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(768, 21)
        Me.Panel16.TabIndex = 6
        '
        'txtGValue
        '
        Me.txtGValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGValue.Location = New System.Drawing.Point(211, 0)
        Me.txtGValue.Name = "txtGValue"
        Me.txtGValue.Size = New System.Drawing.Size(389, 21)
        Me.txtGValue.TabIndex = 1
        '
        'btnGClear
        '
        Me.btnGClear.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnGClear.Location = New System.Drawing.Point(600, 0)
        Me.btnGClear.Name = "btnGClear"
        Me.btnGClear.Size = New System.Drawing.Size(56, 21)
        Me.btnGClear.TabIndex = 2
        Me.btnGClear.Text = "Clear"
        Me.btnGClear.UseVisualStyleBackColor = True
        '
        'btnGAdd
        '
        Me.btnGAdd.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnGAdd.Location = New System.Drawing.Point(656, 0)
        Me.btnGAdd.Name = "btnGAdd"
        Me.btnGAdd.Size = New System.Drawing.Size(56, 21)
        Me.btnGAdd.TabIndex = 3
        Me.btnGAdd.Text = "Add"
        Me.btnGAdd.UseVisualStyleBackColor = True
        '
        'btnGRemove
        '
        Me.btnGRemove.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnGRemove.Location = New System.Drawing.Point(712, 0)
        Me.btnGRemove.Name = "btnGRemove"
        Me.btnGRemove.Size = New System.Drawing.Size(56, 21)
        Me.btnGRemove.TabIndex = 5
        Me.btnGRemove.Text = "Remove"
        Me.btnGRemove.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label24.Location = New System.Drawing.Point(166, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(45, 21)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "Value:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGName
        '
        Me.txtGName.AcceptsReturn = True
        Me.txtGName.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtGName.Location = New System.Drawing.Point(45, 0)
        Me.txtGName.Name = "txtGName"
        Me.txtGName.Size = New System.Drawing.Size(121, 21)
        Me.txtGName.TabIndex = 0
        Me.txtGName.Tag = "-1"
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(45, 21)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "Name:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(768, 23)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Global Variables"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.lstParams)
        Me.Panel12.Controls.Add(Me.Panel13)
        Me.Panel12.Controls.Add(Me.Label17)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel12.Location = New System.Drawing.Point(771, 17)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Panel12.Size = New System.Drawing.Size(250, 139)
        Me.Panel12.TabIndex = 1
        '
        'lstParams
        '
        Me.lstParams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstParams.IntegralHeight = False
        Me.lstParams.Location = New System.Drawing.Point(5, 44)
        Me.lstParams.Name = "lstParams"
        Me.lstParams.Size = New System.Drawing.Size(240, 95)
        Me.lstParams.TabIndex = 7
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.btnPAdd)
        Me.Panel13.Controls.Add(Me.btnPRemove)
        Me.Panel13.Controls.Add(Me.txtPName)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(5, 23)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(240, 21)
        Me.Panel13.TabIndex = 5
        '
        'btnPAdd
        '
        Me.btnPAdd.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPAdd.Location = New System.Drawing.Point(128, 0)
        Me.btnPAdd.Name = "btnPAdd"
        Me.btnPAdd.Size = New System.Drawing.Size(56, 21)
        Me.btnPAdd.TabIndex = 6
        Me.btnPAdd.Text = "Add"
        Me.btnPAdd.UseVisualStyleBackColor = True
        '
        'btnPRemove
        '
        Me.btnPRemove.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPRemove.Location = New System.Drawing.Point(184, 0)
        Me.btnPRemove.Name = "btnPRemove"
        Me.btnPRemove.Size = New System.Drawing.Size(56, 21)
        Me.btnPRemove.TabIndex = 8
        Me.btnPRemove.Text = "Remove"
        Me.btnPRemove.UseVisualStyleBackColor = True
        '
        'txtPName
        '
        Me.txtPName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPName.Location = New System.Drawing.Point(0, 0)
        Me.txtPName.Name = "txtPName"
        Me.txtPName.Size = New System.Drawing.Size(240, 21)
        Me.txtPName.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label17.Location = New System.Drawing.Point(5, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(240, 23)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Parameters"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.lstFields)
        Me.Panel10.Controls.Add(Me.Panel14)
        Me.Panel10.Controls.Add(Me.Label5)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel10.Location = New System.Drawing.Point(1021, 17)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Panel10.Size = New System.Drawing.Size(250, 139)
        Me.Panel10.TabIndex = 2
        Me.Panel10.Visible = False
        '
        'lstFields
        '
        Me.lstFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFields.IntegralHeight = False
        Me.lstFields.Location = New System.Drawing.Point(5, 44)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(240, 95)
        Me.lstFields.TabIndex = 10
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.btnFAdd)
        Me.Panel14.Controls.Add(Me.btnFRemove)
        Me.Panel14.Controls.Add(Me.cbxField)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(5, 23)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(240, 21)
        Me.Panel14.TabIndex = 6
        '
        'btnFAdd
        '
        Me.btnFAdd.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFAdd.Location = New System.Drawing.Point(128, 0)
        Me.btnFAdd.Name = "btnFAdd"
        Me.btnFAdd.Size = New System.Drawing.Size(56, 21)
        Me.btnFAdd.TabIndex = 9
        Me.btnFAdd.Text = "Add"
        Me.btnFAdd.UseVisualStyleBackColor = True
        '
        'btnFRemove
        '
        Me.btnFRemove.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFRemove.Location = New System.Drawing.Point(184, 0)
        Me.btnFRemove.Name = "btnFRemove"
        Me.btnFRemove.Size = New System.Drawing.Size(56, 21)
        Me.btnFRemove.TabIndex = 11
        Me.btnFRemove.Text = "Remove"
        Me.btnFRemove.UseVisualStyleBackColor = True
        '
        'cbxField
        '
        Me.cbxField.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxField.FormattingEnabled = True
        Me.cbxField.Location = New System.Drawing.Point(0, 0)
        Me.cbxField.Name = "cbxField"
        Me.cbxField.Size = New System.Drawing.Size(240, 21)
        Me.cbxField.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(5, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(240, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Additional Fields"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1274, 159)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Permissions"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnPermissionsCopyAll)
        Me.GroupBox3.Controls.Add(Me.Panel3)
        Me.GroupBox3.Controls.Add(Me.Panel11)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1274, 159)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'btnPermissionsCopyAll
        '
        Me.btnPermissionsCopyAll.AccessibleDescription = "Copy these permissions to all other scripts."
        Me.btnPermissionsCopyAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPermissionsCopyAll.Location = New System.Drawing.Point(385, 40)
        Me.btnPermissionsCopyAll.Name = "btnPermissionsCopyAll"
        Me.btnPermissionsCopyAll.Size = New System.Drawing.Size(75, 21)
        Me.btnPermissionsCopyAll.TabIndex = 2
        Me.btnPermissionsCopyAll.Text = "Copy All"
        Me.ttFormTips.SetToolTip(Me.btnPermissionsCopyAll, "Copy these permissions to all other non-system scripts.")
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.lstFindScript)
        Me.TabPage4.Controls.Add(Me.Panel18)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(1274, 159)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Find Script"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'lstFindScript
        '
        Me.lstFindScript.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12})
        Me.lstFindScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFindScript.FullRowSelect = True
        Me.lstFindScript.Location = New System.Drawing.Point(0, 0)
        Me.lstFindScript.Name = "lstFindScript"
        Me.lstFindScript.Size = New System.Drawing.Size(1274, 138)
        Me.lstFindScript.TabIndex = 0
        Me.lstFindScript.UseCompatibleStateImageBehavior = False
        Me.lstFindScript.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "ID"
        Me.ColumnHeader10.Width = 82
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Name"
        Me.ColumnHeader11.Width = 203
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Type"
        Me.ColumnHeader12.Width = 226
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.btnReplace)
        Me.Panel18.Controls.Add(Me.Button1)
        Me.Panel18.Controls.Add(Me.txtSearchString)
        Me.Panel18.Controls.Add(Me.Label38)
        Me.Panel18.Controls.Add(Me.cbxFunctionSearch)
        Me.Panel18.Controls.Add(Me.Label33)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel18.Location = New System.Drawing.Point(0, 138)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(1274, 21)
        Me.Panel18.TabIndex = 1
        '
        'btnReplace
        '
        Me.btnReplace.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnReplace.Location = New System.Drawing.Point(663, 0)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(57, 21)
        Me.btnReplace.TabIndex = 5
        Me.btnReplace.Text = "Replace"
        Me.btnReplace.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Button1.Location = New System.Drawing.Point(609, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(54, 21)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Search"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtSearchString
        '
        Me.txtSearchString.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtSearchString.Location = New System.Drawing.Point(454, 0)
        Me.txtSearchString.Name = "txtSearchString"
        Me.txtSearchString.Size = New System.Drawing.Size(155, 21)
        Me.txtSearchString.TabIndex = 3
        '
        'Label38
        '
        Me.Label38.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label38.Location = New System.Drawing.Point(325, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(129, 21)
        Me.Label38.TabIndex = 4
        Me.Label38.Text = "Search String"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxFunctionSearch
        '
        Me.cbxFunctionSearch.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxFunctionSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFunctionSearch.FormattingEnabled = True
        Me.cbxFunctionSearch.Location = New System.Drawing.Point(129, 0)
        Me.cbxFunctionSearch.Name = "cbxFunctionSearch"
        Me.cbxFunctionSearch.Size = New System.Drawing.Size(196, 21)
        Me.cbxFunctionSearch.TabIndex = 1
        '
        'Label33
        '
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label33.Location = New System.Drawing.Point(0, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(129, 21)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Script Function Search"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPageLicensing
        '
        Me.TabPageLicensing.Controls.Add(Me.GroupBoxLicenseControls)
        Me.TabPageLicensing.Location = New System.Drawing.Point(4, 22)
        Me.TabPageLicensing.Name = "TabPageLicensing"
        Me.TabPageLicensing.Size = New System.Drawing.Size(1274, 159)
        Me.TabPageLicensing.TabIndex = 4
        Me.TabPageLicensing.Text = "Licensing"
        Me.TabPageLicensing.UseVisualStyleBackColor = True
        '
        'GroupBoxLicenseControls
        '
        Me.GroupBoxLicenseControls.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxLicenseControls.Controls.Add(Me.TextBoxScriptGuid)
        Me.GroupBoxLicenseControls.Controls.Add(Me.Label31)
        Me.GroupBoxLicenseControls.Controls.Add(Me.TextBoxUsesLeft)
        Me.GroupBoxLicenseControls.Controls.Add(Me.Label29)
        Me.GroupBoxLicenseControls.Controls.Add(Me.TextBoxDaysExpirationValue)
        Me.GroupBoxLicenseControls.Controls.Add(Me.Label28)
        Me.GroupBoxLicenseControls.Controls.Add(Me.ComboBoxLicenseMode)
        Me.GroupBoxLicenseControls.Controls.Add(Me.Label27)
        Me.GroupBoxLicenseControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxLicenseControls.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxLicenseControls.Name = "GroupBoxLicenseControls"
        Me.GroupBoxLicenseControls.Size = New System.Drawing.Size(1274, 159)
        Me.GroupBoxLicenseControls.TabIndex = 0
        Me.GroupBoxLicenseControls.TabStop = False
        '
        'TextBoxScriptGuid
        '
        Me.TextBoxScriptGuid.Location = New System.Drawing.Point(87, 103)
        Me.TextBoxScriptGuid.Name = "TextBoxScriptGuid"
        Me.TextBoxScriptGuid.ReadOnly = True
        Me.TextBoxScriptGuid.Size = New System.Drawing.Size(276, 21)
        Me.TextBoxScriptGuid.TabIndex = 7
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 106)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(66, 13)
        Me.Label31.TabIndex = 6
        Me.Label31.Text = "Script GUID:"
        '
        'TextBoxUsesLeft
        '
        Me.TextBoxUsesLeft.Location = New System.Drawing.Point(285, 76)
        Me.TextBoxUsesLeft.Name = "TextBoxUsesLeft"
        Me.TextBoxUsesLeft.Size = New System.Drawing.Size(78, 21)
        Me.TextBoxUsesLeft.TabIndex = 5
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(6, 79)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(264, 13)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "Uses Left:"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxDaysExpirationValue
        '
        Me.TextBoxDaysExpirationValue.Location = New System.Drawing.Point(285, 49)
        Me.TextBoxDaysExpirationValue.Name = "TextBoxDaysExpirationValue"
        Me.TextBoxDaysExpirationValue.Size = New System.Drawing.Size(78, 21)
        Me.TextBoxDaysExpirationValue.TabIndex = 3
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(6, 52)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(264, 13)
        Me.Label28.TabIndex = 2
        Me.Label28.Text = "Days Left:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxLicenseMode
        '
        Me.ComboBoxLicenseMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxLicenseMode.FormattingEnabled = True
        Me.ComboBoxLicenseMode.Location = New System.Drawing.Point(91, 14)
        Me.ComboBoxLicenseMode.Name = "ComboBoxLicenseMode"
        Me.ComboBoxLicenseMode.Size = New System.Drawing.Size(272, 21)
        Me.ComboBoxLicenseMode.TabIndex = 1
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 17)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(75, 13)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "License Mode:"
        '
        'TabPageTime
        '
        Me.TabPageTime.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageTime.Controls.Add(Me.btnTimeSave)
        Me.TabPageTime.Controls.Add(Me.chkSTCreateTime)
        Me.TabPageTime.Controls.Add(Me.chkSTNewTicket)
        Me.TabPageTime.Controls.Add(Me.GroupBox5)
        Me.TabPageTime.Controls.Add(Me.GroupBox4)
        Me.TabPageTime.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTime.Name = "TabPageTime"
        Me.TabPageTime.Padding = New System.Windows.Forms.Padding(15, 2, 15, 0)
        Me.TabPageTime.Size = New System.Drawing.Size(1274, 159)
        Me.TabPageTime.TabIndex = 5
        Me.TabPageTime.Text = "Time Recording"
        '
        'btnTimeSave
        '
        Me.btnTimeSave.Enabled = False
        Me.btnTimeSave.Location = New System.Drawing.Point(717, 50)
        Me.btnTimeSave.Margin = New System.Windows.Forms.Padding(0)
        Me.btnTimeSave.Name = "btnTimeSave"
        Me.btnTimeSave.Size = New System.Drawing.Size(20, 89)
        Me.btnTimeSave.TabIndex = 4
        Me.btnTimeSave.Text = "Save"
        Me.btnTimeSave.UseVisualStyleBackColor = True
        '
        'chkSTCreateTime
        '
        Me.chkSTCreateTime.AutoSize = True
        Me.chkSTCreateTime.Location = New System.Drawing.Point(336, 5)
        Me.chkSTCreateTime.Name = "chkSTCreateTime"
        Me.chkSTCreateTime.Size = New System.Drawing.Size(113, 17)
        Me.chkSTCreateTime.TabIndex = 1
        Me.chkSTCreateTime.Text = "Create Time Entry"
        Me.chkSTCreateTime.UseVisualStyleBackColor = True
        '
        'chkSTNewTicket
        '
        Me.chkSTNewTicket.AutoSize = True
        Me.chkSTNewTicket.Location = New System.Drawing.Point(18, 5)
        Me.chkSTNewTicket.Name = "chkSTNewTicket"
        Me.chkSTNewTicket.Size = New System.Drawing.Size(114, 17)
        Me.chkSTNewTicket.TabIndex = 0
        Me.chkSTNewTicket.Text = "Create New Ticket"
        Me.chkSTNewTicket.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Panel24)
        Me.GroupBox5.Location = New System.Drawing.Point(340, 22)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.GroupBox5.Size = New System.Drawing.Size(372, 134)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Time Configuration"
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.Panel26)
        Me.Panel24.Controls.Add(Me.Panel27)
        Me.Panel24.Controls.Add(Me.Panel28)
        Me.Panel24.Controls.Add(Me.Panel29)
        Me.Panel24.Controls.Add(Me.Panel30)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel24.Location = New System.Drawing.Point(13, 17)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(356, 114)
        Me.Panel24.TabIndex = 3
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.txtSTMRecordTime)
        Me.Panel26.Controls.Add(Me.Label39)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 88)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(356, 22)
        Me.Panel26.TabIndex = 5
        '
        'txtSTMRecordTime
        '
        Me.txtSTMRecordTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTMRecordTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtSTMRecordTime.FormattingEnabled = True
        Me.txtSTMRecordTime.Items.AddRange(New Object() {"Script Finish", "Script Finish in Then Section", "Script Finish in Else Section", "Tally the time only"})
        Me.txtSTMRecordTime.Location = New System.Drawing.Point(113, 0)
        Me.txtSTMRecordTime.Name = "txtSTMRecordTime"
        Me.txtSTMRecordTime.Size = New System.Drawing.Size(243, 21)
        Me.txtSTMRecordTime.TabIndex = 1
        '
        'Label39
        '
        Me.Label39.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label39.Location = New System.Drawing.Point(0, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(113, 22)
        Me.Label39.TabIndex = 0
        Me.Label39.Text = "Record Time On"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.txtSTMOwner)
        Me.Panel27.Controls.Add(Me.Label40)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 66)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(356, 22)
        Me.Panel27.TabIndex = 3
        '
        'txtSTMOwner
        '
        Me.txtSTMOwner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTMOwner.FormattingEnabled = True
        Me.txtSTMOwner.Location = New System.Drawing.Point(113, 0)
        Me.txtSTMOwner.Name = "txtSTMOwner"
        Me.txtSTMOwner.Size = New System.Drawing.Size(243, 21)
        Me.txtSTMOwner.TabIndex = 1
        '
        'Label40
        '
        Me.Label40.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label40.Location = New System.Drawing.Point(0, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(113, 22)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "Owner"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.txtSTMCategory)
        Me.Panel28.Controls.Add(Me.Label41)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(0, 44)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(356, 22)
        Me.Panel28.TabIndex = 2
        '
        'txtSTMCategory
        '
        Me.txtSTMCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTMCategory.FormattingEnabled = True
        Me.txtSTMCategory.Location = New System.Drawing.Point(113, 0)
        Me.txtSTMCategory.Name = "txtSTMCategory"
        Me.txtSTMCategory.Size = New System.Drawing.Size(243, 21)
        Me.txtSTMCategory.TabIndex = 1
        '
        'Label41
        '
        Me.Label41.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label41.Location = New System.Drawing.Point(0, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(113, 22)
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "Category"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.txtSTMMinutes)
        Me.Panel29.Controls.Add(Me.Label42)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(0, 22)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(356, 22)
        Me.Panel29.TabIndex = 1
        '
        'txtSTMMinutes
        '
        Me.txtSTMMinutes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTMMinutes.Location = New System.Drawing.Point(113, 0)
        Me.txtSTMMinutes.Name = "txtSTMMinutes"
        Me.txtSTMMinutes.Size = New System.Drawing.Size(243, 21)
        Me.txtSTMMinutes.TabIndex = 3
        '
        'Label42
        '
        Me.Label42.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label42.Location = New System.Drawing.Point(0, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(113, 22)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "Minutes"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.txtSTMDescription)
        Me.Panel30.Controls.Add(Me.Label43)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(0, 0)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(356, 22)
        Me.Panel30.TabIndex = 0
        '
        'txtSTMDescription
        '
        Me.txtSTMDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTMDescription.Location = New System.Drawing.Point(113, 0)
        Me.txtSTMDescription.Name = "txtSTMDescription"
        Me.txtSTMDescription.Size = New System.Drawing.Size(243, 21)
        Me.txtSTMDescription.TabIndex = 2
        '
        'Label43
        '
        Me.Label43.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label43.Location = New System.Drawing.Point(0, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(113, 22)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "Description"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Panel20)
        Me.GroupBox4.Location = New System.Drawing.Point(27, 22)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.GroupBox4.Size = New System.Drawing.Size(297, 134)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Ticket Configuration"
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.Panel21)
        Me.Panel20.Controls.Add(Me.Panel22)
        Me.Panel20.Controls.Add(Me.Panel23)
        Me.Panel20.Controls.Add(Me.Panel9)
        Me.Panel20.Controls.Add(Me.Panel19)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel20.Location = New System.Drawing.Point(13, 17)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(281, 114)
        Me.Panel20.TabIndex = 3
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.txtSTTTicketID)
        Me.Panel21.Controls.Add(Me.Label35)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 88)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(281, 22)
        Me.Panel21.TabIndex = 4
        '
        'txtSTTTicketID
        '
        Me.txtSTTTicketID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTTTicketID.Location = New System.Drawing.Point(113, 0)
        Me.txtSTTTicketID.Name = "txtSTTTicketID"
        Me.txtSTTTicketID.Size = New System.Drawing.Size(168, 21)
        Me.txtSTTTicketID.TabIndex = 2
        '
        'Label35
        '
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label35.Location = New System.Drawing.Point(0, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(113, 22)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "TicketID"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.txtSTTCloseTicket)
        Me.Panel22.Controls.Add(Me.Label36)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 66)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(281, 22)
        Me.Panel22.TabIndex = 3
        '
        'txtSTTCloseTicket
        '
        Me.txtSTTCloseTicket.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTTCloseTicket.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtSTTCloseTicket.FormattingEnabled = True
        Me.txtSTTCloseTicket.Items.AddRange(New Object() {"Script Finish", "Script Finish in Then Section", "Script Finish in Else Section"})
        Me.txtSTTCloseTicket.Location = New System.Drawing.Point(113, 0)
        Me.txtSTTCloseTicket.Name = "txtSTTCloseTicket"
        Me.txtSTTCloseTicket.Size = New System.Drawing.Size(168, 21)
        Me.txtSTTCloseTicket.TabIndex = 1
        '
        'Label36
        '
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label36.Location = New System.Drawing.Point(0, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(113, 22)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Close Ticket On"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txtSTTRequestor)
        Me.Panel23.Controls.Add(Me.Label37)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(0, 44)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(281, 22)
        Me.Panel23.TabIndex = 2
        '
        'txtSTTRequestor
        '
        Me.txtSTTRequestor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTTRequestor.Location = New System.Drawing.Point(113, 0)
        Me.txtSTTRequestor.Name = "txtSTTRequestor"
        Me.txtSTTRequestor.Size = New System.Drawing.Size(168, 21)
        Me.txtSTTRequestor.TabIndex = 2
        '
        'Label37
        '
        Me.Label37.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label37.Location = New System.Drawing.Point(0, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(113, 22)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Requestor"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txtSTTCategory)
        Me.Panel9.Controls.Add(Me.Label32)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 22)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(281, 22)
        Me.Panel9.TabIndex = 1
        '
        'txtSTTCategory
        '
        Me.txtSTTCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTTCategory.FormattingEnabled = True
        Me.txtSTTCategory.Location = New System.Drawing.Point(113, 0)
        Me.txtSTTCategory.Name = "txtSTTCategory"
        Me.txtSTTCategory.Size = New System.Drawing.Size(168, 21)
        Me.txtSTTCategory.TabIndex = 1
        '
        'Label32
        '
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label32.Location = New System.Drawing.Point(0, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(113, 22)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "Category"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.txtSTTSubject)
        Me.Panel19.Controls.Add(Me.Label34)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 0)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(281, 22)
        Me.Panel19.TabIndex = 0
        '
        'txtSTTSubject
        '
        Me.txtSTTSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSTTSubject.Location = New System.Drawing.Point(113, 0)
        Me.txtSTTSubject.Name = "txtSTTSubject"
        Me.txtSTTSubject.Size = New System.Drawing.Size(168, 21)
        Me.txtSTTSubject.TabIndex = 1
        '
        'Label34
        '
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label34.Location = New System.Drawing.Point(0, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(113, 22)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Subject"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DebugPanel
        '
        Me.DebugPanel.AutoScroll = True
        Me.DebugPanel.Controls.Add(Me.DebugSplitContainer)
        Me.DebugPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.DebugPanel.Location = New System.Drawing.Point(899, 0)
        Me.DebugPanel.Name = "DebugPanel"
        Me.DebugPanel.Size = New System.Drawing.Size(393, 745)
        Me.DebugPanel.TabIndex = 3
        Me.DebugPanel.Visible = False
        '
        'DebugSplitContainer
        '
        Me.DebugSplitContainer.BackColor = System.Drawing.SystemColors.Control
        Me.DebugSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DebugSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.DebugSplitContainer.Name = "DebugSplitContainer"
        Me.DebugSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'DebugSplitContainer.Panel1
        '
        Me.DebugSplitContainer.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.DebugSplitContainer.Panel1.Controls.Add(Me.userVarGroupBox)
        '
        'DebugSplitContainer.Panel2
        '
        Me.DebugSplitContainer.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.DebugSplitContainer.Panel2.Controls.Add(Me.internalGroupBox)
        Me.DebugSplitContainer.Panel2.Controls.Add(Me.controlGroupBox)
        Me.DebugSplitContainer.Size = New System.Drawing.Size(393, 745)
        Me.DebugSplitContainer.SplitterDistance = 302
        Me.DebugSplitContainer.TabIndex = 13
        '
        'userVarGroupBox
        '
        Me.userVarGroupBox.Controls.Add(Me.UserVarLabel)
        Me.userVarGroupBox.Controls.Add(Me.EditUserVarBtn)
        Me.userVarGroupBox.Controls.Add(Me.ListViewScriptVariables)
        Me.userVarGroupBox.Controls.Add(Me.AddVarButton)
        Me.userVarGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.userVarGroupBox.Location = New System.Drawing.Point(0, 0)
        Me.userVarGroupBox.Name = "userVarGroupBox"
        Me.userVarGroupBox.Size = New System.Drawing.Size(393, 302)
        Me.userVarGroupBox.TabIndex = 37
        Me.userVarGroupBox.TabStop = False
        '
        'UserVarLabel
        '
        Me.UserVarLabel.AutoSize = True
        Me.UserVarLabel.Location = New System.Drawing.Point(9, 17)
        Me.UserVarLabel.Name = "UserVarLabel"
        Me.UserVarLabel.Size = New System.Drawing.Size(75, 13)
        Me.UserVarLabel.TabIndex = 45
        Me.UserVarLabel.Text = "User Variables"
        '
        'EditUserVarBtn
        '
        Me.EditUserVarBtn.Location = New System.Drawing.Point(309, 12)
        Me.EditUserVarBtn.Name = "EditUserVarBtn"
        Me.EditUserVarBtn.Size = New System.Drawing.Size(56, 23)
        Me.EditUserVarBtn.TabIndex = 44
        Me.EditUserVarBtn.Text = "Edit"
        Me.EditUserVarBtn.UseVisualStyleBackColor = True
        '
        'ListViewScriptVariables
        '
        Me.ListViewScriptVariables.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13, Me.ColumnHeader14})
        Me.ListViewScriptVariables.FullRowSelect = True
        Me.ListViewScriptVariables.GridLines = True
        Me.ListViewScriptVariables.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListViewScriptVariables.HideSelection = False
        Me.ListViewScriptVariables.Location = New System.Drawing.Point(8, 37)
        Me.ListViewScriptVariables.MultiSelect = False
        Me.ListViewScriptVariables.Name = "ListViewScriptVariables"
        Me.ListViewScriptVariables.ShowItemToolTips = True
        Me.ListViewScriptVariables.Size = New System.Drawing.Size(362, 239)
        Me.ListViewScriptVariables.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewScriptVariables.TabIndex = 20
        Me.ListViewScriptVariables.UseCompatibleStateImageBehavior = False
        Me.ListViewScriptVariables.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Variable"
        Me.ColumnHeader13.Width = 178
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Value"
        Me.ColumnHeader14.Width = 176
        '
        'AddVarButton
        '
        Me.AddVarButton.Location = New System.Drawing.Point(253, 12)
        Me.AddVarButton.Name = "AddVarButton"
        Me.AddVarButton.Size = New System.Drawing.Size(56, 23)
        Me.AddVarButton.TabIndex = 40
        Me.AddVarButton.Text = "Add"
        Me.AddVarButton.UseVisualStyleBackColor = True
        '
        'internalGroupBox
        '
        Me.internalGroupBox.Controls.Add(Me.InternalVarLabel)
        Me.internalGroupBox.Controls.Add(Me.ListViewInternalVariables)
        Me.internalGroupBox.Controls.Add(Me.EditInternalVarBtn)
        Me.internalGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.internalGroupBox.Location = New System.Drawing.Point(0, 0)
        Me.internalGroupBox.Name = "internalGroupBox"
        Me.internalGroupBox.Size = New System.Drawing.Size(393, 251)
        Me.internalGroupBox.TabIndex = 21
        Me.internalGroupBox.TabStop = False
        '
        'InternalVarLabel
        '
        Me.InternalVarLabel.AutoSize = True
        Me.InternalVarLabel.Location = New System.Drawing.Point(6, 17)
        Me.InternalVarLabel.Name = "InternalVarLabel"
        Me.InternalVarLabel.Size = New System.Drawing.Size(91, 13)
        Me.InternalVarLabel.TabIndex = 43
        Me.InternalVarLabel.Text = "Internal Variables"
        '
        'ListViewInternalVariables
        '
        Me.ListViewInternalVariables.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader15, Me.ColumnHeader16})
        Me.ListViewInternalVariables.FullRowSelect = True
        Me.ListViewInternalVariables.GridLines = True
        Me.ListViewInternalVariables.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListViewInternalVariables.HideSelection = False
        Me.ListViewInternalVariables.Location = New System.Drawing.Point(8, 38)
        Me.ListViewInternalVariables.MultiSelect = False
        Me.ListViewInternalVariables.Name = "ListViewInternalVariables"
        Me.ListViewInternalVariables.ShowItemToolTips = True
        Me.ListViewInternalVariables.Size = New System.Drawing.Size(362, 199)
        Me.ListViewInternalVariables.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewInternalVariables.TabIndex = 23
        Me.ListViewInternalVariables.UseCompatibleStateImageBehavior = False
        Me.ListViewInternalVariables.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Variable"
        Me.ColumnHeader15.Width = 183
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Value"
        Me.ColumnHeader16.Width = 155
        '
        'EditInternalVarBtn
        '
        Me.EditInternalVarBtn.Location = New System.Drawing.Point(309, 9)
        Me.EditInternalVarBtn.Name = "EditInternalVarBtn"
        Me.EditInternalVarBtn.Size = New System.Drawing.Size(56, 23)
        Me.EditInternalVarBtn.TabIndex = 42
        Me.EditInternalVarBtn.Text = "Edit"
        Me.EditInternalVarBtn.UseVisualStyleBackColor = True
        '
        'controlGroupBox
        '
        Me.controlGroupBox.Controls.Add(Me.controlGroupLabel)
        Me.controlGroupBox.Controls.Add(Me.CloseButton)
        Me.controlGroupBox.Controls.Add(Me.ProgressBarStartup)
        Me.controlGroupBox.Controls.Add(Me.LabelProgressText)
        Me.controlGroupBox.Controls.Add(Me.KillButton)
        Me.controlGroupBox.Controls.Add(Me.StartDebugBtn)
        Me.controlGroupBox.Controls.Add(Me.ReloadButton)
        Me.controlGroupBox.Controls.Add(Me.FinishButton)
        Me.controlGroupBox.Controls.Add(Me.NextStepButton)
        Me.controlGroupBox.Controls.Add(Me.NextBreakButton)
        Me.controlGroupBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.controlGroupBox.Location = New System.Drawing.Point(0, 251)
        Me.controlGroupBox.Name = "controlGroupBox"
        Me.controlGroupBox.Size = New System.Drawing.Size(393, 188)
        Me.controlGroupBox.TabIndex = 24
        Me.controlGroupBox.TabStop = False
        '
        'controlGroupLabel
        '
        Me.controlGroupLabel.AutoSize = True
        Me.controlGroupLabel.Location = New System.Drawing.Point(14, 19)
        Me.controlGroupLabel.Name = "controlGroupLabel"
        Me.controlGroupLabel.Size = New System.Drawing.Size(88, 13)
        Me.controlGroupLabel.TabIndex = 47
        Me.controlGroupLabel.Text = "Controls Enabled"
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(262, 160)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(111, 23)
        Me.CloseButton.TabIndex = 46
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ProgressBarStartup
        '
        Me.ProgressBarStartup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarStartup.Location = New System.Drawing.Point(9, 129)
        Me.ProgressBarStartup.Maximum = 5
        Me.ProgressBarStartup.Name = "ProgressBarStartup"
        Me.ProgressBarStartup.Size = New System.Drawing.Size(361, 23)
        Me.ProgressBarStartup.TabIndex = 45
        '
        'LabelProgressText
        '
        Me.LabelProgressText.AutoSize = True
        Me.LabelProgressText.Location = New System.Drawing.Point(9, 113)
        Me.LabelProgressText.Name = "LabelProgressText"
        Me.LabelProgressText.Size = New System.Drawing.Size(96, 13)
        Me.LabelProgressText.TabIndex = 41
        Me.LabelProgressText.Text = "LabelProgressText"
        '
        'KillButton
        '
        Me.KillButton.Location = New System.Drawing.Point(262, 68)
        Me.KillButton.Name = "KillButton"
        Me.KillButton.Size = New System.Drawing.Size(111, 23)
        Me.KillButton.TabIndex = 39
        Me.KillButton.Text = "Kill Script"
        Me.KillButton.UseVisualStyleBackColor = True
        '
        'StartDebugBtn
        '
        Me.StartDebugBtn.Location = New System.Drawing.Point(9, 39)
        Me.StartDebugBtn.Name = "StartDebugBtn"
        Me.StartDebugBtn.Size = New System.Drawing.Size(111, 23)
        Me.StartDebugBtn.TabIndex = 34
        Me.StartDebugBtn.Text = "Start"
        Me.StartDebugBtn.UseVisualStyleBackColor = True
        '
        'ReloadButton
        '
        Me.ReloadButton.Location = New System.Drawing.Point(136, 68)
        Me.ReloadButton.Name = "ReloadButton"
        Me.ReloadButton.Size = New System.Drawing.Size(111, 23)
        Me.ReloadButton.TabIndex = 38
        Me.ReloadButton.Text = "Reload"
        Me.ReloadButton.UseVisualStyleBackColor = True
        '
        'FinishButton
        '
        Me.FinishButton.Location = New System.Drawing.Point(9, 68)
        Me.FinishButton.Name = "FinishButton"
        Me.FinishButton.Size = New System.Drawing.Size(111, 23)
        Me.FinishButton.TabIndex = 37
        Me.FinishButton.Text = "Finish"
        Me.FinishButton.UseVisualStyleBackColor = True
        '
        'NextStepButton
        '
        Me.NextStepButton.Location = New System.Drawing.Point(136, 39)
        Me.NextStepButton.Name = "NextStepButton"
        Me.NextStepButton.Size = New System.Drawing.Size(111, 23)
        Me.NextStepButton.TabIndex = 35
        Me.NextStepButton.Text = "Next Step"
        Me.NextStepButton.UseVisualStyleBackColor = True
        '
        'NextBreakButton
        '
        Me.NextBreakButton.Location = New System.Drawing.Point(262, 39)
        Me.NextBreakButton.Name = "NextBreakButton"
        Me.NextBreakButton.Size = New System.Drawing.Size(111, 23)
        Me.NextBreakButton.TabIndex = 36
        Me.NextBreakButton.Text = "Next Break"
        Me.NextBreakButton.UseVisualStyleBackColor = True
        '
        'mainLoopCtrlTimer
        '
        Me.mainLoopCtrlTimer.Interval = 250
        '
        'frmScripts
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(1292, 745)
        Me.Controls.Add(Me.DebugPanel)
        Me.Controls.Add(Me.Panel7)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmScripts"
        Me.Text = "Script"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.pnlFloat.ResumeLayout(False)
        Me.pnlFloatInner.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.TabPageLicensing.ResumeLayout(False)
        Me.GroupBoxLicenseControls.ResumeLayout(False)
        Me.GroupBoxLicenseControls.PerformLayout()
        Me.TabPageTime.ResumeLayout(False)
        Me.TabPageTime.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.Panel28.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.DebugPanel.ResumeLayout(False)
        Me.DebugSplitContainer.Panel1.ResumeLayout(False)
        Me.DebugSplitContainer.Panel2.ResumeLayout(False)
        Me.DebugSplitContainer.ResumeLayout(False)
        Me.userVarGroupBox.ResumeLayout(False)
        Me.userVarGroupBox.PerformLayout()
        Me.internalGroupBox.ResumeLayout(False)
        Me.internalGroupBox.PerformLayout()
        Me.controlGroupBox.ResumeLayout(False)
        Me.controlGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
