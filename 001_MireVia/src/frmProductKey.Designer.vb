<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductKey
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProductKey))
		Me.boxUserInfo = New System.Windows.Forms.GroupBox()
		Me.pnl_Top = New System.Windows.Forms.Panel()
		Me.Panel6 = New System.Windows.Forms.Panel()
		Me.Panel5 = New System.Windows.Forms.Panel()
		Me.txtDueHider = New System.Windows.Forms.TextBox()
		Me.txtExpireDate = New System.Windows.Forms.DateTimePicker()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Panel4 = New System.Windows.Forms.Panel()
		Me.cbxComputer = New System.Windows.Forms.ComboBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.txtLicense = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.txtSerial = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Panel3 = New System.Windows.Forms.Panel()
		Me.txtName = New System.Windows.Forms.TextBox()
		Me.lblPassword = New System.Windows.Forms.Label()
		Me.Splitter3 = New System.Windows.Forms.Splitter()
		Me.pnlButtons = New System.Windows.Forms.Panel()
		Me.chkExpire = New System.Windows.Forms.CheckBox()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.Splitter4 = New System.Windows.Forms.Splitter()
		Me.txtNotes = New System.Windows.Forms.TextBox()
		Me.boxUserInfo.SuspendLayout()
		Me.pnl_Top.SuspendLayout()
		Me.Panel6.SuspendLayout()
		Me.Panel5.SuspendLayout()
		Me.Panel4.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.pnlButtons.SuspendLayout()
		Me.SuspendLayout()
		'
		'boxUserInfo
		'
		Me.boxUserInfo.Controls.Add(Me.pnl_Top)
		Me.boxUserInfo.Dock = System.Windows.Forms.DockStyle.Top
		Me.boxUserInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.boxUserInfo.Location = New System.Drawing.Point(4, 4)
		Me.boxUserInfo.Name = "boxUserInfo"
		Me.boxUserInfo.Size = New System.Drawing.Size(427, 185)
		Me.boxUserInfo.TabIndex = 0
		Me.boxUserInfo.TabStop = False
		Me.boxUserInfo.Text = "Product Information"
		'
		'pnl_Top
		'
		Me.pnl_Top.BackColor = System.Drawing.SystemColors.Control
		Me.pnl_Top.Controls.Add(Me.Panel6)
		Me.pnl_Top.Controls.Add(Me.Splitter3)
		Me.pnl_Top.Controls.Add(Me.pnlButtons)
		Me.pnl_Top.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnl_Top.Location = New System.Drawing.Point(3, 16)
		Me.pnl_Top.Name = "pnl_Top"
		Me.pnl_Top.Padding = New System.Windows.Forms.Padding(5)
		Me.pnl_Top.Size = New System.Drawing.Size(421, 166)
		Me.pnl_Top.TabIndex = 0
		'
		'Panel6
		'
		Me.Panel6.Controls.Add(Me.Panel5)
		Me.Panel6.Controls.Add(Me.Panel4)
		Me.Panel6.Controls.Add(Me.Panel2)
		Me.Panel6.Controls.Add(Me.Panel1)
		Me.Panel6.Controls.Add(Me.Panel3)
		Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel6.Location = New System.Drawing.Point(5, 5)
		Me.Panel6.Name = "Panel6"
		Me.Panel6.Size = New System.Drawing.Size(297, 156)
		Me.Panel6.TabIndex = 4
		'
		'Panel5
		'
		Me.Panel5.Controls.Add(Me.txtDueHider)
		Me.Panel5.Controls.Add(Me.txtExpireDate)
		Me.Panel5.Controls.Add(Me.Label7)
		Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel5.Location = New System.Drawing.Point(0, 124)
		Me.Panel5.Name = "Panel5"
		Me.Panel5.Padding = New System.Windows.Forms.Padding(5)
		Me.Panel5.Size = New System.Drawing.Size(297, 31)
		Me.Panel5.TabIndex = 3
		'
		'txtDueHider
		'
		Me.txtDueHider.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtDueHider.Enabled = False
		Me.txtDueHider.Location = New System.Drawing.Point(70, 8)
		Me.txtDueHider.Multiline = True
		Me.txtDueHider.Name = "txtDueHider"
		Me.txtDueHider.Size = New System.Drawing.Size(219, 14)
		Me.txtDueHider.TabIndex = 4
		Me.txtDueHider.Text = "Expire Date Not Enabled"
		'
		'txtExpireDate
		'
		Me.txtExpireDate.CustomFormat = "ddd MMM d yyyy"
		Me.txtExpireDate.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtExpireDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
		Me.txtExpireDate.Location = New System.Drawing.Point(68, 5)
		Me.txtExpireDate.Name = "txtExpireDate"
		Me.txtExpireDate.Size = New System.Drawing.Size(224, 20)
		Me.txtExpireDate.TabIndex = 0
		Me.txtExpireDate.Value = New Date(1753, 1, 1, 0, 0, 0, 0)
		'
		'Label7
		'
		Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
		Me.Label7.Location = New System.Drawing.Point(5, 5)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(63, 21)
		Me.Label7.TabIndex = 9
		Me.Label7.Text = "Expire Date"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Panel4
		'
		Me.Panel4.Controls.Add(Me.cbxComputer)
		Me.Panel4.Controls.Add(Me.Label1)
		Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel4.Location = New System.Drawing.Point(0, 93)
		Me.Panel4.Name = "Panel4"
		Me.Panel4.Padding = New System.Windows.Forms.Padding(9, 5, 5, 5)
		Me.Panel4.Size = New System.Drawing.Size(297, 31)
		Me.Panel4.TabIndex = 4
		'
		'cbxComputer
		'
		Me.cbxComputer.Dock = System.Windows.Forms.DockStyle.Fill
		Me.cbxComputer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxComputer.ItemHeight = 13
		Me.cbxComputer.Location = New System.Drawing.Point(68, 5)
		Me.cbxComputer.Name = "cbxComputer"
		Me.cbxComputer.Size = New System.Drawing.Size(224, 21)
		Me.cbxComputer.TabIndex = 0
		'
		'Label1
		'
		Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
		Me.Label1.Location = New System.Drawing.Point(9, 5)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(59, 21)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Agent"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Panel2
		'
		Me.Panel2.Controls.Add(Me.txtLicense)
		Me.Panel2.Controls.Add(Me.Label3)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel2.Location = New System.Drawing.Point(0, 62)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
		Me.Panel2.Size = New System.Drawing.Size(297, 31)
		Me.Panel2.TabIndex = 2
		'
		'txtLicense
		'
		Me.txtLicense.BackColor = System.Drawing.SystemColors.Window
		Me.txtLicense.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtLicense.Location = New System.Drawing.Point(68, 5)
		Me.txtLicense.Name = "txtLicense"
		Me.txtLicense.Size = New System.Drawing.Size(224, 20)
		Me.txtLicense.TabIndex = 0
		'
		'Label3
		'
		Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
		Me.Label3.Location = New System.Drawing.Point(5, 5)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(63, 21)
		Me.Label3.TabIndex = 0
		Me.Label3.Text = "License"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.txtSerial)
		Me.Panel1.Controls.Add(Me.Label2)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 31)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Padding = New System.Windows.Forms.Padding(5)
		Me.Panel1.Size = New System.Drawing.Size(297, 31)
		Me.Panel1.TabIndex = 1
		'
		'txtSerial
		'
		Me.txtSerial.BackColor = System.Drawing.SystemColors.Window
		Me.txtSerial.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtSerial.Location = New System.Drawing.Point(68, 5)
		Me.txtSerial.Name = "txtSerial"
		Me.txtSerial.Size = New System.Drawing.Size(224, 20)
		Me.txtSerial.TabIndex = 0
		'
		'Label2
		'
		Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
		Me.Label2.Location = New System.Drawing.Point(5, 5)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(63, 21)
		Me.Label2.TabIndex = 0
		Me.Label2.Text = "Serial"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Panel3
		'
		Me.Panel3.Controls.Add(Me.txtName)
		Me.Panel3.Controls.Add(Me.lblPassword)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel3.Location = New System.Drawing.Point(0, 0)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Padding = New System.Windows.Forms.Padding(5)
		Me.Panel3.Size = New System.Drawing.Size(297, 31)
		Me.Panel3.TabIndex = 0
		'
		'txtName
		'
		Me.txtName.BackColor = System.Drawing.SystemColors.Window
		Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtName.Location = New System.Drawing.Point(68, 5)
		Me.txtName.Name = "txtName"
		Me.txtName.Size = New System.Drawing.Size(224, 20)
		Me.txtName.TabIndex = 0
		'
		'lblPassword
		'
		Me.lblPassword.Dock = System.Windows.Forms.DockStyle.Left
		Me.lblPassword.Location = New System.Drawing.Point(5, 5)
		Me.lblPassword.Name = "lblPassword"
		Me.lblPassword.Size = New System.Drawing.Size(63, 21)
		Me.lblPassword.TabIndex = 0
		Me.lblPassword.Text = "Name"
		Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Splitter3
		'
		Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Right
		Me.Splitter3.Location = New System.Drawing.Point(302, 5)
		Me.Splitter3.Name = "Splitter3"
		Me.Splitter3.Size = New System.Drawing.Size(6, 156)
		Me.Splitter3.TabIndex = 0
		Me.Splitter3.TabStop = False
		'
		'pnlButtons
		'
		Me.pnlButtons.Controls.Add(Me.chkExpire)
		Me.pnlButtons.Controls.Add(Me.btnCancel)
		Me.pnlButtons.Controls.Add(Me.btnOK)
		Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Right
		Me.pnlButtons.Location = New System.Drawing.Point(308, 5)
		Me.pnlButtons.Name = "pnlButtons"
		Me.pnlButtons.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
		Me.pnlButtons.Size = New System.Drawing.Size(108, 156)
		Me.pnlButtons.TabIndex = 0
		'
		'chkExpire
		'
		Me.chkExpire.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.chkExpire.Location = New System.Drawing.Point(5, 132)
		Me.chkExpire.Name = "chkExpire"
		Me.chkExpire.Size = New System.Drawing.Size(98, 24)
		Me.chkExpire.TabIndex = 3
		Me.chkExpire.Text = "Enable Expire"
		'
		'btnCancel
		'
		Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Top
		Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnCancel.Location = New System.Drawing.Point(5, 26)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(98, 21)
		Me.btnCancel.TabIndex = 1
		Me.btnCancel.Text = "Cancel"
		'
		'btnOK
		'
		Me.btnOK.Dock = System.Windows.Forms.DockStyle.Top
		Me.btnOK.Enabled = False
		Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnOK.Location = New System.Drawing.Point(5, 5)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(98, 21)
		Me.btnOK.TabIndex = 0
		Me.btnOK.Text = "Ok"
		'
		'Splitter4
		'
		Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Top
		Me.Splitter4.Location = New System.Drawing.Point(4, 189)
		Me.Splitter4.Name = "Splitter4"
		Me.Splitter4.Size = New System.Drawing.Size(427, 3)
		Me.Splitter4.TabIndex = 3
		Me.Splitter4.TabStop = False
		'
		'txtNotes
		'
		Me.txtNotes.BackColor = System.Drawing.SystemColors.Window
		Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtNotes.Location = New System.Drawing.Point(4, 189)
		Me.txtNotes.Multiline = True
		Me.txtNotes.Name = "txtNotes"
		Me.txtNotes.Size = New System.Drawing.Size(427, 107)
		Me.txtNotes.TabIndex = 1
		'
		'frmProductKey
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(435, 300)
		Me.Controls.Add(Me.Splitter4)
		Me.Controls.Add(Me.txtNotes)
		Me.Controls.Add(Me.boxUserInfo)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.Name = "frmProductKey"
		Me.Padding = New System.Windows.Forms.Padding(4)
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Product Key"
		Me.boxUserInfo.ResumeLayout(False)
		Me.pnl_Top.ResumeLayout(False)
		Me.Panel6.ResumeLayout(False)
		Me.Panel5.ResumeLayout(False)
		Me.Panel5.PerformLayout()
		Me.Panel4.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.Panel2.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.Panel3.ResumeLayout(False)
		Me.Panel3.PerformLayout()
		Me.pnlButtons.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents boxUserInfo As System.Windows.Forms.GroupBox
	Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Panel6 As System.Windows.Forms.Panel
	Friend WithEvents Panel5 As System.Windows.Forms.Panel
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents txtName As System.Windows.Forms.TextBox
	Friend WithEvents lblPassword As System.Windows.Forms.Label
	Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
	Friend WithEvents pnlButtons As System.Windows.Forms.Panel
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents pnl_Top As System.Windows.Forms.Panel
	Friend WithEvents txtDueHider As System.Windows.Forms.TextBox
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents txtExpireDate As System.Windows.Forms.DateTimePicker
	Friend WithEvents txtNotes As System.Windows.Forms.TextBox
	Friend WithEvents txtSerial As System.Windows.Forms.TextBox
	Friend WithEvents txtLicense As System.Windows.Forms.TextBox
	Friend WithEvents Panel4 As System.Windows.Forms.Panel
	Friend WithEvents cbxComputer As System.Windows.Forms.ComboBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents chkExpire As System.Windows.Forms.CheckBox
End Class
