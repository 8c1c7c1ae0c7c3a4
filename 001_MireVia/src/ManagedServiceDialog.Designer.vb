<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManagedServiceDialog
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
        Me.ButtonFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.CancelButton = New DevExpress.XtraEditors.SimpleButton()
        Me.AddButton = New DevExpress.XtraEditors.SimpleButton()
        Me.SaveButton = New DevExpress.XtraEditors.SimpleButton()
        Me.MissingFieldsLabel = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CreateNewButton = New DevExpress.XtraEditors.SimpleButton()
        Me.RequiredFieldsLabel = New DevExpress.XtraEditors.LabelControl()
        Me.ContentPanel = New DevExpress.XtraEditors.PanelControl()
        Me.ButtonFlowLayoutPanel.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.ContentPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonFlowLayoutPanel
        '
        Me.ButtonFlowLayoutPanel.Controls.Add(Me.CancelButton)
        Me.ButtonFlowLayoutPanel.Controls.Add(Me.AddButton)
        Me.ButtonFlowLayoutPanel.Controls.Add(Me.SaveButton)
        Me.ButtonFlowLayoutPanel.Controls.Add(Me.MissingFieldsLabel)
        Me.ButtonFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ButtonFlowLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.ButtonFlowLayoutPanel.Location = New System.Drawing.Point(249, 0)
        Me.ButtonFlowLayoutPanel.Name = "ButtonFlowLayoutPanel"
        Me.ButtonFlowLayoutPanel.Padding = New System.Windows.Forms.Padding(0, 0, 20, 0)
        Me.ButtonFlowLayoutPanel.Size = New System.Drawing.Size(390, 38)
        Me.ButtonFlowLayoutPanel.TabIndex = 0
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(292, 3)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 0
        Me.CancelButton.Text = "Cancel"
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(211, 3)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(75, 23)
        Me.AddButton.TabIndex = 1
        Me.AddButton.Text = "Add"
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(130, 3)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 2
        Me.SaveButton.Text = "Save"
        '
        'MissingFieldsLabel
        '
        Me.MissingFieldsLabel.Appearance.ForeColor = System.Drawing.Color.Maroon
        Me.MissingFieldsLabel.Location = New System.Drawing.Point(8, 3)
        Me.MissingFieldsLabel.Name = "MissingFieldsLabel"
        Me.MissingFieldsLabel.Size = New System.Drawing.Size(116, 13)
        Me.MissingFieldsLabel.TabIndex = 3
        Me.MissingFieldsLabel.Text = "Required field(s) missing"
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.FlowLayoutPanel1)
        Me.PanelControl1.Controls.Add(Me.ButtonFlowLayoutPanel)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 299)
        Me.PanelControl1.MaximumSize = New System.Drawing.Size(0, 38)
        Me.PanelControl1.MinimumSize = New System.Drawing.Size(0, 38)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(639, 38)
        Me.PanelControl1.TabIndex = 2
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.CreateNewButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.RequiredFieldsLabel)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(243, 38)
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'CreateNewButton
        '
        Me.CreateNewButton.Location = New System.Drawing.Point(3, 3)
        Me.CreateNewButton.Name = "CreateNewButton"
        Me.CreateNewButton.Size = New System.Drawing.Size(75, 23)
        Me.CreateNewButton.TabIndex = 2
        Me.CreateNewButton.Text = "Create New"
        Me.CreateNewButton.Visible = False
        '
        'RequiredFieldsLabel
        '
        Me.RequiredFieldsLabel.Location = New System.Drawing.Point(84, 3)
        Me.RequiredFieldsLabel.Name = "RequiredFieldsLabel"
        Me.RequiredFieldsLabel.Size = New System.Drawing.Size(82, 13)
        Me.RequiredFieldsLabel.TabIndex = 1
        Me.RequiredFieldsLabel.Text = "* Required Fields"
        '
        'ContentPanel
        '
        Me.ContentPanel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Size = New System.Drawing.Size(639, 299)
        Me.ContentPanel.TabIndex = 3
        '
        'ManagedServiceDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(639, 337)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.PanelControl1)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(655, 375)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(655, 375)
        Me.Name = "ManagedServiceDialog"
        Me.Text = "ManagedServiceDialog"
        Me.ButtonFlowLayoutPanel.ResumeLayout(False)
        Me.ButtonFlowLayoutPanel.PerformLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.ContentPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CancelButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AddButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SaveButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents MissingFieldsLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents RequiredFieldsLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ContentPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CreateNewButton As DevExpress.XtraEditors.SimpleButton
End Class
