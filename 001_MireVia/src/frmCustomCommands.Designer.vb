<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomCommands
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomCommands))
		Me.pnlTop = New System.Windows.Forms.Panel()
		Me.boxAppLocater = New System.Windows.Forms.GroupBox()
		Me.Panel3 = New System.Windows.Forms.Panel()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.cbxLocal = New System.Windows.Forms.ComboBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.cbxExtraField = New System.Windows.Forms.ComboBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Splitter1 = New System.Windows.Forms.Splitter()
		Me.Panel4 = New System.Windows.Forms.Panel()
		Me.cbxAppid = New System.Windows.Forms.ComboBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Panel7 = New System.Windows.Forms.Panel()
		Me.txtDataToSend = New System.Windows.Forms.TextBox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Panel5 = New System.Windows.Forms.Panel()
		Me.txtOutFile = New System.Windows.Forms.TextBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.pnlCmdArgs = New System.Windows.Forms.Panel()
		Me.txtCmdArgs = New System.Windows.Forms.TextBox()
		Me.lblCmdArgs = New System.Windows.Forms.Label()
		Me.Panel6 = New System.Windows.Forms.Panel()
		Me.RadioButton1 = New System.Windows.Forms.RadioButton()
		Me.RadioButton3 = New System.Windows.Forms.RadioButton()
		Me.RadioButton2 = New System.Windows.Forms.RadioButton()
		Me.RadioButton4 = New System.Windows.Forms.RadioButton()
		Me.pnlFileBrowse = New System.Windows.Forms.Panel()
		Me.txtCommand = New System.Windows.Forms.TextBox()
		Me.lblFileBrowse = New System.Windows.Forms.Label()
		Me.pnlInfo = New System.Windows.Forms.Panel()
		Me.txtName = New System.Windows.Forms.TextBox()
		Me.lblName = New System.Windows.Forms.Label()
		Me.pnlButtons = New System.Windows.Forms.Panel()
		Me.btnExport = New System.Windows.Forms.Button()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.btnAddNew = New System.Windows.Forms.Button()
		Me.pnlTop.SuspendLayout()
		Me.boxAppLocater.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Panel4.SuspendLayout()
		Me.Panel7.SuspendLayout()
		Me.Panel5.SuspendLayout()
		Me.pnlCmdArgs.SuspendLayout()
		Me.Panel6.SuspendLayout()
		Me.pnlFileBrowse.SuspendLayout()
		Me.pnlInfo.SuspendLayout()
		Me.pnlButtons.SuspendLayout()
		Me.SuspendLayout()
		'
		'pnlTop
		'
		Me.pnlTop.AutoScroll = True
		Me.pnlTop.BackColor = System.Drawing.SystemColors.Control
		Me.pnlTop.Controls.Add(Me.boxAppLocater)
		Me.pnlTop.Controls.Add(Me.pnlButtons)
		Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlTop.Location = New System.Drawing.Point(4, 4)
		Me.pnlTop.Name = "pnlTop"
		Me.pnlTop.Padding = New System.Windows.Forms.Padding(5)
		Me.pnlTop.Size = New System.Drawing.Size(552, 444)
		Me.pnlTop.TabIndex = 1
		'
		'boxAppLocater
		'
		Me.boxAppLocater.Controls.Add(Me.Panel3)
		Me.boxAppLocater.Controls.Add(Me.Panel7)
		Me.boxAppLocater.Controls.Add(Me.Panel5)
		Me.boxAppLocater.Controls.Add(Me.pnlCmdArgs)
		Me.boxAppLocater.Controls.Add(Me.Panel6)
		Me.boxAppLocater.Controls.Add(Me.pnlFileBrowse)
		Me.boxAppLocater.Controls.Add(Me.pnlInfo)
		Me.boxAppLocater.Dock = System.Windows.Forms.DockStyle.Fill
		Me.boxAppLocater.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.boxAppLocater.Location = New System.Drawing.Point(5, 5)
		Me.boxAppLocater.Name = "boxAppLocater"
		Me.boxAppLocater.Size = New System.Drawing.Size(542, 403)
		Me.boxAppLocater.TabIndex = 0
		Me.boxAppLocater.TabStop = False
		Me.boxAppLocater.Text = "Custom Command Definition"
		'
		'Panel3
		'
		Me.Panel3.Controls.Add(Me.Panel2)
		Me.Panel3.Controls.Add(Me.Panel1)
		Me.Panel3.Controls.Add(Me.Splitter1)
		Me.Panel3.Controls.Add(Me.Panel4)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel3.Location = New System.Drawing.Point(3, 330)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(536, 61)
		Me.Panel3.TabIndex = 7
		'
		'Panel2
		'
		Me.Panel2.Controls.Add(Me.cbxLocal)
		Me.Panel2.Controls.Add(Me.Label5)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel2.Location = New System.Drawing.Point(358, 0)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
		Me.Panel2.Size = New System.Drawing.Size(178, 61)
		Me.Panel2.TabIndex = 2
		'
		'cbxLocal
		'
		Me.cbxLocal.Dock = System.Windows.Forms.DockStyle.Fill
		Me.cbxLocal.Items.AddRange(New Object() {"Drives", "File Explorer", "Printers", "Processes", "Software", "Services", "Inventory", "System Tools", "File", "User Desktop", "Network", "Shutdown", "Memory", "Processors", "Users", "Browse List", "Local Shares", "Network Interface", "Commands List", "Tasks List", "Uploaded Files", "Patching", "Logs", "Startup List", "Computer Monitors Tab", "Computer Local Address", "Computer Router Address"})
		Me.cbxLocal.Location = New System.Drawing.Point(5, 28)
		Me.cbxLocal.Name = "cbxLocal"
		Me.cbxLocal.Size = New System.Drawing.Size(168, 21)
		Me.cbxLocal.TabIndex = 3
		'
		'Label5
		'
		Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label5.Location = New System.Drawing.Point(5, 5)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(168, 23)
		Me.Label5.TabIndex = 2
		Me.Label5.Text = "Where to place this Menu Item"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.cbxExtraField)
		Me.Panel1.Controls.Add(Me.Label2)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
		Me.Panel1.Location = New System.Drawing.Point(165, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Padding = New System.Windows.Forms.Padding(5)
		Me.Panel1.Size = New System.Drawing.Size(193, 61)
		Me.Panel1.TabIndex = 1
		'
		'cbxExtraField
		'
		Me.cbxExtraField.Dock = System.Windows.Forms.DockStyle.Fill
		Me.cbxExtraField.Location = New System.Drawing.Point(5, 28)
		Me.cbxExtraField.Name = "cbxExtraField"
		Me.cbxExtraField.Size = New System.Drawing.Size(183, 21)
		Me.cbxExtraField.TabIndex = 3
		'
		'Label2
		'
		Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label2.Location = New System.Drawing.Point(5, 5)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(183, 23)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "Update ExtraField"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Splitter1
		'
		Me.Splitter1.Location = New System.Drawing.Point(162, 0)
		Me.Splitter1.Name = "Splitter1"
		Me.Splitter1.Size = New System.Drawing.Size(3, 61)
		Me.Splitter1.TabIndex = 0
		Me.Splitter1.TabStop = False
		'
		'Panel4
		'
		Me.Panel4.Controls.Add(Me.cbxAppid)
		Me.Panel4.Controls.Add(Me.Label1)
		Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
		Me.Panel4.Location = New System.Drawing.Point(0, 0)
		Me.Panel4.Name = "Panel4"
		Me.Panel4.Padding = New System.Windows.Forms.Padding(5)
		Me.Panel4.Size = New System.Drawing.Size(162, 61)
		Me.Panel4.TabIndex = 0
		'
		'cbxAppid
		'
		Me.cbxAppid.Dock = System.Windows.Forms.DockStyle.Fill
		Me.cbxAppid.Location = New System.Drawing.Point(5, 28)
		Me.cbxAppid.Name = "cbxAppid"
		Me.cbxAppid.Size = New System.Drawing.Size(152, 21)
		Me.cbxAppid.TabIndex = 1
		'
		'Label1
		'
		Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label1.Location = New System.Drawing.Point(5, 5)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(152, 23)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Distributed App"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Panel7
		'
		Me.Panel7.Controls.Add(Me.txtDataToSend)
		Me.Panel7.Controls.Add(Me.Label7)
		Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel7.Location = New System.Drawing.Point(3, 281)
		Me.Panel7.Name = "Panel7"
		Me.Panel7.Padding = New System.Windows.Forms.Padding(5)
		Me.Panel7.Size = New System.Drawing.Size(536, 49)
		Me.Panel7.TabIndex = 4
		'
		'txtDataToSend
		'
		Me.txtDataToSend.BackColor = System.Drawing.Color.White
		Me.txtDataToSend.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtDataToSend.Location = New System.Drawing.Point(5, 23)
		Me.txtDataToSend.Name = "txtDataToSend"
		Me.txtDataToSend.Size = New System.Drawing.Size(526, 21)
		Me.txtDataToSend.TabIndex = 1
		'
		'Label7
		'
		Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label7.Location = New System.Drawing.Point(5, 5)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(526, 18)
		Me.Label7.TabIndex = 0
		Me.Label7.Text = "Data to be Written to STDIN"
		'
		'Panel5
		'
		Me.Panel5.Controls.Add(Me.txtOutFile)
		Me.Panel5.Controls.Add(Me.Label6)
		Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel5.Location = New System.Drawing.Point(3, 232)
		Me.Panel5.Name = "Panel5"
		Me.Panel5.Padding = New System.Windows.Forms.Padding(5)
		Me.Panel5.Size = New System.Drawing.Size(536, 49)
		Me.Panel5.TabIndex = 3
		'
		'txtOutFile
		'
		Me.txtOutFile.BackColor = System.Drawing.Color.White
		Me.txtOutFile.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtOutFile.Location = New System.Drawing.Point(5, 23)
		Me.txtOutFile.Name = "txtOutFile"
		Me.txtOutFile.Size = New System.Drawing.Size(526, 21)
		Me.txtOutFile.TabIndex = 1
		'
		'Label6
		'
		Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label6.Location = New System.Drawing.Point(5, 5)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(526, 18)
		Me.Label6.TabIndex = 0
		Me.Label6.Text = "Output File to Read - Leave blank for STDOUT"
		'
		'pnlCmdArgs
		'
		Me.pnlCmdArgs.BackColor = System.Drawing.SystemColors.Control
		Me.pnlCmdArgs.Controls.Add(Me.txtCmdArgs)
		Me.pnlCmdArgs.Controls.Add(Me.lblCmdArgs)
		Me.pnlCmdArgs.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlCmdArgs.Location = New System.Drawing.Point(3, 148)
		Me.pnlCmdArgs.Name = "pnlCmdArgs"
		Me.pnlCmdArgs.Padding = New System.Windows.Forms.Padding(5)
		Me.pnlCmdArgs.Size = New System.Drawing.Size(536, 84)
		Me.pnlCmdArgs.TabIndex = 2
		'
		'txtCmdArgs
		'
		Me.txtCmdArgs.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtCmdArgs.Location = New System.Drawing.Point(5, 22)
		Me.txtCmdArgs.Multiline = True
		Me.txtCmdArgs.Name = "txtCmdArgs"
		Me.txtCmdArgs.Size = New System.Drawing.Size(526, 57)
		Me.txtCmdArgs.TabIndex = 1
		'
		'lblCmdArgs
		'
		Me.lblCmdArgs.Dock = System.Windows.Forms.DockStyle.Top
		Me.lblCmdArgs.Location = New System.Drawing.Point(5, 5)
		Me.lblCmdArgs.Name = "lblCmdArgs"
		Me.lblCmdArgs.Size = New System.Drawing.Size(526, 17)
		Me.lblCmdArgs.TabIndex = 0
		Me.lblCmdArgs.Text = "Parameters for command."
		'
		'Panel6
		'
		Me.Panel6.Controls.Add(Me.RadioButton1)
		Me.Panel6.Controls.Add(Me.RadioButton3)
		Me.Panel6.Controls.Add(Me.RadioButton2)
		Me.Panel6.Controls.Add(Me.RadioButton4)
		Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel6.Location = New System.Drawing.Point(3, 116)
		Me.Panel6.Name = "Panel6"
		Me.Panel6.Size = New System.Drawing.Size(536, 32)
		Me.Panel6.TabIndex = 11
		Me.Panel6.Visible = False
		'
		'RadioButton1
		'
		Me.RadioButton1.Checked = True
		Me.RadioButton1.Dock = System.Windows.Forms.DockStyle.Right
		Me.RadioButton1.Location = New System.Drawing.Point(-20, 0)
		Me.RadioButton1.Name = "RadioButton1"
		Me.RadioButton1.Size = New System.Drawing.Size(151, 32)
		Me.RadioButton1.TabIndex = 0
		Me.RadioButton1.TabStop = True
		Me.RadioButton1.Text = "Command Shell"
		'
		'RadioButton3
		'
		Me.RadioButton3.Dock = System.Windows.Forms.DockStyle.Right
		Me.RadioButton3.Location = New System.Drawing.Point(131, 0)
		Me.RadioButton3.Name = "RadioButton3"
		Me.RadioButton3.Size = New System.Drawing.Size(104, 32)
		Me.RadioButton3.TabIndex = 2
		Me.RadioButton3.Text = "Run As"
		'
		'RadioButton2
		'
		Me.RadioButton2.Dock = System.Windows.Forms.DockStyle.Right
		Me.RadioButton2.Location = New System.Drawing.Point(235, 0)
		Me.RadioButton2.Name = "RadioButton2"
		Me.RadioButton2.Size = New System.Drawing.Size(95, 32)
		Me.RadioButton2.TabIndex = 1
		Me.RadioButton2.Text = "Run DLL"
		'
		'RadioButton4
		'
		Me.RadioButton4.Dock = System.Windows.Forms.DockStyle.Right
		Me.RadioButton4.Location = New System.Drawing.Point(330, 0)
		Me.RadioButton4.Name = "RadioButton4"
		Me.RadioButton4.Size = New System.Drawing.Size(206, 32)
		Me.RadioButton4.TabIndex = 3
		Me.RadioButton4.Text = "Custom - No user interaction"
		'
		'pnlFileBrowse
		'
		Me.pnlFileBrowse.Controls.Add(Me.txtCommand)
		Me.pnlFileBrowse.Controls.Add(Me.lblFileBrowse)
		Me.pnlFileBrowse.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlFileBrowse.Location = New System.Drawing.Point(3, 67)
		Me.pnlFileBrowse.Name = "pnlFileBrowse"
		Me.pnlFileBrowse.Padding = New System.Windows.Forms.Padding(5)
		Me.pnlFileBrowse.Size = New System.Drawing.Size(536, 49)
		Me.pnlFileBrowse.TabIndex = 1
		'
		'txtCommand
		'
		Me.txtCommand.BackColor = System.Drawing.Color.MistyRose
		Me.txtCommand.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtCommand.Location = New System.Drawing.Point(5, 23)
		Me.txtCommand.Name = "txtCommand"
		Me.txtCommand.Size = New System.Drawing.Size(526, 21)
		Me.txtCommand.TabIndex = 1
		Me.txtCommand.Text = "CMD.exe"
		'
		'lblFileBrowse
		'
		Me.lblFileBrowse.Dock = System.Windows.Forms.DockStyle.Top
		Me.lblFileBrowse.Location = New System.Drawing.Point(5, 5)
		Me.lblFileBrowse.Name = "lblFileBrowse"
		Me.lblFileBrowse.Size = New System.Drawing.Size(526, 18)
		Me.lblFileBrowse.TabIndex = 0
		Me.lblFileBrowse.Text = "Executable to run."
		'
		'pnlInfo
		'
		Me.pnlInfo.Controls.Add(Me.txtName)
		Me.pnlInfo.Controls.Add(Me.lblName)
		Me.pnlInfo.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlInfo.Location = New System.Drawing.Point(3, 17)
		Me.pnlInfo.Name = "pnlInfo"
		Me.pnlInfo.Padding = New System.Windows.Forms.Padding(5)
		Me.pnlInfo.Size = New System.Drawing.Size(536, 50)
		Me.pnlInfo.TabIndex = 0
		'
		'txtName
		'
		Me.txtName.BackColor = System.Drawing.Color.MistyRose
		Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtName.Location = New System.Drawing.Point(5, 23)
		Me.txtName.Name = "txtName"
		Me.txtName.Size = New System.Drawing.Size(526, 21)
		Me.txtName.TabIndex = 1
		'
		'lblName
		'
		Me.lblName.Dock = System.Windows.Forms.DockStyle.Top
		Me.lblName.Location = New System.Drawing.Point(5, 5)
		Me.lblName.Name = "lblName"
		Me.lblName.Size = New System.Drawing.Size(526, 18)
		Me.lblName.TabIndex = 0
		Me.lblName.Text = "Name of Custom Command"
		Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'pnlButtons
		'
		Me.pnlButtons.Controls.Add(Me.btnExport)
		Me.pnlButtons.Controls.Add(Me.Label4)
		Me.pnlButtons.Controls.Add(Me.btnCancel)
		Me.pnlButtons.Controls.Add(Me.Label3)
		Me.pnlButtons.Controls.Add(Me.btnAddNew)
		Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.pnlButtons.Location = New System.Drawing.Point(5, 408)
		Me.pnlButtons.Name = "pnlButtons"
		Me.pnlButtons.Padding = New System.Windows.Forms.Padding(5)
		Me.pnlButtons.Size = New System.Drawing.Size(542, 31)
		Me.pnlButtons.TabIndex = 1
		'
		'btnExport
		'
		Me.btnExport.Dock = System.Windows.Forms.DockStyle.Right
		Me.btnExport.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnExport.Location = New System.Drawing.Point(302, 5)
		Me.btnExport.Name = "btnExport"
		Me.btnExport.Size = New System.Drawing.Size(75, 21)
		Me.btnExport.TabIndex = 4
		Me.btnExport.Text = "Export"
		'
		'Label4
		'
		Me.Label4.Dock = System.Windows.Forms.DockStyle.Right
		Me.Label4.Location = New System.Drawing.Point(377, 5)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(5, 21)
		Me.Label4.TabIndex = 3
		'
		'btnCancel
		'
		Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
		Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnCancel.Location = New System.Drawing.Point(382, 5)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 21)
		Me.btnCancel.TabIndex = 0
		Me.btnCancel.Text = "Cancel"
		'
		'Label3
		'
		Me.Label3.Dock = System.Windows.Forms.DockStyle.Right
		Me.Label3.Location = New System.Drawing.Point(457, 5)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(5, 21)
		Me.Label3.TabIndex = 2
		'
		'btnAddNew
		'
		Me.btnAddNew.Dock = System.Windows.Forms.DockStyle.Right
		Me.btnAddNew.Enabled = False
		Me.btnAddNew.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnAddNew.Location = New System.Drawing.Point(462, 5)
		Me.btnAddNew.Name = "btnAddNew"
		Me.btnAddNew.Size = New System.Drawing.Size(75, 21)
		Me.btnAddNew.TabIndex = 1
		Me.btnAddNew.Text = "Add New"
		'
		'frmCustomCommands
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
		Me.BackColor = System.Drawing.Color.Gray
		Me.ClientSize = New System.Drawing.Size(560, 452)
		Me.Controls.Add(Me.pnlTop)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmCustomCommands"
		Me.Padding = New System.Windows.Forms.Padding(4)
		Me.Text = "Custom Command"
		Me.pnlTop.ResumeLayout(False)
		Me.boxAppLocater.ResumeLayout(False)
		Me.Panel3.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.Panel4.ResumeLayout(False)
		Me.Panel7.ResumeLayout(False)
		Me.Panel7.PerformLayout()
		Me.Panel5.ResumeLayout(False)
		Me.Panel5.PerformLayout()
		Me.pnlCmdArgs.ResumeLayout(False)
		Me.pnlCmdArgs.PerformLayout()
		Me.Panel6.ResumeLayout(False)
		Me.pnlFileBrowse.ResumeLayout(False)
		Me.pnlFileBrowse.PerformLayout()
		Me.pnlInfo.ResumeLayout(False)
		Me.pnlInfo.PerformLayout()
		Me.pnlButtons.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
  Friend WithEvents pnlTop As System.Windows.Forms.Panel
  Friend WithEvents boxAppLocater As System.Windows.Forms.GroupBox
  Friend WithEvents txtCmdArgs As System.Windows.Forms.TextBox
  Friend WithEvents lblFileBrowse As System.Windows.Forms.Label
  Friend WithEvents lblCmdArgs As System.Windows.Forms.Label
  Friend WithEvents pnlFileBrowse As System.Windows.Forms.Panel
  Friend WithEvents pnlCmdArgs As System.Windows.Forms.Panel
  Friend WithEvents pnlButtons As System.Windows.Forms.Panel
  Friend WithEvents btnAddNew As System.Windows.Forms.Button
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents pnlInfo As System.Windows.Forms.Panel
  Friend WithEvents txtName As System.Windows.Forms.TextBox
  Friend WithEvents lblName As System.Windows.Forms.Label
  Friend WithEvents Panel3 As System.Windows.Forms.Panel
  Friend WithEvents Panel4 As System.Windows.Forms.Panel
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents cbxExtraField As System.Windows.Forms.ComboBox
  Friend WithEvents cbxAppid As System.Windows.Forms.ComboBox
  Friend WithEvents txtCommand As System.Windows.Forms.TextBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents btnExport As System.Windows.Forms.Button
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents cbxLocal As System.Windows.Forms.ComboBox
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Panel5 As System.Windows.Forms.Panel
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents Panel6 As System.Windows.Forms.Panel
  Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
  Friend WithEvents txtOutFile As System.Windows.Forms.TextBox
  Friend WithEvents Panel7 As System.Windows.Forms.Panel
  Friend WithEvents txtDataToSend As System.Windows.Forms.TextBox
  Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
