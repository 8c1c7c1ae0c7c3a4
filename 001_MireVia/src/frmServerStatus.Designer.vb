<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServerStatus
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServerStatus))
        Me.lstUSerConnected = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.pnlTopRight = New System.Windows.Forms.Panel()
        Me.tbSpeed = New System.Windows.Forms.TrackBar()
        Me.lblQuerys = New System.Windows.Forms.Label()
        Me.lblKeyReads = New System.Windows.Forms.Label()
        Me.lblThreads = New System.Windows.Forms.Label()
        Me.lblSent = New System.Windows.Forms.Label()
        Me.pnlTopLeft = New System.Windows.Forms.Panel()
        Me.chkFastPoll = New System.Windows.Forms.CheckBox()
        Me.lblReceive = New System.Windows.Forms.Label()
        Me.lblConnections = New System.Windows.Forms.Label()
        Me.lbluptime = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.gbxStatus = New System.Windows.Forms.GroupBox()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lstStats = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.tmRefresh = New System.Timers.Timer()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.pnlTopRight.SuspendLayout()
        CType(Me.tbSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTopLeft.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.gbxStatus.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.tmRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstUSerConnected
        '
        Me.lstUSerConnected.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader3, Me.ColumnHeader5})
        Me.lstUSerConnected.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstUSerConnected.Location = New System.Drawing.Point(5, 5)
        Me.lstUSerConnected.Name = "lstUSerConnected"
        Me.lstUSerConnected.Size = New System.Drawing.Size(524, 125)
        Me.lstUSerConnected.TabIndex = 13
        Me.lstUSerConnected.UseCompatibleStateImageBehavior = False
        Me.lstUSerConnected.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "User"
        Me.ColumnHeader1.Width = 76
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Host"
        Me.ColumnHeader2.Width = 116
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Command"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "State"
        Me.ColumnHeader3.Width = 72
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Query"
        Me.ColumnHeader5.Width = 183
        '
        'pnlTopRight
        '
        Me.pnlTopRight.Controls.Add(Me.tbSpeed)
        Me.pnlTopRight.Controls.Add(Me.lblQuerys)
        Me.pnlTopRight.Controls.Add(Me.lblKeyReads)
        Me.pnlTopRight.Controls.Add(Me.lblThreads)
        Me.pnlTopRight.Controls.Add(Me.lblSent)
        Me.pnlTopRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTopRight.Location = New System.Drawing.Point(205, 17)
        Me.pnlTopRight.Name = "pnlTopRight"
        Me.pnlTopRight.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlTopRight.Size = New System.Drawing.Size(316, 120)
        Me.pnlTopRight.TabIndex = 0
        '
        'tbSpeed
        '
        Me.tbSpeed.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbSpeed.Location = New System.Drawing.Point(2, 94)
        Me.tbSpeed.Maximum = 100
        Me.tbSpeed.Minimum = 1
        Me.tbSpeed.Name = "tbSpeed"
        Me.tbSpeed.Size = New System.Drawing.Size(312, 45)
        Me.tbSpeed.TabIndex = 7
        Me.tbSpeed.TickFrequency = 2
        Me.ToolTip1.SetToolTip(Me.tbSpeed, "Refresh Update speed, Sliding all the way to the left can load the server by updating to often.")
        Me.tbSpeed.Value = 50
        '
        'lblQuerys
        '
        Me.lblQuerys.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblQuerys.Location = New System.Drawing.Point(2, 71)
        Me.lblQuerys.Name = "lblQuerys"
        Me.lblQuerys.Size = New System.Drawing.Size(312, 23)
        Me.lblQuerys.TabIndex = 6
        '
        'lblKeyReads
        '
        Me.lblKeyReads.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblKeyReads.Location = New System.Drawing.Point(2, 48)
        Me.lblKeyReads.Name = "lblKeyReads"
        Me.lblKeyReads.Size = New System.Drawing.Size(312, 23)
        Me.lblKeyReads.TabIndex = 5
        '
        'lblThreads
        '
        Me.lblThreads.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblThreads.Location = New System.Drawing.Point(2, 25)
        Me.lblThreads.Name = "lblThreads"
        Me.lblThreads.Size = New System.Drawing.Size(312, 23)
        Me.lblThreads.TabIndex = 4
        '
        'lblSent
        '
        Me.lblSent.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSent.Location = New System.Drawing.Point(2, 2)
        Me.lblSent.Name = "lblSent"
        Me.lblSent.Size = New System.Drawing.Size(312, 23)
        Me.lblSent.TabIndex = 3
        '
        'pnlTopLeft
        '
        Me.pnlTopLeft.Controls.Add(Me.chkFastPoll)
        Me.pnlTopLeft.Controls.Add(Me.lblReceive)
        Me.pnlTopLeft.Controls.Add(Me.lblConnections)
        Me.pnlTopLeft.Controls.Add(Me.lbluptime)
        Me.pnlTopLeft.Controls.Add(Me.lblVersion)
        Me.pnlTopLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlTopLeft.Location = New System.Drawing.Point(3, 17)
        Me.pnlTopLeft.Name = "pnlTopLeft"
        Me.pnlTopLeft.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlTopLeft.Size = New System.Drawing.Size(197, 120)
        Me.pnlTopLeft.TabIndex = 1
        '
        'chkFastPoll
        '
        Me.chkFastPoll.AutoSize = True
        Me.chkFastPoll.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkFastPoll.Location = New System.Drawing.Point(2, 94)
        Me.chkFastPoll.Name = "chkFastPoll"
        Me.chkFastPoll.Size = New System.Drawing.Size(193, 17)
        Me.chkFastPoll.TabIndex = 13
        Me.chkFastPoll.Text = "Fast Poll Proccess list"
        Me.chkFastPoll.UseVisualStyleBackColor = True
        '
        'lblReceive
        '
        Me.lblReceive.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblReceive.Location = New System.Drawing.Point(2, 71)
        Me.lblReceive.Name = "lblReceive"
        Me.lblReceive.Size = New System.Drawing.Size(193, 23)
        Me.lblReceive.TabIndex = 2
        '
        'lblConnections
        '
        Me.lblConnections.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblConnections.Location = New System.Drawing.Point(2, 48)
        Me.lblConnections.Name = "lblConnections"
        Me.lblConnections.Size = New System.Drawing.Size(193, 23)
        Me.lblConnections.TabIndex = 1
        '
        'lbluptime
        '
        Me.lbluptime.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbluptime.Location = New System.Drawing.Point(2, 25)
        Me.lbluptime.Name = "lbluptime"
        Me.lbluptime.Size = New System.Drawing.Size(193, 23)
        Me.lbluptime.TabIndex = 0
        '
        'lblVersion
        '
        Me.lblVersion.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVersion.Location = New System.Drawing.Point(2, 2)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(193, 23)
        Me.lblVersion.TabIndex = 12
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTop.Controls.Add(Me.gbxStatus)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlTop.Size = New System.Drawing.Size(534, 150)
        Me.pnlTop.TabIndex = 16
        '
        'gbxStatus
        '
        Me.gbxStatus.BackColor = System.Drawing.SystemColors.Control
        Me.gbxStatus.Controls.Add(Me.pnlTopRight)
        Me.gbxStatus.Controls.Add(Me.Splitter1)
        Me.gbxStatus.Controls.Add(Me.pnlTopLeft)
        Me.gbxStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxStatus.Location = New System.Drawing.Point(5, 5)
        Me.gbxStatus.Name = "gbxStatus"
        Me.gbxStatus.Size = New System.Drawing.Size(524, 140)
        Me.gbxStatus.TabIndex = 18
        Me.gbxStatus.TabStop = False
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.SystemColors.Control
        Me.Splitter1.Location = New System.Drawing.Point(200, 17)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(5, 120)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBottom.Controls.Add(Me.lstStats)
        Me.pnlBottom.Controls.Add(Me.Splitter2)
        Me.pnlBottom.Controls.Add(Me.Panel1)
        Me.pnlBottom.Controls.Add(Me.lstUSerConnected)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Location = New System.Drawing.Point(0, 153)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlBottom.Size = New System.Drawing.Size(534, 403)
        Me.pnlBottom.TabIndex = 17
        '
        'lstStats
        '
        Me.lstStats.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lstStats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstStats.Location = New System.Drawing.Point(5, 135)
        Me.lstStats.Name = "lstStats"
        Me.lstStats.Size = New System.Drawing.Size(524, 141)
        Me.lstStats.TabIndex = 17
        Me.lstStats.UseCompatibleStateImageBehavior = False
        Me.lstStats.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Stat"
        Me.ColumnHeader6.Width = 76
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Value"
        Me.ColumnHeader7.Width = 116
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Description"
        Me.ColumnHeader8.Width = 321
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(5, 130)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(524, 5)
        Me.Splitter2.TabIndex = 16
        Me.Splitter2.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button11)
        Me.Panel1.Controls.Add(Me.Button10)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Button9)
        Me.Panel1.Controls.Add(Me.Button8)
        Me.Panel1.Controls.Add(Me.Button7)
        Me.Panel1.Controls.Add(Me.Button6)
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(5, 276)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(524, 122)
        Me.Panel1.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(79, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(374, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Advanced Server control commands for hosted servers and troubleshooting."
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(31, 54)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(141, 23)
        Me.Button9.TabIndex = 8
        Me.Button9.Text = "Backup Database"
        Me.ToolTip1.SetToolTip(Me.Button9, "Perform the EvvaLin Backup procedure creating a new backup in the evvalin\Backup folder.")
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(186, 30)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(141, 23)
        Me.Button8.TabIndex = 7
        Me.Button8.Text = "Run External Sync"
        Me.ToolTip1.SetToolTip(Me.Button8, "Run the External Sync on the Database Agent, normally this runs only at Noon and Midnight.")
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(340, 54)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(170, 23)
        Me.Button7.TabIndex = 6
        Me.Button7.Text = "Do Weekly Database Cleanup"
        Me.ToolTip1.SetToolTip(Me.Button7, "Do the database maintenance that occurs every Sunday at 3am.")
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(186, 54)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(141, 23)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "Do Daily Maintenance"
        Me.ToolTip1.SetToolTip(Me.Button6, "Do the daily maintenance that happens at 3am.")
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(340, 30)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(170, 23)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "Apply Group Patch Settings"
        Me.ToolTip1.SetToolTip(Me.Button5, "Tell the Agent to apply Group settings for Patching, this happens every 30 mins or if the property is set once a day.")
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(31, 30)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(141, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Clear Bad Monitor List"
        Me.ToolTip1.SetToolTip(Me.Button4, "Clear the List of Internal Monitors that take too long to run and try them again.")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(186, 5)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(141, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Load Properties and Views"
        Me.ToolTip1.SetToolTip(Me.Button3, "Tell the Database Agent to reload all properties to make changes take effect without restarting the Agent.")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(31, 5)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(141, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Reload IIS"
        Me.ToolTip1.SetToolTip(Me.Button2, "Reload the EvvaLin IIS Cache and all the template theme files.")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(340, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(170, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Restart Database Agent"
        Me.ToolTip1.SetToolTip(Me.Button1, "Restart the Database Agent Service causing all settings including plugins to reload.")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter3.Location = New System.Drawing.Point(0, 150)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(534, 3)
        Me.Splitter3.TabIndex = 18
        Me.Splitter3.TabStop = False
        '
        'tmRefresh
        '
        Me.tmRefresh.Enabled = True
        Me.tmRefresh.SynchronizingObject = Me
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(31, 79)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(141, 23)
        Me.Button10.TabIndex = 10
        Me.Button10.Text = "Refresh Searches"
        Me.ToolTip1.SetToolTip(Me.Button10, "Manually refreshes the searches.")
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(186, 79)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(141, 23)
        Me.Button11.TabIndex = 11
        Me.Button11.Text = "Do Group Refresh"
        Me.ToolTip1.SetToolTip(Me.Button11, "Manually rebuild groups and their searches.")
        Me.Button11.UseVisualStyleBackColor = True
        '
        'frmServerStatus
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(534, 556)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.Splitter3)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmServerStatus"
        Me.Text = "MySQL Server Status"
        Me.pnlTopRight.ResumeLayout(False)
        Me.pnlTopRight.PerformLayout()
        CType(Me.tbSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTopLeft.ResumeLayout(False)
        Me.pnlTopLeft.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.gbxStatus.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.tmRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lbluptime As System.Windows.Forms.Label
    Friend WithEvents lblConnections As System.Windows.Forms.Label
    Friend WithEvents lblReceive As System.Windows.Forms.Label
    Friend WithEvents lblSent As System.Windows.Forms.Label
    Friend WithEvents lblThreads As System.Windows.Forms.Label
    Friend WithEvents lblKeyReads As System.Windows.Forms.Label
    Friend WithEvents lblQuerys As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstUSerConnected As System.Windows.Forms.ListView
    Friend WithEvents pnlTopRight As System.Windows.Forms.Panel
    Friend WithEvents pnlTopLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents gbxStatus As System.Windows.Forms.GroupBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents tbSpeed As System.Windows.Forms.TrackBar
    Friend WithEvents lstStats As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkFastPoll As System.Windows.Forms.CheckBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents tmRefresh As System.Timers.Timer
End Class
