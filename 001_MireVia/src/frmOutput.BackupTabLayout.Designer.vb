Partial Class frmOutput
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart9()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutput))
        'lstStartup
        '
        Me.lstStartup.Location = New System.Drawing.Point(0, 0)
        Me.lstStartup.Name = "lstStartup"
        Me.lstStartup.Size = New System.Drawing.Size(1069, 633)
        Me.lstStartup.SmallImageList = Me.imgHardware
        Me.lstStartup.TabIndex = 0
        Me.lstStartup.Tag = "autostartup"
        Me.lstStartup.UseCompatibleStateImageBehavior = False
        Me.lstStartup.View = System.Windows.Forms.View.Details
        '
        'colStartupDefName
        '
        Me.colStartupDefName.Text = "Definition"
        Me.colStartupDefName.Width = 81
        '
        'colStartup_Name
        '
        Me.colStartup_Name.Text = "Name"
        Me.colStartup_Name.Width = 179
        '
        'colStartup_Value
        '
        Me.colStartup_Value.Text = "Value"
        Me.colStartup_Value.Width = 258
        '
        'colStartup_Filename
        '
        Me.colStartup_Filename.Text = "Filename"
        Me.colStartup_Filename.Width = 132
        '
        'tabBackup
        '
        Me.tabBackup.Controls.Add(Me.gbxBackup)
        Me.tabBackup.Controls.Add(Me.Panel28)
        Me.tabBackup.ImageIndex = 40
        Me.tabBackup.Location = New System.Drawing.Point(4, 40)
        Me.tabBackup.Name = "tabBackup"
        Me.tabBackup.Size = New System.Drawing.Size(1069, 633)
        Me.tabBackup.TabIndex = 22
        Me.tabBackup.Text = "Remote Backup"
        Me.tabBackup.UseVisualStyleBackColor = True
        '
        'gbxBackup
        '
        Me.gbxBackup.Controls.Add(Me.gbxBackupPath)
        Me.gbxBackup.Controls.Add(Me.Label76)
        Me.gbxBackup.Controls.Add(Me.Panel18)
        Me.gbxBackup.Controls.Add(Me.lblBackupStatus)
        Me.gbxBackup.Controls.Add(Me.Panel27)
        Me.gbxBackup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxBackup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxBackup.Location = New System.Drawing.Point(0, 0)
        Me.gbxBackup.Name = "gbxBackup"
        Me.gbxBackup.Size = New System.Drawing.Size(1069, 612)
        Me.gbxBackup.TabIndex = 1
        Me.gbxBackup.TabStop = False
        '
        'gbxBackupPath
        '
        Me.gbxBackupPath.Controls.Add(Me.Panel62)
        Me.gbxBackupPath.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxBackupPath.Location = New System.Drawing.Point(3, 408)
        Me.gbxBackupPath.Name = "gbxBackupPath"
        Me.gbxBackupPath.Size = New System.Drawing.Size(1063, 43)
        Me.gbxBackupPath.TabIndex = 13
        Me.gbxBackupPath.TabStop = False
        Me.gbxBackupPath.Text = "Path to Backup"
        Me.gbxBackupPath.Visible = False
        '
        'Panel62
        '
        Me.Panel62.Controls.Add(Me.txtBackupPath)
        Me.Panel62.Controls.Add(Me.Label51)
        Me.Panel62.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel62.Location = New System.Drawing.Point(3, 17)
        Me.Panel62.Name = "Panel62"
        Me.Panel62.Size = New System.Drawing.Size(1057, 23)
        Me.Panel62.TabIndex = 0
        '
        'txtBackupPath
        '
        Me.txtBackupPath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBackupPath.Location = New System.Drawing.Point(69, 0)
        Me.txtBackupPath.Name = "txtBackupPath"
        Me.txtBackupPath.Size = New System.Drawing.Size(988, 21)
        Me.txtBackupPath.TabIndex = 1
        '
        'Label51
        '
        Me.Label51.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label51.Location = New System.Drawing.Point(0, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(69, 23)
        Me.Label51.TabIndex = 0
        Me.Label51.Text = "Directory"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label76
        '
        Me.Label76.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label76.Location = New System.Drawing.Point(3, 372)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(1063, 36)
        Me.Label76.TabIndex = 5
        Me.Label76.Text = "The path to backup overrides the default behavior and will archive all the files i" & _
    "n the directory specified."
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.Panel19)
        Me.Panel18.Controls.Add(Me.GroupBox10)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(3, 97)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(1063, 275)
        Me.Panel18.TabIndex = 15
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.gbxExtensions)
        Me.Panel19.Controls.Add(Me.Label74)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel19.Location = New System.Drawing.Point(373, 0)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(690, 275)
        Me.Panel19.TabIndex = 3
        '
        'gbxExtensions
        '
        Me.gbxExtensions.Controls.Add(Me.pnFilter4)
        Me.gbxExtensions.Controls.Add(Me.pnFilter3)
        Me.gbxExtensions.Controls.Add(Me.pnFilter2)
        Me.gbxExtensions.Controls.Add(Me.pnFilter1)
        Me.gbxExtensions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxExtensions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxExtensions.Location = New System.Drawing.Point(0, 49)
        Me.gbxExtensions.Name = "gbxExtensions"
        Me.gbxExtensions.Size = New System.Drawing.Size(690, 226)
        Me.gbxExtensions.TabIndex = 3
        Me.gbxExtensions.TabStop = False
        Me.gbxExtensions.Text = "File Filter"
        '
        'pnFilter4
        '
        Me.pnFilter4.Controls.Add(Me.CheckBox31)
        Me.pnFilter4.Controls.Add(Me.CheckBox32)
        Me.pnFilter4.Controls.Add(Me.CheckBox33)
        Me.pnFilter4.Controls.Add(Me.CheckBox34)
        Me.pnFilter4.Controls.Add(Me.CheckBox35)
        Me.pnFilter4.Controls.Add(Me.CheckBox36)
        Me.pnFilter4.Controls.Add(Me.CheckBox37)
        Me.pnFilter4.Controls.Add(Me.CheckBox38)
        Me.pnFilter4.Controls.Add(Me.CheckBox39)
        Me.pnFilter4.Controls.Add(Me.CheckBox40)
        Me.pnFilter4.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFilter4.Location = New System.Drawing.Point(390, 17)
        Me.pnFilter4.Name = "pnFilter4"
        Me.pnFilter4.Size = New System.Drawing.Size(115, 206)
        Me.pnFilter4.TabIndex = 3
        '
        'CheckBox31
        '
        Me.CheckBox31.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox31.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox31.Location = New System.Drawing.Point(0, 162)
        Me.CheckBox31.Name = "CheckBox31"
        Me.CheckBox31.Size = New System.Drawing.Size(115, 18)
        Me.CheckBox31.TabIndex = 14
        Me.CheckBox31.Text = "*.vb"
        '
        'CheckBox32
        '
        Me.CheckBox32.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox32.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox32.Location = New System.Drawing.Point(0, 144)
        Me.CheckBox32.Name = "CheckBox32"
        Me.CheckBox32.Size = New System.Drawing.Size(115, 18)
        Me.CheckBox32.TabIndex = 13
        Me.CheckBox32.Text = "*.asp"
        '
        'CheckBox33
        '
        Me.CheckBox33.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox33.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox33.Location = New System.Drawing.Point(0, 126)
        Me.CheckBox33.Name = "CheckBox33"
        Me.CheckBox33.Size = New System.Drawing.Size(115, 18)
        Me.CheckBox33.TabIndex = 12
        Me.CheckBox33.Text = "*.htm"
        '
        'CheckBox34
        '
        Me.CheckBox34.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox34.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox34.Location = New System.Drawing.Point(0, 108)
        Me.CheckBox34.Name = "CheckBox34"
        Me.CheckBox34.Size = New System.Drawing.Size(115, 18)
        Me.CheckBox34.TabIndex = 11
        Me.CheckBox34.Text = "*.asx"
        '
        'CheckBox35
        '
        Me.CheckBox35.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox35.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox35.Location = New System.Drawing.Point(0, 90)
        Me.CheckBox35.Name = "CheckBox35"
        Me.CheckBox35.Size = New System.Drawing.Size(115, 18)
        Me.CheckBox35.TabIndex = 10
        Me.CheckBox35.Text = "*.wmi"
        '
        'CheckBox36
        '
        Me.CheckBox36.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox36.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox36.Location = New System.Drawing.Point(0, 72)
        Me.CheckBox36.Name = "CheckBox36"
        Me.CheckBox36.Size = New System.Drawing.Size(115, 18)
        Me.CheckBox36.TabIndex = 9
        Me.CheckBox36.Text = "*.mpg"
        '
        'CheckBox37
        '
        Me.CheckBox37.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox37.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox37.Location = New System.Drawing.Point(0, 54)
        Me.CheckBox37.Name = "CheckBox37"
        Me.CheckBox37.Size = New System.Drawing.Size(115, 18)
        Me.CheckBox37.TabIndex = 8
        Me.CheckBox37.Text = "*.mp3"
        '
        'CheckBox38
        '
        Me.CheckBox38.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox38.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox38.Location = New System.Drawing.Point(0, 36)
        Me.CheckBox38.Name = "CheckBox38"
        Me.CheckBox38.Size = New System.Drawing.Size(115, 18)
        Me.CheckBox38.TabIndex = 7
        Me.CheckBox38.Text = "*.png"
        '
        'CheckBox39
        '
        Me.CheckBox39.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox39.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox39.Location = New System.Drawing.Point(0, 18)
        Me.CheckBox39.Name = "CheckBox39"
        Me.CheckBox39.Size = New System.Drawing.Size(115, 18)
        Me.CheckBox39.TabIndex = 6
        Me.CheckBox39.Text = "*.jpg"
        '
        'CheckBox40
        '
        Me.CheckBox40.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox40.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox40.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox40.Name = "CheckBox40"
        Me.CheckBox40.Size = New System.Drawing.Size(115, 18)
        Me.CheckBox40.TabIndex = 5
        Me.CheckBox40.Text = "*.gif"
        '
        'pnFilter3
        '
        Me.pnFilter3.Controls.Add(Me.CheckBox21)
        Me.pnFilter3.Controls.Add(Me.CheckBox22)
        Me.pnFilter3.Controls.Add(Me.CheckBox23)
        Me.pnFilter3.Controls.Add(Me.CheckBox24)
        Me.pnFilter3.Controls.Add(Me.CheckBox25)
        Me.pnFilter3.Controls.Add(Me.CheckBox26)
        Me.pnFilter3.Controls.Add(Me.CheckBox27)
        Me.pnFilter3.Controls.Add(Me.CheckBox28)
        Me.pnFilter3.Controls.Add(Me.CheckBox29)
        Me.pnFilter3.Controls.Add(Me.CheckBox30)
        Me.pnFilter3.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFilter3.Location = New System.Drawing.Point(257, 17)
        Me.pnFilter3.Name = "pnFilter3"
        Me.pnFilter3.Size = New System.Drawing.Size(133, 206)
        Me.pnFilter3.TabIndex = 2
        '
        'CheckBox21
        '
        Me.CheckBox21.Checked = True
        Me.CheckBox21.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox21.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox21.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox21.Location = New System.Drawing.Point(0, 162)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox21.TabIndex = 14
        Me.CheckBox21.Text = "*.xlsm"
        '
        'CheckBox22
        '
        Me.CheckBox22.Checked = True
        Me.CheckBox22.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox22.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox22.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox22.Location = New System.Drawing.Point(0, 144)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox22.TabIndex = 13
        Me.CheckBox22.Text = "*.docm"
        '
        'CheckBox23
        '
        Me.CheckBox23.Checked = True
        Me.CheckBox23.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox23.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox23.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox23.Location = New System.Drawing.Point(0, 126)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox23.TabIndex = 12
        Me.CheckBox23.Text = "*.pptx"
        '
        'CheckBox24
        '
        Me.CheckBox24.Checked = True
        Me.CheckBox24.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox24.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox24.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox24.Location = New System.Drawing.Point(0, 108)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox24.TabIndex = 11
        Me.CheckBox24.Text = "*.wri"
        '
        'CheckBox25
        '
        Me.CheckBox25.Checked = True
        Me.CheckBox25.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox25.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox25.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox25.Location = New System.Drawing.Point(0, 90)
        Me.CheckBox25.Name = "CheckBox25"
        Me.CheckBox25.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox25.TabIndex = 10
        Me.CheckBox25.Text = "*.wrf"
        '
        'CheckBox26
        '
        Me.CheckBox26.Checked = True
        Me.CheckBox26.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox26.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox26.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox26.Location = New System.Drawing.Point(0, 72)
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox26.TabIndex = 9
        Me.CheckBox26.Text = "*.wps"
        '
        'CheckBox27
        '
        Me.CheckBox27.Checked = True
        Me.CheckBox27.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox27.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox27.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox27.Location = New System.Drawing.Point(0, 54)
        Me.CheckBox27.Name = "CheckBox27"
        Me.CheckBox27.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox27.TabIndex = 8
        Me.CheckBox27.Text = "*.wpd"
        '
        'CheckBox28
        '
        Me.CheckBox28.Checked = True
        Me.CheckBox28.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox28.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox28.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox28.Location = New System.Drawing.Point(0, 36)
        Me.CheckBox28.Name = "CheckBox28"
        Me.CheckBox28.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox28.TabIndex = 7
        Me.CheckBox28.Text = "*.wku"
        '
        'CheckBox29
        '
        Me.CheckBox29.Checked = True
        Me.CheckBox29.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox29.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox29.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox29.Location = New System.Drawing.Point(0, 18)
        Me.CheckBox29.Name = "CheckBox29"
        Me.CheckBox29.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox29.TabIndex = 6
        Me.CheckBox29.Text = "*.wks"
        '
        'CheckBox30
        '
        Me.CheckBox30.Checked = True
        Me.CheckBox30.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox30.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox30.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox30.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox30.Name = "CheckBox30"
        Me.CheckBox30.Size = New System.Drawing.Size(133, 18)
        Me.CheckBox30.TabIndex = 5
        Me.CheckBox30.Text = "*.wki"
        '
        'pnFilter2
        '
        Me.pnFilter2.Controls.Add(Me.CheckBox43)
        Me.pnFilter2.Controls.Add(Me.CheckBox16)
        Me.pnFilter2.Controls.Add(Me.CheckBox17)
        Me.pnFilter2.Controls.Add(Me.CheckBox18)
        Me.pnFilter2.Controls.Add(Me.CheckBox19)
        Me.pnFilter2.Controls.Add(Me.CheckBox20)
        Me.pnFilter2.Controls.Add(Me.CheckBox11)
        Me.pnFilter2.Controls.Add(Me.CheckBox12)
        Me.pnFilter2.Controls.Add(Me.CheckBox13)
        Me.pnFilter2.Controls.Add(Me.CheckBox14)
        Me.pnFilter2.Controls.Add(Me.CheckBox15)
        Me.pnFilter2.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFilter2.Location = New System.Drawing.Point(121, 17)
        Me.pnFilter2.Name = "pnFilter2"
        Me.pnFilter2.Size = New System.Drawing.Size(136, 206)
        Me.pnFilter2.TabIndex = 1
        '
        'CheckBox43
        '
        Me.CheckBox43.Checked = True
        Me.CheckBox43.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox43.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox43.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox43.Location = New System.Drawing.Point(0, 180)
        Me.CheckBox43.Name = "CheckBox43"
        Me.CheckBox43.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox43.TabIndex = 15
        Me.CheckBox43.Text = "*.ptb"
        '
        'CheckBox16
        '
        Me.CheckBox16.Checked = True
        Me.CheckBox16.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox16.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox16.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox16.Location = New System.Drawing.Point(0, 162)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox16.TabIndex = 14
        Me.CheckBox16.Text = "*.wk?"
        '
        'CheckBox17
        '
        Me.CheckBox17.Checked = True
        Me.CheckBox17.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox17.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox17.Location = New System.Drawing.Point(0, 144)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox17.TabIndex = 13
        Me.CheckBox17.Text = "*.aww"
        '
        'CheckBox18
        '
        Me.CheckBox18.Checked = True
        Me.CheckBox18.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox18.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox18.Location = New System.Drawing.Point(0, 126)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox18.TabIndex = 12
        Me.CheckBox18.Text = "*.vsd"
        '
        'CheckBox19
        '
        Me.CheckBox19.Checked = True
        Me.CheckBox19.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox19.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox19.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox19.Location = New System.Drawing.Point(0, 108)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox19.TabIndex = 11
        Me.CheckBox19.Text = "*.tmd"
        '
        'CheckBox20
        '
        Me.CheckBox20.Checked = True
        Me.CheckBox20.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox20.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox20.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox20.Location = New System.Drawing.Point(0, 90)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox20.TabIndex = 10
        Me.CheckBox20.Text = "*.sxw"
        '
        'CheckBox11
        '
        Me.CheckBox11.Checked = True
        Me.CheckBox11.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox11.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox11.Location = New System.Drawing.Point(0, 72)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox11.TabIndex = 9
        Me.CheckBox11.Text = "*.sxc"
        '
        'CheckBox12
        '
        Me.CheckBox12.Checked = True
        Me.CheckBox12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox12.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox12.Location = New System.Drawing.Point(0, 54)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox12.TabIndex = 8
        Me.CheckBox12.Text = "*.rtf"
        '
        'CheckBox13
        '
        Me.CheckBox13.Checked = True
        Me.CheckBox13.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox13.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox13.Location = New System.Drawing.Point(0, 36)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox13.TabIndex = 7
        Me.CheckBox13.Text = "*.ppt"
        '
        'CheckBox14
        '
        Me.CheckBox14.Checked = True
        Me.CheckBox14.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox14.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox14.Location = New System.Drawing.Point(0, 18)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox14.TabIndex = 6
        Me.CheckBox14.Text = "*.xlsx"
        '
        'CheckBox15
        '
        Me.CheckBox15.Checked = True
        Me.CheckBox15.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox15.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox15.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(136, 18)
        Me.CheckBox15.TabIndex = 5
        Me.CheckBox15.Text = "*.docx"
        '
        'pnFilter1
        '
        Me.pnFilter1.Controls.Add(Me.CheckBox42)
        Me.pnFilter1.Controls.Add(Me.CheckBox6)
        Me.pnFilter1.Controls.Add(Me.CheckBox7)
        Me.pnFilter1.Controls.Add(Me.CheckBox8)
        Me.pnFilter1.Controls.Add(Me.CheckBox9)
        Me.pnFilter1.Controls.Add(Me.CheckBox10)
        Me.pnFilter1.Controls.Add(Me.CheckBox5)
        Me.pnFilter1.Controls.Add(Me.CheckBox4)
        Me.pnFilter1.Controls.Add(Me.CheckBox3)
        Me.pnFilter1.Controls.Add(Me.CheckBox1)
        Me.pnFilter1.Controls.Add(Me.CheckBox41)
        Me.pnFilter1.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFilter1.Location = New System.Drawing.Point(3, 17)
        Me.pnFilter1.Name = "pnFilter1"
        Me.pnFilter1.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.pnFilter1.Size = New System.Drawing.Size(118, 206)
        Me.pnFilter1.TabIndex = 0
        '
        'CheckBox42
        '
        Me.CheckBox42.Checked = True
        Me.CheckBox42.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox42.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox42.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox42.Location = New System.Drawing.Point(5, 180)
        Me.CheckBox42.Name = "CheckBox42"
        Me.CheckBox42.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox42.TabIndex = 10
        Me.CheckBox42.Text = "*.qbb"
        '
        'CheckBox6
        '
        Me.CheckBox6.Checked = True
        Me.CheckBox6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox6.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox6.Location = New System.Drawing.Point(5, 162)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox6.TabIndex = 9
        Me.CheckBox6.Text = "*.pdf"
        '
        'CheckBox7
        '
        Me.CheckBox7.Checked = True
        Me.CheckBox7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox7.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox7.Location = New System.Drawing.Point(5, 144)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox7.TabIndex = 8
        Me.CheckBox7.Text = "*.odt"
        '
        'CheckBox8
        '
        Me.CheckBox8.Checked = True
        Me.CheckBox8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox8.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox8.Location = New System.Drawing.Point(5, 126)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox8.TabIndex = 7
        Me.CheckBox8.Text = "*.ods"
        '
        'CheckBox9
        '
        Me.CheckBox9.Checked = True
        Me.CheckBox9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox9.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox9.Location = New System.Drawing.Point(5, 108)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox9.TabIndex = 6
        Me.CheckBox9.Text = "*.lwp"
        '
        'CheckBox10
        '
        Me.CheckBox10.Checked = True
        Me.CheckBox10.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox10.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox10.Location = New System.Drawing.Point(5, 90)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox10.TabIndex = 5
        Me.CheckBox10.Text = "*.jtd"
        '
        'CheckBox5
        '
        Me.CheckBox5.Checked = True
        Me.CheckBox5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox5.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox5.Location = New System.Drawing.Point(5, 72)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox5.TabIndex = 4
        Me.CheckBox5.Text = "*.cwk"
        '
        'CheckBox4
        '
        Me.CheckBox4.Checked = True
        Me.CheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox4.Location = New System.Drawing.Point(5, 54)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox4.TabIndex = 3
        Me.CheckBox4.Text = "*.aww"
        '
        'CheckBox3
        '
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox3.Location = New System.Drawing.Point(5, 36)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox3.TabIndex = 2
        Me.CheckBox3.Text = "*.aws"
        '
        'CheckBox1
        '
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox1.Location = New System.Drawing.Point(5, 18)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.Text = "*.xls"
        '
        'CheckBox41
        '
        Me.CheckBox41.Checked = True
        Me.CheckBox41.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox41.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBox41.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox41.Location = New System.Drawing.Point(5, 0)
        Me.CheckBox41.Name = "CheckBox41"
        Me.CheckBox41.Size = New System.Drawing.Size(113, 18)
        Me.CheckBox41.TabIndex = 0
        Me.CheckBox41.Text = "*.doc"
        '
        'Label74
        '
        Me.Label74.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label74.Location = New System.Drawing.Point(0, 0)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(690, 49)
        Me.Label74.TabIndex = 14
        Me.Label74.Text = resources.GetString("Label74.Text")
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Panel54)
        Me.GroupBox10.Controls.Add(Me.Panel49)
        Me.GroupBox10.Controls.Add(Me.Panel47)
        Me.GroupBox10.Controls.Add(Me.Panel25)
        Me.GroupBox10.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox10.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(373, 275)
        Me.GroupBox10.TabIndex = 2
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Archive Settings"
        '
        'Panel54
        '
        Me.Panel54.Controls.Add(Me.tbSize)
        Me.Panel54.Controls.Add(Me.Label36)
        Me.Panel54.Controls.Add(Me.Label35)
        Me.Panel54.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel54.Location = New System.Drawing.Point(3, 83)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(367, 20)
        Me.Panel54.TabIndex = 8
        '
        'tbSize
        '
        Me.tbSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbSize.Location = New System.Drawing.Point(31, 0)
        Me.tbSize.Maximum = 100
        Me.tbSize.Minimum = 1
        Me.tbSize.Name = "tbSize"
        Me.tbSize.Size = New System.Drawing.Size(297, 20)
        Me.tbSize.TabIndex = 0
        Me.tbSize.TickFrequency = 10
        Me.tbSize.Value = 1
        '
        'Label36
        '
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label36.Location = New System.Drawing.Point(328, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(39, 20)
        Me.Label36.TabIndex = 2
        Me.Label36.Text = "100mb"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label35
        '
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label35.Location = New System.Drawing.Point(0, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(31, 20)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "1mb"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel49
        '
        Me.Panel49.Controls.Add(Me.txtBackupSize)
        Me.Panel49.Controls.Add(Me.Label34)
        Me.Panel49.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel49.Location = New System.Drawing.Point(3, 61)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(367, 22)
        Me.Panel49.TabIndex = 2
        '
        'txtBackupSize
        '
        Me.txtBackupSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBackupSize.Location = New System.Drawing.Point(100, 0)
        Me.txtBackupSize.Name = "txtBackupSize"
        Me.txtBackupSize.Size = New System.Drawing.Size(267, 21)
        Me.txtBackupSize.TabIndex = 0
        '
        'Label34
        '
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label34.Location = New System.Drawing.Point(0, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(100, 22)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Maximum File Size"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel47
        '
        Me.Panel47.Controls.Add(Me.txtBackupPass)
        Me.Panel47.Controls.Add(Me.Label33)
        Me.Panel47.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel47.Location = New System.Drawing.Point(3, 39)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(367, 22)
        Me.Panel47.TabIndex = 1
        '
        'txtBackupPass
        '
        Me.txtBackupPass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBackupPass.Location = New System.Drawing.Point(100, 0)
        Me.txtBackupPass.Name = "txtBackupPass"
        Me.txtBackupPass.Size = New System.Drawing.Size(267, 21)
        Me.txtBackupPass.TabIndex = 0
        '
        'Label33
        '
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label33.Location = New System.Drawing.Point(0, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(100, 22)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Zip Password"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.txtBackupDir)
        Me.Panel25.Controls.Add(Me.Label55)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(3, 17)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(367, 22)
        Me.Panel25.TabIndex = 0
        '
        'txtBackupDir
        '
        Me.txtBackupDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBackupDir.Location = New System.Drawing.Point(100, 0)
        Me.txtBackupDir.Name = "txtBackupDir"
        Me.txtBackupDir.Size = New System.Drawing.Size(267, 21)
        Me.txtBackupDir.TabIndex = 0
        '
        'Label55
        '
        Me.Label55.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label55.Location = New System.Drawing.Point(0, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(100, 22)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "FTP Directory"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBackupStatus
        '
        Me.lblBackupStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBackupStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBackupStatus.Location = New System.Drawing.Point(3, 37)
        Me.lblBackupStatus.Name = "lblBackupStatus"
        Me.lblBackupStatus.Size = New System.Drawing.Size(1063, 60)
        Me.lblBackupStatus.TabIndex = 1
        Me.lblBackupStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.cbxInterval)
        Me.Panel27.Controls.Add(Me.lblRepeat)
        Me.Panel27.Controls.Add(Me.Label19)
        Me.Panel27.Controls.Add(Me.dtpNextRun)
        Me.Panel27.Controls.Add(Me.Label18)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(3, 17)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(1063, 20)
        Me.Panel27.TabIndex = 0
        '
        'cbxInterval
        '
        Me.cbxInterval.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxInterval.Items.AddRange(New Object() {"Daily", "Weekly", "Eight Day", "Bi-Weekly", "Monthly"})
        Me.cbxInterval.Location = New System.Drawing.Point(316, 0)
        Me.cbxInterval.Name = "cbxInterval"
        Me.cbxInterval.Size = New System.Drawing.Size(134, 21)
        Me.cbxInterval.TabIndex = 1
        '
        'lblRepeat
        '
        Me.lblRepeat.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblRepeat.Location = New System.Drawing.Point(246, 0)
        Me.lblRepeat.Name = "lblRepeat"
        Me.lblRepeat.Size = New System.Drawing.Size(70, 20)
        Me.lblRepeat.TabIndex = 12
        Me.lblRepeat.Text = "Interval"
        Me.lblRepeat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label19.Location = New System.Drawing.Point(842, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(221, 20)
        Me.Label19.TabIndex = 2
        '
        'dtpNextRun
        '
        Me.dtpNextRun.CustomFormat = "MM/dd/yyyy hh:mm:tt"
        Me.dtpNextRun.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpNextRun.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpNextRun.Location = New System.Drawing.Point(100, 0)
        Me.dtpNextRun.Name = "dtpNextRun"
        Me.dtpNextRun.ShowUpDown = True
        Me.dtpNextRun.Size = New System.Drawing.Size(146, 21)
        Me.dtpNextRun.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(100, 20)
        Me.Label18.TabIndex = 11
        Me.Label18.Text = "Next Backup Time"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.btnBackupNow)
        Me.Panel28.Controls.Add(Me.chkbackup)
        Me.Panel28.Controls.Add(Me.btnBackup)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel28.Location = New System.Drawing.Point(0, 612)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(1069, 21)
        Me.Panel28.TabIndex = 12
        '
        'btnBackupNow
        '
        Me.btnBackupNow.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBackupNow.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBackupNow.Location = New System.Drawing.Point(773, 0)
        Me.btnBackupNow.Name = "btnBackupNow"
        Me.btnBackupNow.Size = New System.Drawing.Size(148, 21)
        Me.btnBackupNow.TabIndex = 0
        Me.btnBackupNow.Text = "Backup Now"
        Me.btnBackupNow.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBackupNow.Visible = False
        '
        'chkbackup
        '
        Me.chkbackup.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkbackup.Enabled = False
        Me.chkbackup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkbackup.Location = New System.Drawing.Point(0, 0)
        Me.chkbackup.Name = "chkbackup"
        Me.chkbackup.Size = New System.Drawing.Size(334, 21)
        Me.chkbackup.TabIndex = 2
        Me.chkbackup.Text = "Backup Enabled"
        '
        'btnBackup
        '
        Me.btnBackup.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBackup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBackup.Location = New System.Drawing.Point(921, 0)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(148, 21)
        Me.btnBackup.TabIndex = 1
        Me.btnBackup.Text = "Enable Backup"
        Me.btnBackup.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tabIncidents
        '
        Me.tabIncidents.BackColor = System.Drawing.Color.Gray
        Me.tabIncidents.Controls.Add(Me.objTickets)
        Me.tabIncidents.ImageIndex = 66
        Me.tabIncidents.Location = New System.Drawing.Point(4, 40)
        Me.tabIncidents.Name = "tabIncidents"
        Me.tabIncidents.Size = New System.Drawing.Size(1069, 633)
        Me.tabIncidents.TabIndex = 15
        Me.tabIncidents.Tag = "Incidents"
        Me.tabIncidents.Text = "Tickets"
        Me.tabIncidents.ToolTipText = "All Tickets Associated with this computer."
        Me.tabIncidents.UseVisualStyleBackColor = True
        '
        'tabMonitors
        '
        Me.tabMonitors.Controls.Add(Me.lstSAgentDisplay)
        Me.tabMonitors.ImageIndex = 50
        Me.tabMonitors.Location = New System.Drawing.Point(4, 40)
        Me.tabMonitors.Name = "tabMonitors"
        Me.tabMonitors.Size = New System.Drawing.Size(1069, 633)
        Me.tabMonitors.TabIndex = 28
        Me.tabMonitors.Text = "Monitors"
        Me.tabMonitors.UseVisualStyleBackColor = True
        '
        'lstSAgentDisplay
        '
        Me.lstSAgentDisplay.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader128, Me.ColumnHeader129, Me.ColumnHeader130, Me.ColumnHeader131, Me.ColumnHeader132, Me.ColumnHeader133, Me.ColumnHeader134, Me.ColumnHeader135, Me.ColumnHeader136})
        Me.lstSAgentDisplay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstSAgentDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSAgentDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSAgentDisplay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSAgentDisplay.FullRowSelect = True
        Me.lstSAgentDisplay.GridLines = True
        Me.lstSAgentDisplay.Location = New System.Drawing.Point(0, 0)
        Me.lstSAgentDisplay.Name = "lstSAgentDisplay"
        Me.lstSAgentDisplay.Size = New System.Drawing.Size(1069, 633)
        Me.lstSAgentDisplay.TabIndex = 3
        Me.lstSAgentDisplay.Tag = "1"
        Me.lstSAgentDisplay.UseCompatibleStateImageBehavior = False
        Me.lstSAgentDisplay.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader128
        '
        Me.ColumnHeader128.Text = "Name"
        Me.ColumnHeader128.Width = 163
        '
        'ColumnHeader129
        '
        Me.ColumnHeader129.Text = "Host"
        Me.ColumnHeader129.Width = 117
        '
        'ColumnHeader130
        '
        Me.ColumnHeader130.Text = "Service"
        Me.ColumnHeader130.Width = 56
        '
        'ColumnHeader131
        '
        Me.ColumnHeader131.Text = "Status"
        Me.ColumnHeader131.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader131.Width = 43
        '
        'ColumnHeader132
        '
        Me.ColumnHeader132.Text = "Duration"
        Me.ColumnHeader132.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader132.Width = 113
        '
        'ColumnHeader133
        '
        Me.ColumnHeader133.Text = "Last Check"
        Me.ColumnHeader133.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader133.Width = 141
        '
        'ColumnHeader134
        '
        Me.ColumnHeader134.Text = "Next Check"
        Me.ColumnHeader134.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader134.Width = 75
        '
        'ColumnHeader135
        '
        Me.ColumnHeader135.Text = "Reliablity"
        Me.ColumnHeader135.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader135.Width = 58
        '
        'ColumnHeader136
        '
        Me.ColumnHeader136.Text = "Status Information"
        Me.ColumnHeader136.Width = 277
        '
        'tabScripts
        '
        Me.tabScripts.Controls.Add(Me.SplitContainer1)
        Me.tabScripts.ImageIndex = 45
        Me.tabScripts.Location = New System.Drawing.Point(4, 40)
        Me.tabScripts.Name = "tabScripts"
        Me.tabScripts.Size = New System.Drawing.Size(1069, 633)
        Me.tabScripts.TabIndex = 29
        Me.tabScripts.Text = "Scripts"
        Me.tabScripts.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstScripts)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtScriptLog)
        Me.SplitContainer1.Size = New System.Drawing.Size(1069, 633)
        Me.SplitContainer1.SplitterDistance = 316
        Me.SplitContainer1.TabIndex = 7
        '
        'lstScripts
        '
        Me.lstScripts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader137, Me.ColumnHeader138, Me.ColumnHeader139, Me.ColumnHeader140})
        Me.lstScripts.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstScripts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstScripts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstScripts.FullRowSelect = True
        Me.lstScripts.GridLines = True
        Me.lstScripts.Location = New System.Drawing.Point(0, 0)
        Me.lstScripts.Name = "lstScripts"
        Me.lstScripts.Size = New System.Drawing.Size(1069, 316)
        Me.lstScripts.SmallImageList = Me.imgHardware
        Me.lstScripts.TabIndex = 4
        Me.lstScripts.Tag = "1"
        Me.lstScripts.UseCompatibleStateImageBehavior = False
        Me.lstScripts.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader137
        '
        Me.ColumnHeader137.Text = "Name"
        Me.ColumnHeader137.Width = 228
        '
        'ColumnHeader138
        '
        Me.ColumnHeader138.Text = "State"
        Me.ColumnHeader138.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader138.Width = 117
        '
        'ColumnHeader139
        '
        Me.ColumnHeader139.Text = "Date"
        Me.ColumnHeader139.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader139.Width = 125
        '
        'ColumnHeader140
        '
        Me.ColumnHeader140.Text = "Information"
        Me.ColumnHeader140.Width = 441
        '
        'txtScriptLog
        '
        Me.txtScriptLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtScriptLog.Location = New System.Drawing.Point(0, 0)
        Me.txtScriptLog.Multiline = True
        Me.txtScriptLog.Name = "txtScriptLog"
        Me.txtScriptLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtScriptLog.Size = New System.Drawing.Size(1069, 313)
        Me.txtScriptLog.TabIndex = 6
        '
        'tabRSOP
        '
        Me.tabRSOP.Controls.Add(Me.treeRSOP)
        Me.tabRSOP.ImageIndex = 49
        Me.tabRSOP.Location = New System.Drawing.Point(4, 40)
        Me.tabRSOP.Name = "tabRSOP"
        Me.tabRSOP.Size = New System.Drawing.Size(1069, 633)
        Me.tabRSOP.TabIndex = 30
        Me.tabRSOP.Text = "Effective Policy"
        Me.tabRSOP.UseVisualStyleBackColor = True
        '
        'treeRSOP
        '
        Me.treeRSOP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeRSOP.ImageIndex = 59
        Me.treeRSOP.ImageList = Me.imgHardware
        Me.treeRSOP.Location = New System.Drawing.Point(0, 0)
        Me.treeRSOP.Name = "treeRSOP"
        Me.treeRSOP.SelectedImageIndex = 60
        Me.treeRSOP.Size = New System.Drawing.Size(1069, 633)
        Me.treeRSOP.TabIndex = 0
        '
        'tabTelnet
        '
        Me.tabTelnet.Controls.Add(Me.Panel46)
        Me.tabTelnet.ImageIndex = 79
    End Sub

End Class
