<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDevXNavigationMenu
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
        Me.navMain = New DevExpress.XtraNavBar.NavBarControl()
        Me.mnuSettings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAddtoFavorites = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveFromFavorites = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAddNewItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDuplicateItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAddNewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.cbxPaintStyleName = New System.Windows.Forms.ToolStripComboBox()
        CType(Me.navMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'navMain
        '
        Me.navMain.ActiveGroup = Nothing
        Me.navMain.AllowSelectedLink = True
        Me.navMain.Appearance.Background.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.navMain.Appearance.Background.BackColor2 = System.Drawing.Color.White
        Me.navMain.Appearance.Background.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.navMain.Appearance.Background.Options.UseBackColor = True
        Me.navMain.Appearance.ItemActive.BackColor = System.Drawing.Color.White
        Me.navMain.Appearance.ItemActive.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.navMain.Appearance.ItemActive.Options.UseBackColor = True
        Me.navMain.Appearance.ItemHotTracked.BackColor = System.Drawing.Color.White
        Me.navMain.Appearance.ItemHotTracked.BackColor2 = System.Drawing.SystemColors.MenuHighlight
        Me.navMain.Appearance.ItemHotTracked.Options.UseBackColor = True
        Me.navMain.ContextMenuStrip = Me.mnuSettings
        Me.navMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.navMain.Location = New System.Drawing.Point(0, 0)
        Me.navMain.LookAndFeel.SkinName = "Office 2007 Blue"
        Me.navMain.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.navMain.LookAndFeel.UseDefaultLookAndFeel = False
        Me.navMain.Name = "navMain"
        Me.navMain.OptionsNavPane.ExpandedWidth = 165
        Me.navMain.OptionsNavPane.ShowExpandButton = False
        Me.navMain.Size = New System.Drawing.Size(165, 266)
        Me.navMain.SkinExplorerBarViewScrollStyle = DevExpress.XtraNavBar.SkinExplorerBarViewScrollStyle.ScrollBar
        Me.navMain.StoreDefaultPaintStyleName = True
        Me.navMain.TabIndex = 0
        '
        'mnuSettings
        '
        Me.mnuSettings.AccessibleName = ""
        Me.mnuSettings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddtoFavorites, Me.mnuRemoveFromFavorites, Me.ToolStripSeparator2, Me.mnuAddNewItem, Me.mnuEditItem, Me.mnuDuplicateItem, Me.mnuRemoveItem, Me.ToolStripSeparator3, Me.mnuAddNewMenu, Me.mnuEditMenu, Me.mnuRemoveMenu, Me.ToolStripSeparator1, Me.mnuMoveUp, Me.mnuMoveDown, Me.ToolStripSeparator8, Me.mnuResetToDefault, Me.mnuResetToGlobal, Me.mnuSystemConfig, Me.ToolStripSeparator7, Me.cbxPaintStyleName})
        Me.mnuSettings.Name = "ContextMenuStrip1"
        Me.mnuSettings.Size = New System.Drawing.Size(204, 391)
        '
        'mnuAddtoFavorites
        '
        Me.mnuAddtoFavorites.Name = "mnuAddtoFavorites"
        Me.mnuAddtoFavorites.Size = New System.Drawing.Size(203, 22)
        Me.mnuAddtoFavorites.Text = "Add to Favorites"
        '
        'mnuRemoveFromFavorites
        '
        Me.mnuRemoveFromFavorites.Name = "mnuRemoveFromFavorites"
        Me.mnuRemoveFromFavorites.Size = New System.Drawing.Size(203, 22)
        Me.mnuRemoveFromFavorites.Text = "Remove From Favorites"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(200, 6)
        '
        'mnuAddNewItem
        '
        Me.mnuAddNewItem.Name = "mnuAddNewItem"
        Me.mnuAddNewItem.Size = New System.Drawing.Size(203, 22)
        Me.mnuAddNewItem.Text = "Add a New Item"
        '
        'mnuEditItem
        '
        Me.mnuEditItem.Name = "mnuEditItem"
        Me.mnuEditItem.Size = New System.Drawing.Size(203, 22)
        Me.mnuEditItem.Text = "Edit this Item"
        '
        'mnuDuplicateItem
        '
        Me.mnuDuplicateItem.Name = "mnuDuplicateItem"
        Me.mnuDuplicateItem.Size = New System.Drawing.Size(203, 22)
        Me.mnuDuplicateItem.Text = "Duplicate this Item"
        '
        'mnuRemoveItem
        '
        Me.mnuRemoveItem.Name = "mnuRemoveItem"
        Me.mnuRemoveItem.Size = New System.Drawing.Size(203, 22)
        Me.mnuRemoveItem.Text = "Remove this Item"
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
        'mnuEditMenu
        '
        Me.mnuEditMenu.Name = "mnuEditMenu"
        Me.mnuEditMenu.Size = New System.Drawing.Size(203, 22)
        Me.mnuEditMenu.Text = "Edit this Menu"
        '
        'mnuRemoveMenu
        '
        Me.mnuRemoveMenu.Name = "mnuRemoveMenu"
        Me.mnuRemoveMenu.Size = New System.Drawing.Size(203, 22)
        Me.mnuRemoveMenu.Text = "Remove this Menu"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(200, 6)
        '
        'mnuMoveUp
        '
        Me.mnuMoveUp.Name = "mnuMoveUp"
        Me.mnuMoveUp.Size = New System.Drawing.Size(203, 22)
        Me.mnuMoveUp.Text = "Move Up"
        '
        'mnuMoveDown
        '
        Me.mnuMoveDown.Name = "mnuMoveDown"
        Me.mnuMoveDown.Size = New System.Drawing.Size(203, 22)
        Me.mnuMoveDown.Text = "Move Down"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(200, 6)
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
        Me.mnuResetToGlobal.ToolTipText = "The Global standard is a Community Menu updated by Contoso System Professionals"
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(200, 6)
        '
        'cbxPaintStyleName
        '
        Me.cbxPaintStyleName.Name = "cbxPaintStyleName"
        Me.cbxPaintStyleName.Size = New System.Drawing.Size(121, 23)
        '
        'ucDevXNavigationMenu
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.navMain)
        Me.Name = "ucDevXNavigationMenu"
        Me.Size = New System.Drawing.Size(165, 266)
        CType(Me.navMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSettings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents navMain As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents mnuSettings As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAddNewItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAddNewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuResetToDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResetToGlobal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSystemConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyToDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyToUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyToAllUsers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLoadFromUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuResetAllUsersToDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResetUserToDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuResetAllUsersToGlobal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResetUserToGlobal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddtoFavorites As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveFromFavorites As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDuplicateItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cbxPaintStyleName As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents mnuMoveUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
End Class
