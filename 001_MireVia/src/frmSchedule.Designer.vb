Partial Public Class frmSchedule
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSchedule))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cbxHR = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cbxHTime = New System.Windows.Forms.DateTimePicker()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cbxHDay = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbxDR = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbxDTime = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbxDDay = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbxPR = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbxPTime = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbxPDay = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbxSR = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbxSTime = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cbxSDay = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbxOR = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cbxOTime = New System.Windows.Forms.DateTimePicker()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cbxODay = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cbxER = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cbxETime = New System.Windows.Forms.DateTimePicker()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cbxEDay = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cbxRR = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cbxRTime = New System.Windows.Forms.DateTimePicker()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cbxRDay = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cbxUR = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cbxUTime = New System.Windows.Forms.DateTimePicker()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cbxUDay = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Splitter5 = New System.Windows.Forms.Splitter()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cbxNR = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cbxNTime = New System.Windows.Forms.DateTimePicker()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cbxNDay = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cbxSvR = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cbxSvTime = New System.Windows.Forms.DateTimePicker()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cbxSvDay = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cbxHFR = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.cbxHFTime = New System.Windows.Forms.DateTimePicker()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.cbxHFday = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cbxNIR = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.cbxNITime = New System.Windows.Forms.DateTimePicker()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.cbxNIday = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cbxSIR = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.cbxSITime = New System.Windows.Forms.DateTimePicker()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.cbxSIday = New System.Windows.Forms.ComboBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.cbxPSR = New System.Windows.Forms.ComboBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.cbxPSTime = New System.Windows.Forms.DateTimePicker()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.cbxPSday = New System.Windows.Forms.ComboBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.PluginPanel = New System.Windows.Forms.Panel()
        Me.Panel8.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label1.Location = New System.Drawing.Point(4, 420)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(741, 46)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label17.Location = New System.Drawing.Point(603, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 21)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "Hours"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxHR
        '
        Me.cbxHR.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxHR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxHR.ItemHeight = 13
        Me.cbxHR.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxHR.Location = New System.Drawing.Point(565, 0)
        Me.cbxHR.Name = "cbxHR"
        Me.cbxHR.Size = New System.Drawing.Size(38, 21)
        Me.cbxHR.TabIndex = 2
        Me.cbxHR.Tag = ""
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label18.Location = New System.Drawing.Point(494, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(71, 21)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "repeat every"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxHTime
        '
        Me.cbxHTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxHTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxHTime.Location = New System.Drawing.Point(401, 0)
        Me.cbxHTime.Name = "cbxHTime"
        Me.cbxHTime.ShowUpDown = True
        Me.cbxHTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxHTime.TabIndex = 1
        Me.cbxHTime.Tag = ""
        Me.cbxHTime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Location = New System.Drawing.Point(377, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(24, 21)
        Me.Label19.TabIndex = 7
        Me.Label19.Text = "at"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxHDay
        '
        Me.cbxHDay.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxHDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxHDay.ItemHeight = 13
        Me.cbxHDay.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxHDay.Location = New System.Drawing.Point(286, 0)
        Me.cbxHDay.Name = "cbxHDay"
        Me.cbxHDay.Size = New System.Drawing.Size(91, 21)
        Me.cbxHDay.TabIndex = 0
        Me.cbxHDay.Tag = ""
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(286, 21)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Hardware Inventory"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Label17)
        Me.Panel8.Controls.Add(Me.cbxHR)
        Me.Panel8.Controls.Add(Me.Label18)
        Me.Panel8.Controls.Add(Me.cbxHTime)
        Me.Panel8.Controls.Add(Me.Label19)
        Me.Panel8.Controls.Add(Me.cbxHDay)
        Me.Panel8.Controls.Add(Me.Label20)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(4, 56)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(741, 21)
        Me.Panel8.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cbxDR)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cbxDTime)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cbxDDay)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(4, 77)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(741, 21)
        Me.Panel1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(603, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 21)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Hours"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxDR
        '
        Me.cbxDR.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxDR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDR.ItemHeight = 13
        Me.cbxDR.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxDR.Location = New System.Drawing.Point(565, 0)
        Me.cbxDR.Name = "cbxDR"
        Me.cbxDR.Size = New System.Drawing.Size(38, 21)
        Me.cbxDR.TabIndex = 2
        Me.cbxDR.Tag = ""
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(494, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 21)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "repeat every"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxDTime
        '
        Me.cbxDTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxDTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxDTime.Location = New System.Drawing.Point(401, 0)
        Me.cbxDTime.Name = "cbxDTime"
        Me.cbxDTime.ShowUpDown = True
        Me.cbxDTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxDTime.TabIndex = 1
        Me.cbxDTime.Tag = ""
        Me.cbxDTime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(377, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 21)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "at"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxDDay
        '
        Me.cbxDDay.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxDDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDDay.ItemHeight = 13
        Me.cbxDDay.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxDDay.Location = New System.Drawing.Point(286, 0)
        Me.cbxDDay.Name = "cbxDDay"
        Me.cbxDDay.Size = New System.Drawing.Size(91, 21)
        Me.cbxDDay.TabIndex = 0
        Me.cbxDDay.Tag = ""
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(286, 21)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Disk Inventory and Fragmentation Scan"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.cbxPR)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.cbxPTime)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.cbxPDay)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(4, 98)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(741, 21)
        Me.Panel2.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Location = New System.Drawing.Point(603, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 21)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Hours"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxPR
        '
        Me.cbxPR.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxPR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPR.ItemHeight = 13
        Me.cbxPR.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxPR.Location = New System.Drawing.Point(565, 0)
        Me.cbxPR.Name = "cbxPR"
        Me.cbxPR.Size = New System.Drawing.Size(38, 21)
        Me.cbxPR.TabIndex = 2
        Me.cbxPR.Tag = ""
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Location = New System.Drawing.Point(494, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 21)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "repeat every"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxPTime
        '
        Me.cbxPTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxPTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxPTime.Location = New System.Drawing.Point(401, 0)
        Me.cbxPTime.Name = "cbxPTime"
        Me.cbxPTime.ShowUpDown = True
        Me.cbxPTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxPTime.TabIndex = 1
        Me.cbxPTime.Tag = ""
        Me.cbxPTime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Location = New System.Drawing.Point(377, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(24, 21)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "at"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxPDay
        '
        Me.cbxPDay.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxPDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPDay.ItemHeight = 13
        Me.cbxPDay.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxPDay.Location = New System.Drawing.Point(286, 0)
        Me.cbxPDay.Name = "cbxPDay"
        Me.cbxPDay.Size = New System.Drawing.Size(91, 21)
        Me.cbxPDay.TabIndex = 0
        Me.cbxPDay.Tag = ""
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(286, 21)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Process List and Scheduled Task Inventory"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.cbxSR)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.cbxSTime)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.cbxSDay)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(4, 119)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(741, 21)
        Me.Panel3.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Location = New System.Drawing.Point(603, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 21)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Hours"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxSR
        '
        Me.cbxSR.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxSR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSR.ItemHeight = 13
        Me.cbxSR.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxSR.Location = New System.Drawing.Point(565, 0)
        Me.cbxSR.Name = "cbxSR"
        Me.cbxSR.Size = New System.Drawing.Size(38, 21)
        Me.cbxSR.TabIndex = 2
        Me.cbxSR.Tag = ""
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Location = New System.Drawing.Point(494, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 21)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "repeat every"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxSTime
        '
        Me.cbxSTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxSTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxSTime.Location = New System.Drawing.Point(401, 0)
        Me.cbxSTime.Name = "cbxSTime"
        Me.cbxSTime.ShowUpDown = True
        Me.cbxSTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxSTime.TabIndex = 1
        Me.cbxSTime.Tag = ""
        Me.cbxSTime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Location = New System.Drawing.Point(377, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 21)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "at"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxSDay
        '
        Me.cbxSDay.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxSDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSDay.ItemHeight = 13
        Me.cbxSDay.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxSDay.Location = New System.Drawing.Point(286, 0)
        Me.cbxSDay.Name = "cbxSDay"
        Me.cbxSDay.Size = New System.Drawing.Size(91, 21)
        Me.cbxSDay.TabIndex = 0
        Me.cbxSDay.Tag = ""
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(286, 21)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Windows Startup Location Scan"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Controls.Add(Me.cbxOR)
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Controls.Add(Me.cbxOTime)
        Me.Panel4.Controls.Add(Me.Label16)
        Me.Panel4.Controls.Add(Me.cbxODay)
        Me.Panel4.Controls.Add(Me.Label21)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(4, 140)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(741, 21)
        Me.Panel4.TabIndex = 5
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.Location = New System.Drawing.Point(603, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 21)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "Hours"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxOR
        '
        Me.cbxOR.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxOR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxOR.ItemHeight = 13
        Me.cbxOR.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxOR.Location = New System.Drawing.Point(565, 0)
        Me.cbxOR.Name = "cbxOR"
        Me.cbxOR.Size = New System.Drawing.Size(38, 21)
        Me.cbxOR.TabIndex = 2
        Me.cbxOR.Tag = ""
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label15.Location = New System.Drawing.Point(494, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 21)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "repeat every"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxOTime
        '
        Me.cbxOTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxOTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxOTime.Location = New System.Drawing.Point(401, 0)
        Me.cbxOTime.Name = "cbxOTime"
        Me.cbxOTime.ShowUpDown = True
        Me.cbxOTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxOTime.TabIndex = 1
        Me.cbxOTime.Tag = ""
        Me.cbxOTime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(377, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(24, 21)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "at"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxODay
        '
        Me.cbxODay.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxODay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxODay.ItemHeight = 13
        Me.cbxODay.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxODay.Location = New System.Drawing.Point(286, 0)
        Me.cbxODay.Name = "cbxODay"
        Me.cbxODay.Size = New System.Drawing.Size(91, 21)
        Me.cbxODay.TabIndex = 0
        Me.cbxODay.Tag = ""
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(286, 21)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Software Inventory"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label22)
        Me.Panel5.Controls.Add(Me.cbxER)
        Me.Panel5.Controls.Add(Me.Label23)
        Me.Panel5.Controls.Add(Me.cbxETime)
        Me.Panel5.Controls.Add(Me.Label24)
        Me.Panel5.Controls.Add(Me.cbxEDay)
        Me.Panel5.Controls.Add(Me.Label25)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(4, 161)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(741, 21)
        Me.Panel5.TabIndex = 6
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label22.Location = New System.Drawing.Point(603, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(48, 21)
        Me.Label22.TabIndex = 9
        Me.Label22.Text = "Hours"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxER
        '
        Me.cbxER.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxER.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxER.ItemHeight = 13
        Me.cbxER.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxER.Location = New System.Drawing.Point(565, 0)
        Me.cbxER.Name = "cbxER"
        Me.cbxER.Size = New System.Drawing.Size(38, 21)
        Me.cbxER.TabIndex = 2
        Me.cbxER.Tag = ""
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label23.Location = New System.Drawing.Point(494, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(71, 21)
        Me.Label23.TabIndex = 8
        Me.Label23.Text = "repeat every"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxETime
        '
        Me.cbxETime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxETime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxETime.Location = New System.Drawing.Point(401, 0)
        Me.cbxETime.Name = "cbxETime"
        Me.cbxETime.ShowUpDown = True
        Me.cbxETime.Size = New System.Drawing.Size(93, 21)
        Me.cbxETime.TabIndex = 1
        Me.cbxETime.Tag = ""
        Me.cbxETime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label24
        '
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label24.Location = New System.Drawing.Point(377, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 21)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "at"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxEDay
        '
        Me.cbxEDay.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxEDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxEDay.ItemHeight = 13
        Me.cbxEDay.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxEDay.Location = New System.Drawing.Point(286, 0)
        Me.cbxEDay.Name = "cbxEDay"
        Me.cbxEDay.Size = New System.Drawing.Size(91, 21)
        Me.cbxEDay.TabIndex = 0
        Me.cbxEDay.Tag = ""
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label25.Location = New System.Drawing.Point(0, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(286, 21)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "Event Log, Syslog and Windows Update Log Scan"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label26)
        Me.Panel6.Controls.Add(Me.cbxRR)
        Me.Panel6.Controls.Add(Me.Label27)
        Me.Panel6.Controls.Add(Me.cbxRTime)
        Me.Panel6.Controls.Add(Me.Label28)
        Me.Panel6.Controls.Add(Me.cbxRDay)
        Me.Panel6.Controls.Add(Me.Label29)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(4, 182)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(741, 21)
        Me.Panel6.TabIndex = 7
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label26.Location = New System.Drawing.Point(603, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(48, 21)
        Me.Label26.TabIndex = 9
        Me.Label26.Text = "Hours"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxRR
        '
        Me.cbxRR.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxRR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxRR.ItemHeight = 13
        Me.cbxRR.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxRR.Location = New System.Drawing.Point(565, 0)
        Me.cbxRR.Name = "cbxRR"
        Me.cbxRR.Size = New System.Drawing.Size(38, 21)
        Me.cbxRR.TabIndex = 2
        Me.cbxRR.Tag = ""
        '
        'Label27
        '
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label27.Location = New System.Drawing.Point(494, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(71, 21)
        Me.Label27.TabIndex = 8
        Me.Label27.Text = "repeat every"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxRTime
        '
        Me.cbxRTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxRTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxRTime.Location = New System.Drawing.Point(401, 0)
        Me.cbxRTime.Name = "cbxRTime"
        Me.cbxRTime.ShowUpDown = True
        Me.cbxRTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxRTime.TabIndex = 1
        Me.cbxRTime.Tag = ""
        Me.cbxRTime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label28
        '
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label28.Location = New System.Drawing.Point(377, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(24, 21)
        Me.Label28.TabIndex = 7
        Me.Label28.Text = "at"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxRDay
        '
        Me.cbxRDay.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxRDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxRDay.ItemHeight = 13
        Me.cbxRDay.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxRDay.Location = New System.Drawing.Point(286, 0)
        Me.cbxRDay.Name = "cbxRDay"
        Me.cbxRDay.Size = New System.Drawing.Size(91, 21)
        Me.cbxRDay.TabIndex = 0
        Me.cbxRDay.Tag = ""
        '
        'Label29
        '
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label29.Location = New System.Drawing.Point(0, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(286, 21)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "Printer Inventory"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label30)
        Me.Panel7.Controls.Add(Me.cbxUR)
        Me.Panel7.Controls.Add(Me.Label31)
        Me.Panel7.Controls.Add(Me.cbxUTime)
        Me.Panel7.Controls.Add(Me.Label32)
        Me.Panel7.Controls.Add(Me.cbxUDay)
        Me.Panel7.Controls.Add(Me.Label33)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(4, 35)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(741, 21)
        Me.Panel7.TabIndex = 8
        '
        'Label30
        '
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label30.Location = New System.Drawing.Point(603, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(48, 21)
        Me.Label30.TabIndex = 9
        Me.Label30.Text = "Hours"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxUR
        '
        Me.cbxUR.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxUR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxUR.ItemHeight = 13
        Me.cbxUR.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxUR.Location = New System.Drawing.Point(565, 0)
        Me.cbxUR.Name = "cbxUR"
        Me.cbxUR.Size = New System.Drawing.Size(38, 21)
        Me.cbxUR.TabIndex = 2
        Me.cbxUR.Tag = ""
        '
        'Label31
        '
        Me.Label31.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label31.Location = New System.Drawing.Point(494, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(71, 21)
        Me.Label31.TabIndex = 8
        Me.Label31.Text = "repeat every"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxUTime
        '
        Me.cbxUTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxUTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxUTime.Location = New System.Drawing.Point(401, 0)
        Me.cbxUTime.Name = "cbxUTime"
        Me.cbxUTime.ShowUpDown = True
        Me.cbxUTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxUTime.TabIndex = 1
        Me.cbxUTime.Tag = ""
        Me.cbxUTime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label32
        '
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label32.Location = New System.Drawing.Point(377, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(24, 21)
        Me.Label32.TabIndex = 7
        Me.Label32.Text = "at"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxUDay
        '
        Me.cbxUDay.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxUDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxUDay.ItemHeight = 13
        Me.cbxUDay.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxUDay.Location = New System.Drawing.Point(286, 0)
        Me.cbxUDay.Name = "cbxUDay"
        Me.cbxUDay.Size = New System.Drawing.Size(91, 21)
        Me.cbxUDay.TabIndex = 0
        Me.cbxUDay.Tag = ""
        '
        'Label33
        '
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label33.Location = New System.Drawing.Point(0, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(286, 21)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Update Configuration, Schedules and Definitions"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txtName)
        Me.Panel9.Controls.Add(Me.Splitter5)
        Me.Panel9.Controls.Add(Me.Label34)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(4, 4)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel9.Size = New System.Drawing.Size(741, 31)
        Me.Panel9.TabIndex = 0
        '
        'txtName
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(286, 5)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(363, 21)
        Me.txtName.TabIndex = 1
        '
        'Splitter5
        '
        Me.Splitter5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter5.Location = New System.Drawing.Point(649, 5)
        Me.Splitter5.Name = "Splitter5"
        Me.Splitter5.Size = New System.Drawing.Size(87, 21)
        Me.Splitter5.TabIndex = 3
        Me.Splitter5.TabStop = False
        '
        'Label34
        '
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label34.Location = New System.Drawing.Point(5, 5)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(281, 21)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Schedule Name"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.Button1)
        Me.Panel10.Controls.Add(Me.Label39)
        Me.Panel10.Controls.Add(Me.btnSave)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel10.Location = New System.Drawing.Point(4, 466)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(741, 21)
        Me.Panel10.TabIndex = 11
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(586, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 21)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Cancel"
        '
        'Label39
        '
        Me.Label39.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label39.Location = New System.Drawing.Point(661, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(5, 21)
        Me.Label39.TabIndex = 5
        '
        'btnSave
        '
        Me.btnSave.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(666, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 21)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Label35)
        Me.Panel11.Controls.Add(Me.cbxNR)
        Me.Panel11.Controls.Add(Me.Label36)
        Me.Panel11.Controls.Add(Me.cbxNTime)
        Me.Panel11.Controls.Add(Me.Label37)
        Me.Panel11.Controls.Add(Me.cbxNDay)
        Me.Panel11.Controls.Add(Me.Label38)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(4, 203)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(741, 21)
        Me.Panel11.TabIndex = 9
        '
        'Label35
        '
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label35.Location = New System.Drawing.Point(603, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(48, 21)
        Me.Label35.TabIndex = 9
        Me.Label35.Text = "Hours"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxNR
        '
        Me.cbxNR.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxNR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxNR.ItemHeight = 13
        Me.cbxNR.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxNR.Location = New System.Drawing.Point(565, 0)
        Me.cbxNR.Name = "cbxNR"
        Me.cbxNR.Size = New System.Drawing.Size(38, 21)
        Me.cbxNR.TabIndex = 2
        Me.cbxNR.Tag = ""
        '
        'Label36
        '
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label36.Location = New System.Drawing.Point(494, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(71, 21)
        Me.Label36.TabIndex = 8
        Me.Label36.Text = "repeat every"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxNTime
        '
        Me.cbxNTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxNTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxNTime.Location = New System.Drawing.Point(401, 0)
        Me.cbxNTime.Name = "cbxNTime"
        Me.cbxNTime.ShowUpDown = True
        Me.cbxNTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxNTime.TabIndex = 1
        Me.cbxNTime.Tag = ""
        Me.cbxNTime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label37
        '
        Me.Label37.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label37.Location = New System.Drawing.Point(377, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(24, 21)
        Me.Label37.TabIndex = 7
        Me.Label37.Text = "at"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxNDay
        '
        Me.cbxNDay.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxNDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxNDay.ItemHeight = 13
        Me.cbxNDay.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxNDay.Location = New System.Drawing.Point(286, 0)
        Me.cbxNDay.Name = "cbxNDay"
        Me.cbxNDay.Size = New System.Drawing.Size(91, 21)
        Me.cbxNDay.TabIndex = 0
        Me.cbxNDay.Tag = ""
        '
        'Label38
        '
        Me.Label38.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label38.Location = New System.Drawing.Point(0, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(286, 21)
        Me.Label38.TabIndex = 0
        Me.Label38.Text = "Network Analysis used for Network Map"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.Label40)
        Me.Panel12.Controls.Add(Me.cbxSvR)
        Me.Panel12.Controls.Add(Me.Label41)
        Me.Panel12.Controls.Add(Me.cbxSvTime)
        Me.Panel12.Controls.Add(Me.Label42)
        Me.Panel12.Controls.Add(Me.cbxSvDay)
        Me.Panel12.Controls.Add(Me.Label43)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(4, 245)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(741, 21)
        Me.Panel12.TabIndex = 12
        '
        'Label40
        '
        Me.Label40.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label40.Location = New System.Drawing.Point(603, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(48, 21)
        Me.Label40.TabIndex = 9
        Me.Label40.Text = "Hours"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxSvR
        '
        Me.cbxSvR.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxSvR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSvR.ItemHeight = 13
        Me.cbxSvR.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxSvR.Location = New System.Drawing.Point(565, 0)
        Me.cbxSvR.Name = "cbxSvR"
        Me.cbxSvR.Size = New System.Drawing.Size(38, 21)
        Me.cbxSvR.TabIndex = 2
        Me.cbxSvR.Tag = ""
        '
        'Label41
        '
        Me.Label41.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label41.Location = New System.Drawing.Point(494, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(71, 21)
        Me.Label41.TabIndex = 8
        Me.Label41.Text = "repeat every"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxSvTime
        '
        Me.cbxSvTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxSvTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxSvTime.Location = New System.Drawing.Point(401, 0)
        Me.cbxSvTime.Name = "cbxSvTime"
        Me.cbxSvTime.ShowUpDown = True
        Me.cbxSvTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxSvTime.TabIndex = 1
        Me.cbxSvTime.Tag = ""
        Me.cbxSvTime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label42
        '
        Me.Label42.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label42.Location = New System.Drawing.Point(377, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(24, 21)
        Me.Label42.TabIndex = 7
        Me.Label42.Text = "at"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxSvDay
        '
        Me.cbxSvDay.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxSvDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSvDay.ItemHeight = 13
        Me.cbxSvDay.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxSvDay.Location = New System.Drawing.Point(286, 0)
        Me.cbxSvDay.Name = "cbxSvDay"
        Me.cbxSvDay.Size = New System.Drawing.Size(91, 21)
        Me.cbxSvDay.TabIndex = 0
        Me.cbxSvDay.Tag = ""
        '
        'Label43
        '
        Me.Label43.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label43.Location = New System.Drawing.Point(0, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(286, 21)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "Service and Service Status Inventory"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.Label44)
        Me.Panel13.Controls.Add(Me.cbxHFR)
        Me.Panel13.Controls.Add(Me.Label45)
        Me.Panel13.Controls.Add(Me.cbxHFTime)
        Me.Panel13.Controls.Add(Me.Label46)
        Me.Panel13.Controls.Add(Me.cbxHFday)
        Me.Panel13.Controls.Add(Me.Label47)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(4, 224)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(741, 21)
        Me.Panel13.TabIndex = 13
        '
        'Label44
        '
        Me.Label44.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label44.Location = New System.Drawing.Point(603, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(48, 21)
        Me.Label44.TabIndex = 9
        Me.Label44.Text = "Hours"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxHFR
        '
        Me.cbxHFR.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxHFR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxHFR.ItemHeight = 13
        Me.cbxHFR.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxHFR.Location = New System.Drawing.Point(565, 0)
        Me.cbxHFR.Name = "cbxHFR"
        Me.cbxHFR.Size = New System.Drawing.Size(38, 21)
        Me.cbxHFR.TabIndex = 2
        Me.cbxHFR.Tag = ""
        '
        'Label45
        '
        Me.Label45.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label45.Location = New System.Drawing.Point(494, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(71, 21)
        Me.Label45.TabIndex = 8
        Me.Label45.Text = "repeat every"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxHFTime
        '
        Me.cbxHFTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxHFTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxHFTime.Location = New System.Drawing.Point(401, 0)
        Me.cbxHFTime.Name = "cbxHFTime"
        Me.cbxHFTime.ShowUpDown = True
        Me.cbxHFTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxHFTime.TabIndex = 1
        Me.cbxHFTime.Tag = ""
        Me.cbxHFTime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label46
        '
        Me.Label46.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label46.Location = New System.Drawing.Point(377, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(24, 21)
        Me.Label46.TabIndex = 7
        Me.Label46.Text = "at"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxHFday
        '
        Me.cbxHFday.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxHFday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxHFday.ItemHeight = 13
        Me.cbxHFday.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxHFday.Location = New System.Drawing.Point(286, 0)
        Me.cbxHFday.Name = "cbxHFday"
        Me.cbxHFday.Size = New System.Drawing.Size(91, 21)
        Me.cbxHFday.TabIndex = 0
        Me.cbxHFday.Tag = ""
        '
        'Label47
        '
        Me.Label47.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label47.Location = New System.Drawing.Point(0, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(286, 21)
        Me.Label47.TabIndex = 0
        Me.Label47.Text = "Update and Hotfix Inventory"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.Label48)
        Me.Panel14.Controls.Add(Me.cbxNIR)
        Me.Panel14.Controls.Add(Me.Label49)
        Me.Panel14.Controls.Add(Me.cbxNITime)
        Me.Panel14.Controls.Add(Me.Label50)
        Me.Panel14.Controls.Add(Me.cbxNIday)
        Me.Panel14.Controls.Add(Me.Label51)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(4, 266)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(741, 21)
        Me.Panel14.TabIndex = 14
        '
        'Label48
        '
        Me.Label48.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label48.Location = New System.Drawing.Point(603, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(48, 21)
        Me.Label48.TabIndex = 9
        Me.Label48.Text = "Hours"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxNIR
        '
        Me.cbxNIR.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxNIR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxNIR.ItemHeight = 13
        Me.cbxNIR.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxNIR.Location = New System.Drawing.Point(565, 0)
        Me.cbxNIR.Name = "cbxNIR"
        Me.cbxNIR.Size = New System.Drawing.Size(38, 21)
        Me.cbxNIR.TabIndex = 2
        Me.cbxNIR.Tag = ""
        '
        'Label49
        '
        Me.Label49.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label49.Location = New System.Drawing.Point(494, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(71, 21)
        Me.Label49.TabIndex = 8
        Me.Label49.Text = "repeat every"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxNITime
        '
        Me.cbxNITime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxNITime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxNITime.Location = New System.Drawing.Point(401, 0)
        Me.cbxNITime.Name = "cbxNITime"
        Me.cbxNITime.ShowUpDown = True
        Me.cbxNITime.Size = New System.Drawing.Size(93, 21)
        Me.cbxNITime.TabIndex = 1
        Me.cbxNITime.Tag = ""
        Me.cbxNITime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label50
        '
        Me.Label50.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label50.Location = New System.Drawing.Point(377, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(24, 21)
        Me.Label50.TabIndex = 7
        Me.Label50.Text = "at"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxNIday
        '
        Me.cbxNIday.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxNIday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxNIday.ItemHeight = 13
        Me.cbxNIday.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxNIday.Location = New System.Drawing.Point(286, 0)
        Me.cbxNIday.Name = "cbxNIday"
        Me.cbxNIday.Size = New System.Drawing.Size(91, 21)
        Me.cbxNIday.TabIndex = 0
        Me.cbxNIday.Tag = ""
        '
        'Label51
        '
        Me.Label51.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label51.Location = New System.Drawing.Point(0, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(286, 21)
        Me.Label51.TabIndex = 0
        Me.Label51.Text = "Network Interface Topology Inventory"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.Label52)
        Me.Panel15.Controls.Add(Me.cbxSIR)
        Me.Panel15.Controls.Add(Me.Label53)
        Me.Panel15.Controls.Add(Me.cbxSITime)
        Me.Panel15.Controls.Add(Me.Label54)
        Me.Panel15.Controls.Add(Me.cbxSIday)
        Me.Panel15.Controls.Add(Me.Label55)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(4, 287)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(741, 21)
        Me.Panel15.TabIndex = 15
        '
        'Label52
        '
        Me.Label52.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label52.Location = New System.Drawing.Point(603, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(48, 21)
        Me.Label52.TabIndex = 9
        Me.Label52.Text = "Hours"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxSIR
        '
        Me.cbxSIR.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxSIR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSIR.ItemHeight = 13
        Me.cbxSIR.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxSIR.Location = New System.Drawing.Point(565, 0)
        Me.cbxSIR.Name = "cbxSIR"
        Me.cbxSIR.Size = New System.Drawing.Size(38, 21)
        Me.cbxSIR.TabIndex = 2
        Me.cbxSIR.Tag = ""
        '
        'Label53
        '
        Me.Label53.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label53.Location = New System.Drawing.Point(494, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(71, 21)
        Me.Label53.TabIndex = 8
        Me.Label53.Text = "repeat every"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxSITime
        '
        Me.cbxSITime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxSITime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxSITime.Location = New System.Drawing.Point(401, 0)
        Me.cbxSITime.Name = "cbxSITime"
        Me.cbxSITime.ShowUpDown = True
        Me.cbxSITime.Size = New System.Drawing.Size(93, 21)
        Me.cbxSITime.TabIndex = 1
        Me.cbxSITime.Tag = ""
        Me.cbxSITime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label54
        '
        Me.Label54.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label54.Location = New System.Drawing.Point(377, 0)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(24, 21)
        Me.Label54.TabIndex = 7
        Me.Label54.Text = "at"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbxSIday
        '
        Me.cbxSIday.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxSIday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSIday.ItemHeight = 13
        Me.cbxSIday.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxSIday.Location = New System.Drawing.Point(286, 0)
        Me.cbxSIday.Name = "cbxSIday"
        Me.cbxSIday.Size = New System.Drawing.Size(91, 21)
        Me.cbxSIday.TabIndex = 0
        Me.cbxSIday.Tag = ""
        '
        'Label55
        '
        Me.Label55.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label55.Location = New System.Drawing.Point(0, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(286, 21)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "SysInfo, VScanner, SelroVo and TempFile Scan"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.Label56)
        Me.Panel16.Controls.Add(Me.cbxPSR)
        Me.Panel16.Controls.Add(Me.Label57)
        Me.Panel16.Controls.Add(Me.cbxPSTime)
        Me.Panel16.Controls.Add(Me.Label58)
        Me.Panel16.Controls.Add(Me.cbxPSday)
        Me.Panel16.Controls.Add(Me.Label59)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(4, 308)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(741, 21)
        Me.Panel16.TabIndex = 16
        Me.Panel16.Visible = False
        '
        'Label56
        '
        Me.Label56.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label56.Location = New System.Drawing.Point(603, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(48, 21)
        Me.Label56.TabIndex = 9
        Me.Label56.Text = "Hours"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label56.Visible = False
        '
        'cbxPSR
        '
        Me.cbxPSR.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxPSR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPSR.ItemHeight = 13
        Me.cbxPSR.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.cbxPSR.Location = New System.Drawing.Point(565, 0)
        Me.cbxPSR.Name = "cbxPSR"
        Me.cbxPSR.Size = New System.Drawing.Size(38, 21)
        Me.cbxPSR.TabIndex = 2
        Me.cbxPSR.Tag = ""
        Me.cbxPSR.Visible = False
        '
        'Label57
        '
        Me.Label57.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label57.Location = New System.Drawing.Point(494, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(71, 21)
        Me.Label57.TabIndex = 8
        Me.Label57.Text = "repeat every"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label57.Visible = False
        '
        'cbxPSTime
        '
        Me.cbxPSTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxPSTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.cbxPSTime.Location = New System.Drawing.Point(401, 0)
        Me.cbxPSTime.Name = "cbxPSTime"
        Me.cbxPSTime.ShowUpDown = True
        Me.cbxPSTime.Size = New System.Drawing.Size(93, 21)
        Me.cbxPSTime.TabIndex = 1
        Me.cbxPSTime.Tag = ""
        Me.cbxPSTime.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        Me.cbxPSTime.Visible = False
        '
        'Label58
        '
        Me.Label58.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label58.Location = New System.Drawing.Point(377, 0)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(24, 21)
        Me.Label58.TabIndex = 7
        Me.Label58.Text = "at"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label58.Visible = False
        '
        'cbxPSday
        '
        Me.cbxPSday.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxPSday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPSday.ItemHeight = 13
        Me.cbxPSday.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cbxPSday.Location = New System.Drawing.Point(286, 0)
        Me.cbxPSday.Name = "cbxPSday"
        Me.cbxPSday.Size = New System.Drawing.Size(91, 21)
        Me.cbxPSday.TabIndex = 0
        Me.cbxPSday.Tag = ""
        Me.cbxPSday.Visible = False
        '
        'Label59
        '
        Me.Label59.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label59.Location = New System.Drawing.Point(0, 0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(286, 21)
        Me.Label59.TabIndex = 0
        Me.Label59.Text = "Probes Full Network Scan and Deployment."
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label59.Visible = False
        '
        'PluginPanel
        '
        Me.PluginPanel.BackColor = System.Drawing.SystemColors.Control
        Me.PluginPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PluginPanel.Location = New System.Drawing.Point(4, 329)
        Me.PluginPanel.Name = "PluginPanel"
        Me.PluginPanel.Size = New System.Drawing.Size(741, 91)
        Me.PluginPanel.TabIndex = 17
        '
        'frmSchedule
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(749, 491)
        Me.Controls.Add(Me.PluginPanel)
        Me.Controls.Add(Me.Panel16)
        Me.Controls.Add(Me.Panel15)
        Me.Controls.Add(Me.Panel14)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel9)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSchedule"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Text = "Schedule Editor"
        Me.Panel8.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
