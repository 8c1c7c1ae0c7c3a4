<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewDetectedRolesControl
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.OverridesButton = New DevExpress.XtraEditors.SimpleButton()
        Me.RoleDefGridControl = New DevExpress.XtraGrid.GridControl()
        Me.RoleDefGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.DeleteRoleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.RoleDefGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RoleDefGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DeleteRoleButton)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 464)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(736, 36)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.OverridesButton)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(647, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(89, 36)
        Me.Panel2.TabIndex = 1
        '
        'OverridesButton
        '
        Me.OverridesButton.Location = New System.Drawing.Point(6, 7)
        Me.OverridesButton.Name = "OverridesButton"
        Me.OverridesButton.Size = New System.Drawing.Size(75, 23)
        Me.OverridesButton.TabIndex = 0
        Me.OverridesButton.Text = "Overrides..."
        '
        'RoleDefGridControl
        '
        Me.RoleDefGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RoleDefGridControl.Location = New System.Drawing.Point(0, 0)
        Me.RoleDefGridControl.MainView = Me.RoleDefGridView
        Me.RoleDefGridControl.Name = "RoleDefGridControl"
        Me.RoleDefGridControl.Size = New System.Drawing.Size(736, 464)
        Me.RoleDefGridControl.TabIndex = 1
        Me.RoleDefGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.RoleDefGridView})
        '
        'RoleDefGridView
        '
        Me.RoleDefGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5})
        Me.RoleDefGridView.GridControl = Me.RoleDefGridControl
        Me.RoleDefGridView.Name = "RoleDefGridView"
        Me.RoleDefGridView.OptionsView.ShowGroupPanel = False
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Role Name"
        Me.GridColumn1.FieldName = "RoleName"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Serial Key"
        Me.GridColumn2.FieldName = "SerialKey"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 1
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Product Key"
        Me.GridColumn3.FieldName = "ProductKey"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 2
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Method"
        Me.GridColumn4.FieldName = "Type"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.AllowEdit = False
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 3
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "Currently Detected"
        Me.GridColumn5.FieldName = "CurrentlyDetectedString"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.OptionsColumn.AllowEdit = False
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 4
        '
        'DeleteRoleButton
        '
        Me.DeleteRoleButton.Location = New System.Drawing.Point(13, 6)
        Me.DeleteRoleButton.Name = "DeleteRoleButton"
        Me.DeleteRoleButton.Size = New System.Drawing.Size(116, 23)
        Me.DeleteRoleButton.TabIndex = 2
        Me.DeleteRoleButton.Text = "Delete Selected Role"
        '
        'ViewDetectedRolesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RoleDefGridControl)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ViewDetectedRolesControl"
        Me.Size = New System.Drawing.Size(736, 500)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.RoleDefGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RoleDefGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents Panel2 As Windows.Forms.Panel
    Friend WithEvents OverridesButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RoleDefGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents RoleDefGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DeleteRoleButton As DevExpress.XtraEditors.SimpleButton
End Class
