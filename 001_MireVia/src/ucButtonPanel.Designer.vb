<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucButtonPanel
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
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.btnMain = New System.Windows.Forms.Button()
        Me.mnuSettings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAddNewItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAddNewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuResetToDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetToGlobal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSystemConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyToDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyToUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyToAllUsers = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLoadFromUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuResetAllUsersToDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetUserToDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuResetAllUsersToGlobal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetUserToGlobal = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlButton = New System.Windows.Forms.Panel()
        Me.mnuOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAddtoFavorites = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveFromFavorites = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRemoveItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDuplicateItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSettings.SuspendLayout()
        Me.pnlButton.SuspendLayout()
        Me.mnuOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 29)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(150, 0)
        Me.pnlMain.TabIndex = 0
        '
        'btnMain
        '
        Me.btnMain.AllowDrop = True
        Me.btnMain.AutoEllipsis = True
        Me.btnMain.ContextMenuStrip = Me.mnuSettings
        Me.btnMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMain.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(107, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnMain.FlatAppearance.MouseDownBackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMain.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(107, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(67, Byte), Integer))
        Me.btnMain.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMain.Location = New System.Drawing.Point(0, 0)
        Me.btnMain.Name = "btnMain"
        Me.btnMain.Size = New System.Drawing.Size(150, 29)
        Me.btnMain.TabIndex = 1
        Me.btnMain.Text = "Default"
        Me.btnMain.UseVisualStyleBackColor = False
        '
        'mnuSettings
        '
        Me.mnuSettings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddNewItem, Me.ToolStripSeparator3, Me.mnuAddNewMenu, Me.mnuRemoveMenu, Me.mnuEditMenu, Me.ToolStripSeparator1, Me.mnuResetToDefault, Me.mnuResetToGlobal, Me.mnuSystemConfig})
        Me.mnuSettings.Name = "ContextMenuStrip1"
        Me.mnuSettings.Size = New System.Drawing.Size(204, 170)
        '
        'mnuAddNewItem
        '
        Me.mnuAddNewItem.Name = "mnuAddNewItem"
        Me.mnuAddNewItem.Size = New System.Drawing.Size(203, 22)
        Me.mnuAddNewItem.Text = "Add a New Item"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(200, 6)
        '
        'mnuAddNewMenu
        '
        Me.mnuAddNewMenu.Name = "mnuAddNewMenu"
        Me.mnuAddNewMenu.Size = New System.Drawing.Size(203, 22)
        Me.mnuAddNewMenu.Text = "Add a New Menu"
        '
        'mnuRemoveMenu
        '
        Me.mnuRemoveMenu.Name = "mnuRemoveMenu"
        Me.mnuRemoveMenu.Size = New System.Drawing.Size(203, 22)
        Me.mnuRemoveMenu.Text = "Remove this Menu"
        '
        'mnuEditMenu
        '
        Me.mnuEditMenu.Name = "mnuEditMenu"
        Me.mnuEditMenu.Size = New System.Drawing.Size(203, 22)
        Me.mnuEditMenu.Text = "Edit this Menu"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(200, 6)
        '
        'mnuResetToDefault
        '
        Me.mnuResetToDefault.Name = "mnuResetToDefault"
        Me.mnuResetToDefault.Size = New System.Drawing.Size(203, 22)
        Me.mnuResetToDefault.Text = "Reset to Default"
        '
        'mnuResetToGlobal
        '
        Me.mnuResetToGlobal.Name = "mnuResetToGlobal"
        Me.mnuResetToGlobal.Size = New System.Drawing.Size(203, 22)
        Me.mnuResetToGlobal.Text = "Reset to Global Standard"
        Me.mnuResetToGlobal.ToolTipText = "The Global standard is a Community Menu updated by Northwind System Professionals"
        '
        'mnuSystemConfig
        '
        Me.mnuSystemConfig.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyToDefault, Me.mnuCopyToUser, Me.mnuCopyToAllUsers, Me.ToolStripSeparator4, Me.mnuLoadFromUser, Me.ToolStripSeparator5, Me.mnuResetAllUsersToDefault, Me.mnuResetUserToDefault, Me.ToolStripSeparator6, Me.mnuResetAllUsersToGlobal, Me.mnuResetUserToGlobal})
        Me.mnuSystemConfig.Name = "mnuSystemConfig"
        Me.mnuSystemConfig.Size = New System.Drawing.Size(203, 22)
        Me.mnuSystemConfig.Text = "Menu Management"
        '
        'mnuCopyToDefault
        '
        Me.mnuCopyToDefault.Name = "mnuCopyToDefault"
        Me.mnuCopyToDefault.Size = New System.Drawing.Size(251, 22)
        Me.mnuCopyToDefault.Text = "Copy to Default"
        '
        'mnuCopyToUser
        '
        Me.mnuCopyToUser.Name = "mnuCopyToUser"
        Me.mnuCopyToUser.Size = New System.Drawing.Size(251, 22)
        Me.mnuCopyToUser.Text = "Copy to User"
        '
        'mnuCopyToAllUsers
        '
        Me.mnuCopyToAllUsers.Name = "mnuCopyToAllUsers"
        Me.mnuCopyToAllUsers.Size = New System.Drawing.Size(251, 22)
        Me.mnuCopyToAllUsers.Text = "Copy to All Users"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(248, 6)
        '
        'mnuLoadFromUser
        '
        Me.mnuLoadFromUser.Name = "mnuLoadFromUser"
        Me.mnuLoadFromUser.Size = New System.Drawing.Size(251, 22)
        Me.mnuLoadFromUser.Text = "Load from User"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(248, 6)
        '
        'mnuResetAllUsersToDefault
        '
        Me.mnuResetAllUsersToDefault.Name = "mnuResetAllUsersToDefault"
        Me.mnuResetAllUsersToDefault.Size = New System.Drawing.Size(251, 22)
        Me.mnuResetAllUsersToDefault.Text = "Reset All Users to Default"
        '
        'mnuResetUserToDefault
        '
        Me.mnuResetUserToDefault.Name = "mnuResetUserToDefault"
        Me.mnuResetUserToDefault.Size = New System.Drawing.Size(251, 22)
        Me.mnuResetUserToDefault.Text = "Reset User to Default"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(248, 6)
        '
        'mnuResetAllUsersToGlobal
        '
        Me.mnuResetAllUsersToGlobal.Name = "mnuResetAllUsersToGlobal"
        Me.mnuResetAllUsersToGlobal.Size = New System.Drawing.Size(251, 22)
        Me.mnuResetAllUsersToGlobal.Text = "Reset All Users to Global Standard"
        '
        'mnuResetUserToGlobal
        '
        Me.mnuResetUserToGlobal.Name = "mnuResetUserToGlobal"
        Me.mnuResetUserToGlobal.Size = New System.Drawing.Size(251, 22)
        Me.mnuResetUserToGlobal.Text = "Reset User to Global Standard"
        '
        'pnlButton
        '
        Me.pnlButton.AllowDrop = True
        Me.pnlButton.Controls.Add(Me.btnMain)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlButton.Location = New System.Drawing.Point(0, 0)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(150, 29)
        Me.pnlButton.TabIndex = 2
        '
        'mnuOptions
        '
        Me.mnuOptions.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddtoFavorites, Me.mnuRemoveFromFavorites, Me.ToolStripSeparator2, Me.mnuRemoveItem, Me.mnuEditItem, Me.mnuDuplicateItem})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(206, 120)
        '
        'mnuAddtoFavorites
        '
        Me.mnuAddtoFavorites.Name = "mnuAddtoFavorites"
        Me.mnuAddtoFavorites.Size = New System.Drawing.Size(205, 22)
        Me.mnuAddtoFavorites.Text = "Add to Favorites"
        '
        'mnuRemoveFromFavorites
        '
        Me.mnuRemoveFromFavorites.Name = "mnuRemoveFromFavorites"
        Me.mnuRemoveFromFavorites.Size = New System.Drawing.Size(205, 22)
        Me.mnuRemoveFromFavorites.Text = "Remove From Favorites"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(202, 6)
        '
        'mnuRemoveItem
        '
        Me.mnuRemoveItem.Name = "mnuRemoveItem"
        Me.mnuRemoveItem.Size = New System.Drawing.Size(205, 22)
        Me.mnuRemoveItem.Text = "Remove this Item"
        '
        'mnuEditItem
        '
        Me.mnuEditItem.Name = "mnuEditItem"
        Me.mnuEditItem.Size = New System.Drawing.Size(205, 22)
        Me.mnuEditItem.Text = "Edit this Item"
        '
        'mnuDuplicateItem
        '
        Me.mnuDuplicateItem.Name = "mnuDuplicateItem"
        Me.mnuDuplicateItem.Size = New System.Drawing.Size(205, 22)
        Me.mnuDuplicateItem.Text = "Duplicate this Item"
        '
        'ucButtonPanel
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlButton)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ucButtonPanel"
        Me.Size = New System.Drawing.Size(150, 29)
        Me.mnuSettings.ResumeLayout(False)
        Me.pnlButton.ResumeLayout(False)
        Me.mnuOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents btnMain As System.Windows.Forms.Button
    Friend WithEvents mnuSettings As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents mnuOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAddtoFavorites As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveFromFavorites As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddNewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRemoveItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAddNewItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuResetToDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSystemConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyToDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyToUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLoadFromUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuResetAllUsersToDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResetUserToDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResetToGlobal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyToAllUsers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuResetAllUsersToGlobal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResetUserToGlobal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDuplicateItem As System.Windows.Forms.ToolStripMenuItem

End Class
