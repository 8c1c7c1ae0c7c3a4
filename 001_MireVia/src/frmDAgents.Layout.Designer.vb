Partial Public Class frmDAgents
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDAgents))
        Me.mnuMessage = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.boxAlertInfo = New System.Windows.Forms.GroupBox()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.txtDataOUT = New System.Windows.Forms.TextBox()
        Me.lblDataOUT = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtIDField = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.txtDataIN = New System.Windows.Forms.ComboBox()
        Me.lblDataIN = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.cbxComparor = New System.Windows.Forms.ComboBox()
        Me.lblComparor = New System.Windows.Forms.Label()
        Me.chkNot = New System.Windows.Forms.CheckBox()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.txtWhat = New System.Windows.Forms.ComboBox()
        Me.lblWhere = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.txtWhere = New System.Windows.Forms.ComboBox()
        Me.lblWhat = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblSendFailAfterSuccess = New System.Windows.Forms.Label()
        Me.gbxConditions = New System.Windows.Forms.GroupBox()
        Me.chkReverseQuery = New System.Windows.Forms.CheckBox()
        Me.chkEventLog24 = New System.Windows.Forms.CheckBox()
        Me.chkOnline = New System.Windows.Forms.CheckBox()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.gbxDaysOfWeek = New System.Windows.Forms.GroupBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.chkDay7 = New System.Windows.Forms.CheckBox()
        Me.chkDay6 = New System.Windows.Forms.CheckBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.chkDay4 = New System.Windows.Forms.CheckBox()
        Me.chkDay3 = New System.Windows.Forms.CheckBox()
        Me.chkDay2 = New System.Windows.Forms.CheckBox()
        Me.lblNormalMonitor = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.cbxAlertStyle = New System.Windows.Forms.ComboBox()
        Me.lblAlertStyle = New System.Windows.Forms.Label()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.dtpNextRunTime = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cbxInterval = New System.Windows.Forms.ComboBox()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.lstGroups = New System.Windows.Forms.ListBox()
        Me.cmxGroups = New System.Windows.Forms.ContextMenu()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.cbxComputers = New System.Windows.Forms.ComboBox()
        Me.lblComputer = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.cbxLocations = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.cbxClients = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lstAgentsDisable = New System.Windows.Forms.ListBox()
        Me.cmxAgents = New System.Windows.Forms.ContextMenu()
        Me.lblAgentDisable = New System.Windows.Forms.Label()
        Me.lstAutoFixDisable = New System.Windows.Forms.ListBox()
        Me.cmxAutofix = New System.Windows.Forms.ContextMenu()
        Me.lblAutofixDisable = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtSQL = New System.Windows.Forms.TextBox()
        Me.lblQuery = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txtAlertMessageFailure = New System.Windows.Forms.TextBox()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.ComboBoxTicketCategory = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.txtSubjectFailure = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtAlertMessage = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.txtSubjectSuccess = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblAlertMessage = New System.Windows.Forms.Label()
        Me.AlertTemplateSelector = New MireVia.ucAlertTemplateSelector()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.cbxAutoFixAction = New System.Windows.Forms.ComboBox()
        Me.lblAutofixAction = New System.Windows.Forms.Label()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.cbxReportCategory = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabStatus = New System.Windows.Forms.TabPage()
        Me.lstStatus = New MireVia.LabListView()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.txtErrorMessageStatus = New System.Windows.Forms.TextBox()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.txtResultCount = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtLastRunTime = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lstIgnoredAlerts = New System.Windows.Forms.ListView()
        Me.colIgnoredAlerts_Computer = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colIgnoredAlerts_Source = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colIgnoredAlerts_LastScan = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colIgnoredAlerts_Message = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.lstHistory = New System.Windows.Forms.ListView()
        Me.tsHistory = New System.Windows.Forms.ToolStrip()
        Me.btnDelete = New System.Windows.Forms.ToolStripButton()
        Me.btnClearAll = New System.Windows.Forms.ToolStripButton()
        Me.Splitter5 = New System.Windows.Forms.Splitter()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.lstResults = New System.Windows.Forms.ListView()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.chkDay1 = New System.Windows.Forms.CheckBox()
        Me.chkDay5 = New System.Windows.Forms.CheckBox()
        Me.boxAlertInfo.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.gbxConditions.SuspendLayout()
        Me.gbxDaysOfWeek.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabStatus.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.tsHistory.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMessage
        '
        Me.mnuMessage.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6, Me.MenuItem7, Me.MenuItem8, Me.MenuItem9})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "%NAME% - Agent Name"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "%CHECKACTION% - Check Action"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "%ALERTACTION% - Alert Action"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "%INTERVAL% - Interval in seconds"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "%WHEN% - The current Date and Time"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 5
        Me.MenuItem6.Text = "%STATUS% - Failed or Success"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 6
        Me.MenuItem7.Text = "%RESULT% - The returned data from the check"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 7
        Me.MenuItem8.Text = "%SRESULT% - Result shortened to 20 chars"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 8
        Me.MenuItem9.Text = "%FIELDNAME% - Drive letter,Process Name, etc"
        '
        'boxAlertInfo
        '
        Me.boxAlertInfo.Controls.Add(Me.Panel26)
        Me.boxAlertInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxAlertInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxAlertInfo.Location = New System.Drawing.Point(3, 10)
        Me.boxAlertInfo.Name = "boxAlertInfo"
        Me.boxAlertInfo.Size = New System.Drawing.Size(728, 489)
        Me.boxAlertInfo.TabIndex = 0
        Me.boxAlertInfo.TabStop = False
        Me.boxAlertInfo.Text = "Internal Monitor Information"
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.GroupBox2)
        Me.Panel26.Controls.Add(Me.Panel3)
        Me.Panel26.Controls.Add(Me.Label3)
        Me.Panel26.Controls.Add(Me.Label5)
        Me.Panel26.Controls.Add(Me.GroupBox4)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel26.Location = New System.Drawing.Point(3, 17)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel26.Size = New System.Drawing.Size(722, 469)
        Me.Panel26.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Panel4)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(2, 127)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(718, 225)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Check Condition"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel13)
        Me.Panel4.Controls.Add(Me.Panel1)
        Me.Panel4.Controls.Add(Me.Panel14)
        Me.Panel4.Controls.Add(Me.Panel15)
        Me.Panel4.Controls.Add(Me.Panel17)
        Me.Panel4.Controls.Add(Me.Panel16)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 17)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel4.Size = New System.Drawing.Size(712, 205)
        Me.Panel4.TabIndex = 0
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txtDataOUT)
        Me.Panel13.Controls.Add(Me.lblDataOUT)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel13.Location = New System.Drawing.Point(5, 110)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(702, 90)
        Me.Panel13.TabIndex = 18
        '
        'txtDataOUT
        '
        Me.txtDataOUT.BackColor = System.Drawing.Color.White
        Me.txtDataOUT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDataOUT.Location = New System.Drawing.Point(0, 21)
        Me.txtDataOUT.Multiline = True
        Me.txtDataOUT.Name = "txtDataOUT"
        Me.txtDataOUT.Size = New System.Drawing.Size(702, 69)
        Me.txtDataOUT.TabIndex = 1
        '
        'lblDataOUT
        '
        Me.lblDataOUT.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDataOUT.Location = New System.Drawing.Point(0, 0)
        Me.lblDataOUT.Name = "lblDataOUT"
        Me.lblDataOUT.Size = New System.Drawing.Size(702, 21)
        Me.lblDataOUT.TabIndex = 0
        Me.lblDataOUT.Text = "Additional Condition"
        Me.lblDataOUT.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtIDField)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(5, 89)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(702, 21)
        Me.Panel1.TabIndex = 4
        '
        'txtIDField
        '
        Me.txtIDField.BackColor = System.Drawing.Color.White
        Me.txtIDField.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtIDField.Location = New System.Drawing.Point(224, 0)
        Me.txtIDField.Name = "txtIDField"
        Me.txtIDField.Size = New System.Drawing.Size(478, 21)
        Me.txtIDField.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(224, 21)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Identity Field"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txtDataIN)
        Me.Panel14.Controls.Add(Me.lblDataIN)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(5, 68)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(702, 21)
        Me.Panel14.TabIndex = 3
        '
        'txtDataIN
        '
        Me.txtDataIN.BackColor = System.Drawing.Color.White
        Me.txtDataIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDataIN.DropDownWidth = 200
        Me.txtDataIN.Location = New System.Drawing.Point(224, 0)
        Me.txtDataIN.Name = "txtDataIN"
        Me.txtDataIN.Size = New System.Drawing.Size(478, 21)
        Me.txtDataIN.TabIndex = 1
        '
        'lblDataIN
        '
        Me.lblDataIN.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDataIN.Location = New System.Drawing.Point(0, 0)
        Me.lblDataIN.Name = "lblDataIN"
        Me.lblDataIN.Size = New System.Drawing.Size(224, 21)
        Me.lblDataIN.TabIndex = 0
        Me.lblDataIN.Text = "Result"
        Me.lblDataIN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.cbxComparor)
        Me.Panel15.Controls.Add(Me.lblComparor)
        Me.Panel15.Controls.Add(Me.chkNot)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(5, 47)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(702, 21)
        Me.Panel15.TabIndex = 2
        '
        'cbxComparor
        '
        Me.cbxComparor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxComparor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxComparor.DropDownWidth = 200
        Me.cbxComparor.Location = New System.Drawing.Point(224, 0)
        Me.cbxComparor.Name = "cbxComparor"
        Me.cbxComparor.Size = New System.Drawing.Size(379, 21)
        Me.cbxComparor.TabIndex = 1
        '
        'lblComparor
        '
        Me.lblComparor.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblComparor.Location = New System.Drawing.Point(0, 0)
        Me.lblComparor.Name = "lblComparor"
        Me.lblComparor.Size = New System.Drawing.Size(224, 21)
        Me.lblComparor.TabIndex = 0
        Me.lblComparor.Text = "Check Condition"
        Me.lblComparor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkNot
        '
        Me.chkNot.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkNot.Location = New System.Drawing.Point(603, 0)
        Me.chkNot.Name = "chkNot"
        Me.chkNot.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.chkNot.Size = New System.Drawing.Size(99, 21)
        Me.chkNot.TabIndex = 0
        Me.chkNot.Text = "Invert Check"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.txtWhat)
        Me.Panel17.Controls.Add(Me.lblWhere)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(5, 26)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(702, 21)
        Me.Panel17.TabIndex = 1
        '
        'txtWhat
        '
        Me.txtWhat.BackColor = System.Drawing.Color.White
        Me.txtWhat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWhat.DropDownWidth = 200
        Me.txtWhat.Location = New System.Drawing.Point(224, 0)
        Me.txtWhat.Name = "txtWhat"
        Me.txtWhat.Size = New System.Drawing.Size(478, 21)
        Me.txtWhat.TabIndex = 1
        '
        'lblWhere
        '
        Me.lblWhere.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblWhere.Location = New System.Drawing.Point(0, 0)
        Me.lblWhere.Name = "lblWhere"
        Me.lblWhere.Size = New System.Drawing.Size(224, 21)
        Me.lblWhere.TabIndex = 0
        Me.lblWhere.Text = "Field to Check"
        Me.lblWhere.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.txtWhere)
        Me.Panel16.Controls.Add(Me.lblWhat)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(5, 5)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(702, 21)
        Me.Panel16.TabIndex = 0
        '
        'txtWhere
        '
        Me.txtWhere.BackColor = System.Drawing.Color.White
        Me.txtWhere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWhere.DropDownWidth = 200
        Me.txtWhere.Location = New System.Drawing.Point(224, 0)
        Me.txtWhere.Name = "txtWhere"
        Me.txtWhere.Size = New System.Drawing.Size(478, 21)
        Me.txtWhere.TabIndex = 1
        '
        'lblWhat
        '
        Me.lblWhat.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblWhat.Location = New System.Drawing.Point(0, 0)
        Me.lblWhat.Name = "lblWhat"
        Me.lblWhat.Size = New System.Drawing.Size(224, 21)
        Me.lblWhat.TabIndex = 0
        Me.lblWhat.Text = "Table to Check"
        Me.lblWhat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblSendFailAfterSuccess)
        Me.Panel3.Controls.Add(Me.gbxConditions)
        Me.Panel3.Controls.Add(Me.Splitter3)
        Me.Panel3.Controls.Add(Me.gbxDaysOfWeek)
        Me.Panel3.Controls.Add(Me.lblNormalMonitor)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(2, 352)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(0, 10, 50, 0)
        Me.Panel3.Size = New System.Drawing.Size(718, 115)
        Me.Panel3.TabIndex = 4
        '
        'lblSendFailAfterSuccess
        '
        Me.lblSendFailAfterSuccess.Location = New System.Drawing.Point(27, 27)
        Me.lblSendFailAfterSuccess.Name = "lblSendFailAfterSuccess"
        Me.lblSendFailAfterSuccess.Size = New System.Drawing.Size(226, 57)
        Me.lblSendFailAfterSuccess.TabIndex = 3
        Me.lblSendFailAfterSuccess.Text = "Monitor will send Success Messages when results are no longer detected. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Do not use Dat" &
    "e\Time limiting SQL as this will skew results."
        '
        'gbxConditions
        '
        Me.gbxConditions.Controls.Add(Me.chkReverseQuery)
        Me.gbxConditions.Controls.Add(Me.chkEventLog24)
        Me.gbxConditions.Controls.Add(Me.chkOnline)
        Me.gbxConditions.Dock = System.Windows.Forms.DockStyle.Right
        Me.gbxConditions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxConditions.Location = New System.Drawing.Point(316, 10)
        Me.gbxConditions.Name = "gbxConditions"
        Me.gbxConditions.Size = New System.Drawing.Size(121, 105)
        Me.gbxConditions.TabIndex = 2
        Me.gbxConditions.TabStop = False
        Me.gbxConditions.Text = "Extra Conditions"
        '
        'chkReverseQuery
        '
        Me.chkReverseQuery.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkReverseQuery.Location = New System.Drawing.Point(3, 61)
        Me.chkReverseQuery.Name = "chkReverseQuery"
        Me.chkReverseQuery.Size = New System.Drawing.Size(115, 22)
        Me.chkReverseQuery.TabIndex = 3
        Me.chkReverseQuery.Text = "Reverse Query"
        '
        'chkEventLog24
        '
        Me.chkEventLog24.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkEventLog24.Location = New System.Drawing.Point(3, 39)
        Me.chkEventLog24.Name = "chkEventLog24"
        Me.chkEventLog24.Size = New System.Drawing.Size(115, 22)
        Me.chkEventLog24.TabIndex = 2
        Me.chkEventLog24.Text = "1 day of Logs"
        Me.chkEventLog24.Visible = False
        '
        'chkOnline
        '
        Me.chkOnline.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkOnline.Location = New System.Drawing.Point(3, 17)
        Me.chkOnline.Name = "chkOnline"
        Me.chkOnline.Size = New System.Drawing.Size(115, 22)
        Me.chkOnline.TabIndex = 1
        Me.chkOnline.Text = "Online Computers"
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter3.Location = New System.Drawing.Point(437, 10)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(3, 105)
        Me.Splitter3.TabIndex = 1
        Me.Splitter3.TabStop = False
        '
        'gbxDaysOfWeek
        '
        Me.gbxDaysOfWeek.Controls.Add(Me.Panel9)
        Me.gbxDaysOfWeek.Controls.Add(Me.Panel10)
        Me.gbxDaysOfWeek.Dock = System.Windows.Forms.DockStyle.Right
        Me.gbxDaysOfWeek.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxDaysOfWeek.Location = New System.Drawing.Point(440, 10)
        Me.gbxDaysOfWeek.Name = "gbxDaysOfWeek"
        Me.gbxDaysOfWeek.Size = New System.Drawing.Size(228, 105)
        Me.gbxDaysOfWeek.TabIndex = 0
        Me.gbxDaysOfWeek.TabStop = False
        Me.gbxDaysOfWeek.Text = "Days To Run"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.chkDay1)
        Me.Panel9.Controls.Add(Me.chkDay7)
        Me.Panel9.Controls.Add(Me.chkDay6)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(123, 17)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(102, 85)
        Me.Panel9.TabIndex = 7
        '
        'chkDay7
        '
        Me.chkDay7.Checked = True
        Me.chkDay7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay7.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay7.Location = New System.Drawing.Point(0, 22)
        Me.chkDay7.Name = "chkDay7"
        Me.chkDay7.Size = New System.Drawing.Size(102, 22)
        Me.chkDay7.TabIndex = 6
        Me.chkDay7.Text = "Saturday"
        '
        'chkDay6
        '
        Me.chkDay6.Checked = True
        Me.chkDay6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay6.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay6.Location = New System.Drawing.Point(0, 0)
        Me.chkDay6.Name = "chkDay6"
        Me.chkDay6.Size = New System.Drawing.Size(102, 22)
        Me.chkDay6.TabIndex = 5
        Me.chkDay6.Text = "Friday"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.chkDay5)
        Me.Panel10.Controls.Add(Me.chkDay4)
        Me.Panel10.Controls.Add(Me.chkDay3)
        Me.Panel10.Controls.Add(Me.chkDay2)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel10.Location = New System.Drawing.Point(3, 17)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(120, 85)
        Me.Panel10.TabIndex = 8
        '
        'chkDay4
        '
        Me.chkDay4.Checked = True
        Me.chkDay4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay4.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay4.Location = New System.Drawing.Point(0, 44)
        Me.chkDay4.Name = "chkDay4"
        Me.chkDay4.Size = New System.Drawing.Size(120, 22)
        Me.chkDay4.TabIndex = 3
        Me.chkDay4.Text = "Wednesday"
        '
        'chkDay3
        '
        Me.chkDay3.Checked = True
        Me.chkDay3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay3.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay3.Location = New System.Drawing.Point(0, 22)
        Me.chkDay3.Name = "chkDay3"
        Me.chkDay3.Size = New System.Drawing.Size(120, 22)
        Me.chkDay3.TabIndex = 2
        Me.chkDay3.Text = "Tuesday"
        '
        'chkDay2
        '
        Me.chkDay2.Checked = True
        Me.chkDay2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay2.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay2.Location = New System.Drawing.Point(0, 0)
        Me.chkDay2.Name = "chkDay2"
        Me.chkDay2.Size = New System.Drawing.Size(120, 22)
        Me.chkDay2.TabIndex = 1
        Me.chkDay2.Text = "Monday"
        '
        'lblNormalMonitor
        '
        Me.lblNormalMonitor.Location = New System.Drawing.Point(18, 23)
        Me.lblNormalMonitor.Name = "lblNormalMonitor"
        Me.lblNormalMonitor.Size = New System.Drawing.Size(235, 70)
        Me.lblNormalMonitor.TabIndex = 4
        Me.lblNormalMonitor.Text = "Monitor will alert for each unique alert and will not duplicate alerts until the t" &
    "ime selected has past. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Unique Alerts are determined by the Identity Fie" &
    "ld being different." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(2, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(718, 12)
        Me.Label3.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(2, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(718, 5)
        Me.Label5.TabIndex = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Panel24)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(2, 2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(718, 108)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.Panel8)
        Me.Panel24.Controls.Add(Me.Panel23)
        Me.Panel24.Controls.Add(Me.Panel22)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel24.Location = New System.Drawing.Point(3, 17)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel24.Size = New System.Drawing.Size(712, 88)
        Me.Panel24.TabIndex = 0
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.cbxAlertStyle)
        Me.Panel8.Controls.Add(Me.lblAlertStyle)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(5, 47)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel8.Size = New System.Drawing.Size(702, 25)
        Me.Panel8.TabIndex = 1
        '
        'cbxAlertStyle
        '
        Me.cbxAlertStyle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAlertStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAlertStyle.Items.AddRange(New Object() {"Send Fail After Success", "Once Per Day", "Once Per 2 Days", "Once Per 3 Days", "Once Per 4 Days", "Once Per 5 Days", "Once Per 6 Days", "Once Per 7 Days", "Once Per 30 Days", "Once Per 60 Days", "Once Per 90 Days", "Once Per Year", "Once Per 5 Years"})
        Me.cbxAlertStyle.Location = New System.Drawing.Point(245, 2)
        Me.cbxAlertStyle.Name = "cbxAlertStyle"
        Me.cbxAlertStyle.Size = New System.Drawing.Size(455, 21)
        Me.cbxAlertStyle.TabIndex = 0
        '
        'lblAlertStyle
        '
        Me.lblAlertStyle.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAlertStyle.Location = New System.Drawing.Point(2, 2)
        Me.lblAlertStyle.Name = "lblAlertStyle"
        Me.lblAlertStyle.Size = New System.Drawing.Size(243, 21)
        Me.lblAlertStyle.TabIndex = 0
        Me.lblAlertStyle.Text = "Monitor Mode and Duplicate Alert Frequency"
        Me.lblAlertStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.Panel5)
        Me.Panel23.Controls.Add(Me.lblInterval)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(5, 26)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(702, 21)
        Me.Panel23.TabIndex = 22
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.dtpNextRunTime)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.cbxInterval)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(245, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(457, 21)
        Me.Panel5.TabIndex = 4
        '
        'dtpNextRunTime
        '
        Me.dtpNextRunTime.CustomFormat = "MM/dd/yyyy hh:mm tt"
        Me.dtpNextRunTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpNextRunTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpNextRunTime.Location = New System.Drawing.Point(82, 0)
        Me.dtpNextRunTime.Name = "dtpNextRunTime"
        Me.dtpNextRunTime.Size = New System.Drawing.Size(375, 21)
        Me.dtpNextRunTime.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Location = New System.Drawing.Point(77, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(5, 21)
        Me.Label12.TabIndex = 13
        '
        'cbxInterval
        '
        Me.cbxInterval.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxInterval.Items.AddRange(New Object() {"Every 5 mins", "Every Hour", "Every 4 Hours", "Every 6 Hours", "Every 12 Hours", "Daily", "Weekly", "Bi-Weekly", "Monthly"})
        Me.cbxInterval.Location = New System.Drawing.Point(0, 0)
        Me.cbxInterval.Name = "cbxInterval"
        Me.cbxInterval.Size = New System.Drawing.Size(77, 21)
        Me.cbxInterval.TabIndex = 0
        '
        'lblInterval
        '
        Me.lblInterval.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblInterval.Location = New System.Drawing.Point(0, 0)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(245, 21)
        Me.lblInterval.TabIndex = 0
        Me.lblInterval.Text = "Interval and Next Run Time"
        Me.lblInterval.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.Label7)
        Me.Panel22.Controls.Add(Me.txtName)
        Me.Panel22.Controls.Add(Me.CheckBox1)
        Me.Panel22.Controls.Add(Me.Label1)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(5, 5)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(702, 21)
        Me.Panel22.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label7.Location = New System.Drawing.Point(600, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(5, 21)
        Me.Label7.TabIndex = 13
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.SystemColors.Info
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(245, 0)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(360, 21)
        Me.txtName.TabIndex = 1
        '
        'CheckBox1
        '
        Me.CheckBox1.Dock = System.Windows.Forms.DockStyle.Right
        Me.CheckBox1.Location = New System.Drawing.Point(605, 0)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(97, 21)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "Overview Hide "
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(245, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Monitor Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Panel18)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(3, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(728, 489)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Run the Monitor on"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.lstGroups)
        Me.Panel18.Controls.Add(Me.Label8)
        Me.Panel18.Controls.Add(Me.Panel21)
        Me.Panel18.Controls.Add(Me.Panel19)
        Me.Panel18.Controls.Add(Me.Panel20)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel18.Location = New System.Drawing.Point(3, 17)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel18.Size = New System.Drawing.Size(722, 469)
        Me.Panel18.TabIndex = 0
        '
        'lstGroups
        '
        Me.lstGroups.ContextMenu = Me.cmxGroups
        Me.lstGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGroups.IntegralHeight = False
        Me.lstGroups.Location = New System.Drawing.Point(5, 101)
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.Size = New System.Drawing.Size(712, 363)
        Me.lstGroups.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label8.Location = New System.Drawing.Point(5, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(712, 21)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Groups"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.cbxComputers)
        Me.Panel21.Controls.Add(Me.lblComputer)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(5, 55)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel21.Size = New System.Drawing.Size(712, 25)
        Me.Panel21.TabIndex = 2
        '
        'cbxComputers
        '
        Me.cbxComputers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxComputers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxComputers.Location = New System.Drawing.Point(258, 2)
        Me.cbxComputers.Name = "cbxComputers"
        Me.cbxComputers.Size = New System.Drawing.Size(452, 21)
        Me.cbxComputers.TabIndex = 1
        '
        'lblComputer
        '
        Me.lblComputer.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblComputer.Location = New System.Drawing.Point(2, 2)
        Me.lblComputer.Name = "lblComputer"
        Me.lblComputer.Size = New System.Drawing.Size(256, 21)
        Me.lblComputer.TabIndex = 0
        Me.lblComputer.Text = "Computer Name"
        Me.lblComputer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.cbxLocations)
        Me.Panel19.Controls.Add(Me.Label2)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(5, 30)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel19.Size = New System.Drawing.Size(712, 25)
        Me.Panel19.TabIndex = 1
        '
        'cbxLocations
        '
        Me.cbxLocations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxLocations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxLocations.Location = New System.Drawing.Point(258, 2)
        Me.cbxLocations.Name = "cbxLocations"
        Me.cbxLocations.Size = New System.Drawing.Size(452, 21)
        Me.cbxLocations.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(256, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Location Name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.cbxClients)
        Me.Panel20.Controls.Add(Me.Label4)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(5, 5)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel20.Size = New System.Drawing.Size(712, 25)
        Me.Panel20.TabIndex = 0
        '
        'cbxClients
        '
        Me.cbxClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxClients.Location = New System.Drawing.Point(258, 2)
        Me.cbxClients.Name = "cbxClients"
        Me.cbxClients.Size = New System.Drawing.Size(452, 21)
        Me.cbxClients.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(2, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(256, 21)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Client Name"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.Button2)
        Me.Panel28.Controls.Add(Me.Label20)
        Me.Panel28.Controls.Add(Me.Button1)
        Me.Panel28.Controls.Add(Me.Label15)
        Me.Panel28.Controls.Add(Me.btnRefresh)
        Me.Panel28.Controls.Add(Me.Label10)
        Me.Panel28.Controls.Add(Me.btnExport)
        Me.Panel28.Controls.Add(Me.Label9)
        Me.Panel28.Controls.Add(Me.btnSave)
        Me.Panel28.Controls.Add(Me.Label11)
        Me.Panel28.Controls.Add(Me.btnClose)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel28.Location = New System.Drawing.Point(4, 532)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel28.Size = New System.Drawing.Size(742, 25)
        Me.Panel28.TabIndex = 27
        '
        'Button2
        '
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button2.Location = New System.Drawing.Point(276, 2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(132, 21)
        Me.Button2.TabIndex = 17
        Me.Button2.Text = "Build and View Query"
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label20.Location = New System.Drawing.Point(408, 2)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(5, 21)
        Me.Label20.TabIndex = 18
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.Location = New System.Drawing.Point(413, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(91, 21)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Reset Monitor"
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label15.Location = New System.Drawing.Point(504, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(5, 21)
        Me.Label15.TabIndex = 15
        '
        'btnRefresh
        '
        Me.btnRefresh.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnRefresh.Location = New System.Drawing.Point(509, 2)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(54, 21)
        Me.btnRefresh.TabIndex = 14
        Me.btnRefresh.Text = "Refresh"
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label10.Location = New System.Drawing.Point(563, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(5, 21)
        Me.Label10.TabIndex = 12
        '
        'btnExport
        '
        Me.btnExport.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExport.Location = New System.Drawing.Point(568, 2)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(54, 21)
        Me.btnExport.TabIndex = 1
        Me.btnExport.Text = "Export"
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label9.Location = New System.Drawing.Point(622, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(5, 21)
        Me.Label9.TabIndex = 10
        '
        'btnSave
        '
        Me.btnSave.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(627, 2)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(54, 21)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label11.Location = New System.Drawing.Point(681, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(5, 21)
        Me.Label11.TabIndex = 13
        '
        'btnClose
        '
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClose.Location = New System.Drawing.Point(686, 2)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(54, 21)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        '
        'lstAgentsDisable
        '
        Me.lstAgentsDisable.ContextMenu = Me.cmxAgents
        Me.lstAgentsDisable.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstAgentsDisable.IntegralHeight = False
        Me.lstAgentsDisable.Location = New System.Drawing.Point(0, 21)
        Me.lstAgentsDisable.Name = "lstAgentsDisable"
        Me.lstAgentsDisable.Size = New System.Drawing.Size(200, 200)
        Me.lstAgentsDisable.TabIndex = 6
        '
        'lblAgentDisable
        '
        Me.lblAgentDisable.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAgentDisable.Location = New System.Drawing.Point(0, 0)
        Me.lblAgentDisable.Name = "lblAgentDisable"
        Me.lblAgentDisable.Size = New System.Drawing.Size(200, 21)
        Me.lblAgentDisable.TabIndex = 5
        Me.lblAgentDisable.Text = "Disabled Computers"
        Me.lblAgentDisable.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lstAutoFixDisable
        '
        Me.lstAutoFixDisable.ContextMenu = Me.cmxAutofix
        Me.lstAutoFixDisable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAutoFixDisable.IntegralHeight = False
        Me.lstAutoFixDisable.Location = New System.Drawing.Point(0, 275)
        Me.lstAutoFixDisable.Name = "lstAutoFixDisable"
        Me.lstAutoFixDisable.Size = New System.Drawing.Size(200, 214)
        Me.lstAutoFixDisable.TabIndex = 4
        '
        'lblAutofixDisable
        '
        Me.lblAutofixDisable.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAutofixDisable.Location = New System.Drawing.Point(0, 221)
        Me.lblAutofixDisable.Name = "lblAutofixDisable"
        Me.lblAutofixDisable.Size = New System.Drawing.Size(200, 54)
        Me.lblAutofixDisable.TabIndex = 3
        Me.lblAutofixDisable.Text = "Script Disable"
        Me.lblAutofixDisable.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtSQL)
        Me.Panel2.Controls.Add(Me.lblQuery)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel2.Size = New System.Drawing.Size(728, 262)
        Me.Panel2.TabIndex = 3
        '
        'txtSQL
        '
        Me.txtSQL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQL.Location = New System.Drawing.Point(5, 5)
        Me.txtSQL.Multiline = True
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.ReadOnly = True
        Me.txtSQL.Size = New System.Drawing.Size(718, 239)
        Me.txtSQL.TabIndex = 0
        '
        'lblQuery
        '
        Me.lblQuery.AutoSize = True
        Me.lblQuery.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblQuery.Location = New System.Drawing.Point(5, 244)
        Me.lblQuery.Name = "lblQuery"
        Me.lblQuery.Size = New System.Drawing.Size(73, 13)
        Me.lblQuery.TabIndex = 1
        Me.lblQuery.Text = "Result Totals:"
        Me.lblQuery.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel6)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(3, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(728, 489)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Alert Config"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txtAlertMessageFailure)
        Me.Panel6.Controls.Add(Me.Panel32)
        Me.Panel6.Controls.Add(Me.Label17)
        Me.Panel6.Controls.Add(Me.Panel30)
        Me.Panel6.Controls.Add(Me.txtAlertMessage)
        Me.Panel6.Controls.Add(Me.Label18)
        Me.Panel6.Controls.Add(Me.Panel31)
        Me.Panel6.Controls.Add(Me.lblAlertMessage)
        Me.Panel6.Controls.Add(Me.AlertTemplateSelector)
        Me.Panel6.Controls.Add(Me.Panel11)
        Me.Panel6.Controls.Add(Me.Panel29)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(3, 17)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel6.Size = New System.Drawing.Size(722, 469)
        Me.Panel6.TabIndex = 0
        '
        'txtAlertMessageFailure
        '
        Me.txtAlertMessageFailure.BackColor = System.Drawing.Color.White
        Me.txtAlertMessageFailure.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAlertMessageFailure.Location = New System.Drawing.Point(5, 310)
        Me.txtAlertMessageFailure.Multiline = True
        Me.txtAlertMessageFailure.Name = "txtAlertMessageFailure"
        Me.txtAlertMessageFailure.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAlertMessageFailure.Size = New System.Drawing.Size(712, 82)
        Me.txtAlertMessageFailure.TabIndex = 25
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.ComboBoxTicketCategory)
        Me.Panel32.Controls.Add(Me.Label21)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel32.Location = New System.Drawing.Point(5, 392)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(712, 24)
        Me.Panel32.TabIndex = 10
        '
        'ComboBoxTicketCategory
        '
        Me.ComboBoxTicketCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxTicketCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTicketCategory.DropDownWidth = 300
        Me.ComboBoxTicketCategory.Location = New System.Drawing.Point(89, 0)
        Me.ComboBoxTicketCategory.Name = "ComboBoxTicketCategory"
        Me.ComboBoxTicketCategory.Size = New System.Drawing.Size(623, 21)
        Me.ComboBoxTicketCategory.TabIndex = 0
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(89, 24)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "Ticket Category"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label17.Location = New System.Drawing.Point(5, 290)
        Me.Label17.Name = "Label17"
        Me.Label17.Padding = New System.Windows.Forms.Padding(2)
        Me.Label17.Size = New System.Drawing.Size(712, 20)
        Me.Label17.TabIndex = 24
        Me.Label17.Text = "Alert Message on Failure"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.txtSubjectFailure)
        Me.Panel30.Controls.Add(Me.Label31)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(5, 266)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel30.Size = New System.Drawing.Size(712, 24)
        Me.Panel30.TabIndex = 27
        '
        'txtSubjectFailure
        '
        Me.txtSubjectFailure.BackColor = System.Drawing.Color.White
        Me.txtSubjectFailure.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubjectFailure.Location = New System.Drawing.Point(187, 2)
        Me.txtSubjectFailure.Name = "txtSubjectFailure"
        Me.txtSubjectFailure.Size = New System.Drawing.Size(525, 21)
        Me.txtSubjectFailure.TabIndex = 16
        '
        'Label31
        '
        Me.Label31.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label31.Location = New System.Drawing.Point(0, 2)
        Me.Label31.Name = "Label31"
        Me.Label31.Padding = New System.Windows.Forms.Padding(2)
        Me.Label31.Size = New System.Drawing.Size(187, 20)
        Me.Label31.TabIndex = 17
        Me.Label31.Text = "Alert Message Subject on Failure:"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAlertMessage
        '
        Me.txtAlertMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtAlertMessage.Location = New System.Drawing.Point(5, 169)
        Me.txtAlertMessage.Multiline = True
        Me.txtAlertMessage.Name = "txtAlertMessage"
        Me.txtAlertMessage.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtAlertMessage.Size = New System.Drawing.Size(712, 97)
        Me.txtAlertMessage.TabIndex = 4
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label18.Location = New System.Drawing.Point(5, 149)
        Me.Label18.Name = "Label18"
        Me.Label18.Padding = New System.Windows.Forms.Padding(2)
        Me.Label18.Size = New System.Drawing.Size(712, 20)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Alert Message on Success"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.txtSubjectSuccess)
        Me.Panel31.Controls.Add(Me.Label19)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(5, 124)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel31.Size = New System.Drawing.Size(712, 25)
        Me.Panel31.TabIndex = 26
        '
        'txtSubjectSuccess
        '
        Me.txtSubjectSuccess.BackColor = System.Drawing.Color.White
        Me.txtSubjectSuccess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubjectSuccess.Location = New System.Drawing.Point(189, 2)
        Me.txtSubjectSuccess.Name = "txtSubjectSuccess"
        Me.txtSubjectSuccess.Size = New System.Drawing.Size(521, 21)
        Me.txtSubjectSuccess.TabIndex = 16
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Location = New System.Drawing.Point(2, 2)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(187, 21)
        Me.Label19.TabIndex = 17
        Me.Label19.Text = "Alert Message Subject on Success:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAlertMessage
        '
        Me.lblAlertMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAlertMessage.Location = New System.Drawing.Point(5, 103)
        Me.lblAlertMessage.Name = "lblAlertMessage"
        Me.lblAlertMessage.Size = New System.Drawing.Size(712, 21)
        Me.lblAlertMessage.TabIndex = 3
        Me.lblAlertMessage.Text = "Alert Message"
        Me.lblAlertMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AlertTemplateSelector
        '
        Me.AlertTemplateSelector.AlertTemplateID = 0
        Me.AlertTemplateSelector.AlignComment = System.Drawing.ContentAlignment.TopRight
        Me.AlertTemplateSelector.Dock = System.Windows.Forms.DockStyle.Top
        Me.AlertTemplateSelector.Location = New System.Drawing.Point(5, 5)
        Me.AlertTemplateSelector.Name = "AlertTemplateSelector"
        Me.AlertTemplateSelector.Size = New System.Drawing.Size(712, 98)
        Me.AlertTemplateSelector.TabIndex = 2
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.cbxAutoFixAction)
        Me.Panel11.Controls.Add(Me.lblAutofixAction)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel11.Location = New System.Drawing.Point(5, 416)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(712, 24)
        Me.Panel11.TabIndex = 9
        '
        'cbxAutoFixAction
        '
        Me.cbxAutoFixAction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAutoFixAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAutoFixAction.DropDownWidth = 300
        Me.cbxAutoFixAction.Location = New System.Drawing.Point(89, 0)
        Me.cbxAutoFixAction.Name = "cbxAutoFixAction"
        Me.cbxAutoFixAction.Size = New System.Drawing.Size(623, 21)
        Me.cbxAutoFixAction.TabIndex = 0
        '
        'lblAutofixAction
        '
        Me.lblAutofixAction.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAutofixAction.Location = New System.Drawing.Point(0, 0)
        Me.lblAutofixAction.Name = "lblAutofixAction"
        Me.lblAutofixAction.Size = New System.Drawing.Size(89, 24)
        Me.lblAutofixAction.TabIndex = 11
        Me.lblAutofixAction.Text = "Script To Run"
        Me.lblAutofixAction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.cbxReportCategory)
        Me.Panel29.Controls.Add(Me.Label16)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel29.Location = New System.Drawing.Point(5, 440)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(712, 24)
        Me.Panel29.TabIndex = 10
        '
        'cbxReportCategory
        '
        Me.cbxReportCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxReportCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxReportCategory.DropDownWidth = 300
        Me.cbxReportCategory.Location = New System.Drawing.Point(89, 0)
        Me.cbxReportCategory.Name = "cbxReportCategory"
        Me.cbxReportCategory.Size = New System.Drawing.Size(623, 21)
        Me.cbxReportCategory.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(89, 24)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "Report Category"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabStatus)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(4, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(742, 528)
        Me.TabControl1.TabIndex = 1
        '
        'tabStatus
        '
        Me.tabStatus.BackColor = System.Drawing.SystemColors.Control
        Me.tabStatus.Controls.Add(Me.lstStatus)
        Me.tabStatus.Controls.Add(Me.Panel12)
        Me.tabStatus.Location = New System.Drawing.Point(4, 22)
        Me.tabStatus.Name = "tabStatus"
        Me.tabStatus.Padding = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.tabStatus.Size = New System.Drawing.Size(734, 502)
        Me.tabStatus.TabIndex = 0
        Me.tabStatus.Text = "Status"
        '
        'lstStatus
        '
        Me.lstStatus.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstStatus.AutoRefresh = False
        Me.lstStatus.AutoRefreshTime = -1
        Me.lstStatus.ClientList = Nothing
        Me.lstStatus.ColumnList = Nothing
        Me.lstStatus.ComputersList = Nothing
        Me.lstStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstStatus.FieldList = Nothing
        Me.lstStatus.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstStatus.GroupField = ""
        Me.lstStatus.HiddenList = Nothing
        Me.lstStatus.IDColumn = ""
        Me.lstStatus.ImageList = Nothing
        Me.lstStatus.LabListName = "LabListView"
        Me.lstStatus.ListTag = Nothing
        Me.lstStatus.Location = New System.Drawing.Point(3, 62)
        Me.lstStatus.LocationsList = Nothing
        Me.lstStatus.Name = "lstStatus"
        Me.lstStatus.objDB = Nothing
        Me.lstStatus.PageNumber = 1
        Me.lstStatus.PageSize = 30
        Me.lstStatus.SettingsName = "Generic"
        Me.lstStatus.ShowFilterMenu = True
        Me.lstStatus.ShowOptionsMenu = True
        Me.lstStatus.Size = New System.Drawing.Size(728, 437)
        Me.lstStatus.SortField = ""
        Me.lstStatus.SortOrder = 1
        Me.lstStatus.SQLBody = ""
        Me.lstStatus.SQLWhere = ""
        Me.lstStatus.TabIndex = 1
        Me.lstStatus.UsersList = Nothing
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.Panel27)
        Me.Panel12.Controls.Add(Me.Panel25)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(3, 10)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(728, 52)
        Me.Panel12.TabIndex = 0
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.txtErrorMessageStatus)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 23)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(728, 27)
        Me.Panel27.TabIndex = 3
        '
        'txtErrorMessageStatus
        '
        Me.txtErrorMessageStatus.BackColor = System.Drawing.SystemColors.Control
        Me.txtErrorMessageStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtErrorMessageStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtErrorMessageStatus.ForeColor = System.Drawing.Color.Red
        Me.txtErrorMessageStatus.Location = New System.Drawing.Point(0, 0)
        Me.txtErrorMessageStatus.Name = "txtErrorMessageStatus"
        Me.txtErrorMessageStatus.ReadOnly = True
        Me.txtErrorMessageStatus.Size = New System.Drawing.Size(728, 21)
        Me.txtErrorMessageStatus.TabIndex = 3
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.txtResultCount)
        Me.Panel25.Controls.Add(Me.Label14)
        Me.Panel25.Controls.Add(Me.txtLastRunTime)
        Me.Panel25.Controls.Add(Me.Label13)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 0)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(728, 23)
        Me.Panel25.TabIndex = 2
        '
        'txtResultCount
        '
        Me.txtResultCount.BackColor = System.Drawing.SystemColors.Control
        Me.txtResultCount.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtResultCount.Location = New System.Drawing.Point(437, 0)
        Me.txtResultCount.Name = "txtResultCount"
        Me.txtResultCount.ReadOnly = True
        Me.txtResultCount.Size = New System.Drawing.Size(133, 21)
        Me.txtResultCount.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(322, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(115, 23)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Results Returned:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLastRunTime
        '
        Me.txtLastRunTime.BackColor = System.Drawing.SystemColors.Control
        Me.txtLastRunTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtLastRunTime.Location = New System.Drawing.Point(117, 0)
        Me.txtLastRunTime.Name = "txtLastRunTime"
        Me.txtLastRunTime.ReadOnly = True
        Me.txtLastRunTime.Size = New System.Drawing.Size(205, 21)
        Me.txtLastRunTime.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(117, 23)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Monitor Last Ran:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.boxAlertInfo)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.TabPage2.Size = New System.Drawing.Size(734, 502)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Configuration"
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage6.Controls.Add(Me.GroupBox3)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.TabPage6.Size = New System.Drawing.Size(734, 502)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Text = "Monitor Target"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.TabPage1.Size = New System.Drawing.Size(734, 502)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = "Alerting"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.lstIgnoredAlerts)
        Me.TabPage3.Controls.Add(Me.Splitter2)
        Me.TabPage3.Controls.Add(Me.Panel7)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.TabPage3.Size = New System.Drawing.Size(734, 502)
        Me.TabPage3.TabIndex = 3
        Me.TabPage3.Text = "Exclusions"
        '
        'lstIgnoredAlerts
        '
        Me.lstIgnoredAlerts.AutoArrange = False
        Me.lstIgnoredAlerts.BackColor = System.Drawing.SystemColors.Window
        Me.lstIgnoredAlerts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIgnoredAlerts_Computer, Me.colIgnoredAlerts_Source, Me.colIgnoredAlerts_LastScan, Me.colIgnoredAlerts_Message})
        Me.lstIgnoredAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstIgnoredAlerts.FullRowSelect = True
        Me.lstIgnoredAlerts.Location = New System.Drawing.Point(3, 10)
        Me.lstIgnoredAlerts.Name = "lstIgnoredAlerts"
        Me.lstIgnoredAlerts.Size = New System.Drawing.Size(525, 489)
        Me.lstIgnoredAlerts.TabIndex = 7
        Me.lstIgnoredAlerts.UseCompatibleStateImageBehavior = False
        Me.lstIgnoredAlerts.View = System.Windows.Forms.View.Details
        '
        'colIgnoredAlerts_Computer
        '
        Me.colIgnoredAlerts_Computer.Text = "Computer"
        '
        'colIgnoredAlerts_Source
        '
        Me.colIgnoredAlerts_Source.Text = "Monitor"
        '
        'colIgnoredAlerts_LastScan
        '
        Me.colIgnoredAlerts_LastScan.Text = "Last Scan"
        Me.colIgnoredAlerts_LastScan.Width = 123
        '
        'colIgnoredAlerts_Message
        '
        Me.colIgnoredAlerts_Message.Text = "Message"
        Me.colIgnoredAlerts_Message.Width = 200
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter2.Location = New System.Drawing.Point(528, 10)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(3, 489)
        Me.Splitter2.TabIndex = 9
        Me.Splitter2.TabStop = False
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.lstAutoFixDisable)
        Me.Panel7.Controls.Add(Me.lblAutofixDisable)
        Me.Panel7.Controls.Add(Me.lstAgentsDisable)
        Me.Panel7.Controls.Add(Me.lblAgentDisable)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel7.Location = New System.Drawing.Point(531, 10)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(200, 489)
        Me.Panel7.TabIndex = 8
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.lstHistory)
        Me.TabPage4.Controls.Add(Me.tsHistory)
        Me.TabPage4.Controls.Add(Me.Splitter5)
        Me.TabPage4.Controls.Add(Me.txtDescription)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.TabPage4.Size = New System.Drawing.Size(734, 502)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Text = "History"
        '
        'lstHistory
        '
        Me.lstHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstHistory.Location = New System.Drawing.Point(3, 35)
        Me.lstHistory.Margin = New System.Windows.Forms.Padding(0)
        Me.lstHistory.Name = "lstHistory"
        Me.lstHistory.Size = New System.Drawing.Size(728, 401)
        Me.lstHistory.TabIndex = 1
        Me.lstHistory.UseCompatibleStateImageBehavior = False
        '
        'tsHistory
        '
        Me.tsHistory.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHistory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnDelete, Me.btnClearAll})
        Me.tsHistory.Location = New System.Drawing.Point(3, 10)
        Me.tsHistory.Name = "tsHistory"
        Me.tsHistory.Size = New System.Drawing.Size(728, 25)
        Me.tsHistory.TabIndex = 6
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.Resources.Delete_002
        Me.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(60, 22)
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.ToolTipText = "Delete" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to delete the selected history item(s)."
        '
        'btnClearAll
        '
        Me.btnClearAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnClearAll.Image = CType(resources.GetObject("btnClearAll.Image"), System.Drawing.Image)
        Me.btnClearAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(79, 22)
        Me.btnClearAll.Text = "Clear History"
        Me.btnClearAll.ToolTipText = "Clear History" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to clear the entire history for this monitor."
        '
        'Splitter5
        '
        Me.Splitter5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter5.Location = New System.Drawing.Point(3, 436)
        Me.Splitter5.Name = "Splitter5"
        Me.Splitter5.Size = New System.Drawing.Size(728, 3)
        Me.Splitter5.TabIndex = 4
        Me.Splitter5.TabStop = False
        '
        'txtDescription
        '
        Me.txtDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtDescription.Location = New System.Drawing.Point(3, 439)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(728, 60)
        Me.txtDescription.TabIndex = 5
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.lstResults)
        Me.TabPage5.Controls.Add(Me.Splitter1)
        Me.TabPage5.Controls.Add(Me.Panel2)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.TabPage5.Size = New System.Drawing.Size(734, 502)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "Query Results"
        '
        'lstResults
        '
        Me.lstResults.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstResults.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstResults.FullRowSelect = True
        Me.lstResults.GridLines = True
        Me.lstResults.Location = New System.Drawing.Point(3, 275)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(728, 224)
        Me.lstResults.TabIndex = 4
        Me.lstResults.UseCompatibleStateImageBehavior = False
        Me.lstResults.View = System.Windows.Forms.View.Details
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(3, 272)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(728, 3)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'chkDay1
        '
        Me.chkDay1.Checked = True
        Me.chkDay1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay1.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay1.Location = New System.Drawing.Point(0, 44)
        Me.chkDay1.Name = "chkDay1"
        Me.chkDay1.Size = New System.Drawing.Size(102, 22)
        Me.chkDay1.TabIndex = 7
        Me.chkDay1.Text = "Sunday"
        '
        'chkDay5
        '
        Me.chkDay5.Checked = True
        Me.chkDay5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay5.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay5.Location = New System.Drawing.Point(0, 66)
        Me.chkDay5.Name = "chkDay5"
        Me.chkDay5.Size = New System.Drawing.Size(120, 22)
        Me.chkDay5.TabIndex = 5
        Me.chkDay5.Text = "Thursday"
        '
        'frmDAgents
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(750, 561)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel28)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmDAgents"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Text = "Internal Monitor"
        Me.boxAlertInfo.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.gbxConditions.ResumeLayout(False)
        Me.gbxDaysOfWeek.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel28.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel32.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        Me.Panel31.ResumeLayout(False)
        Me.Panel31.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tabStatus.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.tsHistory.ResumeLayout(False)
        Me.tsHistory.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
