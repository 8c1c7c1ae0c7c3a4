<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAlert_Template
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAlert_Template))
        Me.gbxAlertTemplate = New System.Windows.Forms.GroupBox()
        Me.pnlATInfo = New System.Windows.Forms.Panel()
        Me.lblATInfo = New System.Windows.Forms.Label()
        Me.pnlComment = New System.Windows.Forms.Panel()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.pnlName = New System.Windows.Forms.Panel()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.btnAddAlerts = New System.Windows.Forms.ToolStripButton()
        Me.gbxAlertTemplate.SuspendLayout()
        Me.pnlATInfo.SuspendLayout()
        Me.pnlComment.SuspendLayout()
        Me.pnlName.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxAlertTemplate
        '
        Me.gbxAlertTemplate.Controls.Add(Me.pnlATInfo)
        Me.gbxAlertTemplate.Controls.Add(Me.pnlComment)
        Me.gbxAlertTemplate.Controls.Add(Me.pnlName)
        Me.gbxAlertTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxAlertTemplate.Location = New System.Drawing.Point(2, 2)
        Me.gbxAlertTemplate.Name = "gbxAlertTemplate"
        Me.gbxAlertTemplate.Size = New System.Drawing.Size(272, 103)
        Me.gbxAlertTemplate.TabIndex = 1
        Me.gbxAlertTemplate.TabStop = False
        Me.gbxAlertTemplate.Text = "New Alert Template"
        '
        'pnlATInfo
        '
        Me.pnlATInfo.Controls.Add(Me.lblATInfo)
        Me.pnlATInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlATInfo.Location = New System.Drawing.Point(3, 66)
        Me.pnlATInfo.Name = "pnlATInfo"
        Me.pnlATInfo.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlATInfo.Size = New System.Drawing.Size(266, 34)
        Me.pnlATInfo.TabIndex = 2
        '
        'lblATInfo
        '
        Me.lblATInfo.BackColor = System.Drawing.SystemColors.Info
        Me.lblATInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblATInfo.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblATInfo.Location = New System.Drawing.Point(2, 2)
        Me.lblATInfo.Name = "lblATInfo"
        Me.lblATInfo.Size = New System.Drawing.Size(262, 30)
        Me.lblATInfo.TabIndex = 0
        Me.lblATInfo.Text = "At least one Alert needs to be added to the Alert Template for it to function."
        Me.lblATInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'txtComment
        '
        Me.txtComment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComment.Location = New System.Drawing.Point(75, 2)
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(189, 20)
        Me.txtComment.TabIndex = 1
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
        'txtName
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(75, 2)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(189, 20)
        Me.txtName.TabIndex = 1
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
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCancel, Me.ToolStripSeparator1, Me.btnSave, Me.btnAddAlerts})
        Me.ToolStrip1.Location = New System.Drawing.Point(2, 105)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(272, 25)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 2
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
        Me.btnCancel.ToolTipText = "Cancel" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to stop creating a new Alert T" & _
    "emplate."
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
        Me.btnSave.ToolTipText = "Save and Close" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to Save the Alert Template Name and Comme" & _
    "nt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "* You will have to add an Alert to complete the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   Alert Template."
        '
        'btnAddAlerts
        '
        Me.btnAddAlerts.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnAddAlerts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnAddAlerts.Enabled = False
        Me.btnAddAlerts.Image = CType(resources.GetObject("btnAddAlerts.Image"), System.Drawing.Image)
        Me.btnAddAlerts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddAlerts.Name = "btnAddAlerts"
        Me.btnAddAlerts.Size = New System.Drawing.Size(66, 22)
        Me.btnAddAlerts.Text = "Add Alerts"
        Me.btnAddAlerts.ToolTipText = "Add Alerts" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to Add Alerts to this Alert Template."
        '
        'ucAlert_Template
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbxAlertTemplate)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ucAlert_Template"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Size = New System.Drawing.Size(276, 132)
        Me.gbxAlertTemplate.ResumeLayout(False)
        Me.pnlATInfo.ResumeLayout(False)
        Me.pnlComment.ResumeLayout(False)
        Me.pnlComment.PerformLayout()
        Me.pnlName.ResumeLayout(False)
        Me.pnlName.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbxAlertTemplate As System.Windows.Forms.GroupBox
    Friend WithEvents pnlATInfo As System.Windows.Forms.Panel
    Friend WithEvents lblATInfo As System.Windows.Forms.Label
    Friend WithEvents pnlComment As System.Windows.Forms.Panel
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents pnlName As System.Windows.Forms.Panel
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAddAlerts As System.Windows.Forms.ToolStripButton

End Class
