<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAlert_TemplateItem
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
      Me.cbxAutoFixAction = New System.Windows.Forms.ComboBox()
      Me.lblAutofixAction = New System.Windows.Forms.Label()
      Me.cbxContacts = New System.Windows.Forms.ComboBox()
      Me.lblContact = New System.Windows.Forms.Label()
      Me.lblAlertAction = New System.Windows.Forms.Label()
      Me.pnlAlertScript = New System.Windows.Forms.Panel()
      Me.pnlContacts = New System.Windows.Forms.Panel()
      Me.txtAlertMessageFailure = New System.Windows.Forms.TextBox()
      Me.Label3 = New System.Windows.Forms.Label()
      Me.txtAlertMessage = New System.Windows.Forms.TextBox()
      Me.lblAlertMessage = New System.Windows.Forms.Label()
      Me.pnlMessageFailure = New System.Windows.Forms.Panel()
      Me.pnlMessageSuccess = New System.Windows.Forms.Panel()
      Me.pnlAlertAction = New System.Windows.Forms.Panel()
      Me.DataGridViewActions = New System.Windows.Forms.DataGridView()
      Me.Panel1 = New System.Windows.Forms.Panel()
      Me.chkDivertAlert = New System.Windows.Forms.CheckBox()
      Me.pnlAlertContact = New System.Windows.Forms.Panel()
      Me.pnlUsers = New System.Windows.Forms.Panel()
      Me.cbxUsers = New System.Windows.Forms.ComboBox()
      Me.pnlContactChoice = New System.Windows.Forms.Panel()
      Me.radUser = New System.Windows.Forms.RadioButton()
      Me.radContact = New System.Windows.Forms.RadioButton()
      Me.pnlDays = New System.Windows.Forms.Panel()
      Me.lblDays = New System.Windows.Forms.Label()
      Me.pnlTrump = New System.Windows.Forms.Panel()
      Me.chkTrump = New System.Windows.Forms.CheckBox()
      Me.pnlStartTime = New System.Windows.Forms.Panel()
      Me.lblStartTime = New System.Windows.Forms.Label()
      Me.dtpStart = New System.Windows.Forms.DateTimePicker()
      Me.dtpEndTime = New System.Windows.Forms.DateTimePicker()
      Me.lblEndTime = New System.Windows.Forms.Label()
      Me.pnlLeft = New System.Windows.Forms.Panel()
      Me.pnlEndTime = New System.Windows.Forms.Panel()
      Me.pnlRight = New System.Windows.Forms.Panel()
      Me.Splitter1 = New System.Windows.Forms.Splitter()
      Me.pnlButtons = New System.Windows.Forms.Panel()
      Me.btnCancel = New System.Windows.Forms.Button()
      Me.lblSpacer01 = New System.Windows.Forms.Label()
      Me.btnSave = New System.Windows.Forms.Button()
      Me.UcDaysOfWeek1 = New MireVia.ucDaysOfWeek()
      Me.ColumnAction = New System.Windows.Forms.DataGridViewTextBoxColumn()
      Me.ColumnWarning = New System.Windows.Forms.DataGridViewCheckBoxColumn()
      Me.ColumnError = New System.Windows.Forms.DataGridViewCheckBoxColumn()
      Me.pnlAlertScript.SuspendLayout()
      Me.pnlContacts.SuspendLayout()
      Me.pnlMessageFailure.SuspendLayout()
      Me.pnlMessageSuccess.SuspendLayout()
      Me.pnlAlertAction.SuspendLayout()
      CType(Me.DataGridViewActions, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Panel1.SuspendLayout()
      Me.pnlAlertContact.SuspendLayout()
      Me.pnlUsers.SuspendLayout()
      Me.pnlContactChoice.SuspendLayout()
      Me.pnlDays.SuspendLayout()
      Me.pnlTrump.SuspendLayout()
      Me.pnlStartTime.SuspendLayout()
      Me.pnlLeft.SuspendLayout()
      Me.pnlEndTime.SuspendLayout()
      Me.pnlRight.SuspendLayout()
      Me.pnlButtons.SuspendLayout()
      Me.SuspendLayout()
      '
      'cbxAutoFixAction
      '
      Me.cbxAutoFixAction.Dock = System.Windows.Forms.DockStyle.Top
      Me.cbxAutoFixAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cbxAutoFixAction.DropDownWidth = 400
      Me.cbxAutoFixAction.Location = New System.Drawing.Point(2, 34)
      Me.cbxAutoFixAction.Name = "cbxAutoFixAction"
      Me.cbxAutoFixAction.Size = New System.Drawing.Size(284, 21)
      Me.cbxAutoFixAction.TabIndex = 29
      '
      'lblAutofixAction
      '
      Me.lblAutofixAction.AutoEllipsis = True
      Me.lblAutofixAction.BackColor = System.Drawing.SystemColors.Control
      Me.lblAutofixAction.Dock = System.Windows.Forms.DockStyle.Top
      Me.lblAutofixAction.Location = New System.Drawing.Point(2, 2)
      Me.lblAutofixAction.Name = "lblAutofixAction"
      Me.lblAutofixAction.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
      Me.lblAutofixAction.Size = New System.Drawing.Size(284, 32)
      Me.lblAutofixAction.TabIndex = 31
      Me.lblAutofixAction.Text = "Script Action -" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Select a script to run when this alert is generated."
      Me.lblAutofixAction.TextAlign = System.Drawing.ContentAlignment.BottomLeft
      '
      'cbxContacts
      '
      Me.cbxContacts.Dock = System.Windows.Forms.DockStyle.Fill
      Me.cbxContacts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cbxContacts.Location = New System.Drawing.Point(0, 0)
      Me.cbxContacts.Name = "cbxContacts"
      Me.cbxContacts.Size = New System.Drawing.Size(186, 21)
      Me.cbxContacts.TabIndex = 27
      '
      'lblContact
      '
      Me.lblContact.AutoEllipsis = True
      Me.lblContact.BackColor = System.Drawing.SystemColors.Control
      Me.lblContact.Dock = System.Windows.Forms.DockStyle.Top
      Me.lblContact.Location = New System.Drawing.Point(2, 2)
      Me.lblContact.Name = "lblContact"
      Me.lblContact.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
      Me.lblContact.Size = New System.Drawing.Size(314, 47)
      Me.lblContact.TabIndex = 28
      Me.lblContact.Text = "Alert Contact -" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Used for tickets, destination for email, fax, page." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Select a Con" & _
          "tact or User to associate with:"
      Me.lblContact.TextAlign = System.Drawing.ContentAlignment.BottomLeft
      '
      'lblAlertAction
      '
      Me.lblAlertAction.AutoEllipsis = True
      Me.lblAlertAction.BackColor = System.Drawing.SystemColors.Control
      Me.lblAlertAction.Dock = System.Windows.Forms.DockStyle.Top
      Me.lblAlertAction.Location = New System.Drawing.Point(2, 2)
      Me.lblAlertAction.Name = "lblAlertAction"
      Me.lblAlertAction.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
      Me.lblAlertAction.Size = New System.Drawing.Size(284, 20)
      Me.lblAlertAction.TabIndex = 30
      Me.lblAlertAction.Text = "Alert Actions"
      Me.lblAlertAction.TextAlign = System.Drawing.ContentAlignment.BottomLeft
      '
      'pnlAlertScript
      '
      Me.pnlAlertScript.Controls.Add(Me.cbxAutoFixAction)
      Me.pnlAlertScript.Controls.Add(Me.lblAutofixAction)
      Me.pnlAlertScript.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.pnlAlertScript.Enabled = False
      Me.pnlAlertScript.Location = New System.Drawing.Point(0, 183)
      Me.pnlAlertScript.Name = "pnlAlertScript"
      Me.pnlAlertScript.Padding = New System.Windows.Forms.Padding(2)
      Me.pnlAlertScript.Size = New System.Drawing.Size(288, 56)
      Me.pnlAlertScript.TabIndex = 36
      '
      'pnlContacts
      '
      Me.pnlContacts.Controls.Add(Me.cbxContacts)
      Me.pnlContacts.Dock = System.Windows.Forms.DockStyle.Top
      Me.pnlContacts.Location = New System.Drawing.Point(130, 49)
      Me.pnlContacts.Name = "pnlContacts"
      Me.pnlContacts.Size = New System.Drawing.Size(186, 21)
      Me.pnlContacts.TabIndex = 37
      '
      'txtAlertMessageFailure
      '
      Me.txtAlertMessageFailure.BackColor = System.Drawing.SystemColors.Window
      Me.txtAlertMessageFailure.Dock = System.Windows.Forms.DockStyle.Fill
      Me.txtAlertMessageFailure.Location = New System.Drawing.Point(2, 23)
      Me.txtAlertMessageFailure.Multiline = True
      Me.txtAlertMessageFailure.Name = "txtAlertMessageFailure"
      Me.txtAlertMessageFailure.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
      Me.txtAlertMessageFailure.Size = New System.Drawing.Size(314, 110)
      Me.txtAlertMessageFailure.TabIndex = 41
      '
      'Label3
      '
      Me.Label3.AutoEllipsis = True
      Me.Label3.BackColor = System.Drawing.SystemColors.Control
      Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
      Me.Label3.Location = New System.Drawing.Point(2, 2)
      Me.Label3.Name = "Label3"
      Me.Label3.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
      Me.Label3.Size = New System.Drawing.Size(314, 21)
      Me.Label3.TabIndex = 40
      Me.Label3.Text = "Alert Message on Failure"
      Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
      '
      'txtAlertMessage
      '
      Me.txtAlertMessage.BackColor = System.Drawing.SystemColors.Window
      Me.txtAlertMessage.Dock = System.Windows.Forms.DockStyle.Fill
      Me.txtAlertMessage.Location = New System.Drawing.Point(2, 23)
      Me.txtAlertMessage.Multiline = True
      Me.txtAlertMessage.Name = "txtAlertMessage"
      Me.txtAlertMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
      Me.txtAlertMessage.Size = New System.Drawing.Size(314, 111)
      Me.txtAlertMessage.TabIndex = 39
      '
      'lblAlertMessage
      '
      Me.lblAlertMessage.AutoEllipsis = True
      Me.lblAlertMessage.BackColor = System.Drawing.SystemColors.Control
      Me.lblAlertMessage.Dock = System.Windows.Forms.DockStyle.Top
      Me.lblAlertMessage.Location = New System.Drawing.Point(2, 2)
      Me.lblAlertMessage.Name = "lblAlertMessage"
      Me.lblAlertMessage.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
      Me.lblAlertMessage.Size = New System.Drawing.Size(314, 21)
      Me.lblAlertMessage.TabIndex = 38
      Me.lblAlertMessage.Text = "Alert Message on Success"
      Me.lblAlertMessage.TextAlign = System.Drawing.ContentAlignment.BottomLeft
      '
      'pnlMessageFailure
      '
      Me.pnlMessageFailure.Controls.Add(Me.txtAlertMessageFailure)
      Me.pnlMessageFailure.Controls.Add(Me.Label3)
      Me.pnlMessageFailure.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.pnlMessageFailure.Location = New System.Drawing.Point(0, 136)
      Me.pnlMessageFailure.Name = "pnlMessageFailure"
      Me.pnlMessageFailure.Padding = New System.Windows.Forms.Padding(2)
      Me.pnlMessageFailure.Size = New System.Drawing.Size(318, 135)
      Me.pnlMessageFailure.TabIndex = 44
      '
      'pnlMessageSuccess
      '
      Me.pnlMessageSuccess.Controls.Add(Me.txtAlertMessage)
      Me.pnlMessageSuccess.Controls.Add(Me.lblAlertMessage)
      Me.pnlMessageSuccess.Dock = System.Windows.Forms.DockStyle.Fill
      Me.pnlMessageSuccess.Location = New System.Drawing.Point(0, 0)
      Me.pnlMessageSuccess.Name = "pnlMessageSuccess"
      Me.pnlMessageSuccess.Padding = New System.Windows.Forms.Padding(2)
      Me.pnlMessageSuccess.Size = New System.Drawing.Size(318, 136)
      Me.pnlMessageSuccess.TabIndex = 45
      '
      'pnlAlertAction
      '
      Me.pnlAlertAction.Controls.Add(Me.DataGridViewActions)
      Me.pnlAlertAction.Controls.Add(Me.Panel1)
      Me.pnlAlertAction.Controls.Add(Me.lblAlertAction)
      Me.pnlAlertAction.Dock = System.Windows.Forms.DockStyle.Fill
      Me.pnlAlertAction.Location = New System.Drawing.Point(0, 0)
      Me.pnlAlertAction.Name = "pnlAlertAction"
      Me.pnlAlertAction.Padding = New System.Windows.Forms.Padding(2)
      Me.pnlAlertAction.Size = New System.Drawing.Size(288, 183)
      Me.pnlAlertAction.TabIndex = 46
      '
      'DataGridViewActions
      '
      Me.DataGridViewActions.AllowUserToAddRows = False
      Me.DataGridViewActions.BorderStyle = System.Windows.Forms.BorderStyle.None
      Me.DataGridViewActions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
      Me.DataGridViewActions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnAction, Me.ColumnWarning, Me.ColumnError})
      Me.DataGridViewActions.Dock = System.Windows.Forms.DockStyle.Fill
      Me.DataGridViewActions.Location = New System.Drawing.Point(2, 22)
      Me.DataGridViewActions.Name = "DataGridViewActions"
      Me.DataGridViewActions.RowHeadersVisible = False
      Me.DataGridViewActions.Size = New System.Drawing.Size(284, 139)
      Me.DataGridViewActions.TabIndex = 32
      '
      'Panel1
      '
      Me.Panel1.Controls.Add(Me.chkDivertAlert)
      Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.Panel1.Location = New System.Drawing.Point(2, 161)
      Me.Panel1.Name = "Panel1"
      Me.Panel1.Size = New System.Drawing.Size(284, 20)
      Me.Panel1.TabIndex = 31
      '
      'chkDivertAlert
      '
      Me.chkDivertAlert.AutoSize = True
      Me.chkDivertAlert.Dock = System.Windows.Forms.DockStyle.Right
      Me.chkDivertAlert.Location = New System.Drawing.Point(96, 0)
      Me.chkDivertAlert.Name = "chkDivertAlert"
      Me.chkDivertAlert.Size = New System.Drawing.Size(188, 20)
      Me.chkDivertAlert.TabIndex = 0
      Me.chkDivertAlert.Text = "Suppress alerting until end of period"
      Me.chkDivertAlert.UseVisualStyleBackColor = True
      '
      'pnlAlertContact
      '
      Me.pnlAlertContact.Controls.Add(Me.pnlUsers)
      Me.pnlAlertContact.Controls.Add(Me.pnlContacts)
      Me.pnlAlertContact.Controls.Add(Me.pnlContactChoice)
      Me.pnlAlertContact.Controls.Add(Me.lblContact)
      Me.pnlAlertContact.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.pnlAlertContact.Location = New System.Drawing.Point(0, 271)
      Me.pnlAlertContact.Name = "pnlAlertContact"
      Me.pnlAlertContact.Padding = New System.Windows.Forms.Padding(2)
      Me.pnlAlertContact.Size = New System.Drawing.Size(318, 93)
      Me.pnlAlertContact.TabIndex = 47
      '
      'pnlUsers
      '
      Me.pnlUsers.Controls.Add(Me.cbxUsers)
      Me.pnlUsers.Dock = System.Windows.Forms.DockStyle.Top
      Me.pnlUsers.Location = New System.Drawing.Point(130, 70)
      Me.pnlUsers.Name = "pnlUsers"
      Me.pnlUsers.Size = New System.Drawing.Size(186, 21)
      Me.pnlUsers.TabIndex = 48
      '
      'cbxUsers
      '
      Me.cbxUsers.Dock = System.Windows.Forms.DockStyle.Fill
      Me.cbxUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cbxUsers.Location = New System.Drawing.Point(0, 0)
      Me.cbxUsers.Name = "cbxUsers"
      Me.cbxUsers.Size = New System.Drawing.Size(186, 21)
      Me.cbxUsers.TabIndex = 0
      '
      'pnlContactChoice
      '
      Me.pnlContactChoice.Controls.Add(Me.radUser)
      Me.pnlContactChoice.Controls.Add(Me.radContact)
      Me.pnlContactChoice.Dock = System.Windows.Forms.DockStyle.Left
      Me.pnlContactChoice.Location = New System.Drawing.Point(2, 49)
      Me.pnlContactChoice.Name = "pnlContactChoice"
      Me.pnlContactChoice.Size = New System.Drawing.Size(128, 42)
      Me.pnlContactChoice.TabIndex = 49
      '
      'radUser
      '
      Me.radUser.Dock = System.Windows.Forms.DockStyle.Top
      Me.radUser.Location = New System.Drawing.Point(0, 21)
      Me.radUser.Name = "radUser"
      Me.radUser.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
      Me.radUser.Size = New System.Drawing.Size(128, 21)
      Me.radUser.TabIndex = 30
      Me.radUser.Text = "User/Technician"
      Me.radUser.UseVisualStyleBackColor = True
      '
      'radContact
      '
      Me.radContact.Checked = True
      Me.radContact.Dock = System.Windows.Forms.DockStyle.Top
      Me.radContact.Location = New System.Drawing.Point(0, 0)
      Me.radContact.Name = "radContact"
      Me.radContact.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
      Me.radContact.Size = New System.Drawing.Size(128, 21)
      Me.radContact.TabIndex = 29
      Me.radContact.TabStop = True
      Me.radContact.Text = "Contact"
      Me.radContact.UseVisualStyleBackColor = True
      '
      'pnlDays
      '
      Me.pnlDays.Controls.Add(Me.lblDays)
      Me.pnlDays.Controls.Add(Me.UcDaysOfWeek1)
      Me.pnlDays.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.pnlDays.Location = New System.Drawing.Point(0, 239)
      Me.pnlDays.Name = "pnlDays"
      Me.pnlDays.Padding = New System.Windows.Forms.Padding(2)
      Me.pnlDays.Size = New System.Drawing.Size(288, 75)
      Me.pnlDays.TabIndex = 49
      '
      'lblDays
      '
      Me.lblDays.AutoEllipsis = True
      Me.lblDays.BackColor = System.Drawing.SystemColors.Control
      Me.lblDays.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lblDays.Location = New System.Drawing.Point(2, 2)
      Me.lblDays.Name = "lblDays"
      Me.lblDays.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
      Me.lblDays.Size = New System.Drawing.Size(108, 71)
      Me.lblDays.TabIndex = 49
      Me.lblDays.Text = "Select the days of the week to use these template settings."
      '
      'pnlTrump
      '
      Me.pnlTrump.Controls.Add(Me.chkTrump)
      Me.pnlTrump.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.pnlTrump.Location = New System.Drawing.Point(2, 366)
      Me.pnlTrump.Name = "pnlTrump"
      Me.pnlTrump.Padding = New System.Windows.Forms.Padding(2)
      Me.pnlTrump.Size = New System.Drawing.Size(609, 25)
      Me.pnlTrump.TabIndex = 50
      '
      'chkTrump
      '
      Me.chkTrump.AutoEllipsis = True
      Me.chkTrump.Dock = System.Windows.Forms.DockStyle.Fill
      Me.chkTrump.Location = New System.Drawing.Point(2, 2)
      Me.chkTrump.Name = "chkTrump"
      Me.chkTrump.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
      Me.chkTrump.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.chkTrump.Size = New System.Drawing.Size(605, 21)
      Me.chkTrump.TabIndex = 0
      Me.chkTrump.Text = "Trump other templates that may conflict with these settings."
      Me.chkTrump.UseVisualStyleBackColor = True
      '
      'pnlStartTime
      '
      Me.pnlStartTime.Controls.Add(Me.lblStartTime)
      Me.pnlStartTime.Controls.Add(Me.dtpStart)
      Me.pnlStartTime.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.pnlStartTime.Location = New System.Drawing.Point(0, 314)
      Me.pnlStartTime.Name = "pnlStartTime"
      Me.pnlStartTime.Padding = New System.Windows.Forms.Padding(2)
      Me.pnlStartTime.Size = New System.Drawing.Size(288, 25)
      Me.pnlStartTime.TabIndex = 51
      '
      'lblStartTime
      '
      Me.lblStartTime.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lblStartTime.Location = New System.Drawing.Point(2, 2)
      Me.lblStartTime.Name = "lblStartTime"
      Me.lblStartTime.Size = New System.Drawing.Size(209, 21)
      Me.lblStartTime.TabIndex = 1
      Me.lblStartTime.Text = "Start Time"
      Me.lblStartTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      '
      'dtpStart
      '
      Me.dtpStart.CustomFormat = "hh:mm tt"
      Me.dtpStart.Dock = System.Windows.Forms.DockStyle.Right
      Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
      Me.dtpStart.Location = New System.Drawing.Point(211, 2)
      Me.dtpStart.Name = "dtpStart"
      Me.dtpStart.ShowUpDown = True
      Me.dtpStart.Size = New System.Drawing.Size(75, 20)
      Me.dtpStart.TabIndex = 0
      Me.dtpStart.Value = New Date(2010, 10, 4, 0, 0, 0, 0)
      '
      'dtpEndTime
      '
      Me.dtpEndTime.CustomFormat = "hh:mm tt"
      Me.dtpEndTime.Dock = System.Windows.Forms.DockStyle.Right
      Me.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
      Me.dtpEndTime.Location = New System.Drawing.Point(211, 2)
      Me.dtpEndTime.Name = "dtpEndTime"
      Me.dtpEndTime.ShowUpDown = True
      Me.dtpEndTime.Size = New System.Drawing.Size(75, 20)
      Me.dtpEndTime.TabIndex = 2
      Me.dtpEndTime.Value = New Date(2010, 10, 4, 23, 59, 0, 0)
      '
      'lblEndTime
      '
      Me.lblEndTime.AutoEllipsis = True
      Me.lblEndTime.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lblEndTime.Location = New System.Drawing.Point(2, 2)
      Me.lblEndTime.Name = "lblEndTime"
      Me.lblEndTime.Size = New System.Drawing.Size(209, 21)
      Me.lblEndTime.TabIndex = 3
      Me.lblEndTime.Text = "End Time"
      Me.lblEndTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      '
      'pnlLeft
      '
      Me.pnlLeft.Controls.Add(Me.pnlAlertAction)
      Me.pnlLeft.Controls.Add(Me.pnlAlertScript)
      Me.pnlLeft.Controls.Add(Me.pnlDays)
      Me.pnlLeft.Controls.Add(Me.pnlStartTime)
      Me.pnlLeft.Controls.Add(Me.pnlEndTime)
      Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
      Me.pnlLeft.Location = New System.Drawing.Point(2, 2)
      Me.pnlLeft.MinimumSize = New System.Drawing.Size(245, 258)
      Me.pnlLeft.Name = "pnlLeft"
      Me.pnlLeft.Size = New System.Drawing.Size(288, 364)
      Me.pnlLeft.TabIndex = 51
      '
      'pnlEndTime
      '
      Me.pnlEndTime.Controls.Add(Me.lblEndTime)
      Me.pnlEndTime.Controls.Add(Me.dtpEndTime)
      Me.pnlEndTime.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.pnlEndTime.Location = New System.Drawing.Point(0, 339)
      Me.pnlEndTime.Name = "pnlEndTime"
      Me.pnlEndTime.Padding = New System.Windows.Forms.Padding(2)
      Me.pnlEndTime.Size = New System.Drawing.Size(288, 25)
      Me.pnlEndTime.TabIndex = 52
      '
      'pnlRight
      '
      Me.pnlRight.Controls.Add(Me.pnlMessageSuccess)
      Me.pnlRight.Controls.Add(Me.pnlMessageFailure)
      Me.pnlRight.Controls.Add(Me.pnlAlertContact)
      Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Fill
      Me.pnlRight.Location = New System.Drawing.Point(293, 2)
      Me.pnlRight.MinimumSize = New System.Drawing.Size(245, 258)
      Me.pnlRight.Name = "pnlRight"
      Me.pnlRight.Size = New System.Drawing.Size(318, 364)
      Me.pnlRight.TabIndex = 52
      '
      'Splitter1
      '
      Me.Splitter1.Location = New System.Drawing.Point(290, 2)
      Me.Splitter1.Name = "Splitter1"
      Me.Splitter1.Size = New System.Drawing.Size(3, 364)
      Me.Splitter1.TabIndex = 53
      Me.Splitter1.TabStop = False
      '
      'pnlButtons
      '
      Me.pnlButtons.Controls.Add(Me.btnCancel)
      Me.pnlButtons.Controls.Add(Me.lblSpacer01)
      Me.pnlButtons.Controls.Add(Me.btnSave)
      Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.pnlButtons.Location = New System.Drawing.Point(2, 391)
      Me.pnlButtons.Name = "pnlButtons"
      Me.pnlButtons.Padding = New System.Windows.Forms.Padding(2)
      Me.pnlButtons.Size = New System.Drawing.Size(609, 25)
      Me.pnlButtons.TabIndex = 54
      '
      'btnCancel
      '
      Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
      Me.btnCancel.Location = New System.Drawing.Point(452, 2)
      Me.btnCancel.Name = "btnCancel"
      Me.btnCancel.Size = New System.Drawing.Size(75, 21)
      Me.btnCancel.TabIndex = 1
      Me.btnCancel.Text = "Cancel"
      Me.btnCancel.UseVisualStyleBackColor = True
      '
      'lblSpacer01
      '
      Me.lblSpacer01.Dock = System.Windows.Forms.DockStyle.Right
      Me.lblSpacer01.Location = New System.Drawing.Point(527, 2)
      Me.lblSpacer01.Name = "lblSpacer01"
      Me.lblSpacer01.Size = New System.Drawing.Size(5, 21)
      Me.lblSpacer01.TabIndex = 2
      '
      'btnSave
      '
      Me.btnSave.Dock = System.Windows.Forms.DockStyle.Right
      Me.btnSave.Location = New System.Drawing.Point(532, 2)
      Me.btnSave.Name = "btnSave"
      Me.btnSave.Size = New System.Drawing.Size(75, 21)
      Me.btnSave.TabIndex = 0
      Me.btnSave.Text = "Save"
      Me.btnSave.UseVisualStyleBackColor = True
      '
      'UcDaysOfWeek1
      '
      Me.UcDaysOfWeek1.AutoScroll = True
      Me.UcDaysOfWeek1.Days = 0
      Me.UcDaysOfWeek1.Dock = System.Windows.Forms.DockStyle.Right
      Me.UcDaysOfWeek1.Location = New System.Drawing.Point(110, 2)
      Me.UcDaysOfWeek1.Name = "UcDaysOfWeek1"
      Me.UcDaysOfWeek1.Padding = New System.Windows.Forms.Padding(2)
      Me.UcDaysOfWeek1.Size = New System.Drawing.Size(176, 71)
      Me.UcDaysOfWeek1.TabIndex = 48
      '
      'ColumnAction
      '
      Me.ColumnAction.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
      Me.ColumnAction.HeaderText = "Action"
      Me.ColumnAction.Name = "ColumnAction"
      Me.ColumnAction.ReadOnly = True
      Me.ColumnAction.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
      '
      'ColumnWarning
      '
      Me.ColumnWarning.HeaderText = "Warning"
      Me.ColumnWarning.Name = "ColumnWarning"
      Me.ColumnWarning.Width = 75
      '
      'ColumnError
      '
      Me.ColumnError.HeaderText = "Error"
      Me.ColumnError.Name = "ColumnError"
      Me.ColumnError.Width = 75
      '
      'ucAlert_TemplateItem
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.Controls.Add(Me.pnlRight)
      Me.Controls.Add(Me.Splitter1)
      Me.Controls.Add(Me.pnlLeft)
      Me.Controls.Add(Me.pnlTrump)
      Me.Controls.Add(Me.pnlButtons)
      Me.MinimumSize = New System.Drawing.Size(613, 418)
      Me.Name = "ucAlert_TemplateItem"
      Me.Padding = New System.Windows.Forms.Padding(2)
      Me.Size = New System.Drawing.Size(613, 418)
      Me.pnlAlertScript.ResumeLayout(False)
      Me.pnlContacts.ResumeLayout(False)
      Me.pnlMessageFailure.ResumeLayout(False)
      Me.pnlMessageFailure.PerformLayout()
      Me.pnlMessageSuccess.ResumeLayout(False)
      Me.pnlMessageSuccess.PerformLayout()
      Me.pnlAlertAction.ResumeLayout(False)
      CType(Me.DataGridViewActions, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Panel1.ResumeLayout(False)
      Me.Panel1.PerformLayout()
      Me.pnlAlertContact.ResumeLayout(False)
      Me.pnlUsers.ResumeLayout(False)
      Me.pnlContactChoice.ResumeLayout(False)
      Me.pnlDays.ResumeLayout(False)
      Me.pnlTrump.ResumeLayout(False)
      Me.pnlStartTime.ResumeLayout(False)
      Me.pnlLeft.ResumeLayout(False)
      Me.pnlEndTime.ResumeLayout(False)
      Me.pnlRight.ResumeLayout(False)
      Me.pnlButtons.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub
   Friend WithEvents cbxAutoFixAction As ComboBox
   Friend WithEvents lblAutofixAction As Label
   Friend WithEvents cbxContacts As System.Windows.Forms.ComboBox
   Friend WithEvents lblContact As System.Windows.Forms.Label
   Friend WithEvents lblAlertAction As System.Windows.Forms.Label
   Friend WithEvents pnlAlertScript As System.Windows.Forms.Panel
   Friend WithEvents pnlContacts As System.Windows.Forms.Panel
   Friend WithEvents txtAlertMessageFailure As System.Windows.Forms.TextBox
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents txtAlertMessage As System.Windows.Forms.TextBox
   Friend WithEvents lblAlertMessage As System.Windows.Forms.Label
   Friend WithEvents pnlMessageFailure As System.Windows.Forms.Panel
   Friend WithEvents pnlMessageSuccess As System.Windows.Forms.Panel
   Friend WithEvents pnlAlertAction As System.Windows.Forms.Panel
   Friend WithEvents pnlAlertContact As System.Windows.Forms.Panel
   Friend WithEvents radUser As System.Windows.Forms.RadioButton
   Friend WithEvents radContact As System.Windows.Forms.RadioButton
   Friend WithEvents pnlUsers As System.Windows.Forms.Panel
   Friend WithEvents cbxUsers As System.Windows.Forms.ComboBox
   Friend WithEvents pnlContactChoice As System.Windows.Forms.Panel
   Friend WithEvents UcDaysOfWeek1 As ucDaysOfWeek
   Friend WithEvents pnlDays As System.Windows.Forms.Panel
   Friend WithEvents lblDays As System.Windows.Forms.Label
   Friend WithEvents pnlTrump As System.Windows.Forms.Panel
   Friend WithEvents chkTrump As System.Windows.Forms.CheckBox
   Friend WithEvents pnlStartTime As System.Windows.Forms.Panel
   Friend WithEvents lblEndTime As System.Windows.Forms.Label
   Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
   Friend WithEvents lblStartTime As System.Windows.Forms.Label
   Friend WithEvents dtpEndTime As System.Windows.Forms.DateTimePicker
   Friend WithEvents pnlLeft As System.Windows.Forms.Panel
   Friend WithEvents pnlRight As System.Windows.Forms.Panel
   Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
   Friend WithEvents pnlEndTime As System.Windows.Forms.Panel
   Friend WithEvents pnlButtons As System.Windows.Forms.Panel
   Friend WithEvents btnCancel As System.Windows.Forms.Button
   Friend WithEvents lblSpacer01 As System.Windows.Forms.Label
   Friend WithEvents btnSave As System.Windows.Forms.Button
   Friend WithEvents Panel1 As System.Windows.Forms.Panel
   Friend WithEvents chkDivertAlert As System.Windows.Forms.CheckBox
  Friend WithEvents DataGridViewActions As System.Windows.Forms.DataGridView
  Friend WithEvents ColumnAction As DataGridViewTextBoxColumn
  Friend WithEvents ColumnWarning As DataGridViewCheckBoxColumn
  Friend WithEvents ColumnError As DataGridViewCheckBoxColumn
End Class
