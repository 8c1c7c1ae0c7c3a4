<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewGroups
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstSelections As System.Windows.Forms.ListBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents chkSearch As System.Windows.Forms.CheckBox
    Friend WithEvents chkSync As System.Windows.Forms.CheckBox
    Friend WithEvents chkLimit As System.Windows.Forms.CheckBox
    Friend WithEvents chkLocation As System.Windows.Forms.CheckBox
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
    Friend WithEvents pnl3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents chkPerm As System.Windows.Forms.CheckBox
    Friend WithEvents gbxOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkMaster As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstSelections = New System.Windows.Forms.ListBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.gbxOptions = New System.Windows.Forms.GroupBox()
        Me.pnl3 = New System.Windows.Forms.Panel()
        Me.chkMaster = New System.Windows.Forms.CheckBox()
        Me.chkLimit = New System.Windows.Forms.CheckBox()
        Me.pnl2 = New System.Windows.Forms.Panel()
        Me.chkSync = New System.Windows.Forms.CheckBox()
        Me.chkLocation = New System.Windows.Forms.CheckBox()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.chkPerm = New System.Windows.Forms.CheckBox()
        Me.chkSearch = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.gbxOptions.SuspendLayout()
        Me.pnl3.SuspendLayout()
        Me.pnl2.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstSelections
        '
        Me.lstSelections.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstSelections.HorizontalScrollbar = True
        Me.lstSelections.Location = New System.Drawing.Point(5, 0)
        Me.lstSelections.Name = "lstSelections"
        Me.lstSelections.ScrollAlwaysVisible = True
        Me.lstSelections.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSelections.Size = New System.Drawing.Size(238, 212)
        Me.lstSelections.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(163, 5)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 21)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(83, 5)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 21)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "Cancel"
        '
        'gbxOptions
        '
        Me.gbxOptions.Controls.Add(Me.pnl3)
        Me.gbxOptions.Controls.Add(Me.pnl2)
        Me.gbxOptions.Controls.Add(Me.pnl1)
        Me.gbxOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxOptions.Location = New System.Drawing.Point(5, 212)
        Me.gbxOptions.Name = "gbxOptions"
        Me.gbxOptions.Size = New System.Drawing.Size(238, 68)
        Me.gbxOptions.TabIndex = 1
        Me.gbxOptions.TabStop = False
        '
        'pnl3
        '
        Me.pnl3.Controls.Add(Me.chkMaster)
        Me.pnl3.Controls.Add(Me.chkLimit)
        Me.pnl3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl3.Location = New System.Drawing.Point(3, 64)
        Me.pnl3.Name = "pnl3"
        Me.pnl3.Size = New System.Drawing.Size(232, 24)
        Me.pnl3.TabIndex = 12
        '
        'chkMaster
        '
        Me.chkMaster.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkMaster.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMaster.Location = New System.Drawing.Point(120, 0)
        Me.chkMaster.Name = "chkMaster"
        Me.chkMaster.Size = New System.Drawing.Size(112, 24)
        Me.chkMaster.TabIndex = 12
        Me.chkMaster.Text = "Master Group"
        '
        'chkLimit
        '
        Me.chkLimit.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkLimit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLimit.Location = New System.Drawing.Point(0, 0)
        Me.chkLimit.Name = "chkLimit"
        Me.chkLimit.Size = New System.Drawing.Size(96, 24)
        Me.chkLimit.TabIndex = 11
        Me.chkLimit.Text = "Limit to Search"
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.chkSync)
        Me.pnl2.Controls.Add(Me.chkLocation)
        Me.pnl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl2.Location = New System.Drawing.Point(3, 40)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(232, 24)
        Me.pnl2.TabIndex = 2
        '
        'chkSync
        '
        Me.chkSync.Checked = True
        Me.chkSync.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSync.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkSync.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSync.Location = New System.Drawing.Point(0, 0)
        Me.chkSync.Name = "chkSync"
        Me.chkSync.Size = New System.Drawing.Size(96, 24)
        Me.chkSync.TabIndex = 0
        Me.chkSync.Text = "Sync Groups"
        '
        'chkLocation
        '
        Me.chkLocation.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkLocation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLocation.Location = New System.Drawing.Point(120, 0)
        Me.chkLocation.Name = "chkLocation"
        Me.chkLocation.Size = New System.Drawing.Size(112, 24)
        Me.chkLocation.TabIndex = 1
        Me.chkLocation.Text = "Create Locations"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.chkPerm)
        Me.pnl1.Controls.Add(Me.chkSearch)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl1.Location = New System.Drawing.Point(3, 16)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(232, 24)
        Me.pnl1.TabIndex = 13
        '
        'chkPerm
        '
        Me.chkPerm.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkPerm.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkPerm.Location = New System.Drawing.Point(0, 0)
        Me.chkPerm.Name = "chkPerm"
        Me.chkPerm.Size = New System.Drawing.Size(120, 24)
        Me.chkPerm.TabIndex = 0
        Me.chkPerm.Text = "Copy Permissions"
        '
        'chkSearch
        '
        Me.chkSearch.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSearch.Location = New System.Drawing.Point(120, 0)
        Me.chkSearch.Name = "chkSearch"
        Me.chkSearch.Size = New System.Drawing.Size(112, 24)
        Me.chkSearch.TabIndex = 1
        Me.chkSearch.Text = "Create Searches"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cmdCancel)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.btnSave)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(5, 280)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Panel3.Size = New System.Drawing.Size(238, 26)
        Me.Panel3.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label1.Location = New System.Drawing.Point(158, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(5, 21)
        Me.Label1.TabIndex = 9
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel3)
        Me.Panel4.Controls.Add(Me.gbxOptions)
        Me.Panel4.Controls.Add(Me.lstSelections)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 16)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.Panel4.Size = New System.Drawing.Size(248, 309)
        Me.Panel4.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Panel4)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(2, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(254, 328)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'frmNewGroups
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(258, 330)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewGroups"
        Me.Padding = New System.Windows.Forms.Padding(2, 0, 2, 2)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Clients"
        Me.gbxOptions.ResumeLayout(False)
        Me.pnl3.ResumeLayout(False)
        Me.pnl2.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
