<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProbeCollectionRule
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProbeCollectionRule))
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.pTableWalk = New System.Windows.Forms.Panel()
		Me.TextBoxTableWalkData = New System.Windows.Forms.TextBox()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.TextBoxTableWalkIndexes = New System.Windows.Forms.TextBox()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.pbTableWalkOidSelector = New System.Windows.Forms.Button()
		Me.TextBoxTableWalkOid = New System.Windows.Forms.TextBox()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.pPerformWalk = New System.Windows.Forms.Panel()
		Me.btnWalkOIDSelector = New System.Windows.Forms.Button()
		Me.txtPerformWalkOid = New System.Windows.Forms.TextBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.pSubroutine = New System.Windows.Forms.Panel()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.cbSubProcedure = New System.Windows.Forms.ComboBox()
		Me.pSpecificOid = New System.Windows.Forms.Panel()
		Me.btnSpecificOIDSelector = New System.Windows.Forms.Button()
		Me.bit_flag_index = New System.Windows.Forms.Panel()
		Me.Label16 = New System.Windows.Forms.Label()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.txtSupportOff = New System.Windows.Forms.TextBox()
		Me.txtSupportOn = New System.Windows.Forms.TextBox()
		Me.Label_ParseSupport = New System.Windows.Forms.Label()
		Me.txtSupport = New System.Windows.Forms.TextBox()
		Me.cbParseAs = New System.Windows.Forms.ComboBox()
		Me.txtOIDName = New System.Windows.Forms.TextBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.lblOIDName = New System.Windows.Forms.Label()
		Me.txtSpecificOid = New System.Windows.Forms.TextBox()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.pInternalQuery = New System.Windows.Forms.Panel()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.cbStorageArea = New System.Windows.Forms.ComboBox()
		Me.lblQueryDescription = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.cbInternalQuery = New System.Windows.Forms.ComboBox()
		Me.Panel_RuleDefinitions = New System.Windows.Forms.Panel()
		Me.ok_cancel = New System.Windows.Forms.Panel()
		Me.TabControl1 = New System.Windows.Forms.TabControl()
		Me.TabDataCollection = New System.Windows.Forms.TabPage()
		Me.TabMonitorConfiguration = New System.Windows.Forms.TabPage()
		Me.panelMonitorInfo = New System.Windows.Forms.Panel()
		Me.monitor_condition = New System.Windows.Forms.Panel()
		Me.Label17 = New System.Windows.Forms.Label()
		Me.Label18 = New System.Windows.Forms.Label()
		Me.cbxComparor = New System.Windows.Forms.ComboBox()
		Me.chkExpressions = New System.Windows.Forms.CheckBox()
		Me.rule_interval = New System.Windows.Forms.Panel()
		Me.collection_interval = New System.Windows.Forms.Panel()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.cbCollectionInterval = New System.Windows.Forms.ComboBox()
		Me.historical_interval = New System.Windows.Forms.Panel()
		Me.cbHistoricalInterval = New System.Windows.Forms.ComboBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.monitor_interval = New System.Windows.Forms.Panel()
		Me.cbMonitorInterval = New System.Windows.Forms.ComboBox()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.rule_type = New System.Windows.Forms.Panel()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.cbRuleType = New System.Windows.Forms.ComboBox()
		Me.rule_name = New System.Windows.Forms.Panel()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.txtName = New System.Windows.Forms.TextBox()
		Me.alertProperties = New MireVia.ucAlert_ExtraProperties()
		Me.alertTemplateSelector = New MireVia.ucAlertTemplateSelector()
		Me.UcComparerData1 = New MireVia.ucComparerData()
		Me.pTableWalk.SuspendLayout()
		Me.pPerformWalk.SuspendLayout()
		Me.pSubroutine.SuspendLayout()
		Me.pSpecificOid.SuspendLayout()
		Me.bit_flag_index.SuspendLayout()
		Me.pInternalQuery.SuspendLayout()
		Me.Panel_RuleDefinitions.SuspendLayout()
		Me.ok_cancel.SuspendLayout()
		Me.TabControl1.SuspendLayout()
		Me.TabDataCollection.SuspendLayout()
		Me.TabMonitorConfiguration.SuspendLayout()
		Me.panelMonitorInfo.SuspendLayout()
		Me.monitor_condition.SuspendLayout()
		Me.rule_interval.SuspendLayout()
		Me.collection_interval.SuspendLayout()
		Me.historical_interval.SuspendLayout()
		Me.monitor_interval.SuspendLayout()
		Me.rule_type.SuspendLayout()
		Me.rule_name.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.Location = New System.Drawing.Point(452, 4)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 1
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'btnOK
		'
		Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnOK.Location = New System.Drawing.Point(371, 4)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(75, 23)
		Me.btnOK.TabIndex = 0
		Me.btnOK.Text = "OK"
		Me.btnOK.UseVisualStyleBackColor = True
		'
		'pTableWalk
		'
		Me.pTableWalk.Controls.Add(Me.TextBoxTableWalkData)
		Me.pTableWalk.Controls.Add(Me.Label13)
		Me.pTableWalk.Controls.Add(Me.TextBoxTableWalkIndexes)
		Me.pTableWalk.Controls.Add(Me.Label12)
		Me.pTableWalk.Controls.Add(Me.pbTableWalkOidSelector)
		Me.pTableWalk.Controls.Add(Me.TextBoxTableWalkOid)
		Me.pTableWalk.Controls.Add(Me.Label11)
		Me.pTableWalk.Dock = System.Windows.Forms.DockStyle.Top
		Me.pTableWalk.Location = New System.Drawing.Point(3, 343)
		Me.pTableWalk.Name = "pTableWalk"
		Me.pTableWalk.Size = New System.Drawing.Size(516, 129)
		Me.pTableWalk.TabIndex = 4
		'
		'TextBoxTableWalkData
		'
		Me.TextBoxTableWalkData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBoxTableWalkData.Location = New System.Drawing.Point(3, 99)
		Me.TextBoxTableWalkData.MaxLength = 65535
		Me.TextBoxTableWalkData.Name = "TextBoxTableWalkData"
		Me.TextBoxTableWalkData.Size = New System.Drawing.Size(462, 20)
		Me.TextBoxTableWalkData.TabIndex = 8
		'
		'Label13
		'
		Me.Label13.AutoSize = True
		Me.Label13.Location = New System.Drawing.Point(3, 83)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(33, 13)
		Me.Label13.TabIndex = 8
		Me.Label13.Text = "Data:"
		'
		'TextBoxTableWalkIndexes
		'
		Me.TextBoxTableWalkIndexes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBoxTableWalkIndexes.Location = New System.Drawing.Point(3, 60)
		Me.TextBoxTableWalkIndexes.MaxLength = 255
		Me.TextBoxTableWalkIndexes.Name = "TextBoxTableWalkIndexes"
		Me.TextBoxTableWalkIndexes.Size = New System.Drawing.Size(462, 20)
		Me.TextBoxTableWalkIndexes.TabIndex = 7
		'
		'Label12
		'
		Me.Label12.AutoSize = True
		Me.Label12.Location = New System.Drawing.Point(3, 44)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(53, 13)
		Me.Label12.TabIndex = 6
		Me.Label12.Text = "Index(es):"
		'
		'pbTableWalkOidSelector
		'
		Me.pbTableWalkOidSelector.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pbTableWalkOidSelector.Location = New System.Drawing.Point(471, 19)
		Me.pbTableWalkOidSelector.Name = "pbTableWalkOidSelector"
		Me.pbTableWalkOidSelector.Size = New System.Drawing.Size(42, 23)
		Me.pbTableWalkOidSelector.TabIndex = 9
		Me.pbTableWalkOidSelector.Text = "..."
		Me.pbTableWalkOidSelector.UseVisualStyleBackColor = True
		'
		'TextBoxTableWalkOid
		'
		Me.TextBoxTableWalkOid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBoxTableWalkOid.Location = New System.Drawing.Point(3, 21)
		Me.TextBoxTableWalkOid.MaxLength = 255
		Me.TextBoxTableWalkOid.Name = "TextBoxTableWalkOid"
		Me.TextBoxTableWalkOid.Size = New System.Drawing.Size(462, 20)
		Me.TextBoxTableWalkOid.TabIndex = 6
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.Location = New System.Drawing.Point(3, 5)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(29, 13)
		Me.Label11.TabIndex = 3
		Me.Label11.Text = "OID:"
		'
		'pPerformWalk
		'
		Me.pPerformWalk.Controls.Add(Me.btnWalkOIDSelector)
		Me.pPerformWalk.Controls.Add(Me.txtPerformWalkOid)
		Me.pPerformWalk.Controls.Add(Me.Label8)
		Me.pPerformWalk.Dock = System.Windows.Forms.DockStyle.Top
		Me.pPerformWalk.Location = New System.Drawing.Point(3, 295)
		Me.pPerformWalk.Name = "pPerformWalk"
		Me.pPerformWalk.Size = New System.Drawing.Size(516, 48)
		Me.pPerformWalk.TabIndex = 3
		'
		'btnWalkOIDSelector
		'
		Me.btnWalkOIDSelector.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnWalkOIDSelector.Location = New System.Drawing.Point(471, 19)
		Me.btnWalkOIDSelector.Name = "btnWalkOIDSelector"
		Me.btnWalkOIDSelector.Size = New System.Drawing.Size(42, 23)
		Me.btnWalkOIDSelector.TabIndex = 7
		Me.btnWalkOIDSelector.Text = "..."
		Me.btnWalkOIDSelector.UseVisualStyleBackColor = True
		'
		'txtPerformWalkOid
		'
		Me.txtPerformWalkOid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtPerformWalkOid.Location = New System.Drawing.Point(3, 21)
		Me.txtPerformWalkOid.MaxLength = 255
		Me.txtPerformWalkOid.Name = "txtPerformWalkOid"
		Me.txtPerformWalkOid.Size = New System.Drawing.Size(462, 20)
		Me.txtPerformWalkOid.TabIndex = 6
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Location = New System.Drawing.Point(3, 5)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(29, 13)
		Me.Label8.TabIndex = 3
		Me.Label8.Text = "OID:"
		'
		'pSubroutine
		'
		Me.pSubroutine.Controls.Add(Me.Label10)
		Me.pSubroutine.Controls.Add(Me.cbSubProcedure)
		Me.pSubroutine.Dock = System.Windows.Forms.DockStyle.Top
		Me.pSubroutine.Location = New System.Drawing.Point(3, 245)
		Me.pSubroutine.Name = "pSubroutine"
		Me.pSubroutine.Size = New System.Drawing.Size(516, 50)
		Me.pSubroutine.TabIndex = 2
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.Location = New System.Drawing.Point(3, 4)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(80, 13)
		Me.Label10.TabIndex = 0
		Me.Label10.Text = "Sub-procedure:"
		'
		'cbSubProcedure
		'
		Me.cbSubProcedure.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cbSubProcedure.DisplayMember = "Text"
		Me.cbSubProcedure.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbSubProcedure.FormattingEnabled = True
		Me.cbSubProcedure.Location = New System.Drawing.Point(3, 20)
		Me.cbSubProcedure.Name = "cbSubProcedure"
		Me.cbSubProcedure.Size = New System.Drawing.Size(510, 21)
		Me.cbSubProcedure.Sorted = True
		Me.cbSubProcedure.TabIndex = 6
		Me.cbSubProcedure.ValueMember = "Tag"
		'
		'pSpecificOid
		'
		Me.pSpecificOid.Controls.Add(Me.btnSpecificOIDSelector)
		Me.pSpecificOid.Controls.Add(Me.bit_flag_index)
		Me.pSpecificOid.Controls.Add(Me.cbParseAs)
		Me.pSpecificOid.Controls.Add(Me.txtOIDName)
		Me.pSpecificOid.Controls.Add(Me.Label5)
		Me.pSpecificOid.Controls.Add(Me.lblOIDName)
		Me.pSpecificOid.Controls.Add(Me.txtSpecificOid)
		Me.pSpecificOid.Controls.Add(Me.Label9)
		Me.pSpecificOid.Dock = System.Windows.Forms.DockStyle.Top
		Me.pSpecificOid.Location = New System.Drawing.Point(3, 119)
		Me.pSpecificOid.Name = "pSpecificOid"
		Me.pSpecificOid.Size = New System.Drawing.Size(516, 126)
		Me.pSpecificOid.TabIndex = 1
		'
		'btnSpecificOIDSelector
		'
		Me.btnSpecificOIDSelector.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSpecificOIDSelector.Location = New System.Drawing.Point(471, 16)
		Me.btnSpecificOIDSelector.Name = "btnSpecificOIDSelector"
		Me.btnSpecificOIDSelector.Size = New System.Drawing.Size(42, 23)
		Me.btnSpecificOIDSelector.TabIndex = 4
		Me.btnSpecificOIDSelector.Text = "..."
		Me.btnSpecificOIDSelector.UseVisualStyleBackColor = True
		'
		'bit_flag_index
		'
		Me.bit_flag_index.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.bit_flag_index.Controls.Add(Me.Label16)
		Me.bit_flag_index.Controls.Add(Me.Label15)
		Me.bit_flag_index.Controls.Add(Me.txtSupportOff)
		Me.bit_flag_index.Controls.Add(Me.txtSupportOn)
		Me.bit_flag_index.Controls.Add(Me.Label_ParseSupport)
		Me.bit_flag_index.Controls.Add(Me.txtSupport)
		Me.bit_flag_index.Location = New System.Drawing.Point(237, 81)
		Me.bit_flag_index.Name = "bit_flag_index"
		Me.bit_flag_index.Size = New System.Drawing.Size(279, 45)
		Me.bit_flag_index.TabIndex = 3
		'
		'Label16
		'
		Me.Label16.AutoSize = True
		Me.Label16.Location = New System.Drawing.Point(174, 0)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(59, 13)
		Me.Label16.TabIndex = 7
		Me.Label16.Text = "Text if OFF"
		'
		'Label15
		'
		Me.Label15.AutoSize = True
		Me.Label15.Location = New System.Drawing.Point(57, 0)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(55, 13)
		Me.Label15.TabIndex = 6
		Me.Label15.Text = "Text if ON"
		'
		'txtSupportOff
		'
		Me.txtSupportOff.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtSupportOff.Location = New System.Drawing.Point(177, 16)
		Me.txtSupportOff.MaxLength = 255
		Me.txtSupportOff.Name = "txtSupportOff"
		Me.txtSupportOff.Size = New System.Drawing.Size(99, 20)
		Me.txtSupportOff.TabIndex = 2
		'
		'txtSupportOn
		'
		Me.txtSupportOn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtSupportOn.Location = New System.Drawing.Point(60, 16)
		Me.txtSupportOn.MaxLength = 255
		Me.txtSupportOn.Name = "txtSupportOn"
		Me.txtSupportOn.Size = New System.Drawing.Size(114, 20)
		Me.txtSupportOn.TabIndex = 1
		'
		'Label_ParseSupport
		'
		Me.Label_ParseSupport.AutoSize = True
		Me.Label_ParseSupport.Location = New System.Drawing.Point(3, 0)
		Me.Label_ParseSupport.Name = "Label_ParseSupport"
		Me.Label_ParseSupport.Size = New System.Drawing.Size(51, 13)
		Me.Label_ParseSupport.TabIndex = 2
		Me.Label_ParseSupport.Text = "Bit Index:"
		'
		'txtSupport
		'
		Me.txtSupport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtSupport.Location = New System.Drawing.Point(6, 16)
		Me.txtSupport.MaxLength = 255
		Me.txtSupport.Name = "txtSupport"
		Me.txtSupport.Size = New System.Drawing.Size(51, 20)
		Me.txtSupport.TabIndex = 0
		'
		'cbParseAs
		'
		Me.cbParseAs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cbParseAs.DisplayMember = "Text"
		Me.cbParseAs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbParseAs.FormattingEnabled = True
		Me.cbParseAs.Location = New System.Drawing.Point(3, 97)
		Me.cbParseAs.Name = "cbParseAs"
		Me.cbParseAs.Size = New System.Drawing.Size(228, 21)
		Me.cbParseAs.TabIndex = 2
		Me.cbParseAs.ValueMember = "Tag"
		'
		'txtOIDName
		'
		Me.txtOIDName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtOIDName.Location = New System.Drawing.Point(3, 58)
		Me.txtOIDName.MaxLength = 255
		Me.txtOIDName.Name = "txtOIDName"
		Me.txtOIDName.Size = New System.Drawing.Size(462, 20)
		Me.txtOIDName.TabIndex = 1
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(3, 81)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(103, 13)
		Me.Label5.TabIndex = 0
		Me.Label5.Text = "Parse Response As:"
		'
		'lblOIDName
		'
		Me.lblOIDName.AutoSize = True
		Me.lblOIDName.Location = New System.Drawing.Point(3, 42)
		Me.lblOIDName.Name = "lblOIDName"
		Me.lblOIDName.Size = New System.Drawing.Size(38, 13)
		Me.lblOIDName.TabIndex = 3
		Me.lblOIDName.Text = "Name:"
		'
		'txtSpecificOid
		'
		Me.txtSpecificOid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtSpecificOid.Location = New System.Drawing.Point(3, 19)
		Me.txtSpecificOid.MaxLength = 255
		Me.txtSpecificOid.Name = "txtSpecificOid"
		Me.txtSpecificOid.Size = New System.Drawing.Size(462, 20)
		Me.txtSpecificOid.TabIndex = 0
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.Location = New System.Drawing.Point(3, 3)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(29, 13)
		Me.Label9.TabIndex = 0
		Me.Label9.Text = "OID:"
		'
		'pInternalQuery
		'
		Me.pInternalQuery.Controls.Add(Me.Label7)
		Me.pInternalQuery.Controls.Add(Me.cbStorageArea)
		Me.pInternalQuery.Controls.Add(Me.lblQueryDescription)
		Me.pInternalQuery.Controls.Add(Me.Label6)
		Me.pInternalQuery.Controls.Add(Me.cbInternalQuery)
		Me.pInternalQuery.Dock = System.Windows.Forms.DockStyle.Top
		Me.pInternalQuery.Location = New System.Drawing.Point(3, 3)
		Me.pInternalQuery.Name = "pInternalQuery"
		Me.pInternalQuery.Size = New System.Drawing.Size(516, 116)
		Me.pInternalQuery.TabIndex = 0
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Location = New System.Drawing.Point(3, 0)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(72, 13)
		Me.Label7.TabIndex = 3
		Me.Label7.Text = "Storage Area:"
		'
		'cbStorageArea
		'
		Me.cbStorageArea.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cbStorageArea.DisplayMember = "Text"
		Me.cbStorageArea.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbStorageArea.FormattingEnabled = True
		Me.cbStorageArea.Location = New System.Drawing.Point(3, 16)
		Me.cbStorageArea.Name = "cbStorageArea"
		Me.cbStorageArea.Size = New System.Drawing.Size(510, 21)
		Me.cbStorageArea.Sorted = True
		Me.cbStorageArea.TabIndex = 6
		Me.cbStorageArea.ValueMember = "Tag"
		'
		'lblQueryDescription
		'
		Me.lblQueryDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblQueryDescription.Location = New System.Drawing.Point(3, 80)
		Me.lblQueryDescription.Name = "lblQueryDescription"
		Me.lblQueryDescription.Size = New System.Drawing.Size(510, 33)
		Me.lblQueryDescription.TabIndex = 2
		Me.lblQueryDescription.Text = "        "
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(3, 40)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(38, 13)
		Me.Label6.TabIndex = 0
		Me.Label6.Text = "Query:"
		'
		'cbInternalQuery
		'
		Me.cbInternalQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cbInternalQuery.DisplayMember = "Text"
		Me.cbInternalQuery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbInternalQuery.FormattingEnabled = True
		Me.cbInternalQuery.Location = New System.Drawing.Point(3, 56)
		Me.cbInternalQuery.Name = "cbInternalQuery"
		Me.cbInternalQuery.Size = New System.Drawing.Size(510, 21)
		Me.cbInternalQuery.Sorted = True
		Me.cbInternalQuery.TabIndex = 7
		Me.cbInternalQuery.ValueMember = "Tag"
		'
		'Panel_RuleDefinitions
		'
		Me.Panel_RuleDefinitions.AutoSize = True
		Me.Panel_RuleDefinitions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.Panel_RuleDefinitions.Controls.Add(Me.ok_cancel)
		Me.Panel_RuleDefinitions.Controls.Add(Me.TabControl1)
		Me.Panel_RuleDefinitions.Controls.Add(Me.rule_interval)
		Me.Panel_RuleDefinitions.Controls.Add(Me.rule_type)
		Me.Panel_RuleDefinitions.Controls.Add(Me.rule_name)
		Me.Panel_RuleDefinitions.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel_RuleDefinitions.Location = New System.Drawing.Point(3, 3)
		Me.Panel_RuleDefinitions.MinimumSize = New System.Drawing.Size(420, 0)
		Me.Panel_RuleDefinitions.Name = "Panel_RuleDefinitions"
		Me.Panel_RuleDefinitions.Size = New System.Drawing.Size(530, 557)
		Me.Panel_RuleDefinitions.TabIndex = 1
		'
		'ok_cancel
		'
		Me.ok_cancel.Controls.Add(Me.btnCancel)
		Me.ok_cancel.Controls.Add(Me.btnOK)
		Me.ok_cancel.Dock = System.Windows.Forms.DockStyle.Top
		Me.ok_cancel.Location = New System.Drawing.Point(0, 527)
		Me.ok_cancel.MinimumSize = New System.Drawing.Size(0, 30)
		Me.ok_cancel.Name = "ok_cancel"
		Me.ok_cancel.Size = New System.Drawing.Size(530, 30)
		Me.ok_cancel.TabIndex = 6
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.TabDataCollection)
		Me.TabControl1.Controls.Add(Me.TabMonitorConfiguration)
		Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
		Me.TabControl1.Location = New System.Drawing.Point(0, 127)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(530, 400)
		Me.TabControl1.TabIndex = 5
		'
		'TabDataCollection
		'
		Me.TabDataCollection.BackColor = System.Drawing.SystemColors.Control
		Me.TabDataCollection.Controls.Add(Me.pTableWalk)
		Me.TabDataCollection.Controls.Add(Me.pPerformWalk)
		Me.TabDataCollection.Controls.Add(Me.pSubroutine)
		Me.TabDataCollection.Controls.Add(Me.pSpecificOid)
		Me.TabDataCollection.Controls.Add(Me.pInternalQuery)
		Me.TabDataCollection.Location = New System.Drawing.Point(4, 22)
		Me.TabDataCollection.Name = "TabDataCollection"
		Me.TabDataCollection.Padding = New System.Windows.Forms.Padding(3)
		Me.TabDataCollection.Size = New System.Drawing.Size(522, 374)
		Me.TabDataCollection.TabIndex = 0
		Me.TabDataCollection.Text = "Data Collection"
		'
		'TabMonitorConfiguration
		'
		Me.TabMonitorConfiguration.BackColor = System.Drawing.SystemColors.Control
		Me.TabMonitorConfiguration.Controls.Add(Me.alertProperties)
		Me.TabMonitorConfiguration.Controls.Add(Me.alertTemplateSelector)
		Me.TabMonitorConfiguration.Controls.Add(Me.panelMonitorInfo)
		Me.TabMonitorConfiguration.Location = New System.Drawing.Point(4, 22)
		Me.TabMonitorConfiguration.Name = "TabMonitorConfiguration"
		Me.TabMonitorConfiguration.Padding = New System.Windows.Forms.Padding(3)
		Me.TabMonitorConfiguration.Size = New System.Drawing.Size(522, 374)
		Me.TabMonitorConfiguration.TabIndex = 1
		Me.TabMonitorConfiguration.Text = "Monitor"
		'
		'panelMonitorInfo
		'
		Me.panelMonitorInfo.AutoSize = True
		Me.panelMonitorInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.panelMonitorInfo.Controls.Add(Me.UcComparerData1)
		Me.panelMonitorInfo.Controls.Add(Me.monitor_condition)
		Me.panelMonitorInfo.Dock = System.Windows.Forms.DockStyle.Top
		Me.panelMonitorInfo.Location = New System.Drawing.Point(3, 3)
		Me.panelMonitorInfo.Name = "panelMonitorInfo"
		Me.panelMonitorInfo.Size = New System.Drawing.Size(516, 171)
		Me.panelMonitorInfo.TabIndex = 4
		'
		'monitor_condition
		'
		Me.monitor_condition.Controls.Add(Me.Label17)
		Me.monitor_condition.Controls.Add(Me.Label18)
		Me.monitor_condition.Controls.Add(Me.cbxComparor)
		Me.monitor_condition.Controls.Add(Me.chkExpressions)
		Me.monitor_condition.Dock = System.Windows.Forms.DockStyle.Top
		Me.monitor_condition.Location = New System.Drawing.Point(0, 0)
		Me.monitor_condition.Name = "monitor_condition"
		Me.monitor_condition.Size = New System.Drawing.Size(516, 48)
		Me.monitor_condition.TabIndex = 104
		'
		'Label17
		'
		Me.Label17.AutoSize = True
		Me.Label17.Location = New System.Drawing.Point(4, 32)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(95, 13)
		Me.Label17.TabIndex = 102
		Me.Label17.Text = "Comparison Value:"
		'
		'Label18
		'
		Me.Label18.AutoSize = True
		Me.Label18.Location = New System.Drawing.Point(4, 6)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(54, 13)
		Me.Label18.TabIndex = 6
		Me.Label18.Text = "Condition:"
		'
		'cbxComparor
		'
		Me.cbxComparor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxComparor.FormattingEnabled = True
		Me.cbxComparor.Location = New System.Drawing.Point(61, 3)
		Me.cbxComparor.Name = "cbxComparor"
		Me.cbxComparor.Size = New System.Drawing.Size(150, 21)
		Me.cbxComparor.TabIndex = 100
		'
		'chkExpressions
		'
		Me.chkExpressions.AutoSize = True
		Me.chkExpressions.Location = New System.Drawing.Point(217, 6)
		Me.chkExpressions.Name = "chkExpressions"
		Me.chkExpressions.Size = New System.Drawing.Size(99, 17)
		Me.chkExpressions.TabIndex = 101
		Me.chkExpressions.Text = "Use Expression"
		Me.chkExpressions.UseVisualStyleBackColor = True
		'
		'rule_interval
		'
		Me.rule_interval.Controls.Add(Me.collection_interval)
		Me.rule_interval.Controls.Add(Me.historical_interval)
		Me.rule_interval.Controls.Add(Me.monitor_interval)
		Me.rule_interval.Dock = System.Windows.Forms.DockStyle.Top
		Me.rule_interval.Location = New System.Drawing.Point(0, 84)
		Me.rule_interval.Name = "rule_interval"
		Me.rule_interval.Size = New System.Drawing.Size(530, 43)
		Me.rule_interval.TabIndex = 3
		'
		'collection_interval
		'
		Me.collection_interval.Controls.Add(Me.Label3)
		Me.collection_interval.Controls.Add(Me.cbCollectionInterval)
		Me.collection_interval.Location = New System.Drawing.Point(165, 0)
		Me.collection_interval.Name = "collection_interval"
		Me.collection_interval.Size = New System.Drawing.Size(166, 42)
		Me.collection_interval.TabIndex = 13
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(3, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(94, 13)
		Me.Label3.TabIndex = 4
		Me.Label3.Text = "Collection Interval:"
		'
		'cbCollectionInterval
		'
		Me.cbCollectionInterval.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cbCollectionInterval.DisplayMember = "Description"
		Me.cbCollectionInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbCollectionInterval.FormattingEnabled = True
		Me.cbCollectionInterval.Location = New System.Drawing.Point(0, 16)
		Me.cbCollectionInterval.Name = "cbCollectionInterval"
		Me.cbCollectionInterval.Size = New System.Drawing.Size(166, 21)
		Me.cbCollectionInterval.TabIndex = 4
		Me.cbCollectionInterval.ValueMember = "Interval"
		'
		'historical_interval
		'
		Me.historical_interval.Controls.Add(Me.cbHistoricalInterval)
		Me.historical_interval.Controls.Add(Me.Label4)
		Me.historical_interval.Location = New System.Drawing.Point(337, 0)
		Me.historical_interval.Name = "historical_interval"
		Me.historical_interval.Size = New System.Drawing.Size(190, 42)
		Me.historical_interval.TabIndex = 14
		'
		'cbHistoricalInterval
		'
		Me.cbHistoricalInterval.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cbHistoricalInterval.DisplayMember = "Description"
		Me.cbHistoricalInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbHistoricalInterval.FormattingEnabled = True
		Me.cbHistoricalInterval.Location = New System.Drawing.Point(0, 16)
		Me.cbHistoricalInterval.Name = "cbHistoricalInterval"
		Me.cbHistoricalInterval.Size = New System.Drawing.Size(190, 21)
		Me.cbHistoricalInterval.TabIndex = 5
		Me.cbHistoricalInterval.ValueMember = "Interval"
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(3, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(91, 13)
		Me.Label4.TabIndex = 6
		Me.Label4.Text = "Historical Interval:"
		'
		'monitor_interval
		'
		Me.monitor_interval.Controls.Add(Me.cbMonitorInterval)
		Me.monitor_interval.Controls.Add(Me.Label14)
		Me.monitor_interval.Location = New System.Drawing.Point(0, 0)
		Me.monitor_interval.Name = "monitor_interval"
		Me.monitor_interval.Size = New System.Drawing.Size(159, 42)
		Me.monitor_interval.TabIndex = 11
		'
		'cbMonitorInterval
		'
		Me.cbMonitorInterval.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cbMonitorInterval.DisplayMember = "Description"
		Me.cbMonitorInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbMonitorInterval.FormattingEnabled = True
		Me.cbMonitorInterval.Location = New System.Drawing.Point(0, 16)
		Me.cbMonitorInterval.Name = "cbMonitorInterval"
		Me.cbMonitorInterval.Size = New System.Drawing.Size(159, 21)
		Me.cbMonitorInterval.TabIndex = 3
		Me.cbMonitorInterval.ValueMember = "Interval"
		'
		'Label14
		'
		Me.Label14.AutoSize = True
		Me.Label14.Location = New System.Drawing.Point(3, 0)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(83, 13)
		Me.Label14.TabIndex = 9
		Me.Label14.Text = "Monitor Interval:"
		'
		'rule_type
		'
		Me.rule_type.Controls.Add(Me.Label2)
		Me.rule_type.Controls.Add(Me.cbRuleType)
		Me.rule_type.Dock = System.Windows.Forms.DockStyle.Top
		Me.rule_type.Location = New System.Drawing.Point(0, 42)
		Me.rule_type.Name = "rule_type"
		Me.rule_type.Size = New System.Drawing.Size(530, 42)
		Me.rule_type.TabIndex = 2
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(3, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(59, 13)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "Rule Type:"
		'
		'cbRuleType
		'
		Me.cbRuleType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cbRuleType.DisplayMember = "Text"
		Me.cbRuleType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbRuleType.FormattingEnabled = True
		Me.cbRuleType.Location = New System.Drawing.Point(3, 16)
		Me.cbRuleType.Name = "cbRuleType"
		Me.cbRuleType.Size = New System.Drawing.Size(524, 21)
		Me.cbRuleType.Sorted = True
		Me.cbRuleType.TabIndex = 2
		Me.cbRuleType.ValueMember = "Tag"
		'
		'rule_name
		'
		Me.rule_name.Controls.Add(Me.Label1)
		Me.rule_name.Controls.Add(Me.txtName)
		Me.rule_name.Dock = System.Windows.Forms.DockStyle.Top
		Me.rule_name.Location = New System.Drawing.Point(0, 0)
		Me.rule_name.Name = "rule_name"
		Me.rule_name.Size = New System.Drawing.Size(530, 42)
		Me.rule_name.TabIndex = 1
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(3, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(63, 13)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Rule Name:"
		'
		'txtName
		'
		Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtName.Location = New System.Drawing.Point(3, 16)
		Me.txtName.MaxLength = 255
		Me.txtName.Name = "txtName"
		Me.txtName.Size = New System.Drawing.Size(524, 20)
		Me.txtName.TabIndex = 1
		'
		'alertProperties
		'
		Me.alertProperties.alertStyleID = 0
		Me.alertProperties.AutoScroll = True
		Me.alertProperties.Dock = System.Windows.Forms.DockStyle.Top
		Me.alertProperties.Location = New System.Drawing.Point(3, 272)
		Me.alertProperties.Name = "alertProperties"
		Me.alertProperties.reportCategoryID = 0
		Me.alertProperties.scriptToRunID = 0
		Me.alertProperties.Size = New System.Drawing.Size(516, 106)
		Me.alertProperties.TabIndex = 104
		Me.alertProperties.ticketCategoryID = 0
		'
		'alertTemplateSelector
		'
		Me.alertTemplateSelector.AlertTemplateID = 0
		Me.alertTemplateSelector.AlignComment = System.Drawing.ContentAlignment.TopLeft
		Me.alertTemplateSelector.Dock = System.Windows.Forms.DockStyle.Top
		Me.alertTemplateSelector.Location = New System.Drawing.Point(3, 174)
		Me.alertTemplateSelector.Name = "alertTemplateSelector"
		Me.alertTemplateSelector.Size = New System.Drawing.Size(516, 98)
		Me.alertTemplateSelector.TabIndex = 103
		'
		'UcComparerData1
		'
		Me.UcComparerData1.Dock = System.Windows.Forms.DockStyle.Top
		Me.UcComparerData1.Location = New System.Drawing.Point(0, 48)
		Me.UcComparerData1.Name = "UcComparerData1"
		Me.UcComparerData1.ReadOnly = True
		Me.UcComparerData1.Size = New System.Drawing.Size(516, 123)
		Me.UcComparerData1.TabIndex = 103
		'
		'frmProbeCollectionRule
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoSize = True
		Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.ClientSize = New System.Drawing.Size(536, 617)
		Me.Controls.Add(Me.Panel_RuleDefinitions)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.MinimumSize = New System.Drawing.Size(550, 70)
		Me.Name = "frmProbeCollectionRule"
		Me.Padding = New System.Windows.Forms.Padding(3)
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Collection Rule - EvvaLin Control Center"
		Me.pTableWalk.ResumeLayout(False)
		Me.pTableWalk.PerformLayout()
		Me.pPerformWalk.ResumeLayout(False)
		Me.pPerformWalk.PerformLayout()
		Me.pSubroutine.ResumeLayout(False)
		Me.pSubroutine.PerformLayout()
		Me.pSpecificOid.ResumeLayout(False)
		Me.pSpecificOid.PerformLayout()
		Me.bit_flag_index.ResumeLayout(False)
		Me.bit_flag_index.PerformLayout()
		Me.pInternalQuery.ResumeLayout(False)
		Me.pInternalQuery.PerformLayout()
		Me.Panel_RuleDefinitions.ResumeLayout(False)
		Me.ok_cancel.ResumeLayout(False)
		Me.TabControl1.ResumeLayout(False)
		Me.TabDataCollection.ResumeLayout(False)
		Me.TabMonitorConfiguration.ResumeLayout(False)
		Me.TabMonitorConfiguration.PerformLayout()
		Me.panelMonitorInfo.ResumeLayout(False)
		Me.monitor_condition.ResumeLayout(False)
		Me.monitor_condition.PerformLayout()
		Me.rule_interval.ResumeLayout(False)
		Me.collection_interval.ResumeLayout(False)
		Me.collection_interval.PerformLayout()
		Me.historical_interval.ResumeLayout(False)
		Me.historical_interval.PerformLayout()
		Me.monitor_interval.ResumeLayout(False)
		Me.monitor_interval.PerformLayout()
		Me.rule_type.ResumeLayout(False)
		Me.rule_type.PerformLayout()
		Me.rule_name.ResumeLayout(False)
		Me.rule_name.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents pInternalQuery As System.Windows.Forms.Panel
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents cbInternalQuery As System.Windows.Forms.ComboBox
	Friend WithEvents lblQueryDescription As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents cbStorageArea As System.Windows.Forms.ComboBox
	Friend WithEvents pSpecificOid As System.Windows.Forms.Panel
	Friend WithEvents btnSpecificOIDSelector As System.Windows.Forms.Button
	Friend WithEvents txtOIDName As System.Windows.Forms.TextBox
	Friend WithEvents lblOIDName As System.Windows.Forms.Label
	Friend WithEvents txtSpecificOid As System.Windows.Forms.TextBox
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents pSubroutine As System.Windows.Forms.Panel
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents cbSubProcedure As System.Windows.Forms.ComboBox
	Friend WithEvents pPerformWalk As System.Windows.Forms.Panel
	Friend WithEvents btnWalkOIDSelector As System.Windows.Forms.Button
	Friend WithEvents txtPerformWalkOid As System.Windows.Forms.TextBox
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents pTableWalk As System.Windows.Forms.Panel
	Friend WithEvents pbTableWalkOidSelector As System.Windows.Forms.Button
	Friend WithEvents TextBoxTableWalkOid As System.Windows.Forms.TextBox
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents TextBoxTableWalkData As System.Windows.Forms.TextBox
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents TextBoxTableWalkIndexes As System.Windows.Forms.TextBox
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Panel_RuleDefinitions As System.Windows.Forms.Panel
	Friend WithEvents ok_cancel As System.Windows.Forms.Panel
	Friend WithEvents UcAlertTemplateSelector1 As MireVia.ucAlertTemplateSelector
	Friend WithEvents rule_name As System.Windows.Forms.Panel
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtName As System.Windows.Forms.TextBox
	Friend WithEvents monitor_interval As System.Windows.Forms.Panel
	Friend WithEvents cbMonitorInterval As System.Windows.Forms.ComboBox
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents rule_type As System.Windows.Forms.Panel
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents cbRuleType As System.Windows.Forms.ComboBox
	Friend WithEvents collection_interval As System.Windows.Forms.Panel
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents cbCollectionInterval As System.Windows.Forms.ComboBox
	Friend WithEvents historical_interval As System.Windows.Forms.Panel
	Friend WithEvents cbHistoricalInterval As System.Windows.Forms.ComboBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents bit_flag_index As System.Windows.Forms.Panel
	Friend WithEvents Label_ParseSupport As System.Windows.Forms.Label
	Friend WithEvents txtSupport As System.Windows.Forms.TextBox
	Friend WithEvents cbParseAs As System.Windows.Forms.ComboBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents UcAlert_ExtraProperties1 As MireVia.ucAlert_ExtraProperties
	Friend WithEvents panelMonitorInfo As System.Windows.Forms.Panel
	Friend WithEvents cbxComparor As System.Windows.Forms.ComboBox
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents alertProperties As ucAlert_ExtraProperties
    Friend WithEvents alertTemplateSelector As ucAlertTemplateSelector
    Friend WithEvents chkExpressions As System.Windows.Forms.CheckBox
    Friend WithEvents rule_interval As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtSupportOff As System.Windows.Forms.TextBox
    Friend WithEvents txtSupportOn As System.Windows.Forms.TextBox
    Friend WithEvents UcComparerData1 As ucComparerData
    Friend WithEvents monitor_condition As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabDataCollection As System.Windows.Forms.TabPage
    Friend WithEvents TabMonitorConfiguration As System.Windows.Forms.TabPage
End Class
