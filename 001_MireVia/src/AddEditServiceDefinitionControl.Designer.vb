<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddEditServiceDefinitionControl
    Inherits AsyncUIBaseControl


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
        Me.components = New System.ComponentModel.Container()
        Dim ConditionValidationRule1 As DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule = New DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule()
        Dim ConditionValidationRule2 As DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule = New DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule()
        Me.TitleLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.SKULabel = New DevExpress.XtraEditors.LabelControl()
        Me.SKUTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.NameLabel = New DevExpress.XtraEditors.LabelControl()
        Me.NameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.MSTypeLabel = New DevExpress.XtraEditors.LabelControl()
        Me.DescriptionMemoEdit = New DevExpress.XtraEditors.MemoEdit()
        Me.TypeComboBox = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.DeploymentLabel = New DevExpress.XtraEditors.LabelControl()
        Me.DescriptionLabel = New DevExpress.XtraEditors.LabelControl()
        Me.SKU_DxValidationProvider = New DevExpress.XtraEditors.DXErrorProvider.DXValidationProvider(Me.components)
        Me.Name_DxValidationProvider = New DevExpress.XtraEditors.DXErrorProvider.DXValidationProvider(Me.components)
        Me.Type_DxValidationProvider = New DevExpress.XtraEditors.DXErrorProvider.DXValidationProvider(Me.components)
        Me.LimitToSearchLabel = New DevExpress.XtraEditors.LabelControl()
        Me.QuantityTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.QuantityLabel = New DevExpress.XtraEditors.LabelControl()
        Me.Quantity_DxValidationProvider = New DevExpress.XtraEditors.DXErrorProvider.DXValidationProvider(Me.components)
        Me.LimitToSearchLookupEdit = New DevExpress.XtraEditors.LookUpEdit()
        CType(Me.SKUTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DescriptionMemoEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TypeComboBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SKU_DxValidationProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Name_DxValidationProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Type_DxValidationProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QuantityTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Quantity_DxValidationProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LimitToSearchLookupEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TitleLabelControl
        '
        Me.TitleLabelControl.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabelControl.Location = New System.Drawing.Point(4, 4)
        Me.TitleLabelControl.Name = "TitleLabelControl"
        Me.TitleLabelControl.Size = New System.Drawing.Size(257, 19)
        Me.TitleLabelControl.TabIndex = 0
        Me.TitleLabelControl.Text = "Add New/Edit Managed Service"
        '
        'SKULabel
        '
        Me.SKULabel.Location = New System.Drawing.Point(4, 49)
        Me.SKULabel.Name = "SKULabel"
        Me.SKULabel.Size = New System.Drawing.Size(25, 13)
        Me.SKULabel.TabIndex = 1
        Me.SKULabel.Text = "SKU*"
        '
        'SKUTextEdit
        '
        Me.SKUTextEdit.Location = New System.Drawing.Point(4, 69)
        Me.SKUTextEdit.Name = "SKUTextEdit"
        Me.SKUTextEdit.Size = New System.Drawing.Size(295, 20)
        Me.SKUTextEdit.TabIndex = 1
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(4, 110)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(33, 13)
        Me.NameLabel.TabIndex = 3
        Me.NameLabel.Text = "Name*"
        '
        'NameTextEdit
        '
        Me.NameTextEdit.Location = New System.Drawing.Point(4, 130)
        Me.NameTextEdit.Name = "NameTextEdit"
        Me.NameTextEdit.Size = New System.Drawing.Size(295, 20)
        Me.NameTextEdit.TabIndex = 2
        '
        'MSTypeLabel
        '
        Me.MSTypeLabel.Location = New System.Drawing.Point(4, 172)
        Me.MSTypeLabel.Name = "MSTypeLabel"
        Me.MSTypeLabel.Size = New System.Drawing.Size(128, 13)
        Me.MSTypeLabel.TabIndex = 5
        Me.MSTypeLabel.Text = "Type of Managed Service*"
        '
        'DescriptionMemoEdit
        '
        Me.DescriptionMemoEdit.Location = New System.Drawing.Point(319, 69)
        Me.DescriptionMemoEdit.Name = "DescriptionMemoEdit"
        Me.DescriptionMemoEdit.Size = New System.Drawing.Size(298, 220)
        Me.DescriptionMemoEdit.TabIndex = 5
        '
        'TypeComboBox
        '
        Me.TypeComboBox.Location = New System.Drawing.Point(4, 192)
        Me.TypeComboBox.Name = "TypeComboBox"
        Me.TypeComboBox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TypeComboBox.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.TypeComboBox.Size = New System.Drawing.Size(156, 20)
        Me.TypeComboBox.TabIndex = 3
        ConditionValidationRule1.ConditionOperator = DevExpress.XtraEditors.DXErrorProvider.ConditionOperator.NotEquals
        ConditionValidationRule1.ErrorText = "Type field is required"
        ConditionValidationRule1.ErrorType = DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default
        Me.Type_DxValidationProvider.SetValidationRule(Me.TypeComboBox, ConditionValidationRule1)
        '
        'DeploymentLabel
        '
        Me.DeploymentLabel.Location = New System.Drawing.Point(166, 195)
        Me.DeploymentLabel.Name = "DeploymentLabel"
        Me.DeploymentLabel.Size = New System.Drawing.Size(133, 13)
        Me.DeploymentLabel.TabIndex = 9
        Me.DeploymentLabel.Text = "Disabled due to deployment"
        Me.DeploymentLabel.Visible = False
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(319, 49)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(53, 13)
        Me.DescriptionLabel.TabIndex = 10
        Me.DescriptionLabel.Text = "Description"
        '
        'SKU_DxValidationProvider
        '
        '
        'Name_DxValidationProvider
        '
        '
        'Type_DxValidationProvider
        '
        '
        'LimitToSearchLabel
        '
        Me.LimitToSearchLabel.Location = New System.Drawing.Point(4, 233)
        Me.LimitToSearchLabel.Name = "LimitToSearchLabel"
        Me.LimitToSearchLabel.Size = New System.Drawing.Size(70, 13)
        Me.LimitToSearchLabel.TabIndex = 11
        Me.LimitToSearchLabel.Text = "Limit to Search"
        Me.LimitToSearchLabel.Visible = False
        '
        'QuantityTextEdit
        '
        Me.QuantityTextEdit.Location = New System.Drawing.Point(4, 253)
        Me.QuantityTextEdit.Name = "QuantityTextEdit"
        Me.QuantityTextEdit.Properties.Mask.EditMask = "f0"
        Me.QuantityTextEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.QuantityTextEdit.Properties.MaxLength = 5
        Me.QuantityTextEdit.Size = New System.Drawing.Size(78, 20)
        Me.QuantityTextEdit.TabIndex = 12
        ConditionValidationRule2.ConditionOperator = DevExpress.XtraEditors.DXErrorProvider.ConditionOperator.Greater
        ConditionValidationRule2.ErrorText = "Quantity must be greater than 0"
        ConditionValidationRule2.Value1 = 0
        Me.Quantity_DxValidationProvider.SetValidationRule(Me.QuantityTextEdit, ConditionValidationRule2)
        Me.QuantityTextEdit.Visible = False
        '
        'QuantityLabel
        '
        Me.QuantityLabel.Location = New System.Drawing.Point(4, 233)
        Me.QuantityLabel.Name = "QuantityLabel"
        Me.QuantityLabel.Size = New System.Drawing.Size(42, 13)
        Me.QuantityLabel.TabIndex = 13
        Me.QuantityLabel.Text = "Quantity"
        Me.QuantityLabel.Visible = False
        '
        'Quantity_DxValidationProvider
        '
        '
        'LimitToSearchLookupEdit
        '
        Me.LimitToSearchLookupEdit.Location = New System.Drawing.Point(5, 252)
        Me.LimitToSearchLookupEdit.Name = "LimitToSearchLookupEdit"
        Me.LimitToSearchLookupEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LimitToSearchLookupEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Name", 60, "Name")})
        Me.LimitToSearchLookupEdit.Properties.NullText = ""
        Me.LimitToSearchLookupEdit.Size = New System.Drawing.Size(294, 20)
        Me.LimitToSearchLookupEdit.TabIndex = 16
        Me.LimitToSearchLookupEdit.Visible = False
        '
        'AddEditServiceDefinitionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.QuantityTextEdit)
        Me.Controls.Add(Me.QuantityLabel)
        Me.Controls.Add(Me.LimitToSearchLabel)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.DeploymentLabel)
        Me.Controls.Add(Me.TypeComboBox)
        Me.Controls.Add(Me.DescriptionMemoEdit)
        Me.Controls.Add(Me.MSTypeLabel)
        Me.Controls.Add(Me.NameTextEdit)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.SKUTextEdit)
        Me.Controls.Add(Me.SKULabel)
        Me.Controls.Add(Me.TitleLabelControl)
        Me.Controls.Add(Me.LimitToSearchLookupEdit)
        Me.Name = "AddEditServiceDefinitionControl"
        Me.Size = New System.Drawing.Size(628, 299)
        Me.Controls.SetChildIndex(Me.LimitToSearchLookupEdit, 0)
        Me.Controls.SetChildIndex(Me.TitleLabelControl, 0)
        Me.Controls.SetChildIndex(Me.SKULabel, 0)
        Me.Controls.SetChildIndex(Me.SKUTextEdit, 0)
        Me.Controls.SetChildIndex(Me.NameLabel, 0)
        Me.Controls.SetChildIndex(Me.NameTextEdit, 0)
        Me.Controls.SetChildIndex(Me.MSTypeLabel, 0)
        Me.Controls.SetChildIndex(Me.DescriptionMemoEdit, 0)
        Me.Controls.SetChildIndex(Me.TypeComboBox, 0)
        Me.Controls.SetChildIndex(Me.DeploymentLabel, 0)
        Me.Controls.SetChildIndex(Me.DescriptionLabel, 0)
        Me.Controls.SetChildIndex(Me.LimitToSearchLabel, 0)
        Me.Controls.SetChildIndex(Me.QuantityLabel, 0)
        Me.Controls.SetChildIndex(Me.QuantityTextEdit, 0)
        CType(Me.SKUTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DescriptionMemoEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TypeComboBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SKU_DxValidationProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Name_DxValidationProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Type_DxValidationProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QuantityTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Quantity_DxValidationProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LimitToSearchLookupEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TitleLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SKULabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SKUTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents NameLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents NameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents MSTypeLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DescriptionMemoEdit As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents TypeComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents DeploymentLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DescriptionLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SKU_DxValidationProvider As DevExpress.XtraEditors.DXErrorProvider.DXValidationProvider
    Friend WithEvents Name_DxValidationProvider As DevExpress.XtraEditors.DXErrorProvider.DXValidationProvider
    Friend WithEvents Type_DxValidationProvider As DevExpress.XtraEditors.DXErrorProvider.DXValidationProvider
    Friend WithEvents LimitToSearchLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents QuantityTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents QuantityLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Quantity_DxValidationProvider As DevExpress.XtraEditors.DXErrorProvider.DXValidationProvider
    Friend WithEvents LimitToSearchLookupEdit As DevExpress.XtraEditors.LookUpEdit
End Class
