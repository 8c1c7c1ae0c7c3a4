<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucNavigation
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
        Me.tsTop = New System.Windows.Forms.ToolStrip()
        Me.lblHeader = New System.Windows.Forms.ToolStripLabel()
        Me.btnExpand = New System.Windows.Forms.ToolStripButton()
        Me.pnlViewAll = New System.Windows.Forms.Panel()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.pnlDataViews = New System.Windows.Forms.Panel()
        Me.pnlAlerts = New System.Windows.Forms.Panel()
        Me.pnlTickets = New System.Windows.Forms.Panel()
        Me.pnlClientSummary = New System.Windows.Forms.Panel()
        Me.pnlGroups = New System.Windows.Forms.Panel()
        Me.pnlShortcuts = New System.Windows.Forms.Panel()
        Me.pnlClients = New System.Windows.Forms.Panel()
        Me.pnlSensors = New System.Windows.Forms.Panel()
        Me.pnlNavigationMenus = New System.Windows.Forms.Panel()
        Me.navButtons = New MireVia.ucButtons()
        Me.tsTop.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsTop
        '
        Me.tsTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.tsTop.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblHeader, Me.btnExpand})
        Me.tsTop.Location = New System.Drawing.Point(0, 0)
        Me.tsTop.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.tsTop.Name = "tsTop"
        Me.tsTop.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.tsTop.Size = New System.Drawing.Size(231, 25)
        Me.tsTop.Stretch = True
        Me.tsTop.TabIndex = 1
        '
        'lblHeader
        '
        Me.lblHeader.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblHeader.Image = Global.MireVia.My.Resources.Resources.Options
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(105, 22)
        Me.lblHeader.Text = "Custom Menus"
        '
        'btnExpand
        '
        Me.btnExpand.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnExpand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExpand.Image = Global.MireVia.My.Resources.Resources.Previous_Arrow
        Me.btnExpand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExpand.Name = "btnExpand"
        Me.btnExpand.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.btnExpand.Size = New System.Drawing.Size(23, 22)
        Me.btnExpand.ToolTipText = "Minimize the Navigation Menu"
        Me.btnExpand.Visible = False
        '
        'pnlViewAll
        '
        Me.pnlViewAll.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlViewAll.Location = New System.Drawing.Point(0, 437)
        Me.pnlViewAll.Name = "pnlViewAll"
        Me.pnlViewAll.Size = New System.Drawing.Size(231, 49)
        Me.pnlViewAll.TabIndex = 2
        Me.pnlViewAll.Visible = False
        '
        'pnlSearch
        '
        Me.pnlSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(164, Byte), Integer))
        Me.pnlSearch.Controls.Add(Me.txtSearch)
        Me.pnlSearch.Controls.Add(Me.btnSearch)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Location = New System.Drawing.Point(0, 25)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSearch.Size = New System.Drawing.Size(231, 25)
        Me.pnlSearch.TabIndex = 3
        '
        'txtSearch
        '
        Me.txtSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSearch.ForeColor = System.Drawing.Color.DarkGray
        Me.txtSearch.Location = New System.Drawing.Point(2, 2)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(206, 20)
        Me.txtSearch.TabIndex = 1
        Me.txtSearch.Tag = "Search"
        Me.txtSearch.Text = "Search"
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(164, Byte), Integer))
        Me.btnSearch.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearch.Image = Global.MireVia.My.Resources.Resources.find
        Me.btnSearch.Location = New System.Drawing.Point(208, 2)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(21, 21)
        Me.btnSearch.TabIndex = 2
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'pnlDataViews
        '
        Me.pnlDataViews.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDataViews.Location = New System.Drawing.Point(0, 50)
        Me.pnlDataViews.Name = "pnlDataViews"
        Me.pnlDataViews.Size = New System.Drawing.Size(231, 44)
        Me.pnlDataViews.TabIndex = 4
        Me.pnlDataViews.Visible = False
        '
        'pnlAlerts
        '
        Me.pnlAlerts.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAlerts.Location = New System.Drawing.Point(0, 143)
        Me.pnlAlerts.Name = "pnlAlerts"
        Me.pnlAlerts.Size = New System.Drawing.Size(231, 49)
        Me.pnlAlerts.TabIndex = 5
        Me.pnlAlerts.Visible = False
        '
        'pnlTickets
        '
        Me.pnlTickets.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTickets.Location = New System.Drawing.Point(0, 94)
        Me.pnlTickets.Name = "pnlTickets"
        Me.pnlTickets.Size = New System.Drawing.Size(231, 49)
        Me.pnlTickets.TabIndex = 6
        Me.pnlTickets.Visible = False
        '
        'pnlClientSummary
        '
        Me.pnlClientSummary.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlClientSummary.Location = New System.Drawing.Point(0, 192)
        Me.pnlClientSummary.Name = "pnlClientSummary"
        Me.pnlClientSummary.Size = New System.Drawing.Size(231, 49)
        Me.pnlClientSummary.TabIndex = 7
        Me.pnlClientSummary.Visible = False
        '
        'pnlGroups
        '
        Me.pnlGroups.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGroups.Location = New System.Drawing.Point(0, 241)
        Me.pnlGroups.Name = "pnlGroups"
        Me.pnlGroups.Size = New System.Drawing.Size(231, 49)
        Me.pnlGroups.TabIndex = 8
        Me.pnlGroups.Visible = False
        '
        'pnlShortcuts
        '
        Me.pnlShortcuts.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlShortcuts.Location = New System.Drawing.Point(0, 290)
        Me.pnlShortcuts.Name = "pnlShortcuts"
        Me.pnlShortcuts.Size = New System.Drawing.Size(231, 49)
        Me.pnlShortcuts.TabIndex = 9
        Me.pnlShortcuts.Visible = False
        '
        'pnlClients
        '
        Me.pnlClients.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlClients.Location = New System.Drawing.Point(0, 339)
        Me.pnlClients.Name = "pnlClients"
        Me.pnlClients.Size = New System.Drawing.Size(231, 49)
        Me.pnlClients.TabIndex = 10
        Me.pnlClients.Visible = False
        '
        'pnlSensors
        '
        Me.pnlSensors.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSensors.Location = New System.Drawing.Point(0, 388)
        Me.pnlSensors.Name = "pnlSensors"
        Me.pnlSensors.Size = New System.Drawing.Size(231, 49)
        Me.pnlSensors.TabIndex = 11
        Me.pnlSensors.Visible = False
        '
        'pnlNavigationMenus
        '
        Me.pnlNavigationMenus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNavigationMenus.Location = New System.Drawing.Point(0, 486)
        Me.pnlNavigationMenus.Name = "pnlNavigationMenus"
        Me.pnlNavigationMenus.Size = New System.Drawing.Size(231, 54)
        Me.pnlNavigationMenus.TabIndex = 12
        '
        'navButtons
        '
        Me.navButtons.BackColor = System.Drawing.Color.FromArgb(CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.navButtons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.navButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.navButtons.Location = New System.Drawing.Point(0, 540)
        Me.navButtons.Margin = New System.Windows.Forms.Padding(0)
        Me.navButtons.MinimumSize = New System.Drawing.Size(30, 32)
        Me.navButtons.Name = "navButtons"
        Me.navButtons.Size = New System.Drawing.Size(231, 32)
        Me.navButtons.TabIndex = 0
        '
        'ucNavigation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlNavigationMenus)
        Me.Controls.Add(Me.pnlViewAll)
        Me.Controls.Add(Me.pnlSensors)
        Me.Controls.Add(Me.pnlClients)
        Me.Controls.Add(Me.pnlShortcuts)
        Me.Controls.Add(Me.pnlGroups)
        Me.Controls.Add(Me.pnlClientSummary)
        Me.Controls.Add(Me.pnlAlerts)
        Me.Controls.Add(Me.pnlTickets)
        Me.Controls.Add(Me.pnlDataViews)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.tsTop)
        Me.Controls.Add(Me.navButtons)
        Me.Name = "ucNavigation"
        Me.Size = New System.Drawing.Size(231, 572)
        Me.tsTop.ResumeLayout(False)
        Me.tsTop.PerformLayout()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents navButtons As ucButtons
    Friend WithEvents tsTop As ToolStrip
    Friend WithEvents lblHeader As ToolStripLabel
    Friend WithEvents btnExpand As ToolStripButton
    Friend WithEvents pnlViewAll As Panel
    Friend WithEvents pnlSearch As Panel
    Friend WithEvents txtSearch As TextBox
    Friend WithEvents btnSearch As Button
    Friend WithEvents pnlDataViews As Panel
    Friend WithEvents pnlAlerts As Panel
    Friend WithEvents pnlTickets As Panel
    Friend WithEvents pnlClientSummary As Panel
    Friend WithEvents pnlGroups As Panel
    Friend WithEvents pnlShortcuts As Panel
    Friend WithEvents pnlClients As Panel
    Friend WithEvents pnlSensors As Panel
    Friend WithEvents pnlNavigationMenus As Panel
End Class
