<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucTrayMenus
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btnNewMenu = New System.Windows.Forms.Button()
        Me.btnMenuDown = New System.Windows.Forms.Button()
        Me.btnMenuUp = New System.Windows.Forms.Button()
        Me.btnAddMenu = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cbxTrayMenus = New System.Windows.Forms.ComboBox()
        Me.lstMenus = New System.Windows.Forms.ListBox()
        Me.pnlMenus = New System.Windows.Forms.Panel()
        Me.btnRemoveMenu = New System.Windows.Forms.Button()
        Me.btnEditMenu = New System.Windows.Forms.Button()
        Me.btnDeleteMenu = New System.Windows.Forms.Button()
        Me.pnlMenuList = New System.Windows.Forms.Panel()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.lblActiveMenusHeader = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlMenus.SuspendLayout()
        Me.pnlMenuList.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnNewMenu
        '
        Me.btnNewMenu.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNewMenu.Location = New System.Drawing.Point(441, 2)
        Me.btnNewMenu.Name = "btnNewMenu"
        Me.btnNewMenu.Size = New System.Drawing.Size(75, 21)
        Me.btnNewMenu.TabIndex = 19
        Me.btnNewMenu.Text = "New Menu"
        Me.btnNewMenu.UseVisualStyleBackColor = True
        '
        'btnMenuDown
        '
        Me.btnMenuDown.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnMenuDown.Image = Global.MireVia.My.Resources.Resources.bullet_arrow_down
        Me.btnMenuDown.Location = New System.Drawing.Point(2, 26)
        Me.btnMenuDown.Name = "btnMenuDown"
        Me.btnMenuDown.Size = New System.Drawing.Size(24, 24)
        Me.btnMenuDown.TabIndex = 18
        Me.btnMenuDown.UseVisualStyleBackColor = True
        '
        'btnMenuUp
        '
        Me.btnMenuUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnMenuUp.Image = Global.MireVia.My.Resources.Resources.bullet_arrow_up
        Me.btnMenuUp.Location = New System.Drawing.Point(2, 2)
        Me.btnMenuUp.Name = "btnMenuUp"
        Me.btnMenuUp.Size = New System.Drawing.Size(24, 24)
        Me.btnMenuUp.TabIndex = 17
        Me.btnMenuUp.UseVisualStyleBackColor = True
        '
        'btnAddMenu
        '
        Me.btnAddMenu.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAddMenu.Location = New System.Drawing.Point(141, 2)
        Me.btnAddMenu.Name = "btnAddMenu"
        Me.btnAddMenu.Size = New System.Drawing.Size(75, 21)
        Me.btnAddMenu.TabIndex = 16
        Me.btnAddMenu.Text = "Add"
        Me.btnAddMenu.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(-116, 33)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(63, 13)
        Me.Label30.TabIndex = 15
        Me.Label30.Text = "Tray Menus"
        '
        'cbxTrayMenus
        '
        Me.cbxTrayMenus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxTrayMenus.FormattingEnabled = True
        Me.cbxTrayMenus.Location = New System.Drawing.Point(2, 2)
        Me.cbxTrayMenus.Name = "cbxTrayMenus"
        Me.cbxTrayMenus.Size = New System.Drawing.Size(139, 21)
        Me.cbxTrayMenus.TabIndex = 14
        '
        'lstMenus
        '
        Me.lstMenus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMenus.FormattingEnabled = True
        Me.lstMenus.IntegralHeight = False
        Me.lstMenus.Location = New System.Drawing.Point(2, 2)
        Me.lstMenus.MultiColumn = True
        Me.lstMenus.Name = "lstMenus"
        Me.lstMenus.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMenus.Size = New System.Drawing.Size(488, 85)
        Me.lstMenus.TabIndex = 13
        '
        'pnlMenus
        '
        Me.pnlMenus.Controls.Add(Me.cbxTrayMenus)
        Me.pnlMenus.Controls.Add(Me.btnAddMenu)
        Me.pnlMenus.Controls.Add(Me.btnRemoveMenu)
        Me.pnlMenus.Controls.Add(Me.btnEditMenu)
        Me.pnlMenus.Controls.Add(Me.btnDeleteMenu)
        Me.pnlMenus.Controls.Add(Me.btnNewMenu)
        Me.pnlMenus.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMenus.Location = New System.Drawing.Point(0, 18)
        Me.pnlMenus.Name = "pnlMenus"
        Me.pnlMenus.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMenus.Size = New System.Drawing.Size(518, 25)
        Me.pnlMenus.TabIndex = 20
        '
        'btnRemoveMenu
        '
        Me.btnRemoveMenu.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnRemoveMenu.Enabled = False
        Me.btnRemoveMenu.Location = New System.Drawing.Point(216, 2)
        Me.btnRemoveMenu.Name = "btnRemoveMenu"
        Me.btnRemoveMenu.Size = New System.Drawing.Size(75, 21)
        Me.btnRemoveMenu.TabIndex = 22
        Me.btnRemoveMenu.Text = "Remove"
        Me.btnRemoveMenu.UseVisualStyleBackColor = True
        '
        'btnEditMenu
        '
        Me.btnEditMenu.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditMenu.Enabled = False
        Me.btnEditMenu.Location = New System.Drawing.Point(291, 2)
        Me.btnEditMenu.Name = "btnEditMenu"
        Me.btnEditMenu.Size = New System.Drawing.Size(75, 21)
        Me.btnEditMenu.TabIndex = 20
        Me.btnEditMenu.Text = "Edit"
        Me.btnEditMenu.UseVisualStyleBackColor = True
        '
        'btnDeleteMenu
        '
        Me.btnDeleteMenu.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDeleteMenu.Enabled = False
        Me.btnDeleteMenu.Location = New System.Drawing.Point(366, 2)
        Me.btnDeleteMenu.Name = "btnDeleteMenu"
        Me.btnDeleteMenu.Size = New System.Drawing.Size(75, 21)
        Me.btnDeleteMenu.TabIndex = 21
        Me.btnDeleteMenu.Text = "Delete"
        Me.btnDeleteMenu.UseVisualStyleBackColor = True
        '
        'pnlMenuList
        '
        Me.pnlMenuList.Controls.Add(Me.lstMenus)
        Me.pnlMenuList.Controls.Add(Me.pnlButtons)
        Me.pnlMenuList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMenuList.Location = New System.Drawing.Point(0, 61)
        Me.pnlMenuList.Name = "pnlMenuList"
        Me.pnlMenuList.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMenuList.Size = New System.Drawing.Size(518, 89)
        Me.pnlMenuList.TabIndex = 21
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnMenuDown)
        Me.pnlButtons.Controls.Add(Me.btnMenuUp)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlButtons.Location = New System.Drawing.Point(490, 2)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(2, 2, 0, 2)
        Me.pnlButtons.Size = New System.Drawing.Size(26, 85)
        Me.pnlButtons.TabIndex = 0
        '
        'lblActiveMenusHeader
        '
        Me.lblActiveMenusHeader.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblActiveMenusHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblActiveMenusHeader.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblActiveMenusHeader.Location = New System.Drawing.Point(0, 43)
        Me.lblActiveMenusHeader.Name = "lblActiveMenusHeader"
        Me.lblActiveMenusHeader.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblActiveMenusHeader.Size = New System.Drawing.Size(518, 18)
        Me.lblActiveMenusHeader.TabIndex = 23
        Me.lblActiveMenusHeader.Text = "Active Menus : Click the Up and Down arrows to change the order."
        Me.lblActiveMenusHeader.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Size = New System.Drawing.Size(518, 18)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Tray Menus"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucTrayMenus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlMenuList)
        Me.Controls.Add(Me.lblActiveMenusHeader)
        Me.Controls.Add(Me.pnlMenus)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ucTrayMenus"
        Me.Size = New System.Drawing.Size(518, 150)
        Me.pnlMenus.ResumeLayout(False)
        Me.pnlMenuList.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnNewMenu As System.Windows.Forms.Button
    Friend WithEvents btnMenuDown As System.Windows.Forms.Button
    Friend WithEvents btnMenuUp As System.Windows.Forms.Button
    Friend WithEvents btnAddMenu As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents cbxTrayMenus As System.Windows.Forms.ComboBox
    Friend WithEvents lstMenus As System.Windows.Forms.ListBox
    Friend WithEvents pnlMenus As System.Windows.Forms.Panel
    Friend WithEvents pnlMenuList As System.Windows.Forms.Panel
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents lblActiveMenusHeader As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnEditMenu As System.Windows.Forms.Button
    Friend WithEvents btnDeleteMenu As System.Windows.Forms.Button
    Friend WithEvents btnRemoveMenu As System.Windows.Forms.Button

End Class
