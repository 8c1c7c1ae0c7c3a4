<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupManagedServicesControl
    Inherits AsyncUIBaseControl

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
        Me.OptionBar = New MireVia.ManagedServiceBar()
        Me.ManagedServicesGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ManagedServicesGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.SKUGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NameGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TypeGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.DeployedGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.DescriptionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.ManagedServicesGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ManagedServicesGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OptionBar
        '
        Me.OptionBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionBar.Location = New System.Drawing.Point(0, 0)
        Me.OptionBar.MaximumSize = New System.Drawing.Size(0, 32)
        Me.OptionBar.MinimumSize = New System.Drawing.Size(745, 32)
        Me.OptionBar.Name = "OptionBar"
        Me.OptionBar.Size = New System.Drawing.Size(854, 32)
        Me.OptionBar.TabIndex = 0
        Me.OptionBar.View = MireVia.ManagedServiceBar.ListType.None
        '
        'ManagedServicesGridControl
        '
        Me.ManagedServicesGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ManagedServicesGridControl.Location = New System.Drawing.Point(0, 32)
        Me.ManagedServicesGridControl.LookAndFeel.SkinName = "Sharp"
        Me.ManagedServicesGridControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ManagedServicesGridControl.MainView = Me.ManagedServicesGridView
        Me.ManagedServicesGridControl.Name = "ManagedServicesGridControl"
        Me.ManagedServicesGridControl.Size = New System.Drawing.Size(854, 512)
        Me.ManagedServicesGridControl.TabIndex = 1
        Me.ManagedServicesGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ManagedServicesGridView})
        '
        'ManagedServicesGridView
        '
        Me.ManagedServicesGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.SKUGridColumn, Me.NameGridColumn, Me.TypeGridColumn, Me.DeployedGridColumn, Me.DescriptionGridColumn})
        Me.ManagedServicesGridView.GridControl = Me.ManagedServicesGridControl
        Me.ManagedServicesGridView.Name = "ManagedServicesGridView"
        Me.ManagedServicesGridView.OptionsCustomization.AllowFilter = False
        Me.ManagedServicesGridView.OptionsCustomization.AllowGroup = False
        Me.ManagedServicesGridView.OptionsMenu.EnableColumnMenu = False
        Me.ManagedServicesGridView.OptionsView.ShowGroupPanel = False
        '
        'SKUGridColumn
        '
        Me.SKUGridColumn.AppearanceCell.Options.UseTextOptions = True
        Me.SKUGridColumn.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.SKUGridColumn.Caption = "SKU"
        Me.SKUGridColumn.FieldName = "SKU"
        Me.SKUGridColumn.Name = "SKUGridColumn"
        Me.SKUGridColumn.OptionsColumn.AllowEdit = False
        Me.SKUGridColumn.OptionsColumn.ReadOnly = True
        Me.SKUGridColumn.Visible = True
        Me.SKUGridColumn.VisibleIndex = 0
        '
        'NameGridColumn
        '
        Me.NameGridColumn.AppearanceCell.Options.UseTextOptions = True
        Me.NameGridColumn.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.NameGridColumn.Caption = "Name"
        Me.NameGridColumn.FieldName = "Name"
        Me.NameGridColumn.Name = "NameGridColumn"
        Me.NameGridColumn.OptionsColumn.AllowEdit = False
        Me.NameGridColumn.OptionsColumn.ReadOnly = True
        Me.NameGridColumn.Visible = True
        Me.NameGridColumn.VisibleIndex = 1
        '
        'TypeGridColumn
        '
        Me.TypeGridColumn.AppearanceCell.Options.UseTextOptions = True
        Me.TypeGridColumn.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.TypeGridColumn.Caption = "Type"
        Me.TypeGridColumn.FieldName = "ServiceType"
        Me.TypeGridColumn.Name = "TypeGridColumn"
        Me.TypeGridColumn.OptionsColumn.AllowEdit = False
        Me.TypeGridColumn.OptionsColumn.ReadOnly = True
        Me.TypeGridColumn.Visible = True
        Me.TypeGridColumn.VisibleIndex = 2
        '
        'DeployedGridColumn
        '
        Me.DeployedGridColumn.AppearanceCell.Options.UseTextOptions = True
        Me.DeployedGridColumn.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.DeployedGridColumn.Caption = "Assigned"
        Me.DeployedGridColumn.FieldName = "Count"
        Me.DeployedGridColumn.Name = "DeployedGridColumn"
        Me.DeployedGridColumn.OptionsColumn.AllowEdit = False
        Me.DeployedGridColumn.OptionsColumn.ReadOnly = True
        Me.DeployedGridColumn.Visible = True
        Me.DeployedGridColumn.VisibleIndex = 3
        '
        'DescriptionGridColumn
        '
        Me.DescriptionGridColumn.AppearanceCell.Options.UseTextOptions = True
        Me.DescriptionGridColumn.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.DescriptionGridColumn.Caption = "Description"
        Me.DescriptionGridColumn.FieldName = "Description"
        Me.DescriptionGridColumn.Name = "DescriptionGridColumn"
        Me.DescriptionGridColumn.OptionsColumn.AllowEdit = False
        Me.DescriptionGridColumn.OptionsColumn.ReadOnly = True
        Me.DescriptionGridColumn.Visible = True
        Me.DescriptionGridColumn.VisibleIndex = 4
        '
        'GroupManagedServicesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ManagedServicesGridControl)
        Me.Controls.Add(Me.OptionBar)
        Me.MinimumSize = New System.Drawing.Size(750, 400)
        Me.Name = "GroupManagedServicesControl"
        Me.Size = New System.Drawing.Size(854, 544)
        Me.Controls.SetChildIndex(Me.OptionBar, 0)
        Me.Controls.SetChildIndex(Me.ManagedServicesGridControl, 0)
        CType(Me.ManagedServicesGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ManagedServicesGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OptionBar As ManagedServiceBar
    Friend WithEvents ManagedServicesGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ManagedServicesGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents SKUGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NameGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TypeGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DeployedGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DescriptionGridColumn As DevExpress.XtraGrid.Columns.GridColumn

End Class
