<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMaintenance_Window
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucMaintenance_Window))
        Me.txtName = New System.Windows.Forms.TextBox
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.lblComment = New System.Windows.Forms.Label
        Me.gbxMaintenanceWindow = New System.Windows.Forms.GroupBox
        Me.pnlMWInfo = New System.Windows.Forms.Panel
        Me.lblMWInfo = New System.Windows.Forms.Label
        Me.pnlComment = New System.Windows.Forms.Panel
        Me.pnlName = New System.Windows.Forms.Panel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnCancel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnSave = New System.Windows.Forms.ToolStripButton
        Me.btnAddFrames = New System.Windows.Forms.ToolStripButton
        Me.gbxMaintenanceWindow.SuspendLayout()
        Me.pnlMWInfo.SuspendLayout()
        Me.pnlComment.SuspendLayout()
        Me.pnlName.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtName
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(75, 2)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(189, 20)
        Me.txtName.TabIndex = 1
        '
        'txtComment
        '
        Me.txtComment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComment.Location = New System.Drawing.Point(75, 2)
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(189, 20)
        Me.txtComment.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblName.Location = New System.Drawing.Point(2, 2)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(73, 21)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblComment
        '
        Me.lblComment.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblComment.Location = New System.Drawing.Point(2, 2)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(73, 21)
        Me.lblComment.TabIndex = 0
        Me.lblComment.Text = "Comment"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbxMaintenanceWindow
        '
        Me.gbxMaintenanceWindow.Controls.Add(Me.pnlMWInfo)
        Me.gbxMaintenanceWindow.Controls.Add(Me.pnlComment)
        Me.gbxMaintenanceWindow.Controls.Add(Me.pnlName)
        Me.gbxMaintenanceWindow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxMaintenanceWindow.Location = New System.Drawing.Point(2, 2)
        Me.gbxMaintenanceWindow.Name = "gbxMaintenanceWindow"
        Me.gbxMaintenanceWindow.Size = New System.Drawing.Size(272, 103)
        Me.gbxMaintenanceWindow.TabIndex = 0
        Me.gbxMaintenanceWindow.TabStop = False
        Me.gbxMaintenanceWindow.Text = "New Maintenance Window"
        '
        'pnlMWInfo
        '
        Me.pnlMWInfo.Controls.Add(Me.lblMWInfo)
        Me.pnlMWInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMWInfo.Location = New System.Drawing.Point(3, 66)
        Me.pnlMWInfo.Name = "pnlMWInfo"
        Me.pnlMWInfo.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMWInfo.Size = New System.Drawing.Size(266, 34)
        Me.pnlMWInfo.TabIndex = 2
        '
        'lblMWInfo
        '
        Me.lblMWInfo.BackColor = System.Drawing.SystemColors.Info
        Me.lblMWInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMWInfo.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblMWInfo.Location = New System.Drawing.Point(2, 2)
        Me.lblMWInfo.Name = "lblMWInfo"
        Me.lblMWInfo.Size = New System.Drawing.Size(262, 30)
        Me.lblMWInfo.TabIndex = 0
        Me.lblMWInfo.Text = "At least one Time Frame needs to be added to the Maintenance Window for it to fun" & _
            "ction."
        Me.lblMWInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlComment
        '
        Me.pnlComment.Controls.Add(Me.txtComment)
        Me.pnlComment.Controls.Add(Me.lblComment)
        Me.pnlComment.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlComment.Location = New System.Drawing.Point(3, 41)
        Me.pnlComment.Name = "pnlComment"
        Me.pnlComment.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlComment.Size = New System.Drawing.Size(266, 25)
        Me.pnlComment.TabIndex = 1
        '
        'pnlName
        '
        Me.pnlName.Controls.Add(Me.txtName)
        Me.pnlName.Controls.Add(Me.lblName)
        Me.pnlName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlName.Location = New System.Drawing.Point(3, 16)
        Me.pnlName.Name = "pnlName"
        Me.pnlName.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlName.Size = New System.Drawing.Size(266, 25)
        Me.pnlName.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCancel, Me.ToolStripSeparator1, Me.btnSave, Me.btnAddFrames})
        Me.ToolStrip1.Location = New System.Drawing.Point(2, 105)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(272, 25)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnCancel
        '
        Me.btnCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(47, 22)
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.ToolTipText = "Cancel" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to stop creating a new Maintenance Window."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnSave
        '
        Me.btnSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnSave.Enabled = False
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(90, 22)
        Me.btnSave.Text = "Save and Close"
        Me.btnSave.ToolTipText = "Save and Close" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to Save the Maintenance Window Name" & _
            " and Comment." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "* You will have to add a Time Frame to complete the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   Maintenance Window."
        '
        'btnAddFrames
        '
        Me.btnAddFrames.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnAddFrames.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnAddFrames.Enabled = False
        Me.btnAddFrames.Image = CType(resources.GetObject("btnAddFrames.Image"), System.Drawing.Image)
        Me.btnAddFrames.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddFrames.Name = "btnAddFrames"
        Me.btnAddFrames.Size = New System.Drawing.Size(104, 22)
        Me.btnAddFrames.Text = "Add Time Frames"
        Me.btnAddFrames.ToolTipText = "Add Time Frames" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to Add Time Frame(s) to this Maintenance W" & _
            "indow."
        '
        'ucMaintenance_Window
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbxMaintenanceWindow)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ucMaintenance_Window"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Size = New System.Drawing.Size(276, 132)
        Me.gbxMaintenanceWindow.ResumeLayout(False)
        Me.pnlMWInfo.ResumeLayout(False)
        Me.pnlComment.ResumeLayout(False)
        Me.pnlComment.PerformLayout()
        Me.pnlName.ResumeLayout(False)
        Me.pnlName.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents gbxMaintenanceWindow As System.Windows.Forms.GroupBox
    Friend WithEvents pnlComment As System.Windows.Forms.Panel
    Friend WithEvents pnlName As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAddFrames As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlMWInfo As System.Windows.Forms.Panel
    Friend WithEvents lblMWInfo As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
