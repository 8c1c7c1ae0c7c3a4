<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RoleDefinitionControl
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.ComboBoxOs = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.IsSupportCheckBox = New DevExpress.XtraEditors.CheckEdit()
        Me.SearchComboBox = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ParentRoleDefinitionComboBox = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.SerialNumberTextBox = New DevExpress.XtraEditors.TextEdit()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.ProductKeyTextBox = New DevExpress.XtraEditors.TextEdit()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.ComparisonResultTextBox = New DevExpress.XtraEditors.TextEdit()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.ComparisonComboBox = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.DetectionString = New DevExpress.XtraEditors.TextEdit()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.SubTypeComboBox = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TypeComboBox = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.RoleTextBox = New DevExpress.XtraEditors.TextEdit()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.MiddleSpacerPanel = New System.Windows.Forms.Panel()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.RemoveButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ExportButton = New DevExpress.XtraEditors.SimpleButton()
        Me.AddSaveButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ClearButton = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.RefreshButton = New DevExpress.XtraEditors.SimpleButton()
        Me.RoleGridControl = New DevExpress.XtraGrid.GridControl()
        Me.RoleDefinitionGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.RoleNameColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TypeColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SubTypeColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.DetectionColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ComparisonOpColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ComparisonResultColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SerialKeyStringColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ProductKeyStringColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.OsType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ExportSelectedDefDialog = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel19.SuspendLayout()
        CType(Me.ComboBoxOs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel28.SuspendLayout()
        CType(Me.IsSupportCheckBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchComboBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ParentRoleDefinitionComboBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SerialNumberTextBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductKeyTextBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        CType(Me.ComparisonResultTextBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComparisonComboBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetectionString.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel11.SuspendLayout()
        CType(Me.SubTypeComboBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel12.SuspendLayout()
        CType(Me.TypeComboBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RoleTextBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel21.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel22.SuspendLayout()
        CType(Me.RoleGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RoleDefinitionGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(102, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Role:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(100, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Type:"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel26)
        Me.Panel1.Controls.Add(Me.Panel24)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 15)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(137, 227)
        Me.Panel1.TabIndex = 2
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.Label9)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 191)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(137, 33)
        Me.Panel26.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(54, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Applicable OS:"
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.Label7)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 158)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(137, 33)
        Me.Panel24.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(113, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Parent Role Definition:"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 133)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(137, 25)
        Me.Panel6.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(61, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Serial Number:"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label4)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 101)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(137, 32)
        Me.Panel5.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(68, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Product Key:"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 69)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(137, 32)
        Me.Panel4.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(79, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Detection:"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 35)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(137, 34)
        Me.Panel3.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(137, 35)
        Me.Panel2.TabIndex = 2
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Panel19)
        Me.Panel7.Controls.Add(Me.MiddleSpacerPanel)
        Me.Panel7.Controls.Add(Me.Panel1)
        Me.Panel7.Controls.Add(Me.Panel20)
        Me.Panel7.Controls.Add(Me.Panel8)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1020, 242)
        Me.Panel7.TabIndex = 3
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.ComboBoxOs)
        Me.Panel19.Controls.Add(Me.Panel27)
        Me.Panel19.Controls.Add(Me.Panel28)
        Me.Panel19.Controls.Add(Me.Panel25)
        Me.Panel19.Controls.Add(Me.SerialNumberTextBox)
        Me.Panel19.Controls.Add(Me.Panel18)
        Me.Panel19.Controls.Add(Me.ProductKeyTextBox)
        Me.Panel19.Controls.Add(Me.Panel17)
        Me.Panel19.Controls.Add(Me.Panel14)
        Me.Panel19.Controls.Add(Me.Panel13)
        Me.Panel19.Controls.Add(Me.Panel11)
        Me.Panel19.Controls.Add(Me.Panel10)
        Me.Panel19.Controls.Add(Me.RoleTextBox)
        Me.Panel19.Controls.Add(Me.Panel9)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel19.Location = New System.Drawing.Point(152, 15)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(853, 227)
        Me.Panel19.TabIndex = 4
        '
        'ComboBoxOs
        '
        Me.ComboBoxOs.Dock = System.Windows.Forms.DockStyle.Left
        Me.ComboBoxOs.Location = New System.Drawing.Point(0, 204)
        Me.ComboBoxOs.Name = "ComboBoxOs"
        Me.ComboBoxOs.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxOs.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ComboBoxOs.Size = New System.Drawing.Size(109, 20)
        Me.ComboBoxOs.TabIndex = 36
        '
        'Panel27
        '
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 194)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(853, 10)
        Me.Panel27.TabIndex = 35
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.IsSupportCheckBox)
        Me.Panel28.Controls.Add(Me.SearchComboBox)
        Me.Panel28.Controls.Add(Me.Label8)
        Me.Panel28.Controls.Add(Me.ParentRoleDefinitionComboBox)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(0, 166)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(853, 28)
        Me.Panel28.TabIndex = 34
        '
        'IsSupportCheckBox
        '
        Me.IsSupportCheckBox.Location = New System.Drawing.Point(708, 5)
        Me.IsSupportCheckBox.Name = "IsSupportCheckBox"
        Me.IsSupportCheckBox.Properties.Caption = "Support Role Definition"
        Me.IsSupportCheckBox.Size = New System.Drawing.Size(139, 19)
        Me.IsSupportCheckBox.TabIndex = 28
        '
        'SearchComboBox
        '
        Me.SearchComboBox.Location = New System.Drawing.Point(284, 5)
        Me.SearchComboBox.Name = "SearchComboBox"
        Me.SearchComboBox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SearchComboBox.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.SearchComboBox.Size = New System.Drawing.Size(418, 20)
        Me.SearchComboBox.TabIndex = 33
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(234, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Search:"
        '
        'ParentRoleDefinitionComboBox
        '
        Me.ParentRoleDefinitionComboBox.Location = New System.Drawing.Point(0, 5)
        Me.ParentRoleDefinitionComboBox.Name = "ParentRoleDefinitionComboBox"
        Me.ParentRoleDefinitionComboBox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ParentRoleDefinitionComboBox.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ParentRoleDefinitionComboBox.Size = New System.Drawing.Size(228, 20)
        Me.ParentRoleDefinitionComboBox.TabIndex = 29
        '
        'Panel25
        '
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 156)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(853, 10)
        Me.Panel25.TabIndex = 26
        '
        'SerialNumberTextBox
        '
        Me.SerialNumberTextBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SerialNumberTextBox.Location = New System.Drawing.Point(0, 136)
        Me.SerialNumberTextBox.Name = "SerialNumberTextBox"
        Me.SerialNumberTextBox.Size = New System.Drawing.Size(853, 20)
        Me.SerialNumberTextBox.TabIndex = 25
        '
        'Panel18
        '
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 126)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(853, 10)
        Me.Panel18.TabIndex = 24
        '
        'ProductKeyTextBox
        '
        Me.ProductKeyTextBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProductKeyTextBox.Location = New System.Drawing.Point(0, 106)
        Me.ProductKeyTextBox.Name = "ProductKeyTextBox"
        Me.ProductKeyTextBox.Size = New System.Drawing.Size(853, 20)
        Me.ProductKeyTextBox.TabIndex = 23
        '
        'Panel17
        '
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 96)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(853, 10)
        Me.Panel17.TabIndex = 22
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.ComparisonResultTextBox)
        Me.Panel14.Controls.Add(Me.Panel16)
        Me.Panel14.Controls.Add(Me.ComparisonComboBox)
        Me.Panel14.Controls.Add(Me.Panel15)
        Me.Panel14.Controls.Add(Me.DetectionString)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 73)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(853, 23)
        Me.Panel14.TabIndex = 21
        '
        'ComparisonResultTextBox
        '
        Me.ComparisonResultTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComparisonResultTextBox.Location = New System.Drawing.Point(459, 0)
        Me.ComparisonResultTextBox.Name = "ComparisonResultTextBox"
        Me.ComparisonResultTextBox.Size = New System.Drawing.Size(394, 20)
        Me.ComparisonResultTextBox.TabIndex = 10
        '
        'Panel16
        '
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel16.Location = New System.Drawing.Point(449, 0)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(10, 23)
        Me.Panel16.TabIndex = 10
        '
        'ComparisonComboBox
        '
        Me.ComparisonComboBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.ComparisonComboBox.Location = New System.Drawing.Point(340, 0)
        Me.ComparisonComboBox.Name = "ComparisonComboBox"
        Me.ComparisonComboBox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComparisonComboBox.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ComparisonComboBox.Size = New System.Drawing.Size(109, 20)
        Me.ComparisonComboBox.TabIndex = 9
        '
        'Panel15
        '
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel15.Location = New System.Drawing.Point(330, 0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(10, 23)
        Me.Panel15.TabIndex = 7
        '
        'DetectionString
        '
        Me.DetectionString.Dock = System.Windows.Forms.DockStyle.Left
        Me.DetectionString.Location = New System.Drawing.Point(0, 0)
        Me.DetectionString.Name = "DetectionString"
        Me.DetectionString.Size = New System.Drawing.Size(330, 20)
        Me.DetectionString.TabIndex = 6
        '
        'Panel13
        '
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 63)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(853, 10)
        Me.Panel13.TabIndex = 20
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.SubTypeComboBox)
        Me.Panel11.Controls.Add(Me.Panel12)
        Me.Panel11.Controls.Add(Me.TypeComboBox)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 40)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(853, 23)
        Me.Panel11.TabIndex = 19
        '
        'SubTypeComboBox
        '
        Me.SubTypeComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubTypeComboBox.Location = New System.Drawing.Point(441, 0)
        Me.SubTypeComboBox.Name = "SubTypeComboBox"
        Me.SubTypeComboBox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SubTypeComboBox.Size = New System.Drawing.Size(412, 20)
        Me.SubTypeComboBox.TabIndex = 10
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.Label6)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel12.Location = New System.Drawing.Point(369, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(72, 23)
        Me.Panel12.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Sub-Type:"
        '
        'TypeComboBox
        '
        Me.TypeComboBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.TypeComboBox.Location = New System.Drawing.Point(0, 0)
        Me.TypeComboBox.Name = "TypeComboBox"
        Me.TypeComboBox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TypeComboBox.Size = New System.Drawing.Size(369, 20)
        Me.TypeComboBox.TabIndex = 8
        '
        'Panel10
        '
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 30)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(853, 10)
        Me.Panel10.TabIndex = 18
        '
        'RoleTextBox
        '
        Me.RoleTextBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.RoleTextBox.Location = New System.Drawing.Point(0, 10)
        Me.RoleTextBox.Name = "RoleTextBox"
        Me.RoleTextBox.Size = New System.Drawing.Size(853, 20)
        Me.RoleTextBox.TabIndex = 16
        '
        'Panel9
        '
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(853, 10)
        Me.Panel9.TabIndex = 17
        '
        'MiddleSpacerPanel
        '
        Me.MiddleSpacerPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.MiddleSpacerPanel.Location = New System.Drawing.Point(137, 15)
        Me.MiddleSpacerPanel.Name = "MiddleSpacerPanel"
        Me.MiddleSpacerPanel.Size = New System.Drawing.Size(15, 227)
        Me.MiddleSpacerPanel.TabIndex = 4
        '
        'Panel20
        '
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel20.Location = New System.Drawing.Point(1005, 15)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(15, 227)
        Me.Panel20.TabIndex = 4
        '
        'Panel8
        '
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1020, 15)
        Me.Panel8.TabIndex = 3
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.Panel23)
        Me.Panel21.Controls.Add(Me.Panel22)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 242)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(1020, 38)
        Me.Panel21.TabIndex = 4
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.RemoveButton)
        Me.Panel23.Controls.Add(Me.ExportButton)
        Me.Panel23.Controls.Add(Me.AddSaveButton)
        Me.Panel23.Controls.Add(Me.ClearButton)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel23.Location = New System.Drawing.Point(640, 0)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(380, 38)
        Me.Panel23.TabIndex = 1
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(287, 7)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Size = New System.Drawing.Size(75, 23)
        Me.RemoveButton.TabIndex = 3
        Me.RemoveButton.Text = "Remove"
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(179, 7)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Size = New System.Drawing.Size(96, 23)
        Me.ExportButton.TabIndex = 2
        Me.ExportButton.Text = "Export Selected"
        '
        'AddSaveButton
        '
        Me.AddSaveButton.Location = New System.Drawing.Point(92, 7)
        Me.AddSaveButton.Name = "AddSaveButton"
        Me.AddSaveButton.Size = New System.Drawing.Size(75, 23)
        Me.AddSaveButton.TabIndex = 1
        Me.AddSaveButton.Text = "Add"
        '
        'ClearButton
        '
        Me.ClearButton.Location = New System.Drawing.Point(6, 7)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(75, 23)
        Me.ClearButton.TabIndex = 0
        Me.ClearButton.Text = "Clear"
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.RefreshButton)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel22.Location = New System.Drawing.Point(0, 0)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(102, 38)
        Me.Panel22.TabIndex = 0
        '
        'RefreshButton
        '
        Me.RefreshButton.Location = New System.Drawing.Point(12, 7)
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Size = New System.Drawing.Size(75, 23)
        Me.RefreshButton.TabIndex = 0
        Me.RefreshButton.Text = "Refresh List"
        '
        'RoleGridControl
        '
        Me.RoleGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RoleGridControl.Location = New System.Drawing.Point(0, 280)
        Me.RoleGridControl.MainView = Me.RoleDefinitionGridView
        Me.RoleGridControl.Name = "RoleGridControl"
        Me.RoleGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1})
        Me.RoleGridControl.Size = New System.Drawing.Size(1020, 284)
        Me.RoleGridControl.TabIndex = 5
        Me.RoleGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.RoleDefinitionGridView})
        '
        'RoleDefinitionGridView
        '
        Me.RoleDefinitionGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.RoleNameColumn, Me.TypeColumn, Me.SubTypeColumn, Me.DetectionColumn, Me.ComparisonOpColumn, Me.ComparisonResultColumn, Me.SerialKeyStringColumn, Me.ProductKeyStringColumn, Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.OsType})
        Me.RoleDefinitionGridView.GridControl = Me.RoleGridControl
        Me.RoleDefinitionGridView.Name = "RoleDefinitionGridView"
        Me.RoleDefinitionGridView.OptionsView.ShowGroupPanel = False
        '
        'RoleNameColumn
        '
        Me.RoleNameColumn.Caption = "Role Name"
        Me.RoleNameColumn.FieldName = "RoleName"
        Me.RoleNameColumn.Name = "RoleNameColumn"
        Me.RoleNameColumn.OptionsColumn.AllowEdit = False
        Me.RoleNameColumn.Visible = True
        Me.RoleNameColumn.VisibleIndex = 0
        '
        'TypeColumn
        '
        Me.TypeColumn.Caption = "Type"
        Me.TypeColumn.FieldName = "Type"
        Me.TypeColumn.Name = "TypeColumn"
        Me.TypeColumn.OptionsColumn.AllowEdit = False
        Me.TypeColumn.Visible = True
        Me.TypeColumn.VisibleIndex = 1
        '
        'SubTypeColumn
        '
        Me.SubTypeColumn.Caption = "Sub-Type"
        Me.SubTypeColumn.FieldName = "SubType"
        Me.SubTypeColumn.Name = "SubTypeColumn"
        Me.SubTypeColumn.OptionsColumn.AllowEdit = False
        Me.SubTypeColumn.Visible = True
        Me.SubTypeColumn.VisibleIndex = 2
        '
        'DetectionColumn
        '
        Me.DetectionColumn.Caption = "Detection"
        Me.DetectionColumn.FieldName = "Detection"
        Me.DetectionColumn.Name = "DetectionColumn"
        Me.DetectionColumn.OptionsColumn.AllowEdit = False
        Me.DetectionColumn.Visible = True
        Me.DetectionColumn.VisibleIndex = 3
        '
        'ComparisonOpColumn
        '
        Me.ComparisonOpColumn.Caption = "Comparison"
        Me.ComparisonOpColumn.FieldName = "ComparisonString"
        Me.ComparisonOpColumn.Name = "ComparisonOpColumn"
        Me.ComparisonOpColumn.OptionsColumn.AllowEdit = False
        Me.ComparisonOpColumn.Visible = True
        Me.ComparisonOpColumn.VisibleIndex = 4
        '
        'ComparisonResultColumn
        '
        Me.ComparisonResultColumn.Caption = "Result"
        Me.ComparisonResultColumn.FieldName = "Result"
        Me.ComparisonResultColumn.Name = "ComparisonResultColumn"
        Me.ComparisonResultColumn.OptionsColumn.AllowEdit = False
        Me.ComparisonResultColumn.Visible = True
        Me.ComparisonResultColumn.VisibleIndex = 5
        '
        'SerialKeyStringColumn
        '
        Me.SerialKeyStringColumn.Caption = "Serial Key"
        Me.SerialKeyStringColumn.FieldName = "SerialNumber"
        Me.SerialKeyStringColumn.Name = "SerialKeyStringColumn"
        Me.SerialKeyStringColumn.OptionsColumn.AllowEdit = False
        Me.SerialKeyStringColumn.Visible = True
        Me.SerialKeyStringColumn.VisibleIndex = 6
        '
        'ProductKeyStringColumn
        '
        Me.ProductKeyStringColumn.Caption = "Product Key"
        Me.ProductKeyStringColumn.FieldName = "ProductKey"
        Me.ProductKeyStringColumn.Name = "ProductKeyStringColumn"
        Me.ProductKeyStringColumn.OptionsColumn.AllowEdit = False
        Me.ProductKeyStringColumn.Visible = True
        Me.ProductKeyStringColumn.VisibleIndex = 7
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Search"
        Me.GridColumn1.FieldName = "SearchName"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 8
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Is Support"
        Me.GridColumn2.FieldName = "IsSupport"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 9
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Parent Role"
        Me.GridColumn3.FieldName = "ParentName"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 10
        '
        'OsType
        '
        Me.OsType.Caption = "OsType"
        Me.OsType.FieldName = "OsType"
        Me.OsType.Name = "OsType"
        Me.OsType.OptionsColumn.AllowEdit = False
        Me.OsType.Visible = True
        Me.OsType.VisibleIndex = 11
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'ExportSelectedDefDialog
        '
        Me.ExportSelectedDefDialog.FileName = "export.sql"
        Me.ExportSelectedDefDialog.Filter = "Sql File (*.sql) |"
        '
        'RoleDefinitionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RoleGridControl)
        Me.Controls.Add(Me.Panel21)
        Me.Controls.Add(Me.Panel7)
        Me.Name = "RoleDefinitionControl"
        Me.Size = New System.Drawing.Size(1020, 564)
        Me.Panel1.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        CType(Me.ComboBoxOs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        CType(Me.IsSupportCheckBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchComboBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ParentRoleDefinitionComboBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SerialNumberTextBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductKeyTextBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        CType(Me.ComparisonResultTextBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComparisonComboBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetectionString.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel11.ResumeLayout(False)
        CType(Me.SubTypeComboBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        CType(Me.TypeComboBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RoleTextBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel21.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        CType(Me.RoleGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RoleDefinitionGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents MiddleSpacerPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents SerialNumberTextBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents ProductKeyTextBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents ComparisonResultTextBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents ComparisonComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents DetectionString As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents SubTypeComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TypeComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents RoleTextBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents RoleGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents RoleDefinitionGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RoleNameColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TypeColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SubTypeColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DetectionColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ComparisonOpColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ComparisonResultColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SerialKeyStringColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ProductKeyStringColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents ExportButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AddSaveButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ClearButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents RefreshButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ExportSelectedDefDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents RemoveButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents IsSupportCheckBox As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ParentRoleDefinitionComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents SearchComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxOs As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents OsType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit

End Class
