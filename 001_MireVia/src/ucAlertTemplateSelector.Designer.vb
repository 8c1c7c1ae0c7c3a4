<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucAlertTemplateSelector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAlertTemplateSelector))
        Me.gbxAlertTemplate = New System.Windows.Forms.GroupBox()
        Me.pnlAlertTemplate_Comment = New System.Windows.Forms.Panel()
        Me.lblAlertTemplate_Comment = New System.Windows.Forms.Label()
        Me.pnlAlertTemplateButtons = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnNewAlertTemplate = New System.Windows.Forms.ToolStripButton()
        Me.btnEditAlerts = New System.Windows.Forms.ToolStripButton()
        Me.pnlAlertTemplate = New System.Windows.Forms.Panel()
        Me.cbxAlertTemplate = New System.Windows.Forms.ComboBox()
        Me.lblAlertTemplate = New System.Windows.Forms.Label()
        Me.gbxAlertTemplate.SuspendLayout()
        Me.pnlAlertTemplate_Comment.SuspendLayout()
        Me.pnlAlertTemplateButtons.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlAlertTemplate.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxAlertTemplate
        '
        Me.gbxAlertTemplate.Controls.Add(Me.pnlAlertTemplate_Comment)
        Me.gbxAlertTemplate.Controls.Add(Me.pnlAlertTemplateButtons)
        Me.gbxAlertTemplate.Controls.Add(Me.pnlAlertTemplate)
        Me.gbxAlertTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxAlertTemplate.Location = New System.Drawing.Point(0, 0)
        Me.gbxAlertTemplate.Name = "gbxAlertTemplate"
        Me.gbxAlertTemplate.Size = New System.Drawing.Size(464, 98)
        Me.gbxAlertTemplate.TabIndex = 9
        Me.gbxAlertTemplate.TabStop = False
        Me.gbxAlertTemplate.Text = "Alert Template"
        '
        'pnlAlertTemplate_Comment
        '
        Me.pnlAlertTemplate_Comment.Controls.Add(Me.lblAlertTemplate_Comment)
        Me.pnlAlertTemplate_Comment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAlertTemplate_Comment.Location = New System.Drawing.Point(3, 41)
        Me.pnlAlertTemplate_Comment.Name = "pnlAlertTemplate_Comment"
        Me.pnlAlertTemplate_Comment.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlAlertTemplate_Comment.Size = New System.Drawing.Size(458, 29)
        Me.pnlAlertTemplate_Comment.TabIndex = 2
        '
        'lblAlertTemplate_Comment
        '
        Me.lblAlertTemplate_Comment.AutoEllipsis = True
        Me.lblAlertTemplate_Comment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAlertTemplate_Comment.Location = New System.Drawing.Point(2, 2)
        Me.lblAlertTemplate_Comment.Name = "lblAlertTemplate_Comment"
        Me.lblAlertTemplate_Comment.Size = New System.Drawing.Size(454, 25)
        Me.lblAlertTemplate_Comment.TabIndex = 0
        Me.lblAlertTemplate_Comment.Text = "Comments"
        '
        'pnlAlertTemplateButtons
        '
        Me.pnlAlertTemplateButtons.Controls.Add(Me.ToolStrip1)
        Me.pnlAlertTemplateButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlAlertTemplateButtons.Location = New System.Drawing.Point(3, 70)
        Me.pnlAlertTemplateButtons.Name = "pnlAlertTemplateButtons"
        Me.pnlAlertTemplateButtons.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlAlertTemplateButtons.Size = New System.Drawing.Size(458, 25)
        Me.pnlAlertTemplateButtons.TabIndex = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewAlertTemplate, Me.btnEditAlerts})
        Me.ToolStrip1.Location = New System.Drawing.Point(2, 2)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(454, 25)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnNewAlertTemplate
        '
        Me.btnNewAlertTemplate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnNewAlertTemplate.Image = CType(resources.GetObject("btnNewAlertTemplate.Image"), System.Drawing.Image)
        Me.btnNewAlertTemplate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewAlertTemplate.Name = "btnNewAlertTemplate"
        Me.btnNewAlertTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNewAlertTemplate.Size = New System.Drawing.Size(150, 22)
        Me.btnNewAlertTemplate.Text = "Create a New Template"
        '
        'btnEditAlerts
        '
        Me.btnEditAlerts.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnEditAlerts.Image = CType(resources.GetObject("btnEditAlerts.Image"), System.Drawing.Image)
        Me.btnEditAlerts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditAlerts.Name = "btnEditAlerts"
        Me.btnEditAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnEditAlerts.Size = New System.Drawing.Size(100, 22)
        Me.btnEditAlerts.Text = "Edit the Alerts"
        '
        'pnlAlertTemplate
        '
        Me.pnlAlertTemplate.Controls.Add(Me.cbxAlertTemplate)
        Me.pnlAlertTemplate.Controls.Add(Me.lblAlertTemplate)
        Me.pnlAlertTemplate.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAlertTemplate.Location = New System.Drawing.Point(3, 16)
        Me.pnlAlertTemplate.Name = "pnlAlertTemplate"
        Me.pnlAlertTemplate.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlAlertTemplate.Size = New System.Drawing.Size(458, 25)
        Me.pnlAlertTemplate.TabIndex = 0
        '
        'cbxAlertTemplate
        '
        Me.cbxAlertTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAlertTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAlertTemplate.DropDownWidth = 300
        Me.cbxAlertTemplate.FormattingEnabled = True
        Me.cbxAlertTemplate.Location = New System.Drawing.Point(157, 2)
        Me.cbxAlertTemplate.Name = "cbxAlertTemplate"
        Me.cbxAlertTemplate.Size = New System.Drawing.Size(299, 21)
        Me.cbxAlertTemplate.TabIndex = 0
        '
        'lblAlertTemplate
        '
        Me.lblAlertTemplate.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAlertTemplate.Location = New System.Drawing.Point(2, 2)
        Me.lblAlertTemplate.Name = "lblAlertTemplate"
        Me.lblAlertTemplate.Size = New System.Drawing.Size(155, 21)
        Me.lblAlertTemplate.TabIndex = 1
        Me.lblAlertTemplate.Text = "Select an Alert Template"
        Me.lblAlertTemplate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucAlertTemplateSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbxAlertTemplate)
        Me.Name = "ucAlertTemplateSelector"
        Me.Size = New System.Drawing.Size(464, 98)
        Me.gbxAlertTemplate.ResumeLayout(False)
        Me.pnlAlertTemplate_Comment.ResumeLayout(False)
        Me.pnlAlertTemplateButtons.ResumeLayout(False)
        Me.pnlAlertTemplateButtons.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlAlertTemplate.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxAlertTemplate As System.Windows.Forms.GroupBox
    Friend WithEvents pnlAlertTemplate_Comment As System.Windows.Forms.Panel
    Friend WithEvents lblAlertTemplate_Comment As System.Windows.Forms.Label
    Friend WithEvents pnlAlertTemplateButtons As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNewAlertTemplate As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditAlerts As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlAlertTemplate As System.Windows.Forms.Panel
    Friend WithEvents cbxAlertTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents lblAlertTemplate As System.Windows.Forms.Label
End Class
