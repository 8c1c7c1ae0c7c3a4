<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProbeControlCenter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProbeControlCenter))
        Me.msMainMenu = New System.Windows.Forms.MenuStrip()
        Me.tsmiData = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiReloadMIBFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiViewHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tcMainTabs = New System.Windows.Forms.TabControl()
        Me.tpLibrary = New System.Windows.Forms.TabPage()
        Me.scLibraryContainer = New System.Windows.Forms.SplitContainer()
        Me.tsDeviceInventory = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.btnDeviceDelete = New System.Windows.Forms.ToolStripButton()
        Me.btnDeviceAdd = New System.Windows.Forms.ToolStripButton()
        Me.tvLibraryKnownDevices = New System.Windows.Forms.TreeView()
        Me.tcLibraryTabs = New System.Windows.Forms.TabControl()
        Me.tpInventory = New System.Windows.Forms.TabPage()
        Me.ucDILibraryInventory = New MireVia.ucProbeDeviceInformation()
        Me.tpDetection = New System.Windows.Forms.TabPage()
        Me.scLibraryDetection = New System.Windows.Forms.SplitContainer()
        Me.lvLibraryDetectionPath = New System.Windows.Forms.ListView()
        Me.lvchDetectionPath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ucDTLibraryDetection = New MireVia.ucProbeDetectionTemplate()
        Me.tpCollection = New System.Windows.Forms.TabPage()
        Me.scLibraryCollection = New System.Windows.Forms.SplitContainer()
        Me.lvLibraryCollectionPath = New System.Windows.Forms.ListView()
        Me.lvchCollectionPath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ucCTLibraryCollection = New MireVia.ucProbeCollectionTemplate()
        Me.tpDetectionTemplates = New System.Windows.Forms.TabPage()
        Me.scDetectionTemplates = New System.Windows.Forms.SplitContainer()
        Me.lvDetectionTemplates = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.cmsDetectionTemplates = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiDetectionTemplateAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDetectionTemplateRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDetectionTemplates = New System.Windows.Forms.ToolStrip()
        Me.btnDetectionTemplateDelete = New System.Windows.Forms.ToolStripButton()
        Me.btnDetectionTemplateAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ucDTDetectionTemplates = New MireVia.ucProbeDetectionTemplate()
        Me.tpCollectionTemplates = New System.Windows.Forms.TabPage()
        Me.scCollectionTemplates = New System.Windows.Forms.SplitContainer()
        Me.tsCollectionTemplates = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.btnCollectionTemplateDelete = New System.Windows.Forms.ToolStripButton()
        Me.btnCollectionTemplateAdd = New System.Windows.Forms.ToolStripButton()
        Me.lvCollectionTemplates = New System.Windows.Forms.ListView()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsCollectionTemplates = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiCollectionTemplateAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCollectionTemplateRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.ucCTCollectionTemplates = New MireVia.ucProbeCollectionTemplate()
        Me.bgwGetData = New System.ComponentModel.BackgroundWorker()
        Me.cmsDeviceMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiAddDetectionTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAddDevice = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRemoveDevice = New System.Windows.Forms.ToolStripMenuItem()
        Me.StoreMIBsInEvvaLinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.msMainMenu.SuspendLayout()
        Me.tcMainTabs.SuspendLayout()
        Me.tpLibrary.SuspendLayout()
        Me.scLibraryContainer.Panel1.SuspendLayout()
        Me.scLibraryContainer.Panel2.SuspendLayout()
        Me.scLibraryContainer.SuspendLayout()
        Me.tsDeviceInventory.SuspendLayout()
        Me.tcLibraryTabs.SuspendLayout()
        Me.tpInventory.SuspendLayout()
        Me.tpDetection.SuspendLayout()
        Me.scLibraryDetection.Panel1.SuspendLayout()
        Me.scLibraryDetection.Panel2.SuspendLayout()
        Me.scLibraryDetection.SuspendLayout()
        Me.tpCollection.SuspendLayout()
        Me.scLibraryCollection.Panel1.SuspendLayout()
        Me.scLibraryCollection.Panel2.SuspendLayout()
        Me.scLibraryCollection.SuspendLayout()
        Me.tpDetectionTemplates.SuspendLayout()
        Me.scDetectionTemplates.Panel1.SuspendLayout()
        Me.scDetectionTemplates.Panel2.SuspendLayout()
        Me.scDetectionTemplates.SuspendLayout()
        Me.cmsDetectionTemplates.SuspendLayout()
        Me.tsDetectionTemplates.SuspendLayout()
        Me.tpCollectionTemplates.SuspendLayout()
        Me.scCollectionTemplates.Panel1.SuspendLayout()
        Me.scCollectionTemplates.Panel2.SuspendLayout()
        Me.scCollectionTemplates.SuspendLayout()
        Me.tsCollectionTemplates.SuspendLayout()
        Me.cmsCollectionTemplates.SuspendLayout()
        Me.cmsDeviceMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'msMainMenu
        '
        Me.msMainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiData, Me.tsmiHelp})
        Me.msMainMenu.Location = New System.Drawing.Point(0, 0)
        Me.msMainMenu.Name = "msMainMenu"
        Me.msMainMenu.Size = New System.Drawing.Size(792, 24)
        Me.msMainMenu.TabIndex = 0
        '
        'tsmiData
        '
        Me.tsmiData.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiRefresh, Me.tsmiReloadMIBFiles, Me.StoreMIBsInEvvaLinToolStripMenuItem})
        Me.tsmiData.Name = "tsmiData"
        Me.tsmiData.Size = New System.Drawing.Size(43, 20)
        Me.tsmiData.Text = "Data"
        '
        'tsmiRefresh
        '
        Me.tsmiRefresh.Image = My.Resources.Resources.Refresh_16x16
        Me.tsmiRefresh.Name = "tsmiRefresh"
        Me.tsmiRefresh.Size = New System.Drawing.Size(191, 22)
        Me.tsmiRefresh.Text = "Refresh"
        '
        'tsmiReloadMIBFiles
        '
        Me.tsmiReloadMIBFiles.Image = CType(resources.GetObject("tsmiReloadMIBFiles.Image"), System.Drawing.Image)
        Me.tsmiReloadMIBFiles.Name = "tsmiReloadMIBFiles"
        Me.tsmiReloadMIBFiles.Size = New System.Drawing.Size(191, 22)
        Me.tsmiReloadMIBFiles.Text = "Reload MIB Files"
        '
        'tsmiHelp
        '
        Me.tsmiHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiViewHelp})
        Me.tsmiHelp.Name = "tsmiHelp"
        Me.tsmiHelp.Size = New System.Drawing.Size(44, 20)
        Me.tsmiHelp.Text = "Help"
        '
        'tsmiViewHelp
        '
        Me.tsmiViewHelp.Image = CType(resources.GetObject("tsmiViewHelp.Image"), System.Drawing.Image)
        Me.tsmiViewHelp.Name = "tsmiViewHelp"
        Me.tsmiViewHelp.Size = New System.Drawing.Size(127, 22)
        Me.tsmiViewHelp.Text = "View Help"
        '
        'tcMainTabs
        '
        Me.tcMainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcMainTabs.Controls.Add(Me.tpLibrary)
        Me.tcMainTabs.Controls.Add(Me.tpDetectionTemplates)
        Me.tcMainTabs.Controls.Add(Me.tpCollectionTemplates)
        Me.tcMainTabs.Location = New System.Drawing.Point(12, 27)
        Me.tcMainTabs.Name = "tcMainTabs"
        Me.tcMainTabs.SelectedIndex = 0
        Me.tcMainTabs.Size = New System.Drawing.Size(768, 533)
        Me.tcMainTabs.TabIndex = 1
        '
        'tpLibrary
        '
        Me.tpLibrary.Controls.Add(Me.scLibraryContainer)
        Me.tpLibrary.Location = New System.Drawing.Point(4, 22)
        Me.tpLibrary.Name = "tpLibrary"
        Me.tpLibrary.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLibrary.Size = New System.Drawing.Size(760, 507)
        Me.tpLibrary.TabIndex = 0
        Me.tpLibrary.Text = "Library"
        Me.tpLibrary.UseVisualStyleBackColor = True
        '
        'scLibraryContainer
        '
        Me.scLibraryContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.scLibraryContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scLibraryContainer.Location = New System.Drawing.Point(3, 3)
        Me.scLibraryContainer.Name = "scLibraryContainer"
        '
        'scLibraryContainer.Panel1
        '
        Me.scLibraryContainer.Panel1.Controls.Add(Me.tsDeviceInventory)
        Me.scLibraryContainer.Panel1.Controls.Add(Me.tvLibraryKnownDevices)
        '
        'scLibraryContainer.Panel2
        '
        Me.scLibraryContainer.Panel2.Controls.Add(Me.tcLibraryTabs)
        Me.scLibraryContainer.Size = New System.Drawing.Size(754, 501)
        Me.scLibraryContainer.SplitterDistance = 247
        Me.scLibraryContainer.TabIndex = 0
        '
        'tsDeviceInventory
        '
        Me.tsDeviceInventory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsDeviceInventory.AutoSize = False
        Me.tsDeviceInventory.Dock = System.Windows.Forms.DockStyle.None
        Me.tsDeviceInventory.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDeviceInventory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.btnDeviceDelete, Me.btnDeviceAdd})
        Me.tsDeviceInventory.Location = New System.Drawing.Point(0, 0)
        Me.tsDeviceInventory.Name = "tsDeviceInventory"
        Me.tsDeviceInventory.Size = New System.Drawing.Size(244, 25)
        Me.tsDeviceInventory.TabIndex = 0
        Me.tsDeviceInventory.Text = "Device Library Toolstrip"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(90, 22)
        Me.ToolStripLabel1.Text = " Known Devices"
        '
        'btnDeviceDelete
        '
        Me.btnDeviceDelete.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnDeviceDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeviceDelete.Image = My.Resources.Resources.delete
        Me.btnDeviceDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeviceDelete.Name = "btnDeviceDelete"
        Me.btnDeviceDelete.Size = New System.Drawing.Size(23, 22)
        Me.btnDeviceDelete.Text = "Delete Device"
        '
        'btnDeviceAdd
        '
        Me.btnDeviceAdd.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnDeviceAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeviceAdd.Image = My.Resources.Resources.add
        Me.btnDeviceAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeviceAdd.Name = "btnDeviceAdd"
        Me.btnDeviceAdd.Size = New System.Drawing.Size(23, 22)
        Me.btnDeviceAdd.Text = "Add Device"
        '
        'tvLibraryKnownDevices
        '
        Me.tvLibraryKnownDevices.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvLibraryKnownDevices.HideSelection = False
        Me.tvLibraryKnownDevices.Location = New System.Drawing.Point(3, 28)
        Me.tvLibraryKnownDevices.Name = "tvLibraryKnownDevices"
        Me.tvLibraryKnownDevices.Size = New System.Drawing.Size(237, 468)
        Me.tvLibraryKnownDevices.TabIndex = 1
        '
        'tcLibraryTabs
        '
        Me.tcLibraryTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcLibraryTabs.Controls.Add(Me.tpInventory)
        Me.tcLibraryTabs.Controls.Add(Me.tpDetection)
        Me.tcLibraryTabs.Controls.Add(Me.tpCollection)
        Me.tcLibraryTabs.Location = New System.Drawing.Point(3, 3)
        Me.tcLibraryTabs.Name = "tcLibraryTabs"
        Me.tcLibraryTabs.SelectedIndex = 0
        Me.tcLibraryTabs.Size = New System.Drawing.Size(498, 491)
        Me.tcLibraryTabs.TabIndex = 0
        '
        'tpInventory
        '
        Me.tpInventory.Controls.Add(Me.ucDILibraryInventory)
        Me.tpInventory.Location = New System.Drawing.Point(4, 22)
        Me.tpInventory.Name = "tpInventory"
        Me.tpInventory.Size = New System.Drawing.Size(490, 465)
        Me.tpInventory.TabIndex = 2
        Me.tpInventory.Text = "Inventory"
        Me.tpInventory.UseVisualStyleBackColor = True
        '
        'ucDILibraryInventory
        '
        Me.ucDILibraryInventory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucDILibraryInventory.Location = New System.Drawing.Point(3, 3)
        Me.ucDILibraryInventory.Name = "ucDILibraryInventory"
        Me.ucDILibraryInventory.Size = New System.Drawing.Size(484, 459)
        Me.ucDILibraryInventory.TabIndex = 0
        '
        'tpDetection
        '
        Me.tpDetection.Controls.Add(Me.scLibraryDetection)
        Me.tpDetection.Location = New System.Drawing.Point(4, 22)
        Me.tpDetection.Name = "tpDetection"
        Me.tpDetection.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDetection.Size = New System.Drawing.Size(490, 465)
        Me.tpDetection.TabIndex = 0
        Me.tpDetection.Text = "Detection"
        Me.tpDetection.UseVisualStyleBackColor = True
        '
        'scLibraryDetection
        '
        Me.scLibraryDetection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scLibraryDetection.Location = New System.Drawing.Point(3, 3)
        Me.scLibraryDetection.Name = "scLibraryDetection"
        '
        'scLibraryDetection.Panel1
        '
        Me.scLibraryDetection.Panel1.Controls.Add(Me.lvLibraryDetectionPath)
        '
        'scLibraryDetection.Panel2
        '
        Me.scLibraryDetection.Panel2.Controls.Add(Me.ucDTLibraryDetection)
        Me.scLibraryDetection.Size = New System.Drawing.Size(484, 459)
        Me.scLibraryDetection.SplitterDistance = 189
        Me.scLibraryDetection.TabIndex = 1
        '
        'lvLibraryDetectionPath
        '
        Me.lvLibraryDetectionPath.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvLibraryDetectionPath.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvchDetectionPath})
        Me.lvLibraryDetectionPath.FullRowSelect = True
        Me.lvLibraryDetectionPath.HideSelection = False
        Me.lvLibraryDetectionPath.Location = New System.Drawing.Point(0, 0)
        Me.lvLibraryDetectionPath.MultiSelect = False
        Me.lvLibraryDetectionPath.Name = "lvLibraryDetectionPath"
        Me.lvLibraryDetectionPath.Size = New System.Drawing.Size(186, 459)
        Me.lvLibraryDetectionPath.TabIndex = 0
        Me.lvLibraryDetectionPath.UseCompatibleStateImageBehavior = False
        Me.lvLibraryDetectionPath.View = System.Windows.Forms.View.Details
        '
        'lvchDetectionPath
        '
        Me.lvchDetectionPath.Text = "Detection Path"
        Me.lvchDetectionPath.Width = 181
        '
        'ucDTLibraryDetection
        '
        Me.ucDTLibraryDetection.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucDTLibraryDetection.Location = New System.Drawing.Point(3, 3)
        Me.ucDTLibraryDetection.Name = "ucDTLibraryDetection"
        Me.ucDTLibraryDetection.Size = New System.Drawing.Size(285, 453)
        Me.ucDTLibraryDetection.TabIndex = 0
        '
        'tpCollection
        '
        Me.tpCollection.Controls.Add(Me.scLibraryCollection)
        Me.tpCollection.Location = New System.Drawing.Point(4, 22)
        Me.tpCollection.Name = "tpCollection"
        Me.tpCollection.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCollection.Size = New System.Drawing.Size(490, 465)
        Me.tpCollection.TabIndex = 1
        Me.tpCollection.Text = "Collection"
        Me.tpCollection.UseVisualStyleBackColor = True
        '
        'scLibraryCollection
        '
        Me.scLibraryCollection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scLibraryCollection.Location = New System.Drawing.Point(3, 3)
        Me.scLibraryCollection.Name = "scLibraryCollection"
        '
        'scLibraryCollection.Panel1
        '
        Me.scLibraryCollection.Panel1.Controls.Add(Me.lvLibraryCollectionPath)
        '
        'scLibraryCollection.Panel2
        '
        Me.scLibraryCollection.Panel2.Controls.Add(Me.ucCTLibraryCollection)
        Me.scLibraryCollection.Size = New System.Drawing.Size(484, 459)
        Me.scLibraryCollection.SplitterDistance = 189
        Me.scLibraryCollection.TabIndex = 1
        '
        'lvLibraryCollectionPath
        '
        Me.lvLibraryCollectionPath.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvLibraryCollectionPath.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvchCollectionPath})
        Me.lvLibraryCollectionPath.FullRowSelect = True
        Me.lvLibraryCollectionPath.HideSelection = False
        Me.lvLibraryCollectionPath.Location = New System.Drawing.Point(0, 0)
        Me.lvLibraryCollectionPath.MultiSelect = False
        Me.lvLibraryCollectionPath.Name = "lvLibraryCollectionPath"
        Me.lvLibraryCollectionPath.Size = New System.Drawing.Size(186, 459)
        Me.lvLibraryCollectionPath.TabIndex = 0
        Me.lvLibraryCollectionPath.UseCompatibleStateImageBehavior = False
        Me.lvLibraryCollectionPath.View = System.Windows.Forms.View.Details
        '
        'lvchCollectionPath
        '
        Me.lvchCollectionPath.Text = "Collection Path"
        Me.lvchCollectionPath.Width = 181
        '
        'ucCTLibraryCollection
        '
        Me.ucCTLibraryCollection.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucCTLibraryCollection.Location = New System.Drawing.Point(3, 3)
        Me.ucCTLibraryCollection.Name = "ucCTLibraryCollection"
        Me.ucCTLibraryCollection.Size = New System.Drawing.Size(285, 453)
        Me.ucCTLibraryCollection.TabIndex = 0
        '
        'tpDetectionTemplates
        '
        Me.tpDetectionTemplates.Controls.Add(Me.scDetectionTemplates)
        Me.tpDetectionTemplates.Location = New System.Drawing.Point(4, 22)
        Me.tpDetectionTemplates.Name = "tpDetectionTemplates"
        Me.tpDetectionTemplates.Size = New System.Drawing.Size(760, 507)
        Me.tpDetectionTemplates.TabIndex = 2
        Me.tpDetectionTemplates.Text = "Detection Templates"
        Me.tpDetectionTemplates.UseVisualStyleBackColor = True
        '
        'scDetectionTemplates
        '
        Me.scDetectionTemplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scDetectionTemplates.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.scDetectionTemplates.Location = New System.Drawing.Point(3, 3)
        Me.scDetectionTemplates.Name = "scDetectionTemplates"
        '
        'scDetectionTemplates.Panel1
        '
        Me.scDetectionTemplates.Panel1.Controls.Add(Me.lvDetectionTemplates)
        Me.scDetectionTemplates.Panel1.Controls.Add(Me.tsDetectionTemplates)
        '
        'scDetectionTemplates.Panel2
        '
        Me.scDetectionTemplates.Panel2.Controls.Add(Me.ucDTDetectionTemplates)
        Me.scDetectionTemplates.Size = New System.Drawing.Size(748, 491)
        Me.scDetectionTemplates.SplitterDistance = 247
        Me.scDetectionTemplates.TabIndex = 0
        '
        'lvDetectionTemplates
        '
        Me.lvDetectionTemplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvDetectionTemplates.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvDetectionTemplates.ContextMenuStrip = Me.cmsDetectionTemplates
        Me.lvDetectionTemplates.FullRowSelect = True
        Me.lvDetectionTemplates.HideSelection = False
        Me.lvDetectionTemplates.Location = New System.Drawing.Point(3, 28)
        Me.lvDetectionTemplates.Name = "lvDetectionTemplates"
        Me.lvDetectionTemplates.Size = New System.Drawing.Size(237, 456)
        Me.lvDetectionTemplates.TabIndex = 1
        Me.lvDetectionTemplates.UseCompatibleStateImageBehavior = False
        Me.lvDetectionTemplates.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 112
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Applies To"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Results In"
        '
        'cmsDetectionTemplates
        '
        Me.cmsDetectionTemplates.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDetectionTemplateAdd, Me.tsmiDetectionTemplateRemove})
        Me.cmsDetectionTemplates.Name = "cmsDetectionTemplates"
        Me.cmsDetectionTemplates.Size = New System.Drawing.Size(171, 48)
        '
        'tsmiDetectionTemplateAdd
        '
        Me.tsmiDetectionTemplateAdd.Name = "tsmiDetectionTemplateAdd"
        Me.tsmiDetectionTemplateAdd.Size = New System.Drawing.Size(170, 22)
        Me.tsmiDetectionTemplateAdd.Text = "Add Template"
        '
        'tsmiDetectionTemplateRemove
        '
        Me.tsmiDetectionTemplateRemove.Name = "tsmiDetectionTemplateRemove"
        Me.tsmiDetectionTemplateRemove.Size = New System.Drawing.Size(170, 22)
        Me.tsmiDetectionTemplateRemove.Text = "Remove Template"
        '
        'tsDetectionTemplates
        '
        Me.tsDetectionTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsDetectionTemplates.AutoSize = False
        Me.tsDetectionTemplates.Dock = System.Windows.Forms.DockStyle.None
        Me.tsDetectionTemplates.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDetectionTemplates.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnDetectionTemplateDelete, Me.btnDetectionTemplateAdd, Me.ToolStripLabel2})
        Me.tsDetectionTemplates.Location = New System.Drawing.Point(0, 0)
        Me.tsDetectionTemplates.Name = "tsDetectionTemplates"
        Me.tsDetectionTemplates.Size = New System.Drawing.Size(244, 25)
        Me.tsDetectionTemplates.TabIndex = 0
        Me.tsDetectionTemplates.Text = "ToolStrip1"
        '
        'btnDetectionTemplateDelete
        '
        Me.btnDetectionTemplateDelete.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnDetectionTemplateDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDetectionTemplateDelete.Image = My.Resources.Resources.delete
        Me.btnDetectionTemplateDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDetectionTemplateDelete.Name = "btnDetectionTemplateDelete"
        Me.btnDetectionTemplateDelete.Size = New System.Drawing.Size(23, 22)
        Me.btnDetectionTemplateDelete.Text = "Delete Detection Template"
        '
        'btnDetectionTemplateAdd
        '
        Me.btnDetectionTemplateAdd.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnDetectionTemplateAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDetectionTemplateAdd.Image = My.Resources.Resources.add
        Me.btnDetectionTemplateAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDetectionTemplateAdd.Name = "btnDetectionTemplateAdd"
        Me.btnDetectionTemplateAdd.Size = New System.Drawing.Size(23, 22)
        Me.btnDetectionTemplateAdd.Text = "Add Detection Template"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(133, 22)
        Me.ToolStripLabel2.Text = "All Detection Templates"
        '
        'ucDTDetectionTemplates
        '
        Me.ucDTDetectionTemplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucDTDetectionTemplates.Location = New System.Drawing.Point(3, 3)
        Me.ucDTDetectionTemplates.Name = "ucDTDetectionTemplates"
        Me.ucDTDetectionTemplates.Size = New System.Drawing.Size(487, 481)
        Me.ucDTDetectionTemplates.TabIndex = 0
        '
        'tpCollectionTemplates
        '
        Me.tpCollectionTemplates.Controls.Add(Me.scCollectionTemplates)
        Me.tpCollectionTemplates.Location = New System.Drawing.Point(4, 22)
        Me.tpCollectionTemplates.Name = "tpCollectionTemplates"
        Me.tpCollectionTemplates.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCollectionTemplates.Size = New System.Drawing.Size(760, 507)
        Me.tpCollectionTemplates.TabIndex = 1
        Me.tpCollectionTemplates.Text = "Collection Templates"
        Me.tpCollectionTemplates.UseVisualStyleBackColor = True
        '
        'scCollectionTemplates
        '
        Me.scCollectionTemplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scCollectionTemplates.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.scCollectionTemplates.Location = New System.Drawing.Point(3, 3)
        Me.scCollectionTemplates.Name = "scCollectionTemplates"
        '
        'scCollectionTemplates.Panel1
        '
        Me.scCollectionTemplates.Panel1.Controls.Add(Me.tsCollectionTemplates)
        Me.scCollectionTemplates.Panel1.Controls.Add(Me.lvCollectionTemplates)
        '
        'scCollectionTemplates.Panel2
        '
        Me.scCollectionTemplates.Panel2.Controls.Add(Me.ucCTCollectionTemplates)
        Me.scCollectionTemplates.Size = New System.Drawing.Size(748, 491)
        Me.scCollectionTemplates.SplitterDistance = 247
        Me.scCollectionTemplates.TabIndex = 0
        '
        'tsCollectionTemplates
        '
        Me.tsCollectionTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsCollectionTemplates.AutoSize = False
        Me.tsCollectionTemplates.Dock = System.Windows.Forms.DockStyle.None
        Me.tsCollectionTemplates.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsCollectionTemplates.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3, Me.btnCollectionTemplateDelete, Me.btnCollectionTemplateAdd})
        Me.tsCollectionTemplates.Location = New System.Drawing.Point(0, 0)
        Me.tsCollectionTemplates.Name = "tsCollectionTemplates"
        Me.tsCollectionTemplates.Size = New System.Drawing.Size(244, 25)
        Me.tsCollectionTemplates.TabIndex = 0
        Me.tsCollectionTemplates.Text = "Collection Template Toolstrip"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripLabel3.Text = "All Collection Templates"
        '
        'btnCollectionTemplateDelete
        '
        Me.btnCollectionTemplateDelete.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnCollectionTemplateDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCollectionTemplateDelete.Image = My.Resources.Resources.delete
        Me.btnCollectionTemplateDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCollectionTemplateDelete.Name = "btnCollectionTemplateDelete"
        Me.btnCollectionTemplateDelete.Size = New System.Drawing.Size(23, 22)
        Me.btnCollectionTemplateDelete.Text = "Delete Collection Template"
        '
        'btnCollectionTemplateAdd
        '
        Me.btnCollectionTemplateAdd.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnCollectionTemplateAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCollectionTemplateAdd.Image = My.Resources.Resources.add
        Me.btnCollectionTemplateAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCollectionTemplateAdd.Name = "btnCollectionTemplateAdd"
        Me.btnCollectionTemplateAdd.Size = New System.Drawing.Size(23, 22)
        Me.btnCollectionTemplateAdd.Text = "Add Collection Template"
        '
        'lvCollectionTemplates
        '
        Me.lvCollectionTemplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvCollectionTemplates.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvCollectionTemplates.ContextMenuStrip = Me.cmsCollectionTemplates
        Me.lvCollectionTemplates.FullRowSelect = True
        Me.lvCollectionTemplates.HideSelection = False
        Me.lvCollectionTemplates.Location = New System.Drawing.Point(3, 28)
        Me.lvCollectionTemplates.Name = "lvCollectionTemplates"
        Me.lvCollectionTemplates.Size = New System.Drawing.Size(237, 456)
        Me.lvCollectionTemplates.TabIndex = 1
        Me.lvCollectionTemplates.UseCompatibleStateImageBehavior = False
        Me.lvCollectionTemplates.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Name"
        Me.ColumnHeader4.Width = 92
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Subroutine?"
        Me.ColumnHeader5.Width = 70
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Terminates?"
        Me.ColumnHeader6.Width = 71
        '
        'cmsCollectionTemplates
        '
        Me.cmsCollectionTemplates.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCollectionTemplateAdd, Me.tsmiCollectionTemplateRemove})
        Me.cmsCollectionTemplates.Name = "cmsDetectionTemplates"
        Me.cmsCollectionTemplates.Size = New System.Drawing.Size(171, 48)
        '
        'tsmiCollectionTemplateAdd
        '
        Me.tsmiCollectionTemplateAdd.Name = "tsmiCollectionTemplateAdd"
        Me.tsmiCollectionTemplateAdd.Size = New System.Drawing.Size(170, 22)
        Me.tsmiCollectionTemplateAdd.Text = "Add Template"
        '
        'tsmiCollectionTemplateRemove
        '
        Me.tsmiCollectionTemplateRemove.Name = "tsmiCollectionTemplateRemove"
        Me.tsmiCollectionTemplateRemove.Size = New System.Drawing.Size(170, 22)
        Me.tsmiCollectionTemplateRemove.Text = "Remove Template"
        '
        'ucCTCollectionTemplates
        '
        Me.ucCTCollectionTemplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucCTCollectionTemplates.Location = New System.Drawing.Point(3, 3)
        Me.ucCTCollectionTemplates.Name = "ucCTCollectionTemplates"
        Me.ucCTCollectionTemplates.Size = New System.Drawing.Size(487, 481)
        Me.ucCTCollectionTemplates.TabIndex = 0
        '
        'cmsDeviceMenu
        '
        Me.cmsDeviceMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAddDetectionTemplate, Me.tsmiAddDevice, Me.tsmiRemoveDevice})
        Me.cmsDeviceMenu.Name = "cmsDeviceMenu"
        Me.cmsDeviceMenu.Size = New System.Drawing.Size(204, 70)
        '
        'tsmiAddDetectionTemplate
        '
        Me.tsmiAddDetectionTemplate.Name = "tsmiAddDetectionTemplate"
        Me.tsmiAddDetectionTemplate.Size = New System.Drawing.Size(203, 22)
        Me.tsmiAddDetectionTemplate.Text = "Add Detection Template"
        '
        'tsmiAddDevice
        '
        Me.tsmiAddDevice.Name = "tsmiAddDevice"
        Me.tsmiAddDevice.Size = New System.Drawing.Size(203, 22)
        Me.tsmiAddDevice.Text = "Add Device"
        '
        'tsmiRemoveDevice
        '
        Me.tsmiRemoveDevice.Name = "tsmiRemoveDevice"
        Me.tsmiRemoveDevice.Size = New System.Drawing.Size(203, 22)
        Me.tsmiRemoveDevice.Text = "Remove Device"
        '
        'StoreMIBsInEvvaLinToolStripMenuItem
        '
        Me.StoreMIBsInEvvaLinToolStripMenuItem.Name = "StoreMIBsInEvvaLinToolStripMenuItem"
        Me.StoreMIBsInEvvaLinToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.StoreMIBsInEvvaLinToolStripMenuItem.Text = "Store MIBs in Orbitra"
        '
        'frmProbeControlCenter
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(792, 576)
        Me.Controls.Add(Me.tcMainTabs)
        Me.Controls.Add(Me.msMainMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.msMainMenu
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmProbeControlCenter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Probe Template Management - Orbitra Control Center"
        Me.msMainMenu.ResumeLayout(False)
        Me.msMainMenu.PerformLayout()
        Me.tcMainTabs.ResumeLayout(False)
        Me.tpLibrary.ResumeLayout(False)
        Me.scLibraryContainer.Panel1.ResumeLayout(False)
        Me.scLibraryContainer.Panel2.ResumeLayout(False)
        Me.scLibraryContainer.ResumeLayout(False)
        Me.tsDeviceInventory.ResumeLayout(False)
        Me.tsDeviceInventory.PerformLayout()
        Me.tcLibraryTabs.ResumeLayout(False)
        Me.tpInventory.ResumeLayout(False)
        Me.tpDetection.ResumeLayout(False)
        Me.scLibraryDetection.Panel1.ResumeLayout(False)
        Me.scLibraryDetection.Panel2.ResumeLayout(False)
        Me.scLibraryDetection.ResumeLayout(False)
        Me.tpCollection.ResumeLayout(False)
        Me.scLibraryCollection.Panel1.ResumeLayout(False)
        Me.scLibraryCollection.Panel2.ResumeLayout(False)
        Me.scLibraryCollection.ResumeLayout(False)
        Me.tpDetectionTemplates.ResumeLayout(False)
        Me.scDetectionTemplates.Panel1.ResumeLayout(False)
        Me.scDetectionTemplates.Panel2.ResumeLayout(False)
        Me.scDetectionTemplates.ResumeLayout(False)
        Me.cmsDetectionTemplates.ResumeLayout(False)
        Me.tsDetectionTemplates.ResumeLayout(False)
        Me.tsDetectionTemplates.PerformLayout()
        Me.tpCollectionTemplates.ResumeLayout(False)
        Me.scCollectionTemplates.Panel1.ResumeLayout(False)
        Me.scCollectionTemplates.Panel2.ResumeLayout(False)
        Me.scCollectionTemplates.ResumeLayout(False)
        Me.tsCollectionTemplates.ResumeLayout(False)
        Me.tsCollectionTemplates.PerformLayout()
        Me.cmsCollectionTemplates.ResumeLayout(False)
        Me.cmsDeviceMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents scLibraryContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents tcMainTabs As System.Windows.Forms.TabControl
    Friend WithEvents tpLibrary As System.Windows.Forms.TabPage
    Friend WithEvents tcLibraryTabs As System.Windows.Forms.TabControl
    Friend WithEvents tpDetection As System.Windows.Forms.TabPage
    Friend WithEvents tpCollection As System.Windows.Forms.TabPage
    Friend WithEvents tpInventory As System.Windows.Forms.TabPage
    Friend WithEvents tpCollectionTemplates As System.Windows.Forms.TabPage
    Friend WithEvents tsCollectionTemplates As System.Windows.Forms.ToolStrip
    Friend WithEvents lvCollectionTemplates As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tpDetectionTemplates As System.Windows.Forms.TabPage
    Friend WithEvents tsDetectionTemplates As System.Windows.Forms.ToolStrip
    Friend WithEvents lvDetectionTemplates As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents msMainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents btnCollectionTemplateAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCollectionTemplateDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDetectionTemplateAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDetectionTemplateDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents scCollectionTemplates As System.Windows.Forms.SplitContainer
    Friend WithEvents scDetectionTemplates As System.Windows.Forms.SplitContainer
    Friend WithEvents tvLibraryKnownDevices As System.Windows.Forms.TreeView
    Friend WithEvents ucCTCollectionTemplates As MireVia.ucProbeCollectionTemplate
    Friend WithEvents scLibraryDetection As System.Windows.Forms.SplitContainer
    Friend WithEvents lvLibraryDetectionPath As System.Windows.Forms.ListView
    Friend WithEvents lvchDetectionPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents scLibraryCollection As System.Windows.Forms.SplitContainer
    Friend WithEvents lvLibraryCollectionPath As System.Windows.Forms.ListView
    Friend WithEvents lvchCollectionPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents ucCTLibraryCollection As MireVia.ucProbeCollectionTemplate
    Friend WithEvents ucDTLibraryDetection As MireVia.ucProbeDetectionTemplate
    Friend WithEvents ucDTDetectionTemplates As MireVia.ucProbeDetectionTemplate
    Friend WithEvents bgwGetData As System.ComponentModel.BackgroundWorker
    Friend WithEvents ucDILibraryInventory As MireVia.ucProbeDeviceInformation
    Friend WithEvents tsmiData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiViewHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDeviceMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiAddDetectionTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDeviceInventory As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnDeviceDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDeviceAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsmiReloadMIBFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRemoveDevice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAddDevice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDetectionTemplates As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiDetectionTemplateAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDetectionTemplateRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsCollectionTemplates As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiCollectionTemplateAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCollectionTemplateRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StoreMIBsInEvvaLinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
