<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSensorProp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        m_DataViewID = Nothing
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents cbxType As System.Windows.Forms.ComboBox
    Friend WithEvents cbxMode As System.Windows.Forms.ComboBox
    Friend WithEvents chkDiff As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowAlarm As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlarmEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents tAlarmString As System.Windows.Forms.TextBox
    Friend WithEvents cbxAlarmAction As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tScaleDiv As System.Windows.Forms.TextBox
    Friend WithEvents tScaleInd As System.Windows.Forms.TextBox
    Friend WithEvents theader As System.Windows.Forms.TextBox
    Friend WithEvents tfooter As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txfp As System.Windows.Forms.TextBox
    Friend WithEvents txmfp As System.Windows.Forms.TextBox
    Friend WithEvents tyfp As System.Windows.Forms.TextBox
    Friend WithEvents tymfp As System.Windows.Forms.TextBox
    Friend WithEvents txsql As System.Windows.Forms.TextBox
    Friend WithEvents tysql As System.Windows.Forms.TextBox
    Friend WithEvents tAlarm As System.Windows.Forms.TextBox
    Friend WithEvents tInterval As System.Windows.Forms.TextBox
    Friend WithEvents LtGauge1 As LTGauge
    Friend WithEvents oData As System.Windows.Forms.GroupBox
    Friend WithEvents oAdvanced As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pnlComputers As System.Windows.Forms.Panel
    Friend WithEvents boxGaugeType As System.Windows.Forms.GroupBox
    Friend WithEvents pnlDrives As System.Windows.Forms.Panel
    Friend WithEvents pnlActions As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents cbxActions As System.Windows.Forms.ComboBox
    Friend WithEvents cbxDrives As System.Windows.Forms.ComboBox
    Friend WithEvents cbxComputer As System.Windows.Forms.ComboBox
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents lblAlarmText As System.Windows.Forms.Label
    Friend WithEvents lblAlarmAction As System.Windows.Forms.Label
    Friend WithEvents lblAlarmLevel As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblFooter As System.Windows.Forms.Label
    Friend WithEvents lblDivisor As System.Windows.Forms.Label
    Friend WithEvents lblIndicator As System.Windows.Forms.Label
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents lblAction As System.Windows.Forms.Label
    Friend WithEvents lblDrive As System.Windows.Forms.Label
    Friend WithEvents lblComputer As System.Windows.Forms.Label
    Friend WithEvents lblYSQL As System.Windows.Forms.Label
    Friend WithEvents lblXSQL As System.Windows.Forms.Label
    Friend WithEvents lblYMFP As System.Windows.Forms.Label
    Friend WithEvents lblXMFP As System.Windows.Forms.Label
    Friend WithEvents lblYFP As System.Windows.Forms.Label
    Friend WithEvents lblXFP As System.Windows.Forms.Label
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents lblAlarmColor As Legend
    Friend WithEvents pnlClients As System.Windows.Forms.Panel
    Friend WithEvents cbxClients As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlLocations As System.Windows.Forms.Panel
    Friend WithEvents cbxLocations As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkWizard As System.Windows.Forms.CheckBox
    Friend WithEvents lblYColor As Legend
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents boxOptions As System.Windows.Forms.GroupBox
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents cbxDataview As System.Windows.Forms.ComboBox
    Friend WithEvents boxDataview As System.Windows.Forms.GroupBox
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents lblDataview As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblXColor As Legend

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbxType = New System.Windows.Forms.ComboBox
        Me.cbxMode = New System.Windows.Forms.ComboBox
        Me.theader = New System.Windows.Forms.TextBox
        Me.tfooter = New System.Windows.Forms.TextBox
        Me.chkDiff = New System.Windows.Forms.CheckBox
        Me.chkShowAlarm = New System.Windows.Forms.CheckBox
        Me.chkAlarmEnabled = New System.Windows.Forms.CheckBox
        Me.tAlarmString = New System.Windows.Forms.TextBox
        Me.cbxAlarmAction = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.lblAlarmAction = New System.Windows.Forms.Label
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.lblPercent = New System.Windows.Forms.Label
        Me.tAlarm = New System.Windows.Forms.TextBox
        Me.lblAlarmLevel = New System.Windows.Forms.Label
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.lblAlarmColor = New Legend
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.lblAlarmText = New System.Windows.Forms.Label
        Me.tScaleDiv = New System.Windows.Forms.TextBox
        Me.tScaleInd = New System.Windows.Forms.TextBox
        Me.lblHeader = New System.Windows.Forms.Label
        Me.lblFooter = New System.Windows.Forms.Label
        Me.lblDivisor = New System.Windows.Forms.Label
        Me.lblIndicator = New System.Windows.Forms.Label
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.oData = New System.Windows.Forms.GroupBox
        Me.pnlDrives = New System.Windows.Forms.Panel
        Me.cbxDrives = New System.Windows.Forms.ComboBox
        Me.lblDrive = New System.Windows.Forms.Label
        Me.pnlComputers = New System.Windows.Forms.Panel
        Me.cbxComputer = New System.Windows.Forms.ComboBox
        Me.lblComputer = New System.Windows.Forms.Label
        Me.pnlLocations = New System.Windows.Forms.Panel
        Me.cbxLocations = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlClients = New System.Windows.Forms.Panel
        Me.cbxClients = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlActions = New System.Windows.Forms.Panel
        Me.cbxActions = New System.Windows.Forms.ComboBox
        Me.lblAction = New System.Windows.Forms.Label
        Me.oAdvanced = New System.Windows.Forms.GroupBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.tInterval = New System.Windows.Forms.TextBox
        Me.lblMin = New System.Windows.Forms.Label
        Me.lblInterval = New System.Windows.Forms.Label
        Me.Panel24 = New System.Windows.Forms.Panel
        Me.lblYColor = New Legend
        Me.lblXColor = New Legend
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.txmfp = New System.Windows.Forms.TextBox
        Me.lblYMFP = New System.Windows.Forms.Label
        Me.lblXMFP = New System.Windows.Forms.Label
        Me.tymfp = New System.Windows.Forms.TextBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.lblYFP = New System.Windows.Forms.Label
        Me.txfp = New System.Windows.Forms.TextBox
        Me.lblXFP = New System.Windows.Forms.Label
        Me.tyfp = New System.Windows.Forms.TextBox
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.tysql = New System.Windows.Forms.TextBox
        Me.lblYSQL = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.txsql = New System.Windows.Forms.TextBox
        Me.lblXSQL = New System.Windows.Forms.Label
        Me.chkWizard = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.LtGauge1 = New LTGauge
        Me.boxGaugeType = New System.Windows.Forms.GroupBox
        Me.boxDataview = New System.Windows.Forms.GroupBox
        Me.Panel25 = New System.Windows.Forms.Panel
        Me.cbxDataview = New System.Windows.Forms.ComboBox
        Me.lblDataview = New System.Windows.Forms.Label
        Me.Panel23 = New System.Windows.Forms.Panel
        Me.Panel22 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.boxOptions = New System.Windows.Forms.GroupBox
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.GroupBox1.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.oData.SuspendLayout()
        Me.pnlDrives.SuspendLayout()
        Me.pnlComputers.SuspendLayout()
        Me.pnlLocations.SuspendLayout()
        Me.pnlClients.SuspendLayout()
        Me.pnlActions.SuspendLayout()
        Me.oAdvanced.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.boxGaugeType.SuspendLayout()
        Me.boxDataview.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.boxOptions.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbxType
        '
        Me.cbxType.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxType.Items.AddRange(New Object() {"Bar", "Analog", "Histogram", "DigitalCounter", "Graph", "Speedometer", "WideBar", "TallBar"})
        Me.cbxType.Location = New System.Drawing.Point(2, 2)
        Me.cbxType.Name = "cbxType"
        Me.cbxType.Size = New System.Drawing.Size(113, 21)
        Me.cbxType.TabIndex = 0
        '
        'cbxMode
        '
        Me.cbxMode.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMode.Items.AddRange(New Object() {"Normal", "Wide"})
        Me.cbxMode.Location = New System.Drawing.Point(2, 23)
        Me.cbxMode.Name = "cbxMode"
        Me.cbxMode.Size = New System.Drawing.Size(113, 21)
        Me.cbxMode.TabIndex = 1
        '
        'theader
        '
        Me.theader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.theader.Location = New System.Drawing.Point(107, 2)
        Me.theader.MaxLength = 13
        Me.theader.Name = "theader"
        Me.theader.Size = New System.Drawing.Size(164, 20)
        Me.theader.TabIndex = 1
        '
        'tfooter
        '
        Me.tfooter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tfooter.Location = New System.Drawing.Point(107, 2)
        Me.tfooter.MaxLength = 13
        Me.tfooter.Name = "tfooter"
        Me.tfooter.Size = New System.Drawing.Size(164, 20)
        Me.tfooter.TabIndex = 1
        '
        'chkDiff
        '
        Me.chkDiff.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDiff.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDiff.Location = New System.Drawing.Point(0, 0)
        Me.chkDiff.Name = "chkDiff"
        Me.chkDiff.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkDiff.Size = New System.Drawing.Size(225, 24)
        Me.chkDiff.TabIndex = 0
        Me.chkDiff.Text = "Record Difference between previous value"
        '
        'chkShowAlarm
        '
        Me.chkShowAlarm.Checked = True
        Me.chkShowAlarm.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowAlarm.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkShowAlarm.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShowAlarm.Location = New System.Drawing.Point(0, 0)
        Me.chkShowAlarm.Name = "chkShowAlarm"
        Me.chkShowAlarm.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkShowAlarm.Size = New System.Drawing.Size(146, 21)
        Me.chkShowAlarm.TabIndex = 1
        Me.chkShowAlarm.Text = "Show the Alarm Indicator"
        '
        'chkAlarmEnabled
        '
        Me.chkAlarmEnabled.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkAlarmEnabled.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAlarmEnabled.Location = New System.Drawing.Point(0, 0)
        Me.chkAlarmEnabled.Name = "chkAlarmEnabled"
        Me.chkAlarmEnabled.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkAlarmEnabled.Size = New System.Drawing.Size(130, 25)
        Me.chkAlarmEnabled.TabIndex = 2
        Me.chkAlarmEnabled.Text = "Alarm Action Enabled  "
        '
        'tAlarmString
        '
        Me.tAlarmString.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tAlarmString.Location = New System.Drawing.Point(114, 2)
        Me.tAlarmString.Name = "tAlarmString"
        Me.tAlarmString.Size = New System.Drawing.Size(161, 20)
        Me.tAlarmString.TabIndex = 1
        '
        'cbxAlarmAction
        '
        Me.cbxAlarmAction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAlarmAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAlarmAction.Items.AddRange(New Object() {"Do Nothing", "Play Sound", "Flash Screen"})
        Me.cbxAlarmAction.Location = New System.Drawing.Point(114, 2)
        Me.cbxAlarmAction.Name = "cbxAlarmAction"
        Me.cbxAlarmAction.Size = New System.Drawing.Size(167, 21)
        Me.cbxAlarmAction.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel17)
        Me.GroupBox1.Controls.Add(Me.Panel19)
        Me.GroupBox1.Controls.Add(Me.Panel15)
        Me.GroupBox1.Controls.Add(Me.Panel16)
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(0, 262)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(289, 142)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Alarm Settings"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.cbxAlarmAction)
        Me.Panel17.Controls.Add(Me.lblAlarmAction)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(3, 112)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel17.Size = New System.Drawing.Size(283, 25)
        Me.Panel17.TabIndex = 0
        '
        'lblAlarmAction
        '
        Me.lblAlarmAction.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAlarmAction.Location = New System.Drawing.Point(2, 2)
        Me.lblAlarmAction.Name = "lblAlarmAction"
        Me.lblAlarmAction.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.lblAlarmAction.Size = New System.Drawing.Size(112, 21)
        Me.lblAlarmAction.TabIndex = 0
        Me.lblAlarmAction.Text = "Alarm Action"
        Me.lblAlarmAction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.chkAlarmEnabled)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(3, 87)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(283, 25)
        Me.Panel19.TabIndex = 33
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.lblPercent)
        Me.Panel15.Controls.Add(Me.tAlarm)
        Me.Panel15.Controls.Add(Me.lblAlarmLevel)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(3, 62)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel15.Size = New System.Drawing.Size(283, 25)
        Me.Panel15.TabIndex = 1
        '
        'lblPercent
        '
        Me.lblPercent.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercent.Location = New System.Drawing.Point(160, 2)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(21, 21)
        Me.lblPercent.TabIndex = 14
        Me.lblPercent.Text = "%"
        Me.lblPercent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tAlarm
        '
        Me.tAlarm.Dock = System.Windows.Forms.DockStyle.Left
        Me.tAlarm.Location = New System.Drawing.Point(141, 2)
        Me.tAlarm.Name = "tAlarm"
        Me.tAlarm.Size = New System.Drawing.Size(19, 20)
        Me.tAlarm.TabIndex = 1
        Me.tAlarm.Text = "20"
        '
        'lblAlarmLevel
        '
        Me.lblAlarmLevel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAlarmLevel.Location = New System.Drawing.Point(2, 2)
        Me.lblAlarmLevel.Name = "lblAlarmLevel"
        Me.lblAlarmLevel.Size = New System.Drawing.Size(139, 21)
        Me.lblAlarmLevel.TabIndex = 0
        Me.lblAlarmLevel.Text = "Alarm if Total is Less Than"
        Me.lblAlarmLevel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.lblAlarmColor)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(3, 37)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Padding = New System.Windows.Forms.Padding(15, 6, 2, 6)
        Me.Panel16.Size = New System.Drawing.Size(283, 25)
        Me.Panel16.TabIndex = 0
        '
        'lblAlarmColor
        '
        Me.lblAlarmColor.Caption = "Alarm Indicator Color"
        Me.lblAlarmColor.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAlarmColor.FillColor = System.Drawing.Color.Red
        Me.lblAlarmColor.Location = New System.Drawing.Point(15, 6)
        Me.lblAlarmColor.Name = "lblAlarmColor"
        Me.lblAlarmColor.Size = New System.Drawing.Size(165, 13)
        Me.lblAlarmColor.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.chkShowAlarm)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 16)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(283, 21)
        Me.Panel4.TabIndex = 34
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.tAlarmString)
        Me.Panel18.Controls.Add(Me.lblAlarmText)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(3, 41)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel18.Size = New System.Drawing.Size(277, 25)
        Me.Panel18.TabIndex = 1
        '
        'lblAlarmText
        '
        Me.lblAlarmText.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAlarmText.Location = New System.Drawing.Point(2, 2)
        Me.lblAlarmText.Name = "lblAlarmText"
        Me.lblAlarmText.Size = New System.Drawing.Size(112, 21)
        Me.lblAlarmText.TabIndex = 0
        Me.lblAlarmText.Text = "Additional SQL Where"
        Me.lblAlarmText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tScaleDiv
        '
        Me.tScaleDiv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tScaleDiv.Location = New System.Drawing.Point(143, 2)
        Me.tScaleDiv.Name = "tScaleDiv"
        Me.tScaleDiv.Size = New System.Drawing.Size(127, 20)
        Me.tScaleDiv.TabIndex = 1
        Me.tScaleDiv.Text = "1"
        '
        'tScaleInd
        '
        Me.tScaleInd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tScaleInd.Location = New System.Drawing.Point(107, 2)
        Me.tScaleInd.MaxLength = 7
        Me.tScaleInd.Name = "tScaleInd"
        Me.tScaleInd.Size = New System.Drawing.Size(164, 20)
        Me.tScaleInd.TabIndex = 1
        '
        'lblHeader
        '
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblHeader.Location = New System.Drawing.Point(2, 2)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(105, 21)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "Header"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFooter
        '
        Me.lblFooter.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFooter.Location = New System.Drawing.Point(2, 2)
        Me.lblFooter.Name = "lblFooter"
        Me.lblFooter.Size = New System.Drawing.Size(105, 21)
        Me.lblFooter.TabIndex = 0
        Me.lblFooter.Text = "Footer"
        Me.lblFooter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDivisor
        '
        Me.lblDivisor.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDivisor.Location = New System.Drawing.Point(2, 2)
        Me.lblDivisor.Name = "lblDivisor"
        Me.lblDivisor.Size = New System.Drawing.Size(141, 21)
        Me.lblDivisor.TabIndex = 0
        Me.lblDivisor.Text = "Data Divisor for Scaling"
        Me.lblDivisor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIndicator
        '
        Me.lblIndicator.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblIndicator.Location = New System.Drawing.Point(2, 2)
        Me.lblIndicator.Name = "lblIndicator"
        Me.lblIndicator.Size = New System.Drawing.Size(105, 21)
        Me.lblIndicator.TabIndex = 0
        Me.lblIndicator.Text = "Value Indicator"
        Me.lblIndicator.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.tScaleInd)
        Me.Panel12.Controls.Add(Me.lblIndicator)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(10, 50)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel12.Size = New System.Drawing.Size(273, 25)
        Me.Panel12.TabIndex = 3
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Label3)
        Me.Panel11.Controls.Add(Me.tScaleDiv)
        Me.Panel11.Controls.Add(Me.lblDivisor)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(3, 141)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel11.Size = New System.Drawing.Size(272, 25)
        Me.Panel11.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label3.Location = New System.Drawing.Point(170, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 21)
        Me.Label3.TabIndex = 26
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.tfooter)
        Me.Panel14.Controls.Add(Me.lblFooter)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(10, 25)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel14.Size = New System.Drawing.Size(273, 25)
        Me.Panel14.TabIndex = 1
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.theader)
        Me.Panel13.Controls.Add(Me.lblHeader)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(10, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel13.Size = New System.Drawing.Size(273, 25)
        Me.Panel13.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(425, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 21)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "OK"
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Location = New System.Drawing.Point(500, 2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 21)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Cancel"
        '
        'oData
        '
        Me.oData.Controls.Add(Me.pnlDrives)
        Me.oData.Controls.Add(Me.pnlComputers)
        Me.oData.Controls.Add(Me.pnlLocations)
        Me.oData.Controls.Add(Me.pnlClients)
        Me.oData.Controls.Add(Me.pnlActions)
        Me.oData.Dock = System.Windows.Forms.DockStyle.Top
        Me.oData.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oData.Location = New System.Drawing.Point(2, 2)
        Me.oData.Name = "oData"
        Me.oData.Size = New System.Drawing.Size(278, 162)
        Me.oData.TabIndex = 2
        Me.oData.TabStop = False
        Me.oData.Text = "Sensor SQL Wizard"
        '
        'pnlDrives
        '
        Me.pnlDrives.Controls.Add(Me.cbxDrives)
        Me.pnlDrives.Controls.Add(Me.lblDrive)
        Me.pnlDrives.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDrives.Location = New System.Drawing.Point(3, 116)
        Me.pnlDrives.Name = "pnlDrives"
        Me.pnlDrives.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlDrives.Size = New System.Drawing.Size(272, 25)
        Me.pnlDrives.TabIndex = 3
        Me.pnlDrives.Visible = False
        '
        'cbxDrives
        '
        Me.cbxDrives.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxDrives.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDrives.Location = New System.Drawing.Point(69, 2)
        Me.cbxDrives.Name = "cbxDrives"
        Me.cbxDrives.Size = New System.Drawing.Size(201, 21)
        Me.cbxDrives.TabIndex = 1
        '
        'lblDrive
        '
        Me.lblDrive.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDrive.Location = New System.Drawing.Point(2, 2)
        Me.lblDrive.Name = "lblDrive"
        Me.lblDrive.Size = New System.Drawing.Size(67, 21)
        Me.lblDrive.TabIndex = 0
        Me.lblDrive.Text = "Drive"
        Me.lblDrive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlComputers
        '
        Me.pnlComputers.Controls.Add(Me.cbxComputer)
        Me.pnlComputers.Controls.Add(Me.lblComputer)
        Me.pnlComputers.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlComputers.Location = New System.Drawing.Point(3, 91)
        Me.pnlComputers.Name = "pnlComputers"
        Me.pnlComputers.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlComputers.Size = New System.Drawing.Size(272, 25)
        Me.pnlComputers.TabIndex = 2
        Me.pnlComputers.Visible = False
        '
        'cbxComputer
        '
        Me.cbxComputer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxComputer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxComputer.Location = New System.Drawing.Point(69, 2)
        Me.cbxComputer.Name = "cbxComputer"
        Me.cbxComputer.Size = New System.Drawing.Size(201, 21)
        Me.cbxComputer.TabIndex = 1
        '
        'lblComputer
        '
        Me.lblComputer.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblComputer.Location = New System.Drawing.Point(2, 2)
        Me.lblComputer.Name = "lblComputer"
        Me.lblComputer.Size = New System.Drawing.Size(67, 21)
        Me.lblComputer.TabIndex = 0
        Me.lblComputer.Text = "Computer"
        Me.lblComputer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlLocations
        '
        Me.pnlLocations.Controls.Add(Me.cbxLocations)
        Me.pnlLocations.Controls.Add(Me.Label2)
        Me.pnlLocations.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLocations.Location = New System.Drawing.Point(3, 66)
        Me.pnlLocations.Name = "pnlLocations"
        Me.pnlLocations.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlLocations.Size = New System.Drawing.Size(272, 25)
        Me.pnlLocations.TabIndex = 1
        Me.pnlLocations.Visible = False
        '
        'cbxLocations
        '
        Me.cbxLocations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxLocations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxLocations.ItemHeight = 13
        Me.cbxLocations.Location = New System.Drawing.Point(69, 2)
        Me.cbxLocations.Name = "cbxLocations"
        Me.cbxLocations.Size = New System.Drawing.Size(201, 21)
        Me.cbxLocations.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Location"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlClients
        '
        Me.pnlClients.Controls.Add(Me.cbxClients)
        Me.pnlClients.Controls.Add(Me.Label1)
        Me.pnlClients.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlClients.Location = New System.Drawing.Point(3, 41)
        Me.pnlClients.Name = "pnlClients"
        Me.pnlClients.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlClients.Size = New System.Drawing.Size(272, 25)
        Me.pnlClients.TabIndex = 0
        Me.pnlClients.Visible = False
        '
        'cbxClients
        '
        Me.cbxClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxClients.ItemHeight = 13
        Me.cbxClients.Location = New System.Drawing.Point(69, 2)
        Me.cbxClients.Name = "cbxClients"
        Me.cbxClients.Size = New System.Drawing.Size(201, 21)
        Me.cbxClients.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(2, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Client"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlActions
        '
        Me.pnlActions.Controls.Add(Me.cbxActions)
        Me.pnlActions.Controls.Add(Me.lblAction)
        Me.pnlActions.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlActions.Location = New System.Drawing.Point(3, 16)
        Me.pnlActions.Name = "pnlActions"
        Me.pnlActions.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlActions.Size = New System.Drawing.Size(272, 25)
        Me.pnlActions.TabIndex = 4
        '
        'cbxActions
        '
        Me.cbxActions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxActions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxActions.ItemHeight = 13
        Me.cbxActions.Location = New System.Drawing.Point(69, 2)
        Me.cbxActions.Name = "cbxActions"
        Me.cbxActions.Size = New System.Drawing.Size(201, 21)
        Me.cbxActions.TabIndex = 1
        '
        'lblAction
        '
        Me.lblAction.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAction.Location = New System.Drawing.Point(2, 2)
        Me.lblAction.Name = "lblAction"
        Me.lblAction.Size = New System.Drawing.Size(67, 21)
        Me.lblAction.TabIndex = 0
        Me.lblAction.Text = "Action"
        Me.lblAction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'oAdvanced
        '
        Me.oAdvanced.Controls.Add(Me.Panel5)
        Me.oAdvanced.Controls.Add(Me.Panel3)
        Me.oAdvanced.Controls.Add(Me.Panel11)
        Me.oAdvanced.Controls.Add(Me.Panel24)
        Me.oAdvanced.Controls.Add(Me.Panel8)
        Me.oAdvanced.Controls.Add(Me.Panel7)
        Me.oAdvanced.Controls.Add(Me.Panel10)
        Me.oAdvanced.Controls.Add(Me.Panel9)
        Me.oAdvanced.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oAdvanced.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oAdvanced.Location = New System.Drawing.Point(2, 183)
        Me.oAdvanced.Name = "oAdvanced"
        Me.oAdvanced.Size = New System.Drawing.Size(278, 219)
        Me.oAdvanced.TabIndex = 1
        Me.oAdvanced.TabStop = False
        Me.oAdvanced.Text = "Data Configuration"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.chkDiff)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 191)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(272, 24)
        Me.Panel5.TabIndex = 5
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.tInterval)
        Me.Panel3.Controls.Add(Me.lblMin)
        Me.Panel3.Controls.Add(Me.lblInterval)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 166)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel3.Size = New System.Drawing.Size(272, 25)
        Me.Panel3.TabIndex = 1
        '
        'tInterval
        '
        Me.tInterval.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tInterval.Location = New System.Drawing.Point(143, 2)
        Me.tInterval.Name = "tInterval"
        Me.tInterval.Size = New System.Drawing.Size(27, 20)
        Me.tInterval.TabIndex = 1
        Me.tInterval.Text = "5"
        '
        'lblMin
        '
        Me.lblMin.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblMin.Location = New System.Drawing.Point(170, 2)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(100, 21)
        Me.lblMin.TabIndex = 25
        Me.lblMin.Text = "Seconds"
        Me.lblMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInterval
        '
        Me.lblInterval.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblInterval.Location = New System.Drawing.Point(2, 2)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(141, 21)
        Me.lblInterval.TabIndex = 0
        Me.lblInterval.Text = "Data Collection Interval"
        Me.lblInterval.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.lblYColor)
        Me.Panel24.Controls.Add(Me.lblXColor)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(3, 116)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Padding = New System.Windows.Forms.Padding(30, 6, 15, 6)
        Me.Panel24.Size = New System.Drawing.Size(272, 25)
        Me.Panel24.TabIndex = 4
        '
        'lblYColor
        '
        Me.lblYColor.Caption = " Y Color"
        Me.lblYColor.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblYColor.FillColor = System.Drawing.Color.Yellow
        Me.lblYColor.Location = New System.Drawing.Point(170, 6)
        Me.lblYColor.Name = "lblYColor"
        Me.lblYColor.Size = New System.Drawing.Size(87, 13)
        Me.lblYColor.TabIndex = 1
        '
        'lblXColor
        '
        Me.lblXColor.Caption = " X Color"
        Me.lblXColor.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblXColor.FillColor = System.Drawing.Color.Lime
        Me.lblXColor.Location = New System.Drawing.Point(30, 6)
        Me.lblXColor.Name = "lblXColor"
        Me.lblXColor.Size = New System.Drawing.Size(85, 13)
        Me.lblXColor.TabIndex = 0
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txmfp)
        Me.Panel8.Controls.Add(Me.lblYMFP)
        Me.Panel8.Controls.Add(Me.lblXMFP)
        Me.Panel8.Controls.Add(Me.tymfp)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(3, 91)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel8.Size = New System.Drawing.Size(272, 25)
        Me.Panel8.TabIndex = 1
        '
        'txmfp
        '
        Me.txmfp.Dock = System.Windows.Forms.DockStyle.Left
        Me.txmfp.Location = New System.Drawing.Point(93, 2)
        Me.txmfp.Name = "txmfp"
        Me.txmfp.Size = New System.Drawing.Size(24, 20)
        Me.txmfp.TabIndex = 1
        Me.txmfp.Text = "1"
        '
        'lblYMFP
        '
        Me.lblYMFP.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblYMFP.Location = New System.Drawing.Point(158, 2)
        Me.lblYMFP.Name = "lblYMFP"
        Me.lblYMFP.Size = New System.Drawing.Size(88, 21)
        Me.lblYMFP.TabIndex = 2
        Me.lblYMFP.Text = "Y Max Field Pos"
        Me.lblYMFP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblXMFP
        '
        Me.lblXMFP.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblXMFP.Location = New System.Drawing.Point(2, 2)
        Me.lblXMFP.Name = "lblXMFP"
        Me.lblXMFP.Size = New System.Drawing.Size(91, 21)
        Me.lblXMFP.TabIndex = 0
        Me.lblXMFP.Text = "X Max Field Pos"
        Me.lblXMFP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tymfp
        '
        Me.tymfp.Dock = System.Windows.Forms.DockStyle.Right
        Me.tymfp.Location = New System.Drawing.Point(246, 2)
        Me.tymfp.Name = "tymfp"
        Me.tymfp.Size = New System.Drawing.Size(24, 20)
        Me.tymfp.TabIndex = 3
        Me.tymfp.Text = "1"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.lblYFP)
        Me.Panel7.Controls.Add(Me.txfp)
        Me.Panel7.Controls.Add(Me.lblXFP)
        Me.Panel7.Controls.Add(Me.tyfp)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(3, 66)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel7.Size = New System.Drawing.Size(272, 25)
        Me.Panel7.TabIndex = 0
        '
        'lblYFP
        '
        Me.lblYFP.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblYFP.Location = New System.Drawing.Point(158, 2)
        Me.lblYFP.Name = "lblYFP"
        Me.lblYFP.Size = New System.Drawing.Size(88, 21)
        Me.lblYFP.TabIndex = 2
        Me.lblYFP.Text = "Y Field Pos"
        Me.lblYFP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txfp
        '
        Me.txfp.Dock = System.Windows.Forms.DockStyle.Left
        Me.txfp.Location = New System.Drawing.Point(93, 2)
        Me.txfp.Name = "txfp"
        Me.txfp.Size = New System.Drawing.Size(24, 20)
        Me.txfp.TabIndex = 1
        Me.txfp.Text = "0"
        '
        'lblXFP
        '
        Me.lblXFP.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblXFP.Location = New System.Drawing.Point(2, 2)
        Me.lblXFP.Name = "lblXFP"
        Me.lblXFP.Size = New System.Drawing.Size(91, 21)
        Me.lblXFP.TabIndex = 0
        Me.lblXFP.Text = "X Field Pos"
        Me.lblXFP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tyfp
        '
        Me.tyfp.Dock = System.Windows.Forms.DockStyle.Right
        Me.tyfp.Location = New System.Drawing.Point(246, 2)
        Me.tyfp.Name = "tyfp"
        Me.tyfp.Size = New System.Drawing.Size(24, 20)
        Me.tyfp.TabIndex = 3
        Me.tyfp.Text = "0"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.tysql)
        Me.Panel10.Controls.Add(Me.lblYSQL)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(3, 41)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel10.Size = New System.Drawing.Size(272, 25)
        Me.Panel10.TabIndex = 3
        '
        'tysql
        '
        Me.tysql.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tysql.Location = New System.Drawing.Point(69, 2)
        Me.tysql.Name = "tysql"
        Me.tysql.Size = New System.Drawing.Size(201, 20)
        Me.tysql.TabIndex = 1
        '
        'lblYSQL
        '
        Me.lblYSQL.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblYSQL.Location = New System.Drawing.Point(2, 2)
        Me.lblYSQL.Name = "lblYSQL"
        Me.lblYSQL.Size = New System.Drawing.Size(67, 21)
        Me.lblYSQL.TabIndex = 0
        Me.lblYSQL.Text = "Y SQL"
        Me.lblYSQL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txsql)
        Me.Panel9.Controls.Add(Me.lblXSQL)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(3, 16)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel9.Size = New System.Drawing.Size(272, 25)
        Me.Panel9.TabIndex = 2
        '
        'txsql
        '
        Me.txsql.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txsql.Location = New System.Drawing.Point(69, 2)
        Me.txsql.Name = "txsql"
        Me.txsql.Size = New System.Drawing.Size(201, 20)
        Me.txsql.TabIndex = 1
        '
        'lblXSQL
        '
        Me.lblXSQL.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblXSQL.Location = New System.Drawing.Point(2, 2)
        Me.lblXSQL.Name = "lblXSQL"
        Me.lblXSQL.Size = New System.Drawing.Size(67, 21)
        Me.lblXSQL.TabIndex = 0
        Me.lblXSQL.Text = "X SQL"
        Me.lblXSQL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkWizard
        '
        Me.chkWizard.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkWizard.Location = New System.Drawing.Point(87, 2)
        Me.chkWizard.Name = "chkWizard"
        Me.chkWizard.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkWizard.Size = New System.Drawing.Size(113, 21)
        Me.chkWizard.TabIndex = 3
        Me.chkWizard.Text = "Use the Wizard"
        Me.chkWizard.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.LtGauge1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel1.Size = New System.Drawing.Size(283, 80)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cbxMode)
        Me.Panel2.Controls.Add(Me.cbxType)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(164, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel2.Size = New System.Drawing.Size(117, 76)
        Me.Panel2.TabIndex = 0
        '
        'LtGauge1
        '
        Me.LtGauge1.Alarm = 20
        Me.LtGauge1.AlarmAction = LTGauge.AlertActions.DoNothing
        Me.LtGauge1.AlarmEnabled = False
        Me.LtGauge1.AlarmString = Nothing
        Me.LtGauge1.BorderColor = System.Drawing.Color.Gray
        Me.LtGauge1.DataViewID = 0
        Me.LtGauge1.DataXSQL = Nothing
        Me.LtGauge1.DataYSQL = Nothing
        Me.LtGauge1.Differental = False
        Me.LtGauge1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LtGauge1.FixedMax = False
        Me.LtGauge1.Footer = ""
        Me.LtGauge1.ForeColor = System.Drawing.Color.Black
        Me.LtGauge1.Location = New System.Drawing.Point(2, 2)
        Me.LtGauge1.MaxX = CType(1, Long)
        Me.LtGauge1.MaxY = CType(1, Long)
        Me.LtGauge1.Mode = LTGauge.Modes.Normal
        Me.LtGauge1.Name = "LtGauge1"
        Me.LtGauge1.ScaleDivisor = 1
        Me.LtGauge1.ScaleIndicator = ""
        Me.LtGauge1.SensorAlarmColor = System.Drawing.Color.Red
        Me.LtGauge1.SensorXColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LtGauge1.SensorYColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LtGauge1.ShowAlarm = True
        Me.LtGauge1.Size = New System.Drawing.Size(75, 75)
        Me.LtGauge1.TabIndex = 0
        Me.LtGauge1.Title = ""
        Me.LtGauge1.Type = LTGauge.Types.Bar
        Me.LtGauge1.UpdateInterval = 60000
        Me.LtGauge1.XFieldPos = 0
        Me.LtGauge1.XMaxFieldPos = 1
        Me.LtGauge1.XValue = CType(0, Long)
        Me.LtGauge1.YFieldPos = 0
        Me.LtGauge1.YMaxFieldPos = 1
        Me.LtGauge1.YValue = CType(0, Long)
        '
        'boxGaugeType
        '
        Me.boxGaugeType.Controls.Add(Me.boxDataview)
        Me.boxGaugeType.Controls.Add(Me.Panel23)
        Me.boxGaugeType.Controls.Add(Me.Panel1)
        Me.boxGaugeType.Dock = System.Windows.Forms.DockStyle.Top
        Me.boxGaugeType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxGaugeType.Location = New System.Drawing.Point(0, 0)
        Me.boxGaugeType.Name = "boxGaugeType"
        Me.boxGaugeType.Size = New System.Drawing.Size(289, 256)
        Me.boxGaugeType.TabIndex = 0
        Me.boxGaugeType.TabStop = False
        Me.boxGaugeType.Text = "Sensor Style"
        '
        'boxDataview
        '
        Me.boxDataview.Controls.Add(Me.Panel18)
        Me.boxDataview.Controls.Add(Me.Panel25)
        Me.boxDataview.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.boxDataview.Location = New System.Drawing.Point(3, 183)
        Me.boxDataview.Name = "boxDataview"
        Me.boxDataview.Size = New System.Drawing.Size(283, 70)
        Me.boxDataview.TabIndex = 4
        Me.boxDataview.TabStop = False
        Me.boxDataview.Text = "Behavior on Double Click"
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.cbxDataview)
        Me.Panel25.Controls.Add(Me.lblDataview)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(3, 16)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel25.Size = New System.Drawing.Size(277, 25)
        Me.Panel25.TabIndex = 0
        '
        'cbxDataview
        '
        Me.cbxDataview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxDataview.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDataview.DropDownWidth = 200
        Me.cbxDataview.FormattingEnabled = True
        Me.cbxDataview.Location = New System.Drawing.Point(114, 2)
        Me.cbxDataview.Name = "cbxDataview"
        Me.cbxDataview.Size = New System.Drawing.Size(161, 21)
        Me.cbxDataview.TabIndex = 1
        '
        'lblDataview
        '
        Me.lblDataview.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDataview.Location = New System.Drawing.Point(2, 2)
        Me.lblDataview.Name = "lblDataview"
        Me.lblDataview.Size = New System.Drawing.Size(112, 21)
        Me.lblDataview.TabIndex = 0
        Me.lblDataview.Text = "Dataview to Open"
        Me.lblDataview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.Panel12)
        Me.Panel23.Controls.Add(Me.Panel14)
        Me.Panel23.Controls.Add(Me.Panel13)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(3, 96)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Panel23.Size = New System.Drawing.Size(283, 76)
        Me.Panel23.TabIndex = 30
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.oAdvanced)
        Me.Panel22.Controls.Add(Me.Label5)
        Me.Panel22.Controls.Add(Me.oData)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel22.Location = New System.Drawing.Point(292, 16)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel22.Size = New System.Drawing.Size(282, 404)
        Me.Panel22.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(2, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(278, 19)
        Me.Label5.TabIndex = 4
        '
        'boxOptions
        '
        Me.boxOptions.BackColor = System.Drawing.SystemColors.Control
        Me.boxOptions.Controls.Add(Me.Panel22)
        Me.boxOptions.Controls.Add(Me.pnlMain)
        Me.boxOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxOptions.Location = New System.Drawing.Point(0, 0)
        Me.boxOptions.Name = "boxOptions"
        Me.boxOptions.Size = New System.Drawing.Size(577, 423)
        Me.boxOptions.TabIndex = 0
        Me.boxOptions.TabStop = False
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.GroupBox1)
        Me.pnlMain.Controls.Add(Me.Label4)
        Me.pnlMain.Controls.Add(Me.boxGaugeType)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlMain.Location = New System.Drawing.Point(3, 16)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(289, 404)
        Me.pnlMain.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Location = New System.Drawing.Point(0, 256)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(289, 6)
        Me.Label4.TabIndex = 3
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.chkWizard)
        Me.pnlBottom.Controls.Add(Me.Button1)
        Me.pnlBottom.Controls.Add(Me.Button2)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 423)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlBottom.Size = New System.Drawing.Size(577, 25)
        Me.pnlBottom.TabIndex = 0
        '
        'frmSensorProp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(577, 448)
        Me.ControlBox = False
        Me.Controls.Add(Me.boxOptions)
        Me.Controls.Add(Me.pnlBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSensorProp"
        Me.ShowInTaskbar = False
        Me.Text = "Sensor Properties"
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.oData.ResumeLayout(False)
        Me.pnlDrives.ResumeLayout(False)
        Me.pnlComputers.ResumeLayout(False)
        Me.pnlLocations.ResumeLayout(False)
        Me.pnlClients.ResumeLayout(False)
        Me.pnlActions.ResumeLayout(False)
        Me.oAdvanced.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.boxGaugeType.ResumeLayout(False)
        Me.boxDataview.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.boxOptions.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
