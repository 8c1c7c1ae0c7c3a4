<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMaintenance_Windows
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucMaintenance_Windows))
        Me.tsMaintenanceWindows = New System.Windows.Forms.ToolStrip()
        Me.btnNewWindow = New System.Windows.Forms.ToolStripButton()
        Me.btnEditWindow = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteWindow = New System.Windows.Forms.ToolStripButton()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.lstMaintenanceWindows = New System.Windows.Forms.ListView()
        Me.colMW_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMW_Name = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMW_Comment = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMW_LastEdit = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMW_User = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMW_Frames = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMW_Locations = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMW_Groups = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Maintenance_TimeFrames = New MireVia.ucMaintenance_TimeFrames()
        Me.tsMaintenanceWindows.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMaintenanceWindows
        '
        Me.tsMaintenanceWindows.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewWindow, Me.btnEditWindow, Me.btnDeleteWindow, Me.btnRefresh, Me.ToolStripButton1})
        Me.tsMaintenanceWindows.Location = New System.Drawing.Point(0, 0)
        Me.tsMaintenanceWindows.Name = "tsMaintenanceWindows"
        Me.tsMaintenanceWindows.Size = New System.Drawing.Size(718, 25)
        Me.tsMaintenanceWindows.TabIndex = 1
        Me.tsMaintenanceWindows.Text = "ToolStrip1"
        '
        'btnNewWindow
        '
        Me.btnNewWindow.Image = CType(resources.GetObject("btnNewWindow.Image"), System.Drawing.Image)
        Me.btnNewWindow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewWindow.Name = "btnNewWindow"
        Me.btnNewWindow.Size = New System.Drawing.Size(98, 22)
        Me.btnNewWindow.Text = "New Window"
        '
        'btnEditWindow
        '
        Me.btnEditWindow.Enabled = False
        Me.btnEditWindow.Image = CType(resources.GetObject("btnEditWindow.Image"), System.Drawing.Image)
        Me.btnEditWindow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditWindow.Name = "btnEditWindow"
        Me.btnEditWindow.Size = New System.Drawing.Size(94, 22)
        Me.btnEditWindow.Text = "Edit Window"
        '
        'btnDeleteWindow
        '
        Me.btnDeleteWindow.Enabled = False
        Me.btnDeleteWindow.Image = CType(resources.GetObject("btnDeleteWindow.Image"), System.Drawing.Image)
        Me.btnDeleteWindow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteWindow.Name = "btnDeleteWindow"
        Me.btnDeleteWindow.Size = New System.Drawing.Size(107, 22)
        Me.btnDeleteWindow.Text = "Delete Window"
        '
        'btnRefresh
        '
        Me.btnRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnRefresh.Image = My.Resources.Resources.Refresh_16x16
        Me.btnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(66, 22)
        Me.btnRefresh.Text = "Refresh"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = My.Resources.Resources.Cancel
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(56, 22)
        Me.ToolStripButton1.Text = "Close"
        Me.ToolStripButton1.Visible = False
        '
        'lstMaintenanceWindows
        '
        Me.lstMaintenanceWindows.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colMW_ID, Me.colMW_Name, Me.colMW_Comment, Me.colMW_LastEdit, Me.colMW_User, Me.colMW_Frames, Me.colMW_Locations, Me.colMW_Groups})
        Me.lstMaintenanceWindows.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstMaintenanceWindows.FullRowSelect = True
        Me.lstMaintenanceWindows.Location = New System.Drawing.Point(0, 25)
        Me.lstMaintenanceWindows.Name = "lstMaintenanceWindows"
        Me.lstMaintenanceWindows.Size = New System.Drawing.Size(718, 282)
        Me.lstMaintenanceWindows.TabIndex = 2
        Me.lstMaintenanceWindows.UseCompatibleStateImageBehavior = False
        Me.lstMaintenanceWindows.View = System.Windows.Forms.View.Details
        '
        'colMW_ID
        '
        Me.colMW_ID.Text = "Window ID"
        Me.colMW_ID.Width = 0
        '
        'colMW_Name
        '
        Me.colMW_Name.Text = "Name"
        Me.colMW_Name.Width = 133
        '
        'colMW_Comment
        '
        Me.colMW_Comment.Text = "Comment"
        Me.colMW_Comment.Width = 233
        '
        'colMW_LastEdit
        '
        Me.colMW_LastEdit.Text = "Last Edit"
        Me.colMW_LastEdit.Width = 108
        '
        'colMW_User
        '
        Me.colMW_User.Text = "Username"
        Me.colMW_User.Width = 69
        '
        'colMW_Frames
        '
        Me.colMW_Frames.Text = "Frames"
        Me.colMW_Frames.Width = 46
        '
        'colMW_Locations
        '
        Me.colMW_Locations.Text = "Locations"
        Me.colMW_Locations.Width = 62
        '
        'colMW_Groups
        '
        Me.colMW_Groups.Text = "Groups"
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 307)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(718, 3)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'Maintenance_TimeFrames
        '
        Me.Maintenance_TimeFrames.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Maintenance_TimeFrames.Enabled = False
        Me.Maintenance_TimeFrames.Location = New System.Drawing.Point(0, 310)
        Me.Maintenance_TimeFrames.Name = "Maintenance_TimeFrames"
        Me.Maintenance_TimeFrames.Size = New System.Drawing.Size(718, 181)
        Me.Maintenance_TimeFrames.TabIndex = 0
        '
        'ucMaintenance_Windows
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Maintenance_TimeFrames)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.lstMaintenanceWindows)
        Me.Controls.Add(Me.tsMaintenanceWindows)
        Me.Name = "ucMaintenance_Windows"
        Me.Size = New System.Drawing.Size(718, 491)
        Me.tsMaintenanceWindows.ResumeLayout(False)
        Me.tsMaintenanceWindows.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Maintenance_TimeFrames As ucMaintenance_TimeFrames
    Friend WithEvents tsMaintenanceWindows As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNewWindow As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditWindow As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDeleteWindow As System.Windows.Forms.ToolStripButton
    Friend WithEvents lstMaintenanceWindows As System.Windows.Forms.ListView
    Friend WithEvents colMW_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMW_Name As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMW_Comment As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMW_LastEdit As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMW_User As System.Windows.Forms.ColumnHeader
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents colMW_Frames As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMW_Locations As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMW_Groups As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton

End Class
