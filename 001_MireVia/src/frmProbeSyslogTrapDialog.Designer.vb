<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProbeSyslogTrapDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProbeSyslogTrapDialog))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.chkIPAddressFilter = New System.Windows.Forms.CheckBox()
        Me.gbIPAddressFilter = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtIPAddress = New System.Windows.Forms.TextBox()
        Me.lblIPAddress = New System.Windows.Forms.Label()
        Me.gbResultFilter = New System.Windows.Forms.GroupBox()
        Me.cmbResultCheckCondition = New System.Windows.Forms.ComboBox()
        Me.chkResultFilter = New System.Windows.Forms.CheckBox()
        Me.txtResult = New System.Windows.Forms.TextBox()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.lblResultCheckCondition = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gbFacilityFilter = New System.Windows.Forms.GroupBox()
        Me.cmbFacility = New System.Windows.Forms.ComboBox()
        Me.chkFacilityFilter = New System.Windows.Forms.CheckBox()
        Me.lblFacility = New System.Windows.Forms.Label()
        Me.gbSeverityFilter = New System.Windows.Forms.GroupBox()
        Me.cmbSeverity = New System.Windows.Forms.ComboBox()
        Me.chkSeverityFilter = New System.Windows.Forms.CheckBox()
        Me.lblSeverity = New System.Windows.Forms.Label()
        Me.gbTrapSummary = New System.Windows.Forms.GroupBox()
        Me.txtTrapSummary = New System.Windows.Forms.TextBox()
        Me.chkAlertTemplate = New System.Windows.Forms.CheckBox()
        Me.gbAlertMessage = New System.Windows.Forms.GroupBox()
        Me.txtAlertMessage = New System.Windows.Forms.TextBox()
        Me.pMainContainer = New System.Windows.Forms.Panel()
        Me.ucAlertSelector = New MireVia.ucAlertTemplateSelector()
        Me.pBottomSplitter = New System.Windows.Forms.Panel()
        Me.pTopSplitter = New System.Windows.Forms.Panel()
        Me.GroupBoxEvaluationOrder = New System.Windows.Forms.GroupBox()
        Me.ComboBoxEvaluationOrder = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gbIPAddressFilter.SuspendLayout()
        Me.gbResultFilter.SuspendLayout()
        Me.gbFacilityFilter.SuspendLayout()
        Me.gbSeverityFilter.SuspendLayout()
        Me.gbTrapSummary.SuspendLayout()
        Me.gbAlertMessage.SuspendLayout()
        Me.pMainContainer.SuspendLayout()
        Me.GroupBoxEvaluationOrder.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(121, 12)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(248, 20)
        Me.txtName.TabIndex = 1
        '
        'chkIPAddressFilter
        '
        Me.chkIPAddressFilter.AutoSize = True
        Me.chkIPAddressFilter.Location = New System.Drawing.Point(9, -1)
        Me.chkIPAddressFilter.Name = "chkIPAddressFilter"
        Me.chkIPAddressFilter.Size = New System.Drawing.Size(102, 17)
        Me.chkIPAddressFilter.TabIndex = 0
        Me.chkIPAddressFilter.Text = "IP Address Filter"
        Me.chkIPAddressFilter.UseVisualStyleBackColor = True
        '
        'gbIPAddressFilter
        '
        Me.gbIPAddressFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbIPAddressFilter.Controls.Add(Me.Label10)
        Me.gbIPAddressFilter.Controls.Add(Me.txtIPAddress)
        Me.gbIPAddressFilter.Controls.Add(Me.chkIPAddressFilter)
        Me.gbIPAddressFilter.Controls.Add(Me.lblIPAddress)
        Me.gbIPAddressFilter.Location = New System.Drawing.Point(2, 2)
        Me.gbIPAddressFilter.Name = "gbIPAddressFilter"
        Me.gbIPAddressFilter.Size = New System.Drawing.Size(365, 48)
        Me.gbIPAddressFilter.TabIndex = 0
        Me.gbIPAddressFilter.TabStop = False
        Me.gbIPAddressFilter.Text = "    "
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(261, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(98, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "(regular expression)"
        '
        'txtIPAddress
        '
        Me.txtIPAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIPAddress.Location = New System.Drawing.Point(107, 20)
        Me.txtIPAddress.MaxLength = 100
        Me.txtIPAddress.Name = "txtIPAddress"
        Me.txtIPAddress.Size = New System.Drawing.Size(148, 20)
        Me.txtIPAddress.TabIndex = 2
        '
        'lblIPAddress
        '
        Me.lblIPAddress.AutoSize = True
        Me.lblIPAddress.Location = New System.Drawing.Point(16, 23)
        Me.lblIPAddress.Name = "lblIPAddress"
        Me.lblIPAddress.Size = New System.Drawing.Size(58, 13)
        Me.lblIPAddress.TabIndex = 1
        Me.lblIPAddress.Text = "IP Address"
        '
        'gbResultFilter
        '
        Me.gbResultFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbResultFilter.Controls.Add(Me.cmbResultCheckCondition)
        Me.gbResultFilter.Controls.Add(Me.chkResultFilter)
        Me.gbResultFilter.Controls.Add(Me.txtResult)
        Me.gbResultFilter.Controls.Add(Me.lblResult)
        Me.gbResultFilter.Controls.Add(Me.lblResultCheckCondition)
        Me.gbResultFilter.Location = New System.Drawing.Point(2, 173)
        Me.gbResultFilter.Name = "gbResultFilter"
        Me.gbResultFilter.Size = New System.Drawing.Size(365, 74)
        Me.gbResultFilter.TabIndex = 3
        Me.gbResultFilter.TabStop = False
        Me.gbResultFilter.Text = "    "
        '
        'cmbResultCheckCondition
        '
        Me.cmbResultCheckCondition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbResultCheckCondition.DisplayMember = "Name"
        Me.cmbResultCheckCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResultCheckCondition.FormattingEnabled = True
        Me.cmbResultCheckCondition.Location = New System.Drawing.Point(107, 19)
        Me.cmbResultCheckCondition.Name = "cmbResultCheckCondition"
        Me.cmbResultCheckCondition.Size = New System.Drawing.Size(252, 21)
        Me.cmbResultCheckCondition.TabIndex = 2
        Me.cmbResultCheckCondition.ValueMember = "Value"
        '
        'chkResultFilter
        '
        Me.chkResultFilter.AutoSize = True
        Me.chkResultFilter.Location = New System.Drawing.Point(9, -1)
        Me.chkResultFilter.Name = "chkResultFilter"
        Me.chkResultFilter.Size = New System.Drawing.Size(81, 17)
        Me.chkResultFilter.TabIndex = 0
        Me.chkResultFilter.Text = "Result Filter"
        Me.chkResultFilter.UseVisualStyleBackColor = True
        '
        'txtResult
        '
        Me.txtResult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResult.Location = New System.Drawing.Point(107, 46)
        Me.txtResult.MaxLength = 200
        Me.txtResult.Name = "txtResult"
        Me.txtResult.Size = New System.Drawing.Size(252, 20)
        Me.txtResult.TabIndex = 4
        '
        'lblResult
        '
        Me.lblResult.AutoSize = True
        Me.lblResult.Location = New System.Drawing.Point(16, 49)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(37, 13)
        Me.lblResult.TabIndex = 3
        Me.lblResult.Text = "Result"
        '
        'lblResultCheckCondition
        '
        Me.lblResultCheckCondition.AutoSize = True
        Me.lblResultCheckCondition.Location = New System.Drawing.Point(16, 22)
        Me.lblResultCheckCondition.Name = "lblResultCheckCondition"
        Me.lblResultCheckCondition.Size = New System.Drawing.Size(85, 13)
        Me.lblResultCheckCondition.TabIndex = 1
        Me.lblResultCheckCondition.Text = "Check Condition"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(307, 454)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(307, 425)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'gbFacilityFilter
        '
        Me.gbFacilityFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbFacilityFilter.Controls.Add(Me.cmbFacility)
        Me.gbFacilityFilter.Controls.Add(Me.chkFacilityFilter)
        Me.gbFacilityFilter.Controls.Add(Me.lblFacility)
        Me.gbFacilityFilter.Location = New System.Drawing.Point(2, 59)
        Me.gbFacilityFilter.Name = "gbFacilityFilter"
        Me.gbFacilityFilter.Size = New System.Drawing.Size(365, 48)
        Me.gbFacilityFilter.TabIndex = 1
        Me.gbFacilityFilter.TabStop = False
        Me.gbFacilityFilter.Text = "    "
        '
        'cmbFacility
        '
        Me.cmbFacility.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFacility.DisplayMember = "Name"
        Me.cmbFacility.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFacility.FormattingEnabled = True
        Me.cmbFacility.Items.AddRange(New Object() {"", "0 kernel messages", "1 user-level messages", "2 mail system", "3 system daemons", "4 security/authorization messages", "5 messages generated internally by syslogd", "6 line printer subsystem", "7 network news subsystem", "8 UUCP subsystem", "9 clock daemon", "10 security/authorization messages", "11 FTP daemon", "12 NTP subsystem", "13 log audit", "14 log alert", "15 clock daemon", "16 local use 0 (local0)", "17 local use 1 (local1)", "18 local use 2 (local2)", "19 local use 3 (local3)", "20 local use 4 (local4)", "21 local use 5 (local5)", "22 local use 6 (local6)", "23 local use 7 (local7)"})
        Me.cmbFacility.Location = New System.Drawing.Point(107, 19)
        Me.cmbFacility.Name = "cmbFacility"
        Me.cmbFacility.Size = New System.Drawing.Size(252, 21)
        Me.cmbFacility.TabIndex = 2
        Me.cmbFacility.ValueMember = "Value"
        '
        'chkFacilityFilter
        '
        Me.chkFacilityFilter.AutoSize = True
        Me.chkFacilityFilter.Location = New System.Drawing.Point(9, -1)
        Me.chkFacilityFilter.Name = "chkFacilityFilter"
        Me.chkFacilityFilter.Size = New System.Drawing.Size(83, 17)
        Me.chkFacilityFilter.TabIndex = 0
        Me.chkFacilityFilter.Text = "Facility Filter"
        Me.chkFacilityFilter.UseVisualStyleBackColor = True
        '
        'lblFacility
        '
        Me.lblFacility.AutoSize = True
        Me.lblFacility.Location = New System.Drawing.Point(16, 22)
        Me.lblFacility.Name = "lblFacility"
        Me.lblFacility.Size = New System.Drawing.Size(39, 13)
        Me.lblFacility.TabIndex = 1
        Me.lblFacility.Text = "Facility"
        '
        'gbSeverityFilter
        '
        Me.gbSeverityFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbSeverityFilter.Controls.Add(Me.cmbSeverity)
        Me.gbSeverityFilter.Controls.Add(Me.chkSeverityFilter)
        Me.gbSeverityFilter.Controls.Add(Me.lblSeverity)
        Me.gbSeverityFilter.Location = New System.Drawing.Point(2, 116)
        Me.gbSeverityFilter.Name = "gbSeverityFilter"
        Me.gbSeverityFilter.Size = New System.Drawing.Size(365, 48)
        Me.gbSeverityFilter.TabIndex = 2
        Me.gbSeverityFilter.TabStop = False
        Me.gbSeverityFilter.Text = "    "
        '
        'cmbSeverity
        '
        Me.cmbSeverity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSeverity.DisplayMember = "Name"
        Me.cmbSeverity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeverity.FormattingEnabled = True
        Me.cmbSeverity.Items.AddRange(New Object() {"", "0  Emergencies", "1  Alerts", "2  Critical messages", "3  Errors", "4  Warnings", "5  Notifications", "6  Informational messages", "7  Debugging messages"})
        Me.cmbSeverity.Location = New System.Drawing.Point(107, 19)
        Me.cmbSeverity.Name = "cmbSeverity"
        Me.cmbSeverity.Size = New System.Drawing.Size(252, 21)
        Me.cmbSeverity.TabIndex = 2
        Me.cmbSeverity.ValueMember = "Value"
        '
        'chkSeverityFilter
        '
        Me.chkSeverityFilter.AutoSize = True
        Me.chkSeverityFilter.Location = New System.Drawing.Point(9, -1)
        Me.chkSeverityFilter.Name = "chkSeverityFilter"
        Me.chkSeverityFilter.Size = New System.Drawing.Size(89, 17)
        Me.chkSeverityFilter.TabIndex = 0
        Me.chkSeverityFilter.Text = "Severity Filter"
        Me.chkSeverityFilter.UseVisualStyleBackColor = True
        '
        'lblSeverity
        '
        Me.lblSeverity.AutoSize = True
        Me.lblSeverity.Location = New System.Drawing.Point(16, 22)
        Me.lblSeverity.Name = "lblSeverity"
        Me.lblSeverity.Size = New System.Drawing.Size(45, 13)
        Me.lblSeverity.TabIndex = 1
        Me.lblSeverity.Text = "Severity"
        '
        'gbTrapSummary
        '
        Me.gbTrapSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTrapSummary.Controls.Add(Me.txtTrapSummary)
        Me.gbTrapSummary.Location = New System.Drawing.Point(14, 380)
        Me.gbTrapSummary.Name = "gbTrapSummary"
        Me.gbTrapSummary.Size = New System.Drawing.Size(287, 97)
        Me.gbTrapSummary.TabIndex = 3
        Me.gbTrapSummary.TabStop = False
        Me.gbTrapSummary.Text = "Trap Summary"
        '
        'txtTrapSummary
        '
        Me.txtTrapSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTrapSummary.Location = New System.Drawing.Point(6, 19)
        Me.txtTrapSummary.Multiline = True
        Me.txtTrapSummary.Name = "txtTrapSummary"
        Me.txtTrapSummary.ReadOnly = True
        Me.txtTrapSummary.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTrapSummary.Size = New System.Drawing.Size(275, 72)
        Me.txtTrapSummary.TabIndex = 0
        '
        'chkAlertTemplate
        '
        Me.chkAlertTemplate.AutoSize = True
        Me.chkAlertTemplate.Location = New System.Drawing.Point(11, 252)
        Me.chkAlertTemplate.Name = "chkAlertTemplate"
        Me.chkAlertTemplate.Size = New System.Drawing.Size(94, 17)
        Me.chkAlertTemplate.TabIndex = 4
        Me.chkAlertTemplate.Text = "Alert Template"
        Me.chkAlertTemplate.UseVisualStyleBackColor = True
        '
        'gbAlertMessage
        '
        Me.gbAlertMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbAlertMessage.Controls.Add(Me.txtAlertMessage)
        Me.gbAlertMessage.Enabled = False
        Me.gbAlertMessage.Location = New System.Drawing.Point(2, 359)
        Me.gbAlertMessage.Name = "gbAlertMessage"
        Me.gbAlertMessage.Size = New System.Drawing.Size(365, 100)
        Me.gbAlertMessage.TabIndex = 6
        Me.gbAlertMessage.TabStop = False
        Me.gbAlertMessage.Text = "Alert Message (optional)"
        '
        'txtAlertMessage
        '
        Me.txtAlertMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlertMessage.Location = New System.Drawing.Point(6, 19)
        Me.txtAlertMessage.Multiline = True
        Me.txtAlertMessage.Name = "txtAlertMessage"
        Me.txtAlertMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAlertMessage.Size = New System.Drawing.Size(353, 75)
        Me.txtAlertMessage.TabIndex = 0
        '
        'pMainContainer
        '
        Me.pMainContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pMainContainer.Controls.Add(Me.GroupBoxEvaluationOrder)
        Me.pMainContainer.Controls.Add(Me.gbIPAddressFilter)
        Me.pMainContainer.Controls.Add(Me.chkAlertTemplate)
        Me.pMainContainer.Controls.Add(Me.ucAlertSelector)
        Me.pMainContainer.Controls.Add(Me.gbAlertMessage)
        Me.pMainContainer.Controls.Add(Me.gbSeverityFilter)
        Me.pMainContainer.Controls.Add(Me.gbResultFilter)
        Me.pMainContainer.Controls.Add(Me.gbFacilityFilter)
        Me.pMainContainer.Location = New System.Drawing.Point(12, 39)
        Me.pMainContainer.Name = "pMainContainer"
        Me.pMainContainer.Size = New System.Drawing.Size(370, 328)
        Me.pMainContainer.TabIndex = 2
        '
        'ucAlertSelector
        '
        Me.ucAlertSelector.AlertTemplateID = 0
        Me.ucAlertSelector.AlignComment = System.Drawing.ContentAlignment.TopLeft
        Me.ucAlertSelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucAlertSelector.Enabled = False
        Me.ucAlertSelector.Location = New System.Drawing.Point(2, 253)
        Me.ucAlertSelector.Name = "ucAlertSelector"
        Me.ucAlertSelector.Size = New System.Drawing.Size(365, 100)
        Me.ucAlertSelector.TabIndex = 5
        '
        'pBottomSplitter
        '
        Me.pBottomSplitter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pBottomSplitter.BackColor = System.Drawing.Color.DarkGray
        Me.pBottomSplitter.Location = New System.Drawing.Point(12, 368)
        Me.pBottomSplitter.Name = "pBottomSplitter"
        Me.pBottomSplitter.Size = New System.Drawing.Size(370, 1)
        Me.pBottomSplitter.TabIndex = 3
        '
        'pTopSplitter
        '
        Me.pTopSplitter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pTopSplitter.BackColor = System.Drawing.Color.DarkGray
        Me.pTopSplitter.Location = New System.Drawing.Point(12, 37)
        Me.pTopSplitter.Name = "pTopSplitter"
        Me.pTopSplitter.Size = New System.Drawing.Size(370, 1)
        Me.pTopSplitter.TabIndex = 3
        '
        'GroupBoxEvaluationOrder
        '
        Me.GroupBoxEvaluationOrder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxEvaluationOrder.Controls.Add(Me.ComboBoxEvaluationOrder)
        Me.GroupBoxEvaluationOrder.Controls.Add(Me.Label2)
        Me.GroupBoxEvaluationOrder.Location = New System.Drawing.Point(2, 465)
        Me.GroupBoxEvaluationOrder.Name = "GroupBoxEvaluationOrder"
        Me.GroupBoxEvaluationOrder.Size = New System.Drawing.Size(365, 48)
        Me.GroupBoxEvaluationOrder.TabIndex = 7
        Me.GroupBoxEvaluationOrder.TabStop = False
        Me.GroupBoxEvaluationOrder.Text = "    Evaluation Order"
        '
        'ComboBoxEvaluationOrder
        '
        Me.ComboBoxEvaluationOrder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxEvaluationOrder.DisplayMember = "Name"
        Me.ComboBoxEvaluationOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEvaluationOrder.FormattingEnabled = True
        Me.ComboBoxEvaluationOrder.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.ComboBoxEvaluationOrder.Location = New System.Drawing.Point(107, 19)
        Me.ComboBoxEvaluationOrder.Name = "ComboBoxEvaluationOrder"
        Me.ComboBoxEvaluationOrder.Size = New System.Drawing.Size(252, 21)
        Me.ComboBoxEvaluationOrder.TabIndex = 2
        Me.ComboBoxEvaluationOrder.ValueMember = "Value"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Order"
        '
        'frmProbeSyslogTrapDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(394, 489)
        Me.Controls.Add(Me.pTopSplitter)
        Me.Controls.Add(Me.pBottomSplitter)
        Me.Controls.Add(Me.pMainContainer)
        Me.Controls.Add(Me.gbTrapSummary)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProbeSyslogTrapDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Syslog Event Match Criteria - EvvaLin Control Center"
        Me.gbIPAddressFilter.ResumeLayout(False)
        Me.gbIPAddressFilter.PerformLayout()
        Me.gbResultFilter.ResumeLayout(False)
        Me.gbResultFilter.PerformLayout()
        Me.gbFacilityFilter.ResumeLayout(False)
        Me.gbFacilityFilter.PerformLayout()
        Me.gbSeverityFilter.ResumeLayout(False)
        Me.gbSeverityFilter.PerformLayout()
        Me.gbTrapSummary.ResumeLayout(False)
        Me.gbTrapSummary.PerformLayout()
        Me.gbAlertMessage.ResumeLayout(False)
        Me.gbAlertMessage.PerformLayout()
        Me.pMainContainer.ResumeLayout(False)
        Me.pMainContainer.PerformLayout()
        Me.GroupBoxEvaluationOrder.ResumeLayout(False)
        Me.GroupBoxEvaluationOrder.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents chkIPAddressFilter As System.Windows.Forms.CheckBox
    Friend WithEvents gbIPAddressFilter As System.Windows.Forms.GroupBox
    Friend WithEvents txtIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblIPAddress As System.Windows.Forms.Label
    Friend WithEvents gbResultFilter As System.Windows.Forms.GroupBox
    Friend WithEvents chkResultFilter As System.Windows.Forms.CheckBox
    Friend WithEvents txtResult As System.Windows.Forms.TextBox
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents lblResultCheckCondition As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbResultCheckCondition As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents gbFacilityFilter As System.Windows.Forms.GroupBox
    Friend WithEvents cmbFacility As System.Windows.Forms.ComboBox
    Friend WithEvents chkFacilityFilter As System.Windows.Forms.CheckBox
    Friend WithEvents lblFacility As System.Windows.Forms.Label
    Friend WithEvents gbSeverityFilter As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSeverity As System.Windows.Forms.ComboBox
    Friend WithEvents chkSeverityFilter As System.Windows.Forms.CheckBox
    Friend WithEvents lblSeverity As System.Windows.Forms.Label
    Friend WithEvents gbTrapSummary As System.Windows.Forms.GroupBox
    Friend WithEvents txtTrapSummary As System.Windows.Forms.TextBox
    Friend WithEvents ucAlertSelector As ucAlertTemplateSelector
    Friend WithEvents chkAlertTemplate As System.Windows.Forms.CheckBox
    Friend WithEvents gbAlertMessage As System.Windows.Forms.GroupBox
    Friend WithEvents txtAlertMessage As System.Windows.Forms.TextBox
    Friend WithEvents pMainContainer As System.Windows.Forms.Panel
    Friend WithEvents pBottomSplitter As System.Windows.Forms.Panel
    Friend WithEvents pTopSplitter As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxEvaluationOrder As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxEvaluationOrder As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
