<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucButtons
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
        Me.tsOverflow = New System.Windows.Forms.ToolStrip()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.btnNavigationMenus = New System.Windows.Forms.ToolStripButton()
        Me.btnViewAll = New System.Windows.Forms.ToolStripButton()
        Me.btnDataViews = New System.Windows.Forms.ToolStripButton()
        Me.btnTickets = New System.Windows.Forms.ToolStripButton()
        Me.btnClients = New System.Windows.Forms.ToolStripButton()
        Me.btnClientSummary = New System.Windows.Forms.ToolStripButton()
        Me.btnAlerts = New System.Windows.Forms.ToolStripButton()
        Me.btnGroups = New System.Windows.Forms.ToolStripButton()
        Me.btnSensors = New System.Windows.Forms.ToolStripButton()
        Me.btnShortcuts = New System.Windows.Forms.ToolStripButton()
        Me.lblSplitter = New System.Windows.Forms.Label()
        Me.tsMain.SuspendLayout
        Me.SuspendLayout
        '
        'tsOverflow
        '
        Me.tsOverflow.BackColor = System.Drawing.Color.FromArgb(CType(CType(140,Byte),Integer), CType(CType(140,Byte),Integer), CType(CType(156,Byte),Integer))
        Me.tsOverflow.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsOverflow.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsOverflow.Location = New System.Drawing.Point(0, 305)
        Me.tsOverflow.Name = "tsOverflow"
        Me.tsOverflow.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tsOverflow.Size = New System.Drawing.Size(273, 25)
        Me.tsOverflow.Stretch = true
        Me.tsOverflow.TabIndex = 0
        Me.tsOverflow.Text = "0"
        '
        'tsMain
        '
        Me.tsMain.CanOverflow = false
        Me.tsMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNavigationMenus, Me.btnViewAll, Me.btnDataViews, Me.btnTickets, Me.btnClients, Me.btnClientSummary, Me.btnAlerts, Me.btnGroups, Me.btnSensors, Me.btnShortcuts})
        Me.tsMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.tsMain.Location = New System.Drawing.Point(0, 5)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Padding = New System.Windows.Forms.Padding(0)
        Me.tsMain.Size = New System.Drawing.Size(273, 300)
        Me.tsMain.Stretch = true
        Me.tsMain.TabIndex = 1
        Me.tsMain.Text = "ToolStrip1"
        '
        'btnNavigationMenus
        '
        Me.btnNavigationMenus.Checked = true
        Me.btnNavigationMenus.CheckOnClick = true
        Me.btnNavigationMenus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnNavigationMenus.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnNavigationMenus.Image = Global.MireVia.My.Resources.Resources.Options
        Me.btnNavigationMenus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNavigationMenus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNavigationMenus.Margin = New System.Windows.Forms.Padding(1)
        Me.btnNavigationMenus.Name = "btnNavigationMenus"
        Me.btnNavigationMenus.Size = New System.Drawing.Size(270, 28)
        Me.btnNavigationMenus.Text = "Navigation Menus"
        '
        'btnViewAll
        '
        Me.btnViewAll.CheckOnClick = true
        Me.btnViewAll.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnViewAll.Image = Global.MireVia.My.Resources.Resources.NavTree
        Me.btnViewAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnViewAll.Margin = New System.Windows.Forms.Padding(1)
        Me.btnViewAll.Name = "btnViewAll"
        Me.btnViewAll.Size = New System.Drawing.Size(270, 28)
        Me.btnViewAll.Text = "Navigation Tree"
        '
        'btnDataViews
        '
        Me.btnDataViews.CheckOnClick = true
        Me.btnDataViews.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnDataViews.Image = Global.MireVia.My.Resources.Resources.Dataviews
        Me.btnDataViews.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDataViews.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDataViews.Margin = New System.Windows.Forms.Padding(1)
        Me.btnDataViews.Name = "btnDataViews"
        Me.btnDataViews.Size = New System.Drawing.Size(270, 28)
        Me.btnDataViews.Text = "Dataviews"
        '
        'btnTickets
        '
        Me.btnTickets.CheckOnClick = true
        Me.btnTickets.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnTickets.Image = Global.MireVia.My.Resources.Resources.Tickets
        Me.btnTickets.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTickets.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnTickets.Margin = New System.Windows.Forms.Padding(1)
        Me.btnTickets.Name = "btnTickets"
        Me.btnTickets.Size = New System.Drawing.Size(270, 28)
        Me.btnTickets.Text = "My Tickets"
        Me.btnTickets.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClients
        '
        Me.btnClients.CheckOnClick = true
        Me.btnClients.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnClients.Image = Global.MireVia.My.Resources.Resources.Client
        Me.btnClients.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClients.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClients.Margin = New System.Windows.Forms.Padding(1)
        Me.btnClients.Name = "btnClients"
        Me.btnClients.Size = New System.Drawing.Size(270, 28)
        Me.btnClients.Text = "My Clients"
        '
        'btnClientSummary
        '
        Me.btnClientSummary.CheckOnClick = true
        Me.btnClientSummary.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnClientSummary.Image = Global.MireVia.My.Resources.Resources.ClientSummary
        Me.btnClientSummary.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClientSummary.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClientSummary.Margin = New System.Windows.Forms.Padding(1)
        Me.btnClientSummary.Name = "btnClientSummary"
        Me.btnClientSummary.Size = New System.Drawing.Size(270, 28)
        Me.btnClientSummary.Text = "Client Summary"
        '
        'btnAlerts
        '
        Me.btnAlerts.CheckOnClick = true
        Me.btnAlerts.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnAlerts.Image = Global.MireVia.My.Resources.Resources.Alerts
        Me.btnAlerts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAlerts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAlerts.Margin = New System.Windows.Forms.Padding(1)
        Me.btnAlerts.Name = "btnAlerts"
        Me.btnAlerts.Size = New System.Drawing.Size(270, 28)
        Me.btnAlerts.Text = "Alerts"
        '
        'btnGroups
        '
        Me.btnGroups.CheckOnClick = true
        Me.btnGroups.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnGroups.Image = Global.MireVia.My.Resources.Resources.groups
        Me.btnGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGroups.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGroups.Margin = New System.Windows.Forms.Padding(1)
        Me.btnGroups.Name = "btnGroups"
        Me.btnGroups.Size = New System.Drawing.Size(270, 28)
        Me.btnGroups.Text = "Groups"
        '
        'btnSensors
        '
        Me.btnSensors.CheckOnClick = true
        Me.btnSensors.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnSensors.Image = Global.MireVia.My.Resources.Resources.Pulses
        Me.btnSensors.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSensors.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSensors.Margin = New System.Windows.Forms.Padding(1)
        Me.btnSensors.Name = "btnSensors"
        Me.btnSensors.Size = New System.Drawing.Size(270, 28)
        Me.btnSensors.Text = "Sensors"
        '
        'btnShortcuts
        '
        Me.btnShortcuts.CheckOnClick = true
        Me.btnShortcuts.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnShortcuts.Image = Global.MireVia.My.Resources.Resources.Shortcut
        Me.btnShortcuts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShortcuts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnShortcuts.Margin = New System.Windows.Forms.Padding(1)
        Me.btnShortcuts.Name = "btnShortcuts"
        Me.btnShortcuts.Size = New System.Drawing.Size(270, 28)
        Me.btnShortcuts.Text = "Shortcuts"
        '
        'lblSplitter
        '
        Me.lblSplitter.BackColor = System.Drawing.Color.FromArgb(CType(CType(140,Byte),Integer), CType(CType(140,Byte),Integer), CType(CType(156,Byte),Integer))
        Me.lblSplitter.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSplitter.Location = New System.Drawing.Point(0, 0)
        Me.lblSplitter.Name = "lblSplitter"
        Me.lblSplitter.Size = New System.Drawing.Size(273, 5)
        Me.lblSplitter.TabIndex = 2
        '
        'ucButtons
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.tsOverflow)
        Me.Controls.Add(Me.lblSplitter)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MinimumSize = New System.Drawing.Size(35, 32)
        Me.Name = "ucButtons"
        Me.Size = New System.Drawing.Size(273, 330)
        Me.tsMain.ResumeLayout(false)
        Me.tsMain.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents tsOverflow As System.Windows.Forms.ToolStrip
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents btnTickets As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblSplitter As System.Windows.Forms.Label
    Friend WithEvents btnDataViews As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnViewAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGroups As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnShortcuts As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnClientSummary As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAlerts As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnClients As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSensors As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNavigationMenus As System.Windows.Forms.ToolStripButton
End Class
