Partial Class frmSPWizard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSPWizard))
        Me.TabWizard = New System.Windows.Forms.TabControl
        Me.tabMain = New System.Windows.Forms.TabPage
        Me.Panel39 = New System.Windows.Forms.Panel
        Me.Panel26 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnMainC = New System.Windows.Forms.Button
        Me.btnMainNext = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabWhere = New System.Windows.Forms.TabPage
        Me.Label37 = New System.Windows.Forms.Label
        Me.Panel27 = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Panel24 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnNameC = New System.Windows.Forms.Button
        Me.btnNameNext = New System.Windows.Forms.Button
        Me.btnNameBack = New System.Windows.Forms.Button
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.txtUsername = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.cbxLocation = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.txtImageName = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel35 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TabDrives = New System.Windows.Forms.TabPage
        Me.Panel23 = New System.Windows.Forms.Panel
        Me.Label29 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnVolC = New System.Windows.Forms.Button
        Me.btnVolNext = New System.Windows.Forms.Button
        Me.btnVolBack = New System.Windows.Forms.Button
        Me.lstDrives = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel22 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel34 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TabWhen = New System.Windows.Forms.TabPage
        Me.pnlWeekly = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.lblBackupsPerDay = New System.Windows.Forms.Label
        Me.Panel45 = New System.Windows.Forms.Panel
        Me.txtMinutes = New System.Windows.Forms.TextBox
        Me.Panel46 = New System.Windows.Forms.Panel
        Me.btnDown = New System.Windows.Forms.Button
        Me.btnUP = New System.Windows.Forms.Button
        Me.Label36 = New System.Windows.Forms.Label
        Me.Panel44 = New System.Windows.Forms.Panel
        Me.Label35 = New System.Windows.Forms.Label
        Me.dtpIncStop = New System.Windows.Forms.DateTimePicker
        Me.Panel43 = New System.Windows.Forms.Panel
        Me.Label34 = New System.Windows.Forms.Label
        Me.dtpinStart = New System.Windows.Forms.DateTimePicker
        Me.pnlIncBAckup = New System.Windows.Forms.Panel
        Me.chkibSat = New System.Windows.Forms.CheckBox
        Me.chkibFri = New System.Windows.Forms.CheckBox
        Me.chkibThu = New System.Windows.Forms.CheckBox
        Me.chkibWed = New System.Windows.Forms.CheckBox
        Me.chkibTue = New System.Windows.Forms.CheckBox
        Me.chkibMon = New System.Windows.Forms.CheckBox
        Me.chkibSub = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Panel42 = New System.Windows.Forms.Panel
        Me.Label33 = New System.Windows.Forms.Label
        Me.dtpFBStart = New System.Windows.Forms.DateTimePicker
        Me.pnlFullBackup = New System.Windows.Forms.Panel
        Me.chkfbSat = New System.Windows.Forms.CheckBox
        Me.chkfbFri = New System.Windows.Forms.CheckBox
        Me.chkfbThu = New System.Windows.Forms.CheckBox
        Me.chkfbWed = New System.Windows.Forms.CheckBox
        Me.chkfbTue = New System.Windows.Forms.CheckBox
        Me.chkfbMon = New System.Windows.Forms.CheckBox
        Me.chkfbSun = New System.Windows.Forms.CheckBox
        Me.pnlNow = New System.Windows.Forms.Panel
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.rbBTDiff = New System.Windows.Forms.RadioButton
        Me.rbBTFull = New System.Windows.Forms.RadioButton
        Me.Panel28 = New System.Windows.Forms.Panel
        Me.Panel25 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.btnSchedC = New System.Windows.Forms.Button
        Me.btnSchedNext = New System.Windows.Forms.Button
        Me.btnschedBack = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.rbSMonthly = New System.Windows.Forms.RadioButton
        Me.rbSWeekly = New System.Windows.Forms.RadioButton
        Me.rbSLater = New System.Windows.Forms.RadioButton
        Me.rbSNow = New System.Windows.Forms.RadioButton
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel36 = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.pnlLater = New System.Windows.Forms.Panel
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker
        Me.Label23 = New System.Windows.Forms.Label
        Me.TabHow = New System.Windows.Forms.TabPage
        Me.btnAdvancedOptions = New System.Windows.Forms.Button
        Me.Panel33 = New System.Windows.Forms.Panel
        Me.txtENPassConf = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Panel31 = New System.Windows.Forms.Panel
        Me.Panel29 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.btnOptionsC = New System.Windows.Forms.Button
        Me.btnOptionsNext = New System.Windows.Forms.Button
        Me.btnOptionsBack = New System.Windows.Forms.Button
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.txtENPassword = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.cbxImageSize = New System.Windows.Forms.ComboBox
        Me.chkSplit = New System.Windows.Forms.CheckBox
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.Label25 = New System.Windows.Forms.Label
        Me.chkPassword = New System.Windows.Forms.CheckBox
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.cbxCompress = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Panel37 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.TabSummary = New System.Windows.Forms.TabPage
        Me.Label30 = New System.Windows.Forms.Label
        Me.chkExecute = New System.Windows.Forms.CheckBox
        Me.Panel32 = New System.Windows.Forms.Panel
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.Panel21 = New System.Windows.Forms.Panel
        Me.btnWizC = New System.Windows.Forms.Button
        Me.btnFinish = New System.Windows.Forms.Button
        Me.btnSumBack = New System.Windows.Forms.Button
        Me.txtSummary = New System.Windows.Forms.TextBox
        Me.Panel20 = New System.Windows.Forms.Panel
        Me.Panel38 = New System.Windows.Forms.Panel
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.TabWizard.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabWhere.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.TabDrives.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabWhen.SuspendLayout()
        Me.pnlWeekly.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.pnlIncBAckup.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.pnlFullBackup.SuspendLayout()
        Me.pnlNow.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.pnlLater.SuspendLayout()
        Me.TabHow.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.TabSummary.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabWizard
        '
        Me.TabWizard.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabWizard.Controls.Add(Me.tabMain)
        Me.TabWizard.Controls.Add(Me.TabWhere)
        Me.TabWizard.Controls.Add(Me.TabDrives)
        Me.TabWizard.Controls.Add(Me.TabWhen)
        Me.TabWizard.Controls.Add(Me.TabHow)
        Me.TabWizard.Controls.Add(Me.TabSummary)
        Me.TabWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabWizard.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabWizard.ItemSize = New System.Drawing.Size(0, 1)
        Me.TabWizard.Location = New System.Drawing.Point(0, 0)
        Me.TabWizard.Name = "TabWizard"
        Me.TabWizard.SelectedIndex = 0
        Me.TabWizard.Size = New System.Drawing.Size(529, 337)
        Me.TabWizard.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabWizard.TabIndex = 0
        Me.TabWizard.TabStop = False
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.Panel39)
        Me.tabMain.Controls.Add(Me.Panel26)
        Me.tabMain.Controls.Add(Me.Panel1)
        Me.tabMain.Controls.Add(Me.Label3)
        Me.tabMain.Controls.Add(Me.Label2)
        Me.tabMain.Controls.Add(Me.Label1)
        Me.tabMain.Location = New System.Drawing.Point(4, 5)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Size = New System.Drawing.Size(521, 328)
        Me.tabMain.TabIndex = 0
        Me.tabMain.Text = "TabPage1"
        '
        'Panel39
        '
        Me.Panel39.BackgroundImage = CType(resources.GetObject("Panel39.BackgroundImage"), System.Drawing.Image)
        Me.Panel39.Location = New System.Drawing.Point(0, -30)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(163, 316)
        Me.Panel39.TabIndex = 8
        '
        'Panel26
        '
        Me.Panel26.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel26.Location = New System.Drawing.Point(0, 285)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(519, 1)
        Me.Panel26.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnMainC)
        Me.Panel1.Controls.Add(Me.btnMainNext)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Location = New System.Drawing.Point(241, 302)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(230, 21)
        Me.Panel1.TabIndex = 5
        '
        'btnMainC
        '
        Me.btnMainC.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMainC.Location = New System.Drawing.Point(155, 0)
        Me.btnMainC.Name = "btnMainC"
        Me.btnMainC.Size = New System.Drawing.Size(75, 21)
        Me.btnMainC.TabIndex = 2
        Me.btnMainC.Text = "Cancel"
        '
        'btnMainNext
        '
        Me.btnMainNext.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnMainNext.Location = New System.Drawing.Point(72, 0)
        Me.btnMainNext.Name = "btnMainNext"
        Me.btnMainNext.Size = New System.Drawing.Size(73, 21)
        Me.btnMainNext.TabIndex = 1
        Me.btnMainNext.Text = "Next >"
        '
        'Button3
        '
        Me.Button3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(0, 0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(72, 21)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "< Back"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(170, 263)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(299, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Press Next to continue"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(176, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(327, 30)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "This wizard will guide you through the creation of a backup job."
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(176, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(273, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Welcome to the Backup Wizard!"
        '
        'TabWhere
        '
        Me.TabWhere.Controls.Add(Me.Label37)
        Me.TabWhere.Controls.Add(Me.Panel27)
        Me.TabWhere.Controls.Add(Me.Label7)
        Me.TabWhere.Controls.Add(Me.Panel24)
        Me.TabWhere.Controls.Add(Me.Panel4)
        Me.TabWhere.Controls.Add(Me.Panel14)
        Me.TabWhere.Controls.Add(Me.Panel5)
        Me.TabWhere.Location = New System.Drawing.Point(4, 5)
        Me.TabWhere.Name = "TabWhere"
        Me.TabWhere.Size = New System.Drawing.Size(521, 328)
        Me.TabWhere.TabIndex = 2
        Me.TabWhere.Text = "TabPage3"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(68, 229)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(409, 48)
        Me.Label37.TabIndex = 17
        Me.Label37.Text = "Enter the Location as a local driveletter and path or as a UNC path. If the locat" & _
            "ion is a local drive then the username and password can be blank."
        '
        'Panel27
        '
        Me.Panel27.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel27.Location = New System.Drawing.Point(0, 285)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(519, 1)
        Me.Panel27.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.Location = New System.Drawing.Point(0, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(521, 23)
        Me.Label7.TabIndex = 6
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 61)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(521, 1)
        Me.Panel24.TabIndex = 15
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnNameC)
        Me.Panel4.Controls.Add(Me.btnNameNext)
        Me.Panel4.Controls.Add(Me.btnNameBack)
        Me.Panel4.Location = New System.Drawing.Point(241, 302)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(230, 21)
        Me.Panel4.TabIndex = 14
        '
        'btnNameC
        '
        Me.btnNameC.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNameC.Location = New System.Drawing.Point(155, 0)
        Me.btnNameC.Name = "btnNameC"
        Me.btnNameC.Size = New System.Drawing.Size(75, 21)
        Me.btnNameC.TabIndex = 2
        Me.btnNameC.Text = "Cancel"
        '
        'btnNameNext
        '
        Me.btnNameNext.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnNameNext.Location = New System.Drawing.Point(72, 0)
        Me.btnNameNext.Name = "btnNameNext"
        Me.btnNameNext.Size = New System.Drawing.Size(73, 21)
        Me.btnNameNext.TabIndex = 1
        Me.btnNameNext.Text = "Next >"
        '
        'btnNameBack
        '
        Me.btnNameBack.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnNameBack.Location = New System.Drawing.Point(0, 0)
        Me.btnNameBack.Name = "btnNameBack"
        Me.btnNameBack.Size = New System.Drawing.Size(72, 21)
        Me.btnNameBack.TabIndex = 0
        Me.btnNameBack.Text = "< Back"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.Panel13)
        Me.Panel14.Controls.Add(Me.Label32)
        Me.Panel14.Controls.Add(Me.Panel12)
        Me.Panel14.Controls.Add(Me.Label31)
        Me.Panel14.Controls.Add(Me.Panel11)
        Me.Panel14.Controls.Add(Me.Label20)
        Me.Panel14.Controls.Add(Me.Panel10)
        Me.Panel14.Location = New System.Drawing.Point(102, 100)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(300, 126)
        Me.Panel14.TabIndex = 13
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txtPassword)
        Me.Panel13.Controls.Add(Me.Label19)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 100)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(300, 26)
        Me.Panel13.TabIndex = 12
        Me.Panel13.Visible = False
        '
        'txtPassword
        '
        Me.txtPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPassword.Location = New System.Drawing.Point(100, 0)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(200, 21)
        Me.txtPassword.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 26)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Password:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label32.Location = New System.Drawing.Point(0, 97)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(300, 3)
        Me.Label32.TabIndex = 15
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txtUsername)
        Me.Panel12.Controls.Add(Me.Label18)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 74)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(300, 23)
        Me.Panel12.TabIndex = 11
        Me.Panel12.Visible = False
        '
        'txtUsername
        '
        Me.txtUsername.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUsername.Location = New System.Drawing.Point(100, 0)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(200, 21)
        Me.txtUsername.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(100, 23)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Username:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label31.Location = New System.Drawing.Point(0, 71)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(300, 3)
        Me.Label31.TabIndex = 14
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.cbxLocation)
        Me.Panel11.Controls.Add(Me.Label17)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 48)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(300, 23)
        Me.Panel11.TabIndex = 10
        '
        'cbxLocation
        '
        Me.cbxLocation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxLocation.Location = New System.Drawing.Point(100, 0)
        Me.cbxLocation.Name = "cbxLocation"
        Me.cbxLocation.Size = New System.Drawing.Size(200, 21)
        Me.cbxLocation.TabIndex = 1
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label17.Location = New System.Drawing.Point(0, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(100, 23)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Location:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label20.Location = New System.Drawing.Point(0, 25)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(300, 23)
        Me.Label20.TabIndex = 13
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txtImageName)
        Me.Panel10.Controls.Add(Me.Label16)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(300, 25)
        Me.Panel10.TabIndex = 9
        '
        'txtImageName
        '
        Me.txtImageName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtImageName.Location = New System.Drawing.Point(100, 0)
        Me.txtImageName.Name = "txtImageName"
        Me.txtImageName.Size = New System.Drawing.Size(200, 21)
        Me.txtImageName.TabIndex = 1
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 25)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "File Name:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.Controls.Add(Me.Panel35)
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(521, 61)
        Me.Panel5.TabIndex = 5
        '
        'Panel35
        '
        Me.Panel35.BackgroundImage = CType(resources.GetObject("Panel35.BackgroundImage"), System.Drawing.Image)
        Me.Panel35.Location = New System.Drawing.Point(461, 6)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(52, 51)
        Me.Panel35.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(52, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(421, 23)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Specify a name for your backup image and select a location to save the backup."
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(36, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(212, 17)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Backup Name and Destination"
        '
        'TabDrives
        '
        Me.TabDrives.Controls.Add(Me.Panel23)
        Me.TabDrives.Controls.Add(Me.Label29)
        Me.TabDrives.Controls.Add(Me.Panel3)
        Me.TabDrives.Controls.Add(Me.lstDrives)
        Me.TabDrives.Controls.Add(Me.Label6)
        Me.TabDrives.Controls.Add(Me.Panel22)
        Me.TabDrives.Controls.Add(Me.Panel2)
        Me.TabDrives.Location = New System.Drawing.Point(4, 5)
        Me.TabDrives.Name = "TabDrives"
        Me.TabDrives.Size = New System.Drawing.Size(521, 328)
        Me.TabDrives.TabIndex = 1
        Me.TabDrives.Text = "TabPage2"
        '
        'Panel23
        '
        Me.Panel23.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel23.Location = New System.Drawing.Point(0, 285)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(519, 1)
        Me.Panel23.TabIndex = 6
        '
        'Label29
        '
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label29.ForeColor = System.Drawing.SystemColors.Control
        Me.Label29.Location = New System.Drawing.Point(0, 258)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(521, 23)
        Me.Label29.TabIndex = 7
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnVolC)
        Me.Panel3.Controls.Add(Me.btnVolNext)
        Me.Panel3.Controls.Add(Me.btnVolBack)
        Me.Panel3.Location = New System.Drawing.Point(241, 302)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(230, 21)
        Me.Panel3.TabIndex = 4
        '
        'btnVolC
        '
        Me.btnVolC.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnVolC.Location = New System.Drawing.Point(155, 0)
        Me.btnVolC.Name = "btnVolC"
        Me.btnVolC.Size = New System.Drawing.Size(75, 21)
        Me.btnVolC.TabIndex = 2
        Me.btnVolC.Text = "Cancel"
        '
        'btnVolNext
        '
        Me.btnVolNext.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVolNext.Location = New System.Drawing.Point(72, 0)
        Me.btnVolNext.Name = "btnVolNext"
        Me.btnVolNext.Size = New System.Drawing.Size(73, 21)
        Me.btnVolNext.TabIndex = 1
        Me.btnVolNext.Text = "Next >"
        '
        'btnVolBack
        '
        Me.btnVolBack.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnVolBack.Location = New System.Drawing.Point(0, 0)
        Me.btnVolBack.Name = "btnVolBack"
        Me.btnVolBack.Size = New System.Drawing.Size(72, 21)
        Me.btnVolBack.TabIndex = 0
        Me.btnVolBack.Text = "< Back"
        '
        'lstDrives
        '
        Me.lstDrives.CheckBoxes = True
        Me.lstDrives.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lstDrives.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstDrives.FullRowSelect = True
        Me.lstDrives.Location = New System.Drawing.Point(0, 85)
        Me.lstDrives.MultiSelect = False
        Me.lstDrives.Name = "lstDrives"
        Me.lstDrives.Size = New System.Drawing.Size(521, 173)
        Me.lstDrives.TabIndex = 2
        Me.lstDrives.UseCompatibleStateImageBehavior = False
        Me.lstDrives.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Drive Letter"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Volume"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "File System"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Size"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Used"
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.ForeColor = System.Drawing.SystemColors.Control
        Me.Label6.Location = New System.Drawing.Point(0, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(521, 23)
        Me.Label6.TabIndex = 1
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 61)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(521, 1)
        Me.Panel22.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Panel34)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(521, 61)
        Me.Panel2.TabIndex = 0
        '
        'Panel34
        '
        Me.Panel34.BackgroundImage = CType(resources.GetObject("Panel34.BackgroundImage"), System.Drawing.Image)
        Me.Panel34.Location = New System.Drawing.Point(461, 6)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(52, 51)
        Me.Panel34.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(52, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(230, 23)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Specify the volume to backup"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(36, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(134, 17)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Volumes to Back Up"
        '
        'TabWhen
        '
        Me.TabWhen.Controls.Add(Me.pnlWeekly)
        Me.TabWhen.Controls.Add(Me.pnlNow)
        Me.TabWhen.Controls.Add(Me.Panel28)
        Me.TabWhen.Controls.Add(Me.Panel25)
        Me.TabWhen.Controls.Add(Me.Panel6)
        Me.TabWhen.Controls.Add(Me.GroupBox1)
        Me.TabWhen.Controls.Add(Me.Panel7)
        Me.TabWhen.Controls.Add(Me.pnlLater)
        Me.TabWhen.Location = New System.Drawing.Point(4, 5)
        Me.TabWhen.Name = "TabWhen"
        Me.TabWhen.Size = New System.Drawing.Size(521, 328)
        Me.TabWhen.TabIndex = 3
        Me.TabWhen.Text = "TabPage1"
        '
        'pnlWeekly
        '
        Me.pnlWeekly.Controls.Add(Me.GroupBox3)
        Me.pnlWeekly.Controls.Add(Me.Label10)
        Me.pnlWeekly.Controls.Add(Me.GroupBox2)
        Me.pnlWeekly.Location = New System.Drawing.Point(124, 72)
        Me.pnlWeekly.Name = "pnlWeekly"
        Me.pnlWeekly.Size = New System.Drawing.Size(336, 216)
        Me.pnlWeekly.TabIndex = 15
        Me.pnlWeekly.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label38)
        Me.GroupBox3.Controls.Add(Me.lblBackupsPerDay)
        Me.GroupBox3.Controls.Add(Me.Panel45)
        Me.GroupBox3.Controls.Add(Me.Panel44)
        Me.GroupBox3.Controls.Add(Me.Panel43)
        Me.GroupBox3.Controls.Add(Me.pnlIncBAckup)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Location = New System.Drawing.Point(0, 79)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(336, 137)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Incremental backup"
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(83, 114)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(127, 16)
        Me.Label38.TabIndex = 7
        Me.Label38.Text = "Backups per day:"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBackupsPerDay
        '
        Me.lblBackupsPerDay.Location = New System.Drawing.Point(213, 114)
        Me.lblBackupsPerDay.Name = "lblBackupsPerDay"
        Me.lblBackupsPerDay.Size = New System.Drawing.Size(105, 18)
        Me.lblBackupsPerDay.TabIndex = 6
        Me.lblBackupsPerDay.Text = "11"
        Me.lblBackupsPerDay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel45
        '
        Me.Panel45.Controls.Add(Me.txtMinutes)
        Me.Panel45.Controls.Add(Me.Panel46)
        Me.Panel45.Controls.Add(Me.Label36)
        Me.Panel45.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel45.Location = New System.Drawing.Point(3, 93)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Padding = New System.Windows.Forms.Padding(15, 0, 15, 0)
        Me.Panel45.Size = New System.Drawing.Size(330, 21)
        Me.Panel45.TabIndex = 5
        '
        'txtMinutes
        '
        Me.txtMinutes.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtMinutes.Location = New System.Drawing.Point(211, 0)
        Me.txtMinutes.Name = "txtMinutes"
        Me.txtMinutes.Size = New System.Drawing.Size(87, 21)
        Me.txtMinutes.TabIndex = 3
        Me.txtMinutes.Text = " 60"
        '
        'Panel46
        '
        Me.Panel46.Controls.Add(Me.btnDown)
        Me.Panel46.Controls.Add(Me.btnUP)
        Me.Panel46.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel46.Location = New System.Drawing.Point(298, 0)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(17, 21)
        Me.Panel46.TabIndex = 2
        '
        'btnDown
        '
        Me.btnDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDown.Location = New System.Drawing.Point(0, 11)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(17, 10)
        Me.btnDown.TabIndex = 1
        '
        'btnUP
        '
        Me.btnUP.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnUP.Font = New System.Drawing.Font("Tahoma", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUP.Image = CType(resources.GetObject("btnUP.Image"), System.Drawing.Image)
        Me.btnUP.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUP.Location = New System.Drawing.Point(0, 0)
        Me.btnUP.Name = "btnUP"
        Me.btnUP.Size = New System.Drawing.Size(17, 10)
        Me.btnUP.TabIndex = 0
        Me.btnUP.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label36
        '
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label36.Location = New System.Drawing.Point(15, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(189, 21)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "Minutes between backups:"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.Label35)
        Me.Panel44.Controls.Add(Me.dtpIncStop)
        Me.Panel44.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel44.Location = New System.Drawing.Point(3, 71)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Padding = New System.Windows.Forms.Padding(15, 0, 15, 0)
        Me.Panel44.Size = New System.Drawing.Size(330, 22)
        Me.Panel44.TabIndex = 4
        '
        'Label35
        '
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label35.Location = New System.Drawing.Point(15, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(192, 22)
        Me.Label35.TabIndex = 1
        Me.Label35.Text = "Stop taking backups at this time:"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpIncStop
        '
        Me.dtpIncStop.Dock = System.Windows.Forms.DockStyle.Right
        Me.dtpIncStop.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpIncStop.Location = New System.Drawing.Point(211, 0)
        Me.dtpIncStop.Name = "dtpIncStop"
        Me.dtpIncStop.ShowUpDown = True
        Me.dtpIncStop.Size = New System.Drawing.Size(104, 21)
        Me.dtpIncStop.TabIndex = 0
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.Label34)
        Me.Panel43.Controls.Add(Me.dtpinStart)
        Me.Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel43.Location = New System.Drawing.Point(3, 49)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Padding = New System.Windows.Forms.Padding(15, 0, 15, 0)
        Me.Panel43.Size = New System.Drawing.Size(330, 22)
        Me.Panel43.TabIndex = 3
        '
        'Label34
        '
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label34.Location = New System.Drawing.Point(15, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(189, 22)
        Me.Label34.TabIndex = 1
        Me.Label34.Text = "Start taking backups at this time:"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpinStart
        '
        Me.dtpinStart.Dock = System.Windows.Forms.DockStyle.Right
        Me.dtpinStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpinStart.Location = New System.Drawing.Point(211, 0)
        Me.dtpinStart.Name = "dtpinStart"
        Me.dtpinStart.ShowUpDown = True
        Me.dtpinStart.Size = New System.Drawing.Size(104, 21)
        Me.dtpinStart.TabIndex = 0
        '
        'pnlIncBAckup
        '
        Me.pnlIncBAckup.Controls.Add(Me.chkibSat)
        Me.pnlIncBAckup.Controls.Add(Me.chkibFri)
        Me.pnlIncBAckup.Controls.Add(Me.chkibThu)
        Me.pnlIncBAckup.Controls.Add(Me.chkibWed)
        Me.pnlIncBAckup.Controls.Add(Me.chkibTue)
        Me.pnlIncBAckup.Controls.Add(Me.chkibMon)
        Me.pnlIncBAckup.Controls.Add(Me.chkibSub)
        Me.pnlIncBAckup.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIncBAckup.Location = New System.Drawing.Point(3, 17)
        Me.pnlIncBAckup.Name = "pnlIncBAckup"
        Me.pnlIncBAckup.Size = New System.Drawing.Size(330, 32)
        Me.pnlIncBAckup.TabIndex = 2
        '
        'chkibSat
        '
        Me.chkibSat.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkibSat.Checked = True
        Me.chkibSat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkibSat.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkibSat.Location = New System.Drawing.Point(268, 0)
        Me.chkibSat.Name = "chkibSat"
        Me.chkibSat.Size = New System.Drawing.Size(47, 32)
        Me.chkibSat.TabIndex = 6
        Me.chkibSat.Tag = "7"
        Me.chkibSat.Text = "Sat"
        Me.chkibSat.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkibFri
        '
        Me.chkibFri.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkibFri.Checked = True
        Me.chkibFri.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkibFri.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkibFri.Location = New System.Drawing.Point(225, 0)
        Me.chkibFri.Name = "chkibFri"
        Me.chkibFri.Size = New System.Drawing.Size(43, 32)
        Me.chkibFri.TabIndex = 5
        Me.chkibFri.Tag = "6"
        Me.chkibFri.Text = "Fri"
        Me.chkibFri.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkibThu
        '
        Me.chkibThu.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkibThu.Checked = True
        Me.chkibThu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkibThu.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkibThu.Location = New System.Drawing.Point(178, 0)
        Me.chkibThu.Name = "chkibThu"
        Me.chkibThu.Size = New System.Drawing.Size(47, 32)
        Me.chkibThu.TabIndex = 4
        Me.chkibThu.Tag = "5"
        Me.chkibThu.Text = "Thu"
        Me.chkibThu.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkibWed
        '
        Me.chkibWed.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkibWed.Checked = True
        Me.chkibWed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkibWed.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkibWed.Location = New System.Drawing.Point(134, 0)
        Me.chkibWed.Name = "chkibWed"
        Me.chkibWed.Size = New System.Drawing.Size(44, 32)
        Me.chkibWed.TabIndex = 3
        Me.chkibWed.Tag = "4"
        Me.chkibWed.Text = "Wed"
        Me.chkibWed.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkibTue
        '
        Me.chkibTue.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkibTue.Checked = True
        Me.chkibTue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkibTue.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkibTue.Location = New System.Drawing.Point(89, 0)
        Me.chkibTue.Name = "chkibTue"
        Me.chkibTue.Size = New System.Drawing.Size(45, 32)
        Me.chkibTue.TabIndex = 2
        Me.chkibTue.Tag = "3"
        Me.chkibTue.Text = "Tue"
        Me.chkibTue.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkibMon
        '
        Me.chkibMon.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkibMon.Checked = True
        Me.chkibMon.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkibMon.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkibMon.Location = New System.Drawing.Point(46, 0)
        Me.chkibMon.Name = "chkibMon"
        Me.chkibMon.Size = New System.Drawing.Size(43, 32)
        Me.chkibMon.TabIndex = 1
        Me.chkibMon.Tag = "2"
        Me.chkibMon.Text = "Mon"
        Me.chkibMon.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkibSub
        '
        Me.chkibSub.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkibSub.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkibSub.Location = New System.Drawing.Point(0, 0)
        Me.chkibSub.Name = "chkibSub"
        Me.chkibSub.Size = New System.Drawing.Size(46, 32)
        Me.chkibSub.TabIndex = 0
        Me.chkibSub.Tag = "1"
        Me.chkibSub.Text = "Sun"
        Me.chkibSub.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.Location = New System.Drawing.Point(0, 76)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(336, 3)
        Me.Label10.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Panel42)
        Me.GroupBox2.Controls.Add(Me.pnlFullBackup)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(336, 76)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Full backup"
        '
        'Panel42
        '
        Me.Panel42.Controls.Add(Me.Label33)
        Me.Panel42.Controls.Add(Me.dtpFBStart)
        Me.Panel42.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel42.Location = New System.Drawing.Point(3, 49)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Padding = New System.Windows.Forms.Padding(15, 0, 15, 0)
        Me.Panel42.Size = New System.Drawing.Size(330, 22)
        Me.Panel42.TabIndex = 2
        '
        'Label33
        '
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label33.Location = New System.Drawing.Point(15, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(100, 22)
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "Start time:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpFBStart
        '
        Me.dtpFBStart.Dock = System.Windows.Forms.DockStyle.Right
        Me.dtpFBStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpFBStart.Location = New System.Drawing.Point(211, 0)
        Me.dtpFBStart.Name = "dtpFBStart"
        Me.dtpFBStart.ShowUpDown = True
        Me.dtpFBStart.Size = New System.Drawing.Size(104, 21)
        Me.dtpFBStart.TabIndex = 0
        '
        'pnlFullBackup
        '
        Me.pnlFullBackup.Controls.Add(Me.chkfbSat)
        Me.pnlFullBackup.Controls.Add(Me.chkfbFri)
        Me.pnlFullBackup.Controls.Add(Me.chkfbThu)
        Me.pnlFullBackup.Controls.Add(Me.chkfbWed)
        Me.pnlFullBackup.Controls.Add(Me.chkfbTue)
        Me.pnlFullBackup.Controls.Add(Me.chkfbMon)
        Me.pnlFullBackup.Controls.Add(Me.chkfbSun)
        Me.pnlFullBackup.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFullBackup.Location = New System.Drawing.Point(3, 17)
        Me.pnlFullBackup.Name = "pnlFullBackup"
        Me.pnlFullBackup.Size = New System.Drawing.Size(330, 32)
        Me.pnlFullBackup.TabIndex = 1
        '
        'chkfbSat
        '
        Me.chkfbSat.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkfbSat.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkfbSat.Location = New System.Drawing.Point(268, 0)
        Me.chkfbSat.Name = "chkfbSat"
        Me.chkfbSat.Size = New System.Drawing.Size(47, 32)
        Me.chkfbSat.TabIndex = 6
        Me.chkfbSat.Tag = "7"
        Me.chkfbSat.Text = "Sat"
        Me.chkfbSat.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkfbFri
        '
        Me.chkfbFri.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkfbFri.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkfbFri.Location = New System.Drawing.Point(225, 0)
        Me.chkfbFri.Name = "chkfbFri"
        Me.chkfbFri.Size = New System.Drawing.Size(43, 32)
        Me.chkfbFri.TabIndex = 5
        Me.chkfbFri.Tag = "6"
        Me.chkfbFri.Text = "Fri"
        Me.chkfbFri.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkfbThu
        '
        Me.chkfbThu.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkfbThu.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkfbThu.Location = New System.Drawing.Point(178, 0)
        Me.chkfbThu.Name = "chkfbThu"
        Me.chkfbThu.Size = New System.Drawing.Size(47, 32)
        Me.chkfbThu.TabIndex = 4
        Me.chkfbThu.Tag = "5"
        Me.chkfbThu.Text = "Thu"
        Me.chkfbThu.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkfbWed
        '
        Me.chkfbWed.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkfbWed.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkfbWed.Location = New System.Drawing.Point(134, 0)
        Me.chkfbWed.Name = "chkfbWed"
        Me.chkfbWed.Size = New System.Drawing.Size(44, 32)
        Me.chkfbWed.TabIndex = 3
        Me.chkfbWed.Tag = "4"
        Me.chkfbWed.Text = "Wed"
        Me.chkfbWed.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkfbTue
        '
        Me.chkfbTue.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkfbTue.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkfbTue.Location = New System.Drawing.Point(89, 0)
        Me.chkfbTue.Name = "chkfbTue"
        Me.chkfbTue.Size = New System.Drawing.Size(45, 32)
        Me.chkfbTue.TabIndex = 2
        Me.chkfbTue.Tag = "3"
        Me.chkfbTue.Text = "Tue"
        Me.chkfbTue.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkfbMon
        '
        Me.chkfbMon.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkfbMon.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkfbMon.Location = New System.Drawing.Point(46, 0)
        Me.chkfbMon.Name = "chkfbMon"
        Me.chkfbMon.Size = New System.Drawing.Size(43, 32)
        Me.chkfbMon.TabIndex = 1
        Me.chkfbMon.Tag = "2"
        Me.chkfbMon.Text = "Mon"
        Me.chkfbMon.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkfbSun
        '
        Me.chkfbSun.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkfbSun.Checked = True
        Me.chkfbSun.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfbSun.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkfbSun.Location = New System.Drawing.Point(0, 0)
        Me.chkfbSun.Name = "chkfbSun"
        Me.chkfbSun.Size = New System.Drawing.Size(46, 32)
        Me.chkfbSun.TabIndex = 0
        Me.chkfbSun.Tag = "1"
        Me.chkfbSun.Text = "Sun"
        Me.chkfbSun.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlNow
        '
        Me.pnlNow.Controls.Add(Me.Label22)
        Me.pnlNow.Controls.Add(Me.Label21)
        Me.pnlNow.Controls.Add(Me.rbBTDiff)
        Me.pnlNow.Controls.Add(Me.rbBTFull)
        Me.pnlNow.Location = New System.Drawing.Point(124, 75)
        Me.pnlNow.Name = "pnlNow"
        Me.pnlNow.Size = New System.Drawing.Size(350, 136)
        Me.pnlNow.TabIndex = 10
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(44, 81)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(291, 52)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "All changes since your last selected backup will be saved. This option can signif" & _
            "icantly reduce storage space when multiple point in time backups are saved."
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(44, 37)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(238, 23)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "All data on the selected volumes will be saved"
        '
        'rbBTDiff
        '
        Me.rbBTDiff.Location = New System.Drawing.Point(27, 55)
        Me.rbBTDiff.Name = "rbBTDiff"
        Me.rbBTDiff.Size = New System.Drawing.Size(104, 24)
        Me.rbBTDiff.TabIndex = 1
        Me.rbBTDiff.Text = "Differential"
        '
        'rbBTFull
        '
        Me.rbBTFull.Checked = True
        Me.rbBTFull.Location = New System.Drawing.Point(28, 12)
        Me.rbBTFull.Name = "rbBTFull"
        Me.rbBTFull.Size = New System.Drawing.Size(104, 24)
        Me.rbBTFull.TabIndex = 0
        Me.rbBTFull.TabStop = True
        Me.rbBTFull.Text = "Full"
        '
        'Panel28
        '
        Me.Panel28.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel28.Location = New System.Drawing.Point(0, 290)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(519, 1)
        Me.Panel28.TabIndex = 14
        '
        'Panel25
        '
        Me.Panel25.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 61)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(521, 1)
        Me.Panel25.TabIndex = 13
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.btnSchedC)
        Me.Panel6.Controls.Add(Me.btnSchedNext)
        Me.Panel6.Controls.Add(Me.btnschedBack)
        Me.Panel6.Location = New System.Drawing.Point(241, 302)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(230, 21)
        Me.Panel6.TabIndex = 12
        '
        'btnSchedC
        '
        Me.btnSchedC.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSchedC.Location = New System.Drawing.Point(155, 0)
        Me.btnSchedC.Name = "btnSchedC"
        Me.btnSchedC.Size = New System.Drawing.Size(75, 21)
        Me.btnSchedC.TabIndex = 2
        Me.btnSchedC.Text = "Cancel"
        '
        'btnSchedNext
        '
        Me.btnSchedNext.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnSchedNext.Location = New System.Drawing.Point(72, 0)
        Me.btnSchedNext.Name = "btnSchedNext"
        Me.btnSchedNext.Size = New System.Drawing.Size(73, 21)
        Me.btnSchedNext.TabIndex = 1
        Me.btnSchedNext.Text = "Next >"
        '
        'btnschedBack
        '
        Me.btnschedBack.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnschedBack.Location = New System.Drawing.Point(0, 0)
        Me.btnschedBack.Name = "btnschedBack"
        Me.btnschedBack.Size = New System.Drawing.Size(72, 21)
        Me.btnschedBack.TabIndex = 0
        Me.btnschedBack.Text = "< Back"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel15)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 71)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(102, 217)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Schedule"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.rbSMonthly)
        Me.Panel15.Controls.Add(Me.rbSWeekly)
        Me.Panel15.Controls.Add(Me.rbSLater)
        Me.Panel15.Controls.Add(Me.rbSNow)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel15.Location = New System.Drawing.Point(3, 17)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Panel15.Size = New System.Drawing.Size(96, 197)
        Me.Panel15.TabIndex = 4
        '
        'rbSMonthly
        '
        Me.rbSMonthly.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbSMonthly.Location = New System.Drawing.Point(10, 63)
        Me.rbSMonthly.Name = "rbSMonthly"
        Me.rbSMonthly.Size = New System.Drawing.Size(86, 21)
        Me.rbSMonthly.TabIndex = 7
        Me.rbSMonthly.Text = "Monthly"
        Me.rbSMonthly.Visible = False
        '
        'rbSWeekly
        '
        Me.rbSWeekly.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbSWeekly.Location = New System.Drawing.Point(10, 42)
        Me.rbSWeekly.Name = "rbSWeekly"
        Me.rbSWeekly.Size = New System.Drawing.Size(86, 21)
        Me.rbSWeekly.TabIndex = 6
        Me.rbSWeekly.Text = "Weekly"
        '
        'rbSLater
        '
        Me.rbSLater.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbSLater.Location = New System.Drawing.Point(10, 21)
        Me.rbSLater.Name = "rbSLater"
        Me.rbSLater.Size = New System.Drawing.Size(86, 21)
        Me.rbSLater.TabIndex = 5
        Me.rbSLater.Text = "Later"
        '
        'rbSNow
        '
        Me.rbSNow.Checked = True
        Me.rbSNow.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbSNow.Location = New System.Drawing.Point(10, 0)
        Me.rbSNow.Name = "rbSNow"
        Me.rbSNow.Size = New System.Drawing.Size(86, 21)
        Me.rbSNow.TabIndex = 4
        Me.rbSNow.TabStop = True
        Me.rbSNow.Text = "Now"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.Controls.Add(Me.Panel36)
        Me.Panel7.Controls.Add(Me.Label12)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(521, 61)
        Me.Panel7.TabIndex = 5
        '
        'Panel36
        '
        Me.Panel36.BackgroundImage = CType(resources.GetObject("Panel36.BackgroundImage"), System.Drawing.Image)
        Me.Panel36.Location = New System.Drawing.Point(461, 6)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(52, 51)
        Me.Panel36.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(36, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(181, 17)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Specify the backup schedule"
        '
        'pnlLater
        '
        Me.pnlLater.Controls.Add(Me.dtpStartTime)
        Me.pnlLater.Controls.Add(Me.dtpStartDate)
        Me.pnlLater.Controls.Add(Me.Label23)
        Me.pnlLater.Location = New System.Drawing.Point(140, 93)
        Me.pnlLater.Name = "pnlLater"
        Me.pnlLater.Size = New System.Drawing.Size(350, 24)
        Me.pnlLater.TabIndex = 11
        Me.pnlLater.Visible = False
        '
        'dtpStartTime
        '
        Me.dtpStartTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpStartTime.Location = New System.Drawing.Point(178, 0)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.ShowUpDown = True
        Me.dtpStartTime.Size = New System.Drawing.Size(102, 21)
        Me.dtpStartTime.TabIndex = 2
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStartDate.Location = New System.Drawing.Point(67, 0)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.ShowUpDown = True
        Me.dtpStartDate.Size = New System.Drawing.Size(111, 21)
        Me.dtpStartDate.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label23.Location = New System.Drawing.Point(0, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(67, 24)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Start time:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabHow
        '
        Me.TabHow.Controls.Add(Me.btnAdvancedOptions)
        Me.TabHow.Controls.Add(Me.Panel33)
        Me.TabHow.Controls.Add(Me.Panel31)
        Me.TabHow.Controls.Add(Me.Panel29)
        Me.TabHow.Controls.Add(Me.Panel8)
        Me.TabHow.Controls.Add(Me.Panel19)
        Me.TabHow.Controls.Add(Me.txtComment)
        Me.TabHow.Controls.Add(Me.Label26)
        Me.TabHow.Controls.Add(Me.Panel18)
        Me.TabHow.Controls.Add(Me.Panel17)
        Me.TabHow.Controls.Add(Me.Panel16)
        Me.TabHow.Controls.Add(Me.Panel9)
        Me.TabHow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabHow.Location = New System.Drawing.Point(4, 5)
        Me.TabHow.Name = "TabHow"
        Me.TabHow.Size = New System.Drawing.Size(521, 328)
        Me.TabHow.TabIndex = 4
        Me.TabHow.Text = "TabPage1"
        '
        'btnAdvancedOptions
        '
        Me.btnAdvancedOptions.Location = New System.Drawing.Point(426, 245)
        Me.btnAdvancedOptions.Name = "btnAdvancedOptions"
        Me.btnAdvancedOptions.Size = New System.Drawing.Size(75, 23)
        Me.btnAdvancedOptions.TabIndex = 20
        Me.btnAdvancedOptions.Text = "Advanced"
        Me.btnAdvancedOptions.UseVisualStyleBackColor = True
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.txtENPassConf)
        Me.Panel33.Controls.Add(Me.Label11)
        Me.Panel33.Location = New System.Drawing.Point(101, 149)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(237, 20)
        Me.Panel33.TabIndex = 18
        '
        'txtENPassConf
        '
        Me.txtENPassConf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtENPassConf.Enabled = False
        Me.txtENPassConf.Location = New System.Drawing.Point(121, 0)
        Me.txtENPassConf.Name = "txtENPassConf"
        Me.txtENPassConf.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtENPassConf.Size = New System.Drawing.Size(116, 21)
        Me.txtENPassConf.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(121, 20)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Confirm Password"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel31
        '
        Me.Panel31.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(0, 61)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(521, 1)
        Me.Panel31.TabIndex = 17
        '
        'Panel29
        '
        Me.Panel29.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel29.Location = New System.Drawing.Point(0, 285)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(519, 1)
        Me.Panel29.TabIndex = 16
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.btnOptionsC)
        Me.Panel8.Controls.Add(Me.btnOptionsNext)
        Me.Panel8.Controls.Add(Me.btnOptionsBack)
        Me.Panel8.Location = New System.Drawing.Point(241, 302)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(230, 21)
        Me.Panel8.TabIndex = 15
        '
        'btnOptionsC
        '
        Me.btnOptionsC.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOptionsC.Location = New System.Drawing.Point(155, 0)
        Me.btnOptionsC.Name = "btnOptionsC"
        Me.btnOptionsC.Size = New System.Drawing.Size(75, 21)
        Me.btnOptionsC.TabIndex = 2
        Me.btnOptionsC.Text = "Cancel"
        '
        'btnOptionsNext
        '
        Me.btnOptionsNext.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnOptionsNext.Location = New System.Drawing.Point(72, 0)
        Me.btnOptionsNext.Name = "btnOptionsNext"
        Me.btnOptionsNext.Size = New System.Drawing.Size(73, 21)
        Me.btnOptionsNext.TabIndex = 1
        Me.btnOptionsNext.Text = "Next >"
        '
        'btnOptionsBack
        '
        Me.btnOptionsBack.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnOptionsBack.Location = New System.Drawing.Point(0, 0)
        Me.btnOptionsBack.Name = "btnOptionsBack"
        Me.btnOptionsBack.Size = New System.Drawing.Size(72, 21)
        Me.btnOptionsBack.TabIndex = 0
        Me.btnOptionsBack.Text = "< Back"
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.txtENPassword)
        Me.Panel19.Controls.Add(Me.Label13)
        Me.Panel19.Location = New System.Drawing.Point(103, 126)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(235, 20)
        Me.Panel19.TabIndex = 14
        '
        'txtENPassword
        '
        Me.txtENPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtENPassword.Enabled = False
        Me.txtENPassword.Location = New System.Drawing.Point(119, 0)
        Me.txtENPassword.Name = "txtENPassword"
        Me.txtENPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtENPassword.Size = New System.Drawing.Size(116, 21)
        Me.txtENPassword.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(119, 20)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Password"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(48, 216)
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(357, 52)
        Me.txtComment.TabIndex = 13
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(47, 199)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(100, 15)
        Me.Label26.TabIndex = 12
        Me.Label26.Text = "Backup Comment"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.cbxImageSize)
        Me.Panel18.Controls.Add(Me.chkSplit)
        Me.Panel18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel18.Location = New System.Drawing.Point(48, 175)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(273, 20)
        Me.Panel18.TabIndex = 11
        '
        'cbxImageSize
        '
        Me.cbxImageSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxImageSize.Enabled = False
        Me.cbxImageSize.ItemHeight = 13
        Me.cbxImageSize.Items.AddRange(New Object() {"640", "650", "700", "1024", "2048", "3857", "4589", "5078", "9180"})
        Me.cbxImageSize.Location = New System.Drawing.Point(175, 0)
        Me.cbxImageSize.Name = "cbxImageSize"
        Me.cbxImageSize.Size = New System.Drawing.Size(98, 21)
        Me.cbxImageSize.TabIndex = 2
        '
        'chkSplit
        '
        Me.chkSplit.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkSplit.Location = New System.Drawing.Point(0, 0)
        Me.chkSplit.Name = "chkSplit"
        Me.chkSplit.Size = New System.Drawing.Size(175, 20)
        Me.chkSplit.TabIndex = 0
        Me.chkSplit.Text = "Split image file"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.Label25)
        Me.Panel17.Controls.Add(Me.chkPassword)
        Me.Panel17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel17.Location = New System.Drawing.Point(78, 104)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(399, 20)
        Me.Panel17.TabIndex = 10
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label25.Location = New System.Drawing.Point(123, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(276, 20)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "Note: This will encypt the image file with RC4 128bit"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkPassword
        '
        Me.chkPassword.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkPassword.Location = New System.Drawing.Point(0, 0)
        Me.chkPassword.Name = "chkPassword"
        Me.chkPassword.Size = New System.Drawing.Size(104, 20)
        Me.chkPassword.TabIndex = 0
        Me.chkPassword.Text = "Enter Password"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.cbxCompress)
        Me.Panel16.Controls.Add(Me.Label24)
        Me.Panel16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel16.Location = New System.Drawing.Point(45, 71)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(399, 22)
        Me.Panel16.TabIndex = 9
        '
        'cbxCompress
        '
        Me.cbxCompress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxCompress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCompress.ItemHeight = 13
        Me.cbxCompress.Items.AddRange(New Object() {"none", "Native NT's LZ code in standard mode", "Native NT's LZ code in maximum mode", "STC's own LZW algorithm", "STC's own LZ algorithm in fast mode", "STC's own FastLZ", "STC's own FastLZ+Huffman"})
        Me.cbxCompress.Location = New System.Drawing.Point(177, 0)
        Me.cbxCompress.Name = "cbxCompress"
        Me.cbxCompress.Size = New System.Drawing.Size(222, 21)
        Me.cbxCompress.TabIndex = 1
        '
        'Label24
        '
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label24.Location = New System.Drawing.Point(0, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(177, 22)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Select Compression Method"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.White
        Me.Panel9.Controls.Add(Me.Panel37)
        Me.Panel9.Controls.Add(Me.Label14)
        Me.Panel9.Controls.Add(Me.Label15)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(521, 61)
        Me.Panel9.TabIndex = 5
        '
        'Panel37
        '
        Me.Panel37.BackgroundImage = CType(resources.GetObject("Panel37.BackgroundImage"), System.Drawing.Image)
        Me.Panel37.Location = New System.Drawing.Point(461, 6)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(52, 51)
        Me.Panel37.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(52, 36)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(272, 23)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Specify the options you want for the backup image."
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(36, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(134, 17)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Options"
        '
        'TabSummary
        '
        Me.TabSummary.Controls.Add(Me.Label30)
        Me.TabSummary.Controls.Add(Me.chkExecute)
        Me.TabSummary.Controls.Add(Me.Panel32)
        Me.TabSummary.Controls.Add(Me.Panel30)
        Me.TabSummary.Controls.Add(Me.Panel21)
        Me.TabSummary.Controls.Add(Me.txtSummary)
        Me.TabSummary.Controls.Add(Me.Panel20)
        Me.TabSummary.Location = New System.Drawing.Point(4, 5)
        Me.TabSummary.Name = "TabSummary"
        Me.TabSummary.Size = New System.Drawing.Size(521, 328)
        Me.TabSummary.TabIndex = 5
        Me.TabSummary.Text = "TabPage1"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(368, 261)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(144, 15)
        Me.Label30.TabIndex = 16
        Me.Label30.Text = "Click Finish to begin backup"
        '
        'chkExecute
        '
        Me.chkExecute.Location = New System.Drawing.Point(34, 260)
        Me.chkExecute.Name = "chkExecute"
        Me.chkExecute.Size = New System.Drawing.Size(104, 15)
        Me.chkExecute.TabIndex = 15
        Me.chkExecute.Text = "Execute Now"
        '
        'Panel32
        '
        Me.Panel32.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(0, 61)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(521, 1)
        Me.Panel32.TabIndex = 14
        '
        'Panel30
        '
        Me.Panel30.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel30.Location = New System.Drawing.Point(0, 285)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(519, 1)
        Me.Panel30.TabIndex = 9
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.btnWizC)
        Me.Panel21.Controls.Add(Me.btnFinish)
        Me.Panel21.Controls.Add(Me.btnSumBack)
        Me.Panel21.Location = New System.Drawing.Point(241, 302)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(230, 21)
        Me.Panel21.TabIndex = 8
        '
        'btnWizC
        '
        Me.btnWizC.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnWizC.Location = New System.Drawing.Point(155, 0)
        Me.btnWizC.Name = "btnWizC"
        Me.btnWizC.Size = New System.Drawing.Size(75, 21)
        Me.btnWizC.TabIndex = 2
        Me.btnWizC.Text = "Cancel"
        '
        'btnFinish
        '
        Me.btnFinish.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnFinish.Location = New System.Drawing.Point(72, 0)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(73, 21)
        Me.btnFinish.TabIndex = 1
        Me.btnFinish.Text = "Finish"
        '
        'btnSumBack
        '
        Me.btnSumBack.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnSumBack.Location = New System.Drawing.Point(0, 0)
        Me.btnSumBack.Name = "btnSumBack"
        Me.btnSumBack.Size = New System.Drawing.Size(72, 21)
        Me.btnSumBack.TabIndex = 0
        Me.btnSumBack.Text = "< Back"
        '
        'txtSummary
        '
        Me.txtSummary.BackColor = System.Drawing.SystemColors.Control
        Me.txtSummary.Location = New System.Drawing.Point(12, 75)
        Me.txtSummary.Multiline = True
        Me.txtSummary.Name = "txtSummary"
        Me.txtSummary.ReadOnly = True
        Me.txtSummary.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSummary.Size = New System.Drawing.Size(492, 178)
        Me.txtSummary.TabIndex = 7
        '
        'Panel20
        '
        Me.Panel20.BackColor = System.Drawing.Color.White
        Me.Panel20.Controls.Add(Me.Panel38)
        Me.Panel20.Controls.Add(Me.Label27)
        Me.Panel20.Controls.Add(Me.Label28)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel20.Location = New System.Drawing.Point(0, 0)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(521, 61)
        Me.Panel20.TabIndex = 6
        '
        'Panel38
        '
        Me.Panel38.BackgroundImage = CType(resources.GetObject("Panel38.BackgroundImage"), System.Drawing.Image)
        Me.Panel38.Location = New System.Drawing.Point(461, 6)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(52, 51)
        Me.Panel38.TabIndex = 3
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(52, 36)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(396, 23)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "Please review the options you have selected before clicking Finish"
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(36, 19)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(134, 17)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Wizard Summary"
        '
        'frmSPWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(529, 337)
        Me.Controls.Add(Me.TabWizard)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmSPWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Backup"
        Me.TabWizard.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabWhere.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.TabDrives.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabWhen.ResumeLayout(False)
        Me.pnlWeekly.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel45.ResumeLayout(False)
        Me.Panel45.PerformLayout()
        Me.Panel46.ResumeLayout(False)
        Me.Panel44.ResumeLayout(False)
        Me.Panel43.ResumeLayout(False)
        Me.pnlIncBAckup.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel42.ResumeLayout(False)
        Me.pnlFullBackup.ResumeLayout(False)
        Me.pnlNow.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.pnlLater.ResumeLayout(False)
        Me.TabHow.ResumeLayout(False)
        Me.TabHow.PerformLayout()
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.TabSummary.ResumeLayout(False)
        Me.TabSummary.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
