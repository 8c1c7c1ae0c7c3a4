<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucNewTunnel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblName = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenu()
        Me.OpenComputerToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.BandwidthTestToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.StartBandwidthTestToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.MB1TestSizeToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.MB2TestSizeToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.Mb4TestSizeToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.MbTestSizeToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.Mb10TestSizeToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.PingRequestToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.SendPingRequestToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.Ping1RequestToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.Ping5RequestsToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.Ping10RequestsToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.ShowTunnelStatusToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.CopyTunnelStatusToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.TunnelLoggingToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.EnableLoggingToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.EnableVerboseLoggingToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.CloseTunnelToolStripMenuItem = New System.Windows.Forms.MenuItem()
        Me.lblSpeed = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pbxStatusIcon = New System.Windows.Forms.PictureBox()
        Me.lblClose = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pbBandwidth = New System.Windows.Forms.ProgressBar()
        Me.pnlName = New System.Windows.Forms.Panel()
        Me.lblBandwidth = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        CType(Me.pbxStatusIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlName.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.SystemColors.Control
        Me.lblName.ContextMenu = Me.ContextMenuStrip1
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblName.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(0, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.lblName.Size = New System.Drawing.Size(90, 13)
        Me.lblName.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.OpenComputerToolStripMenuItem, Me.BandwidthTestToolStripMenuItem, Me.PingRequestToolStripMenuItem, Me.MenuItem1, Me.TunnelLoggingToolStripMenuItem, Me.CloseTunnelToolStripMenuItem})
        '
        'OpenComputerToolStripMenuItem
        '
        Me.OpenComputerToolStripMenuItem.Index = 0
        Me.OpenComputerToolStripMenuItem.Text = "Open Computer"
        '
        'BandwidthTestToolStripMenuItem
        '
        Me.BandwidthTestToolStripMenuItem.Index = 1
        Me.BandwidthTestToolStripMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.StartBandwidthTestToolStripMenuItem, Me.MB1TestSizeToolStripMenuItem, Me.MB2TestSizeToolStripMenuItem, Me.Mb4TestSizeToolStripMenuItem, Me.MbTestSizeToolStripMenuItem, Me.Mb10TestSizeToolStripMenuItem})
        Me.BandwidthTestToolStripMenuItem.Text = "Bandwidth Test"
        '
        'StartBandwidthTestToolStripMenuItem
        '
        Me.StartBandwidthTestToolStripMenuItem.Index = 0
        Me.StartBandwidthTestToolStripMenuItem.Text = "Start Bandwidth Test"
        '
        'MB1TestSizeToolStripMenuItem
        '
        Me.MB1TestSizeToolStripMenuItem.Checked = True
        Me.MB1TestSizeToolStripMenuItem.Index = 1
        Me.MB1TestSizeToolStripMenuItem.Text = "1Mb Test Size"
        '
        'MB2TestSizeToolStripMenuItem
        '
        Me.MB2TestSizeToolStripMenuItem.Index = 2
        Me.MB2TestSizeToolStripMenuItem.Text = "2Mb Test Size"
        '
        'Mb4TestSizeToolStripMenuItem
        '
        Me.Mb4TestSizeToolStripMenuItem.Index = 3
        Me.Mb4TestSizeToolStripMenuItem.Text = "4Mb Test Size"
        '
        'MbTestSizeToolStripMenuItem
        '
        Me.MbTestSizeToolStripMenuItem.Index = 4
        Me.MbTestSizeToolStripMenuItem.Text = "6Mb Test Size"
        '
        'Mb10TestSizeToolStripMenuItem
        '
        Me.Mb10TestSizeToolStripMenuItem.Index = 5
        Me.Mb10TestSizeToolStripMenuItem.Text = "10Mb Test Size"
        '
        'PingRequestToolStripMenuItem
        '
        Me.PingRequestToolStripMenuItem.Index = 2
        Me.PingRequestToolStripMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.SendPingRequestToolStripMenuItem, Me.Ping1RequestToolStripMenuItem, Me.Ping5RequestsToolStripMenuItem, Me.Ping10RequestsToolStripMenuItem})
        Me.PingRequestToolStripMenuItem.Text = "Ping Request"
        '
        'SendPingRequestToolStripMenuItem
        '
        Me.SendPingRequestToolStripMenuItem.Index = 0
        Me.SendPingRequestToolStripMenuItem.Text = "Send Ping Request"
        '
        'Ping1RequestToolStripMenuItem
        '
        Me.Ping1RequestToolStripMenuItem.Checked = True
        Me.Ping1RequestToolStripMenuItem.Index = 1
        Me.Ping1RequestToolStripMenuItem.Text = "1 Ping Request"
        '
        'Ping5RequestsToolStripMenuItem
        '
        Me.Ping5RequestsToolStripMenuItem.Index = 2
        Me.Ping5RequestsToolStripMenuItem.Text = "5 Ping Requests"
        '
        'Ping10RequestsToolStripMenuItem
        '
        Me.Ping10RequestsToolStripMenuItem.Index = 3
        Me.Ping10RequestsToolStripMenuItem.Text = "10 Ping Requests"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ShowTunnelStatusToolStripMenuItem, Me.CopyTunnelStatusToolStripMenuItem, Me.MenuItem2, Me.MenuItem3})
        Me.MenuItem1.Text = "Tunnel Status"
        '
        'ShowTunnelStatusToolStripMenuItem
        '
        Me.ShowTunnelStatusToolStripMenuItem.Index = 0
        Me.ShowTunnelStatusToolStripMenuItem.Text = "Show Tunnel Status"
        '
        'CopyTunnelStatusToolStripMenuItem
        '
        Me.CopyTunnelStatusToolStripMenuItem.Index = 1
        Me.CopyTunnelStatusToolStripMenuItem.Text = "Copy Tunnel Status"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "Show Real Time Ping"
        '
        'TunnelLoggingToolStripMenuItem
        '
        Me.TunnelLoggingToolStripMenuItem.Index = 4
        Me.TunnelLoggingToolStripMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.EnableLoggingToolStripMenuItem, Me.EnableVerboseLoggingToolStripMenuItem})
        Me.TunnelLoggingToolStripMenuItem.Text = "Tunnel Logging"
        '
        'EnableLoggingToolStripMenuItem
        '
        Me.EnableLoggingToolStripMenuItem.Index = 0
        Me.EnableLoggingToolStripMenuItem.Text = "Enable Logging"
        '
        'EnableVerboseLoggingToolStripMenuItem
        '
        Me.EnableVerboseLoggingToolStripMenuItem.Index = 1
        Me.EnableVerboseLoggingToolStripMenuItem.Text = "Enable Verbose Logging"
        '
        'CloseTunnelToolStripMenuItem
        '
        Me.CloseTunnelToolStripMenuItem.Index = 5
        Me.CloseTunnelToolStripMenuItem.Text = "Close Tunnel"
        '
        'lblSpeed
        '
        Me.lblSpeed.BackColor = System.Drawing.Color.Black
        Me.lblSpeed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSpeed.ContextMenu = Me.ContextMenuStrip1
        Me.lblSpeed.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSpeed.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblSpeed.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.lblSpeed.ForeColor = System.Drawing.Color.White
        Me.lblSpeed.Location = New System.Drawing.Point(62, 0)
        Me.lblSpeed.Name = "lblSpeed"
        Me.lblSpeed.Size = New System.Drawing.Size(52, 14)
        Me.lblSpeed.TabIndex = 1
        Me.lblSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.White
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.ContextMenu = Me.ContextMenuStrip1
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStatus.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold)
        Me.lblStatus.ForeColor = System.Drawing.Color.Black
        Me.lblStatus.Location = New System.Drawing.Point(0, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(62, 14)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pbxStatusIcon
        '
        Me.pbxStatusIcon.BackColor = System.Drawing.Color.White
        Me.pbxStatusIcon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxStatusIcon.ContextMenu = Me.ContextMenuStrip1
        Me.pbxStatusIcon.Dock = System.Windows.Forms.DockStyle.Left
        Me.pbxStatusIcon.Image = My.Resources.Resources.network_16a
        Me.pbxStatusIcon.Location = New System.Drawing.Point(0, 0)
        Me.pbxStatusIcon.Name = "pbxStatusIcon"
        Me.pbxStatusIcon.Size = New System.Drawing.Size(25, 25)
        Me.pbxStatusIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbxStatusIcon.TabIndex = 3
        Me.pbxStatusIcon.TabStop = False
        '
        'lblClose
        '
        Me.lblClose.BackColor = System.Drawing.SystemColors.Control
        Me.lblClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblClose.Font = New System.Drawing.Font("Arial Black", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClose.Location = New System.Drawing.Point(118, 0)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblClose.Size = New System.Drawing.Size(10, 14)
        Me.lblClose.TabIndex = 4
        Me.lblClose.Text = "X"
        Me.lblClose.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Timer1
        '
        Me.Timer1.Interval = 300
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblClose)
        Me.Panel1.Controls.Add(Me.lblSpeed)
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(128, 14)
        Me.Panel1.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pbBandwidth)
        Me.Panel2.Controls.Add(Me.pnlName)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(25, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(128, 25)
        Me.Panel2.TabIndex = 6
        '
        'pbBandwidth
        '
        Me.pbBandwidth.ContextMenu = Me.ContextMenuStrip1
        Me.pbBandwidth.Dock = System.Windows.Forms.DockStyle.Top
        Me.pbBandwidth.Location = New System.Drawing.Point(0, 27)
        Me.pbBandwidth.Minimum = 1
        Me.pbBandwidth.Name = "pbBandwidth"
        Me.pbBandwidth.Size = New System.Drawing.Size(128, 13)
        Me.pbBandwidth.Step = 1
        Me.pbBandwidth.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbBandwidth.TabIndex = 7
        Me.pbBandwidth.Value = 1
        Me.pbBandwidth.Visible = False
        '
        'pnlName
        '
        Me.pnlName.Controls.Add(Me.lblName)
        Me.pnlName.Controls.Add(Me.lblBandwidth)
        Me.pnlName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlName.Location = New System.Drawing.Point(0, 14)
        Me.pnlName.Name = "pnlName"
        Me.pnlName.Size = New System.Drawing.Size(128, 13)
        Me.pnlName.TabIndex = 6
        '
        'lblBandwidth
        '
        Me.lblBandwidth.BackColor = System.Drawing.SystemColors.Control
        Me.lblBandwidth.ContextMenu = Me.ContextMenuStrip1
        Me.lblBandwidth.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblBandwidth.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBandwidth.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBandwidth.Location = New System.Drawing.Point(90, 0)
        Me.lblBandwidth.Name = "lblBandwidth"
        Me.lblBandwidth.Size = New System.Drawing.Size(38, 13)
        Me.lblBandwidth.TabIndex = 6
        Me.lblBandwidth.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.lblBandwidth.Visible = False
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 3
        Me.MenuItem3.Text = "Disable Connection Test"
        '
        'ucNewTunnel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pbxStatusIcon)
        Me.Name = "ucNewTunnel"
        Me.Size = New System.Drawing.Size(153, 25)
        CType(Me.pbxStatusIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlName.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblSpeed As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents pbxStatusIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblClose As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents OpenComputerToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ShowTunnelStatusToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents CopyTunnelStatusToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents pnlName As System.Windows.Forms.Panel
    Friend WithEvents lblBandwidth As System.Windows.Forms.Label
    Friend WithEvents pbBandwidth As System.Windows.Forms.ProgressBar
    Friend WithEvents CloseTunnelToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents BandwidthTestToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents StartBandwidthTestToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents MB1TestSizeToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents MB2TestSizeToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Mb4TestSizeToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Mb10TestSizeToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents PingRequestToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SendPingRequestToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Ping1RequestToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Ping5RequestsToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Ping10RequestsToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents TunnelLoggingToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents EnableLoggingToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents EnableVerboseLoggingToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents MbTestSizeToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
End Class
