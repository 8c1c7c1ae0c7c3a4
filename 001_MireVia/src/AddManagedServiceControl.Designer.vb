<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddManagedServiceControl
    Inherits MireVia.AsyncUIBaseControl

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
        Me.TitleLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.ManagedServicesGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ManagedServicesGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.SKUColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NameColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TypeColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LimitToSearchLabel = New DevExpress.XtraEditors.LabelControl()
        Me.SearchTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.SearchLabel = New DevExpress.XtraEditors.LabelControl()
        Me.QuantityTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.QuantityLabel = New DevExpress.XtraEditors.LabelControl()
        Me.SearchTimer = New System.Windows.Forms.Timer()
        Me.LimitToSearchLookupEdit = New DevExpress.XtraEditors.LookUpEdit()
        CType(Me.ManagedServicesGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ManagedServicesGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QuantityTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LimitToSearchLookupEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TitleLabelControl
        '
        Me.TitleLabelControl.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabelControl.Location = New System.Drawing.Point(3, 3)
        Me.TitleLabelControl.Name = "TitleLabelControl"
        Me.TitleLabelControl.Size = New System.Drawing.Size(175, 19)
        Me.TitleLabelControl.TabIndex = 1
        Me.TitleLabelControl.Text = "Add Managed Service"
        '
        'ManagedServicesGridControl
        '
        Me.ManagedServicesGridControl.Location = New System.Drawing.Point(3, 80)
        Me.ManagedServicesGridControl.LookAndFeel.SkinName = "Sharp"
        Me.ManagedServicesGridControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ManagedServicesGridControl.MainView = Me.ManagedServicesGridView
        Me.ManagedServicesGridControl.Name = "ManagedServicesGridControl"
        Me.ManagedServicesGridControl.Size = New System.Drawing.Size(622, 170)
        Me.ManagedServicesGridControl.TabIndex = 2
        Me.ManagedServicesGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ManagedServicesGridView})
        '
        'ManagedServicesGridView
        '
        Me.ManagedServicesGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.SKUColumn, Me.NameColumn, Me.TypeColumn})
        Me.ManagedServicesGridView.GridControl = Me.ManagedServicesGridControl
        Me.ManagedServicesGridView.Name = "ManagedServicesGridView"
        Me.ManagedServicesGridView.OptionsCustomization.AllowFilter = False
        Me.ManagedServicesGridView.OptionsCustomization.AllowGroup = False
        Me.ManagedServicesGridView.OptionsFind.AllowFindPanel = False
        Me.ManagedServicesGridView.OptionsMenu.EnableColumnMenu = False
        Me.ManagedServicesGridView.OptionsNavigation.AutoFocusNewRow = True
        Me.ManagedServicesGridView.OptionsView.ShowGroupPanel = False
        '
        'SKUColumn
        '
        Me.SKUColumn.Caption = "SKU"
        Me.SKUColumn.FieldName = "SKU"
        Me.SKUColumn.Name = "SKUColumn"
        Me.SKUColumn.OptionsColumn.ReadOnly = True
        Me.SKUColumn.Visible = True
        Me.SKUColumn.VisibleIndex = 0
        '
        'NameColumn
        '
        Me.NameColumn.Caption = "Name"
        Me.NameColumn.FieldName = "Name"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.OptionsColumn.ReadOnly = True
        Me.NameColumn.Visible = True
        Me.NameColumn.VisibleIndex = 1
        '
        'TypeColumn
        '
        Me.TypeColumn.Caption = "Type"
        Me.TypeColumn.FieldName = "ServiceTypeName"
        Me.TypeColumn.Name = "TypeColumn"
        Me.TypeColumn.OptionsColumn.ReadOnly = True
        Me.TypeColumn.Visible = True
        Me.TypeColumn.VisibleIndex = 2
        '
        'LimitToSearchLabel
        '
        Me.LimitToSearchLabel.Location = New System.Drawing.Point(3, 256)
        Me.LimitToSearchLabel.Name = "LimitToSearchLabel"
        Me.LimitToSearchLabel.Size = New System.Drawing.Size(70, 13)
        Me.LimitToSearchLabel.TabIndex = 11
        Me.LimitToSearchLabel.Text = "Limit to Search"
        '
        'SearchTextEdit
        '
        Me.SearchTextEdit.Location = New System.Drawing.Point(3, 54)
        Me.SearchTextEdit.Name = "SearchTextEdit"
        Me.SearchTextEdit.Size = New System.Drawing.Size(295, 20)
        Me.SearchTextEdit.TabIndex = 10
        '
        'SearchLabel
        '
        Me.SearchLabel.Location = New System.Drawing.Point(3, 34)
        Me.SearchLabel.Name = "SearchLabel"
        Me.SearchLabel.Size = New System.Drawing.Size(33, 13)
        Me.SearchLabel.TabIndex = 9
        Me.SearchLabel.Text = "Search"
        '
        'QuantityTextEdit
        '
        Me.QuantityTextEdit.Location = New System.Drawing.Point(3, 276)
        Me.QuantityTextEdit.Name = "QuantityTextEdit"
        Me.QuantityTextEdit.Properties.Mask.EditMask = "f0"
        Me.QuantityTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.QuantityTextEdit.Properties.MaxLength = 5
        Me.QuantityTextEdit.Size = New System.Drawing.Size(78, 20)
        Me.QuantityTextEdit.TabIndex = 14
        Me.QuantityTextEdit.Visible = False
        '
        'QuantityLabel
        '
        Me.QuantityLabel.Location = New System.Drawing.Point(3, 256)
        Me.QuantityLabel.Name = "QuantityLabel"
        Me.QuantityLabel.Size = New System.Drawing.Size(42, 13)
        Me.QuantityLabel.TabIndex = 13
        Me.QuantityLabel.Text = "Quantity"
        Me.QuantityLabel.Visible = False
        '
        'SearchTimer
        '
        Me.SearchTimer.Interval = 300
        '
        'LimitToSearchLookupEdit
        '
        Me.LimitToSearchLookupEdit.Location = New System.Drawing.Point(4, 276)
        Me.LimitToSearchLookupEdit.Name = "LimitToSearchLookupEdit"
        Me.LimitToSearchLookupEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LimitToSearchLookupEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Name", 60, "Name")})
        Me.LimitToSearchLookupEdit.Properties.NullText = ""
        Me.LimitToSearchLookupEdit.Size = New System.Drawing.Size(294, 20)
        Me.LimitToSearchLookupEdit.TabIndex = 15
        '
        'AddManagedServiceControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LimitToSearchLookupEdit)
        Me.Controls.Add(Me.QuantityTextEdit)
        Me.Controls.Add(Me.QuantityLabel)
        Me.Controls.Add(Me.LimitToSearchLabel)
        Me.Controls.Add(Me.SearchTextEdit)
        Me.Controls.Add(Me.SearchLabel)
        Me.Controls.Add(Me.ManagedServicesGridControl)
        Me.Controls.Add(Me.TitleLabelControl)
        Me.Name = "AddManagedServiceControl"
        Me.Size = New System.Drawing.Size(628, 299)
        Me.Controls.SetChildIndex(Me.TitleLabelControl, 0)
        Me.Controls.SetChildIndex(Me.ManagedServicesGridControl, 0)
        Me.Controls.SetChildIndex(Me.SearchLabel, 0)
        Me.Controls.SetChildIndex(Me.SearchTextEdit, 0)
        Me.Controls.SetChildIndex(Me.LimitToSearchLabel, 0)
        Me.Controls.SetChildIndex(Me.QuantityLabel, 0)
        Me.Controls.SetChildIndex(Me.QuantityTextEdit, 0)
        Me.Controls.SetChildIndex(Me.LimitToSearchLookupEdit, 0)
        CType(Me.ManagedServicesGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ManagedServicesGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QuantityTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LimitToSearchLookupEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TitleLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ManagedServicesGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ManagedServicesGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LimitToSearchLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SearchTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SearchLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents QuantityTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents QuantityLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SKUColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NameColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TypeColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SearchTimer As System.Windows.Forms.Timer
    Friend WithEvents LimitToSearchLookupEdit As DevExpress.XtraEditors.LookUpEdit
End Class
