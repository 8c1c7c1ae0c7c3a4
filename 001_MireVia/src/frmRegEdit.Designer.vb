<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colData As System.Windows.Forms.ColumnHeader
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents tvRegHive As System.Windows.Forms.TreeView
    Friend WithEvents lvRegData As System.Windows.Forms.ListView
    Friend WithEvents mnuDeleteKey As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents KeyMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents DataMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuModifyItem As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeleteItem As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewKey As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemDataNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewString As System.Windows.Forms.MenuItem
    Friend WithEvents barStatus As System.Windows.Forms.StatusBar
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents CachePanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents mnuRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewDWORD As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRefreshCache As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCreateMonitor As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents CancelRequestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnRefreshCache As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuNewQWORD As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewMultiString As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewBinary As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyLabRegSyntax As System.Windows.Forms.MenuItem

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegEdit))
        Me.tvRegHive = New System.Windows.Forms.TreeView
        Me.KeyMenu = New System.Windows.Forms.ContextMenu
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuNewKey = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuDeleteKey = New System.Windows.Forms.MenuItem
        Me.mnuRefresh = New System.Windows.Forms.MenuItem
        Me.mnuRefreshCache = New System.Windows.Forms.MenuItem
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.lvRegData = New System.Windows.Forms.ListView
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colType = New System.Windows.Forms.ColumnHeader
        Me.colData = New System.Windows.Forms.ColumnHeader
        Me.DataMenu = New System.Windows.Forms.ContextMenu
        Me.mnuModifyItem = New System.Windows.Forms.MenuItem
        Me.mnuDeleteItem = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mnuItemDataNew = New System.Windows.Forms.MenuItem
        Me.mnuNewString = New System.Windows.Forms.MenuItem
        Me.mnuNewDWORD = New System.Windows.Forms.MenuItem
        Me.mnuNewQWORD = New System.Windows.Forms.MenuItem
        Me.mnuNewMultiString = New System.Windows.Forms.MenuItem
        Me.mnuNewBinary = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuCopyLabRegSyntax = New System.Windows.Forms.MenuItem
        Me.mnuCreateMonitor = New System.Windows.Forms.MenuItem
        Me.barStatus = New System.Windows.Forms.StatusBar
        Me.CachePanel = New System.Windows.Forms.StatusBarPanel
        Me.StatusPanel = New System.Windows.Forms.StatusBarPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton
        Me.btnRefreshCache = New System.Windows.Forms.ToolStripButton
        Me.CancelRequestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.CachePanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tvRegHive
        '
        Me.tvRegHive.ContextMenu = Me.KeyMenu
        Me.tvRegHive.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvRegHive.FullRowSelect = True
        Me.tvRegHive.HideSelection = False
        Me.tvRegHive.HotTracking = True
        Me.tvRegHive.ImageIndex = 0
        Me.tvRegHive.ImageList = Me.imgList
        Me.tvRegHive.Location = New System.Drawing.Point(0, 27)
        Me.tvRegHive.Name = "tvRegHive"
        Me.tvRegHive.SelectedImageIndex = 1
        Me.tvRegHive.Size = New System.Drawing.Size(279, 580)
        Me.tvRegHive.Sorted = True
        Me.tvRegHive.TabIndex = 0
        '
        'KeyMenu
        '
        Me.KeyMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.MenuItem9, Me.mnuDeleteKey, Me.mnuRefresh, Me.mnuRefreshCache})
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 0
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewKey})
        Me.MenuItem3.Text = "New"
        '
        'mnuNewKey
        '
        Me.mnuNewKey.Index = 0
        Me.mnuNewKey.Text = "Key"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.Text = "-"
        '
        'mnuDeleteKey
        '
        Me.mnuDeleteKey.Index = 2
        Me.mnuDeleteKey.Text = "Delete"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Index = 3
        Me.mnuRefresh.Text = "Refresh"
        '
        'mnuRefreshCache
        '
        Me.mnuRefreshCache.Index = 4
        Me.mnuRefreshCache.Text = "Refresh Cache"
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "")
        Me.imgList.Images.SetKeyName(1, "")
        Me.imgList.Images.SetKeyName(2, "")
        Me.imgList.Images.SetKeyName(3, "")
        Me.imgList.Images.SetKeyName(4, "")
        Me.imgList.Images.SetKeyName(5, "")
        Me.imgList.Images.SetKeyName(6, "")
        Me.imgList.Images.SetKeyName(7, "")
        '
        'lvRegData
        '
        Me.lvRegData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colType, Me.colData})
        Me.lvRegData.ContextMenu = Me.DataMenu
        Me.lvRegData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvRegData.Location = New System.Drawing.Point(282, 27)
        Me.lvRegData.MultiSelect = False
        Me.lvRegData.Name = "lvRegData"
        Me.lvRegData.Size = New System.Drawing.Size(654, 580)
        Me.lvRegData.SmallImageList = Me.imgList
        Me.lvRegData.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvRegData.TabIndex = 1
        Me.lvRegData.UseCompatibleStateImageBehavior = False
        Me.lvRegData.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 179
        '
        'colType
        '
        Me.colType.Text = "Type"
        Me.colType.Width = 88
        '
        'colData
        '
        Me.colData.Text = "Data"
        Me.colData.Width = 364
        '
        'DataMenu
        '
        Me.DataMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuModifyItem, Me.mnuDeleteItem, Me.MenuItem11, Me.mnuItemDataNew, Me.MenuItem1, Me.mnuCopyLabRegSyntax, Me.mnuCreateMonitor})
        '
        'mnuModifyItem
        '
        Me.mnuModifyItem.Index = 0
        Me.mnuModifyItem.Text = "Modify"
        '
        'mnuDeleteItem
        '
        Me.mnuDeleteItem.Index = 1
        Me.mnuDeleteItem.Text = "Delete"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 2
        Me.MenuItem11.Text = "-"
        '
        'mnuItemDataNew
        '
        Me.mnuItemDataNew.Index = 3
        Me.mnuItemDataNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewString, Me.mnuNewDWORD, Me.mnuNewQWORD, Me.mnuNewMultiString, Me.mnuNewBinary})
        Me.mnuItemDataNew.Text = "New"
        '
        'mnuNewString
        '
        Me.mnuNewString.Index = 0
        Me.mnuNewString.Text = "String Value"
        '
        'mnuNewDWORD
        '
        Me.mnuNewDWORD.Index = 1
        Me.mnuNewDWORD.Text = "DWORD Value"
        '
        'mnuNewQWORD
        '
        Me.mnuNewQWORD.Index = 2
        Me.mnuNewQWORD.Text = "QWORD Value"
        '
        'mnuNewMultiString
        '
        Me.mnuNewMultiString.Index = 3
        Me.mnuNewMultiString.Text = "Multi-String Value"
        '
        'mnuNewBinary
        '
        Me.mnuNewBinary.Index = 4
        Me.mnuNewBinary.Text = "Binary Value"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 4
        Me.MenuItem1.Text = "-"
        '
        'mnuCopyLabRegSyntax
        '
        Me.mnuCopyLabRegSyntax.Index = 5
        Me.mnuCopyLabRegSyntax.Text = "Copy LabReg Syntax"
        '
        'mnuCreateMonitor
        '
        Me.mnuCreateMonitor.Index = 6
        Me.mnuCreateMonitor.Text = "Create Monitor"
        '
        'barStatus
        '
        Me.barStatus.Location = New System.Drawing.Point(0, 607)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.CachePanel, Me.StatusPanel})
        Me.barStatus.ShowPanels = True
        Me.barStatus.Size = New System.Drawing.Size(936, 16)
        Me.barStatus.TabIndex = 2
        '
        'CachePanel
        '
        Me.CachePanel.Name = "CachePanel"
        Me.CachePanel.Width = 282
        '
        'StatusPanel
        '
        Me.StatusPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusPanel.Name = "StatusPanel"
        Me.StatusPanel.Width = 637
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lvRegData)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.tvRegHive)
        Me.Panel1.Controls.Add(Me.MenuStrip1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(936, 607)
        Me.Panel1.TabIndex = 5
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(279, 27)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 580)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRefresh, Me.btnRefreshCache, Me.CancelRequestToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(936, 27)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = Global.MireVia.My.Resources.Resources.Refresh_16x16
        Me.btnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(66, 20)
        Me.btnRefresh.Text = "Refresh"
        '
        'btnRefreshCache
        '
        Me.btnRefreshCache.Image = Global.MireVia.My.Resources.Resources.MonitorData
        Me.btnRefreshCache.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefreshCache.Name = "btnRefreshCache"
        Me.btnRefreshCache.Size = New System.Drawing.Size(119, 20)
        Me.btnRefreshCache.Text = "Reload the Cache"
        Me.btnRefreshCache.ToolTipText = "Reload the Cache resetting all navigation and reloading the tree below."
        '
        'CancelRequestToolStripMenuItem
        '
        Me.CancelRequestToolStripMenuItem.Image = Global.MireVia.My.Resources.Resources.Cancel
        Me.CancelRequestToolStripMenuItem.Name = "CancelRequestToolStripMenuItem"
        Me.CancelRequestToolStripMenuItem.Size = New System.Drawing.Size(116, 23)
        Me.CancelRequestToolStripMenuItem.Text = "Cancel Request"
        '
        'frmRegEdit
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(936, 623)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmRegEdit"
        Me.Text = "LTRegedit"
        CType(Me.CachePanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
