<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManagedServiceBar
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ExportButton = New DevExpress.XtraEditors.SimpleButton()
        Me.RemoveButton = New DevExpress.XtraEditors.SimpleButton()
        Me.EditButton = New DevExpress.XtraEditors.SimpleButton()
        Me.AddButton = New DevExpress.XtraEditors.SimpleButton()
        Me.RefreshButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ButtonFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ViewFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.LocationEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.UserCentricEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ManagedServiceEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.ViewLabel = New DevExpress.XtraEditors.LabelControl()
        Me.ButtonFlowLayoutPanel.SuspendLayout()
        Me.ViewFlowLayoutPanel.SuspendLayout()
        CType(Me.LocationEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserCentricEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ManagedServiceEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(327, 3)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Size = New System.Drawing.Size(75, 23)
        Me.ExportButton.TabIndex = 8
        Me.ExportButton.Text = "Export"
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(246, 3)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Size = New System.Drawing.Size(75, 23)
        Me.RemoveButton.TabIndex = 9
        Me.RemoveButton.Text = "Remove"
        '
        'EditButton
        '
        Me.EditButton.Location = New System.Drawing.Point(165, 3)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(75, 23)
        Me.EditButton.TabIndex = 7
        Me.EditButton.Text = "Edit"
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(84, 3)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(75, 23)
        Me.AddButton.TabIndex = 6
        Me.AddButton.Text = "Add"
        '
        'RefreshButton
        '
        Me.RefreshButton.Location = New System.Drawing.Point(3, 3)
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Size = New System.Drawing.Size(75, 23)
        Me.RefreshButton.TabIndex = 5
        Me.RefreshButton.Text = "Refresh"
        '
        'ButtonFlowLayoutPanel
        '
        Me.ButtonFlowLayoutPanel.Controls.Add(Me.RefreshButton)
        Me.ButtonFlowLayoutPanel.Controls.Add(Me.AddButton)
        Me.ButtonFlowLayoutPanel.Controls.Add(Me.EditButton)
        Me.ButtonFlowLayoutPanel.Controls.Add(Me.RemoveButton)
        Me.ButtonFlowLayoutPanel.Controls.Add(Me.ExportButton)
        Me.ButtonFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonFlowLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.ButtonFlowLayoutPanel.Name = "ButtonFlowLayoutPanel"
        Me.ButtonFlowLayoutPanel.Size = New System.Drawing.Size(745, 32)
        Me.ButtonFlowLayoutPanel.TabIndex = 11
        Me.ButtonFlowLayoutPanel.WrapContents = False
        '
        'ViewFlowLayoutPanel
        '
        Me.ViewFlowLayoutPanel.Controls.Add(Me.LocationEdit)
        Me.ViewFlowLayoutPanel.Controls.Add(Me.UserCentricEdit)
        Me.ViewFlowLayoutPanel.Controls.Add(Me.ManagedServiceEdit)
        Me.ViewFlowLayoutPanel.Controls.Add(Me.ViewLabel)
        Me.ViewFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ViewFlowLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.ViewFlowLayoutPanel.Location = New System.Drawing.Point(423, 0)
        Me.ViewFlowLayoutPanel.Name = "ViewFlowLayoutPanel"
        Me.ViewFlowLayoutPanel.Size = New System.Drawing.Size(322, 32)
        Me.ViewFlowLayoutPanel.TabIndex = 12
        Me.ViewFlowLayoutPanel.WrapContents = False
        '
        'LocationEdit
        '
        Me.LocationEdit.Location = New System.Drawing.Point(246, 3)
        Me.LocationEdit.MaximumSize = New System.Drawing.Size(73, 26)
        Me.LocationEdit.MinimumSize = New System.Drawing.Size(73, 26)
        Me.LocationEdit.Name = "LocationEdit"
        Me.LocationEdit.Properties.Caption = "Locations"
        Me.LocationEdit.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.LocationEdit.Properties.RadioGroupIndex = 1
        Me.LocationEdit.Size = New System.Drawing.Size(73, 26)
        Me.LocationEdit.TabIndex = 4
        Me.LocationEdit.TabStop = False
        '
        'UserCentricEdit
        '
        Me.UserCentricEdit.Location = New System.Drawing.Point(166, 3)
        Me.UserCentricEdit.MaximumSize = New System.Drawing.Size(70, 26)
        Me.UserCentricEdit.MinimumSize = New System.Drawing.Size(70, 26)
        Me.UserCentricEdit.Name = "UserCentricEdit"
        Me.UserCentricEdit.Properties.Caption = "Contacts"
        Me.UserCentricEdit.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.UserCentricEdit.Properties.RadioGroupIndex = 1
        Me.UserCentricEdit.Size = New System.Drawing.Size(70, 26)
        Me.UserCentricEdit.TabIndex = 3
        Me.UserCentricEdit.TabStop = False
        '
        'ManagedServiceEdit
        '
        Me.ManagedServiceEdit.EditValue = True
        Me.ManagedServiceEdit.Location = New System.Drawing.Point(48, 3)
        Me.ManagedServiceEdit.MaximumSize = New System.Drawing.Size(112, 26)
        Me.ManagedServiceEdit.MinimumSize = New System.Drawing.Size(112, 26)
        Me.ManagedServiceEdit.Name = "ManagedServiceEdit"
        Me.ManagedServiceEdit.Properties.Caption = "Managed Services"
        Me.ManagedServiceEdit.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.ManagedServiceEdit.Properties.RadioGroupIndex = 1
        Me.ManagedServiceEdit.Size = New System.Drawing.Size(112, 26)
        Me.ManagedServiceEdit.TabIndex = 2
        '
        'ViewLabel
        '
        Me.ViewLabel.Location = New System.Drawing.Point(16, 3)
        Me.ViewLabel.MinimumSize = New System.Drawing.Size(0, 26)
        Me.ViewLabel.Name = "ViewLabel"
        Me.ViewLabel.Size = New System.Drawing.Size(26, 26)
        Me.ViewLabel.TabIndex = 1
        Me.ViewLabel.Text = "View:"
        '
        'ManagedServiceBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ViewFlowLayoutPanel)
        Me.Controls.Add(Me.ButtonFlowLayoutPanel)
        Me.MaximumSize = New System.Drawing.Size(0, 32)
        Me.MinimumSize = New System.Drawing.Size(745, 32)
        Me.Name = "ManagedServiceBar"
        Me.Size = New System.Drawing.Size(745, 32)
        Me.ButtonFlowLayoutPanel.ResumeLayout(False)
        Me.ViewFlowLayoutPanel.ResumeLayout(False)
        Me.ViewFlowLayoutPanel.PerformLayout()
        CType(Me.LocationEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserCentricEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ManagedServiceEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ExportButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RemoveButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents EditButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AddButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RefreshButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ButtonFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ViewFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ViewLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ManagedServiceEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UserCentricEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LocationEdit As DevExpress.XtraEditors.CheckEdit

End Class
