<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOidSelector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOidSelector))
        Me.gbMIBBrowser = New System.Windows.Forms.GroupBox()
        Me.tvMIBTree = New System.Windows.Forms.TreeView()
        Me.gbMIBInformation = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtAugments = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtModule = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAccessType = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSyntax = New System.Windows.Forms.TextBox()
        Me.rtbDescription = New System.Windows.Forms.RichTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.gbIndexes = New System.Windows.Forms.GroupBox()
        Me.pIndexesPanelForBorder = New System.Windows.Forms.Panel()
        Me.dgvIndexes = New System.Windows.Forms.DataGridView()
        Me.Index = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Syntax = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtReportingName = New System.Windows.Forms.TextBox()
        Me.txtReportingOID = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tsTopTools = New System.Windows.Forms.ToolStrip()
        Me.tslFindLabel = New System.Windows.Forms.ToolStripLabel()
        Me.txtSearchText = New System.Windows.Forms.ToolStripTextBox()
        Me.btnFindNext = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnShowDetails = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmiShowModuleName = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiShowName = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiShowOID = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiShowSubID = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnHelp = New System.Windows.Forms.ToolStripButton()
        Me.gbMIBs = New System.Windows.Forms.GroupBox()
        Me.cbSpecificMIB = New System.Windows.Forms.ComboBox()
        Me.rbMIBCustom = New System.Windows.Forms.RadioButton()
        Me.rbMIBSpecific = New System.Windows.Forms.RadioButton()
        Me.rbMIBAll = New System.Windows.Forms.RadioButton()
        Me.scMainContainer = New System.Windows.Forms.SplitContainer()
        Me.TreeBuildBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.gbMIBBrowser.SuspendLayout()
        Me.gbMIBInformation.SuspendLayout()
        Me.gbIndexes.SuspendLayout()
        Me.pIndexesPanelForBorder.SuspendLayout()
        CType(Me.dgvIndexes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsTopTools.SuspendLayout()
        Me.gbMIBs.SuspendLayout()
        Me.scMainContainer.Panel1.SuspendLayout()
        Me.scMainContainer.Panel2.SuspendLayout()
        Me.scMainContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbMIBBrowser
        '
        Me.gbMIBBrowser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMIBBrowser.Controls.Add(Me.tvMIBTree)
        Me.gbMIBBrowser.Location = New System.Drawing.Point(3, 3)
        Me.gbMIBBrowser.Name = "gbMIBBrowser"
        Me.gbMIBBrowser.Size = New System.Drawing.Size(422, 337)
        Me.gbMIBBrowser.TabIndex = 0
        Me.gbMIBBrowser.TabStop = False
        Me.gbMIBBrowser.Text = "MIB Browser"
        '
        'tvMIBTree
        '
        Me.tvMIBTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvMIBTree.HideSelection = False
        Me.tvMIBTree.Location = New System.Drawing.Point(6, 19)
        Me.tvMIBTree.Name = "tvMIBTree"
        Me.tvMIBTree.Size = New System.Drawing.Size(410, 312)
        Me.tvMIBTree.TabIndex = 0
        '
        'gbMIBInformation
        '
        Me.gbMIBInformation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMIBInformation.Controls.Add(Me.Label5)
        Me.gbMIBInformation.Controls.Add(Me.txtAugments)
        Me.gbMIBInformation.Controls.Add(Me.Label4)
        Me.gbMIBInformation.Controls.Add(Me.txtModule)
        Me.gbMIBInformation.Controls.Add(Me.Label3)
        Me.gbMIBInformation.Controls.Add(Me.txtAccessType)
        Me.gbMIBInformation.Controls.Add(Me.Label2)
        Me.gbMIBInformation.Controls.Add(Me.txtSyntax)
        Me.gbMIBInformation.Controls.Add(Me.rtbDescription)
        Me.gbMIBInformation.Controls.Add(Me.Label1)
        Me.gbMIBInformation.Controls.Add(Me.txtName)
        Me.gbMIBInformation.Controls.Add(Me.lblName)
        Me.gbMIBInformation.Location = New System.Drawing.Point(4, 3)
        Me.gbMIBInformation.Name = "gbMIBInformation"
        Me.gbMIBInformation.Size = New System.Drawing.Size(321, 337)
        Me.gbMIBInformation.TabIndex = 0
        Me.gbMIBInformation.TabStop = False
        Me.gbMIBInformation.Text = "MIB Information"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 151)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Description:"
        '
        'txtAugments
        '
        Me.txtAugments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAugments.BackColor = System.Drawing.SystemColors.Window
        Me.txtAugments.Enabled = False
        Me.txtAugments.Location = New System.Drawing.Point(101, 122)
        Me.txtAugments.Name = "txtAugments"
        Me.txtAugments.ReadOnly = True
        Me.txtAugments.Size = New System.Drawing.Size(214, 20)
        Me.txtAugments.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Enabled = False
        Me.Label4.Location = New System.Drawing.Point(8, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Augments:"
        '
        'txtModule
        '
        Me.txtModule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtModule.BackColor = System.Drawing.SystemColors.Window
        Me.txtModule.Location = New System.Drawing.Point(101, 96)
        Me.txtModule.Name = "txtModule"
        Me.txtModule.ReadOnly = True
        Me.txtModule.Size = New System.Drawing.Size(214, 20)
        Me.txtModule.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Module(s):"
        '
        'txtAccessType
        '
        Me.txtAccessType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAccessType.BackColor = System.Drawing.SystemColors.Window
        Me.txtAccessType.Location = New System.Drawing.Point(101, 70)
        Me.txtAccessType.Name = "txtAccessType"
        Me.txtAccessType.ReadOnly = True
        Me.txtAccessType.Size = New System.Drawing.Size(214, 20)
        Me.txtAccessType.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Access Type:"
        '
        'txtSyntax
        '
        Me.txtSyntax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSyntax.BackColor = System.Drawing.SystemColors.Window
        Me.txtSyntax.Location = New System.Drawing.Point(101, 44)
        Me.txtSyntax.Name = "txtSyntax"
        Me.txtSyntax.ReadOnly = True
        Me.txtSyntax.Size = New System.Drawing.Size(214, 20)
        Me.txtSyntax.TabIndex = 3
        '
        'rtbDescription
        '
        Me.rtbDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbDescription.BackColor = System.Drawing.SystemColors.Window
        Me.rtbDescription.Location = New System.Drawing.Point(9, 167)
        Me.rtbDescription.Name = "rtbDescription"
        Me.rtbDescription.ReadOnly = True
        Me.rtbDescription.Size = New System.Drawing.Size(306, 164)
        Me.rtbDescription.TabIndex = 11
        Me.rtbDescription.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Syntax:"
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.Location = New System.Drawing.Point(101, 18)
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(214, 20)
        Me.txtName.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(8, 21)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        '
        'gbIndexes
        '
        Me.gbIndexes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbIndexes.Controls.Add(Me.pIndexesPanelForBorder)
        Me.gbIndexes.Location = New System.Drawing.Point(3, 346)
        Me.gbIndexes.Name = "gbIndexes"
        Me.gbIndexes.Size = New System.Drawing.Size(422, 172)
        Me.gbIndexes.TabIndex = 1
        Me.gbIndexes.TabStop = False
        Me.gbIndexes.Text = "Index(es)"
        '
        'pIndexesPanelForBorder
        '
        Me.pIndexesPanelForBorder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pIndexesPanelForBorder.BackColor = System.Drawing.Color.Gray
        Me.pIndexesPanelForBorder.Controls.Add(Me.dgvIndexes)
        Me.pIndexesPanelForBorder.Location = New System.Drawing.Point(6, 19)
        Me.pIndexesPanelForBorder.Name = "pIndexesPanelForBorder"
        Me.pIndexesPanelForBorder.Size = New System.Drawing.Size(410, 147)
        Me.pIndexesPanelForBorder.TabIndex = 2
        '
        'dgvIndexes
        '
        Me.dgvIndexes.AllowUserToAddRows = False
        Me.dgvIndexes.AllowUserToDeleteRows = False
        Me.dgvIndexes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvIndexes.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvIndexes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvIndexes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvIndexes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Index, Me.Syntax, Me.Value})
        Me.dgvIndexes.Location = New System.Drawing.Point(1, 1)
        Me.dgvIndexes.Name = "dgvIndexes"
        Me.dgvIndexes.RowHeadersWidth = 25
        Me.dgvIndexes.Size = New System.Drawing.Size(408, 145)
        Me.dgvIndexes.TabIndex = 0
        '
        'Index
        '
        Me.Index.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Index.HeaderText = "Index"
        Me.Index.Name = "Index"
        Me.Index.ReadOnly = True
        '
        'Syntax
        '
        Me.Syntax.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Syntax.HeaderText = "Syntax"
        Me.Syntax.Name = "Syntax"
        Me.Syntax.ReadOnly = True
        '
        'Value
        '
        Me.Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Value.HeaderText = "Value"
        Me.Value.Name = "Value"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 360)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Reporting Name:"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 388)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Reporting OID:"
        '
        'txtReportingName
        '
        Me.txtReportingName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReportingName.BackColor = System.Drawing.SystemColors.Window
        Me.txtReportingName.Location = New System.Drawing.Point(105, 357)
        Me.txtReportingName.Name = "txtReportingName"
        Me.txtReportingName.Size = New System.Drawing.Size(214, 20)
        Me.txtReportingName.TabIndex = 2
        '
        'txtReportingOID
        '
        Me.txtReportingOID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReportingOID.BackColor = System.Drawing.SystemColors.Window
        Me.txtReportingOID.Location = New System.Drawing.Point(105, 385)
        Me.txtReportingOID.Name = "txtReportingOID"
        Me.txtReportingOID.ReadOnly = True
        Me.txtReportingOID.Size = New System.Drawing.Size(214, 20)
        Me.txtReportingOID.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(250, 466)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(250, 495)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'tsTopTools
        '
        Me.tsTopTools.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsTopTools.AutoSize = False
        Me.tsTopTools.Dock = System.Windows.Forms.DockStyle.None
        Me.tsTopTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslFindLabel, Me.txtSearchText, Me.btnFindNext, Me.ToolStripSeparator1, Me.btnShowDetails, Me.ToolStripSeparator2, Me.btnHelp})
        Me.tsTopTools.Location = New System.Drawing.Point(-1, 1)
        Me.tsTopTools.Name = "tsTopTools"
        Me.tsTopTools.Size = New System.Drawing.Size(786, 25)
        Me.tsTopTools.TabIndex = 0
        '
        'tslFindLabel
        '
        Me.tslFindLabel.Name = "tslFindLabel"
        Me.tslFindLabel.Size = New System.Drawing.Size(51, 22)
        Me.tslFindLabel.Text = "    Find:  "
        '
        'txtSearchText
        '
        Me.txtSearchText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearchText.Name = "txtSearchText"
        Me.txtSearchText.Size = New System.Drawing.Size(250, 25)
        '
        'btnFindNext
        '
        Me.btnFindNext.Image = CType(resources.GetObject("btnFindNext.Image"), System.Drawing.Image)
        Me.btnFindNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFindNext.Name = "btnFindNext"
        Me.btnFindNext.Size = New System.Drawing.Size(77, 22)
        Me.btnFindNext.Text = "Find Next"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnShowDetails
        '
        Me.btnShowDetails.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiShowModuleName, Me.tsmiShowName, Me.tsmiShowOID, Me.tsmiShowSubID})
        Me.btnShowDetails.Image = CType(resources.GetObject("btnShowDetails.Image"), System.Drawing.Image)
        Me.btnShowDetails.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnShowDetails.Name = "btnShowDetails"
        Me.btnShowDetails.Size = New System.Drawing.Size(75, 22)
        Me.btnShowDetails.Text = "Labels  "
        Me.btnShowDetails.ToolTipText = "Select details to show"
        '
        'tsmiShowModuleName
        '
        Me.tsmiShowModuleName.CheckOnClick = True
        Me.tsmiShowModuleName.Name = "tsmiShowModuleName"
        Me.tsmiShowModuleName.Size = New System.Drawing.Size(115, 22)
        Me.tsmiShowModuleName.Text = "Module"
        '
        'tsmiShowName
        '
        Me.tsmiShowName.Checked = True
        Me.tsmiShowName.CheckOnClick = True
        Me.tsmiShowName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiShowName.Name = "tsmiShowName"
        Me.tsmiShowName.Size = New System.Drawing.Size(115, 22)
        Me.tsmiShowName.Text = "Name"
        '
        'tsmiShowOID
        '
        Me.tsmiShowOID.Checked = True
        Me.tsmiShowOID.CheckOnClick = True
        Me.tsmiShowOID.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiShowOID.Name = "tsmiShowOID"
        Me.tsmiShowOID.Size = New System.Drawing.Size(115, 22)
        Me.tsmiShowOID.Text = "OID"
        '
        'tsmiShowSubID
        '
        Me.tsmiShowSubID.CheckOnClick = True
        Me.tsmiShowSubID.Name = "tsmiShowSubID"
        Me.tsmiShowSubID.Size = New System.Drawing.Size(115, 22)
        Me.tsmiShowSubID.Text = "Sub-ID"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnHelp
        '
        Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.btnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(52, 22)
        Me.btnHelp.Text = "Help"
        '
        'gbMIBs
        '
        Me.gbMIBs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMIBs.Controls.Add(Me.cbSpecificMIB)
        Me.gbMIBs.Controls.Add(Me.rbMIBCustom)
        Me.gbMIBs.Controls.Add(Me.rbMIBSpecific)
        Me.gbMIBs.Controls.Add(Me.rbMIBAll)
        Me.gbMIBs.Location = New System.Drawing.Point(4, 424)
        Me.gbMIBs.Name = "gbMIBs"
        Me.gbMIBs.Size = New System.Drawing.Size(240, 94)
        Me.gbMIBs.TabIndex = 5
        Me.gbMIBs.TabStop = False
        Me.gbMIBs.Text = "MIB Files"
        '
        'cbSpecificMIB
        '
        Me.cbSpecificMIB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbSpecificMIB.DisplayMember = "Text"
        Me.cbSpecificMIB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSpecificMIB.FormattingEnabled = True
        Me.cbSpecificMIB.Location = New System.Drawing.Point(87, 41)
        Me.cbSpecificMIB.Name = "cbSpecificMIB"
        Me.cbSpecificMIB.Size = New System.Drawing.Size(147, 21)
        Me.cbSpecificMIB.TabIndex = 2
        Me.cbSpecificMIB.ValueMember = "Tag"
        '
        'rbMIBCustom
        '
        Me.rbMIBCustom.AutoSize = True
        Me.rbMIBCustom.Location = New System.Drawing.Point(9, 65)
        Me.rbMIBCustom.Name = "rbMIBCustom"
        Me.rbMIBCustom.Size = New System.Drawing.Size(69, 17)
        Me.rbMIBCustom.TabIndex = 3
        Me.rbMIBCustom.Text = "Custom..."
        Me.rbMIBCustom.UseVisualStyleBackColor = True
        '
        'rbMIBSpecific
        '
        Me.rbMIBSpecific.AutoSize = True
        Me.rbMIBSpecific.Location = New System.Drawing.Point(9, 42)
        Me.rbMIBSpecific.Name = "rbMIBSpecific"
        Me.rbMIBSpecific.Size = New System.Drawing.Size(63, 17)
        Me.rbMIBSpecific.TabIndex = 1
        Me.rbMIBSpecific.Text = "Specific"
        Me.rbMIBSpecific.UseVisualStyleBackColor = True
        '
        'rbMIBAll
        '
        Me.rbMIBAll.AutoSize = True
        Me.rbMIBAll.Checked = True
        Me.rbMIBAll.Location = New System.Drawing.Point(9, 19)
        Me.rbMIBAll.Name = "rbMIBAll"
        Me.rbMIBAll.Size = New System.Drawing.Size(75, 17)
        Me.rbMIBAll.TabIndex = 0
        Me.rbMIBAll.TabStop = True
        Me.rbMIBAll.Text = "All Loaded"
        Me.rbMIBAll.UseVisualStyleBackColor = True
        '
        'scMainContainer
        '
        Me.scMainContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scMainContainer.Location = New System.Drawing.Point(12, 29)
        Me.scMainContainer.Name = "scMainContainer"
        '
        'scMainContainer.Panel1
        '
        Me.scMainContainer.Panel1.Controls.Add(Me.gbMIBBrowser)
        Me.scMainContainer.Panel1.Controls.Add(Me.gbIndexes)
        '
        'scMainContainer.Panel2
        '
        Me.scMainContainer.Panel2.Controls.Add(Me.gbMIBInformation)
        Me.scMainContainer.Panel2.Controls.Add(Me.gbMIBs)
        Me.scMainContainer.Panel2.Controls.Add(Me.Label6)
        Me.scMainContainer.Panel2.Controls.Add(Me.btnCancel)
        Me.scMainContainer.Panel2.Controls.Add(Me.Label7)
        Me.scMainContainer.Panel2.Controls.Add(Me.btnOK)
        Me.scMainContainer.Panel2.Controls.Add(Me.txtReportingName)
        Me.scMainContainer.Panel2.Controls.Add(Me.txtReportingOID)
        Me.scMainContainer.Size = New System.Drawing.Size(760, 521)
        Me.scMainContainer.SplitterDistance = 428
        Me.scMainContainer.TabIndex = 0
        '
        'frmOidSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.scMainContainer)
        Me.Controls.Add(Me.tsTopTools)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmOidSelector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "OID Selector - EvvaLin Control Center"
        Me.gbMIBBrowser.ResumeLayout(False)
        Me.gbMIBInformation.ResumeLayout(False)
        Me.gbMIBInformation.PerformLayout()
        Me.gbIndexes.ResumeLayout(False)
        Me.pIndexesPanelForBorder.ResumeLayout(False)
        CType(Me.dgvIndexes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsTopTools.ResumeLayout(False)
        Me.tsTopTools.PerformLayout()
        Me.gbMIBs.ResumeLayout(False)
        Me.gbMIBs.PerformLayout()
        Me.scMainContainer.Panel1.ResumeLayout(False)
        Me.scMainContainer.Panel2.ResumeLayout(False)
        Me.scMainContainer.Panel2.PerformLayout()
        Me.scMainContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbMIBBrowser As System.Windows.Forms.GroupBox
    Friend WithEvents tvMIBTree As System.Windows.Forms.TreeView
    Friend WithEvents gbMIBInformation As System.Windows.Forms.GroupBox
    Friend WithEvents txtAugments As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAccessType As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSyntax As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rtbDescription As System.Windows.Forms.RichTextBox
    Friend WithEvents gbIndexes As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtReportingName As System.Windows.Forms.TextBox
    Friend WithEvents txtReportingOID As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tsTopTools As System.Windows.Forms.ToolStrip
    Friend WithEvents tslFindLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtSearchText As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btnFindNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dgvIndexes As System.Windows.Forms.DataGridView
    Friend WithEvents Index As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Syntax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Value As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pIndexesPanelForBorder As System.Windows.Forms.Panel
    Friend WithEvents gbMIBs As System.Windows.Forms.GroupBox
    Friend WithEvents rbMIBAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbMIBCustom As System.Windows.Forms.RadioButton
    Friend WithEvents rbMIBSpecific As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents cbSpecificMIB As System.Windows.Forms.ComboBox
    Friend WithEvents btnShowDetails As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmiShowOID As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiShowName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiShowSubID As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiShowModuleName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents scMainContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents txtModule As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TreeBuildBackgroundWorker As System.ComponentModel.BackgroundWorker
End Class
