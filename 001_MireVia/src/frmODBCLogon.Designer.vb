<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmODBCLogon
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents txtUID As System.Windows.Forms.TextBox
	Public WithEvents txtPWD As System.Windows.Forms.TextBox
	Public WithEvents txtDatabase As System.Windows.Forms.TextBox
	Public WithEvents cboDSNList As System.Windows.Forms.ComboBox
	Public WithEvents cbxTables As System.Windows.Forms.ComboBox
	Public WithEvents _lblStep3_1 As System.Windows.Forms.Label
	Public WithEvents _lblStep3_2 As System.Windows.Forms.Label
	Public WithEvents _lblStep3_3 As System.Windows.Forms.Label
	Public WithEvents _lblStep3_4 As System.Windows.Forms.Label
	Public WithEvents _lblStep3_5 As System.Windows.Forms.Label
	Public WithEvents _fraStep3_0 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me._fraStep3_0 = New System.Windows.Forms.GroupBox
		Me.Button1 = New System.Windows.Forms.Button
		Me.txtUID = New System.Windows.Forms.TextBox
		Me.txtPWD = New System.Windows.Forms.TextBox
		Me.txtDatabase = New System.Windows.Forms.TextBox
		Me.cboDSNList = New System.Windows.Forms.ComboBox
		Me.cbxTables = New System.Windows.Forms.ComboBox
		Me._lblStep3_1 = New System.Windows.Forms.Label
		Me._lblStep3_2 = New System.Windows.Forms.Label
		Me._lblStep3_3 = New System.Windows.Forms.Label
		Me._lblStep3_4 = New System.Windows.Forms.Label
		Me._lblStep3_5 = New System.Windows.Forms.Label
		Me._fraStep3_0.SuspendLayout()
		Me.SuspendLayout()
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(223, 153)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(68, 27)
		Me.cmdCancel.TabIndex = 13
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Enabled = False
		Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(17, 153)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(72, 27)
		Me.cmdOK.TabIndex = 12
		Me.cmdOK.Text = "&OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		Me._fraStep3_0.BackColor = System.Drawing.SystemColors.Control
		Me._fraStep3_0.Controls.Add(Me.Button1)
		Me._fraStep3_0.Controls.Add(Me.txtUID)
		Me._fraStep3_0.Controls.Add(Me.txtPWD)
		Me._fraStep3_0.Controls.Add(Me.txtDatabase)
		Me._fraStep3_0.Controls.Add(Me.cboDSNList)
		Me._fraStep3_0.Controls.Add(Me.cbxTables)
		Me._fraStep3_0.Controls.Add(Me._lblStep3_1)
		Me._fraStep3_0.Controls.Add(Me._lblStep3_2)
		Me._fraStep3_0.Controls.Add(Me._lblStep3_3)
		Me._fraStep3_0.Controls.Add(Me._lblStep3_4)
		Me._fraStep3_0.Controls.Add(Me._lblStep3_5)
		Me._fraStep3_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraStep3_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraStep3_0.Location = New System.Drawing.Point(8, 8)
		Me._fraStep3_0.Name = "_fraStep3_0"
		Me._fraStep3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraStep3_0.Size = New System.Drawing.Size(282, 138)
		Me._fraStep3_0.TabIndex = 14
		Me._fraStep3_0.TabStop = False
		Me._fraStep3_0.Text = "Connection Values"
		Me.Button1.BackColor = System.Drawing.SystemColors.Control
		Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Button1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button1.Location = New System.Drawing.Point(215, 106)
		Me.Button1.Name = "Button1"
		Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button1.Size = New System.Drawing.Size(60, 22)
		Me.Button1.TabIndex = 13
		Me.Button1.Text = "Connect"
		Me.Button1.UseVisualStyleBackColor = False
		Me.txtUID.AcceptsReturn = True
		Me.txtUID.BackColor = System.Drawing.SystemColors.Window
		Me.txtUID.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtUID.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtUID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtUID.Location = New System.Drawing.Point(75, 40)
		Me.txtUID.MaxLength = 0
		Me.txtUID.Name = "txtUID"
		Me.txtUID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtUID.Size = New System.Drawing.Size(201, 20)
		Me.txtUID.TabIndex = 3
		Me.txtPWD.AcceptsReturn = True
		Me.txtPWD.BackColor = System.Drawing.SystemColors.Window
		Me.txtPWD.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPWD.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPWD.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPWD.Location = New System.Drawing.Point(75, 62)
		Me.txtPWD.MaxLength = 0
		Me.txtPWD.Name = "txtPWD"
		Me.txtPWD.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPWD.Size = New System.Drawing.Size(201, 20)
		Me.txtPWD.TabIndex = 5
		Me.txtDatabase.AcceptsReturn = True
		Me.txtDatabase.BackColor = System.Drawing.SystemColors.Window
		Me.txtDatabase.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDatabase.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDatabase.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDatabase.Location = New System.Drawing.Point(75, 84)
		Me.txtDatabase.MaxLength = 0
		Me.txtDatabase.Name = "txtDatabase"
		Me.txtDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDatabase.Size = New System.Drawing.Size(201, 20)
		Me.txtDatabase.TabIndex = 7
		Me.cboDSNList.BackColor = System.Drawing.SystemColors.Window
		Me.cboDSNList.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboDSNList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboDSNList.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboDSNList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboDSNList.Location = New System.Drawing.Point(75, 16)
		Me.cboDSNList.Name = "cboDSNList"
		Me.cboDSNList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboDSNList.Size = New System.Drawing.Size(200, 22)
		Me.cboDSNList.Sorted = True
		Me.cboDSNList.TabIndex = 1
		Me.cbxTables.BackColor = System.Drawing.SystemColors.Window
		Me.cbxTables.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbxTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxTables.Enabled = False
		Me.cbxTables.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbxTables.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cbxTables.Location = New System.Drawing.Point(75, 106)
		Me.cbxTables.Name = "cbxTables"
		Me.cbxTables.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbxTables.Size = New System.Drawing.Size(134, 22)
		Me.cbxTables.Sorted = True
		Me.cbxTables.TabIndex = 9
		Me._lblStep3_1.AutoSize = True
		Me._lblStep3_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblStep3_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStep3_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStep3_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStep3_1.Location = New System.Drawing.Point(9, 19)
		Me._lblStep3_1.Name = "_lblStep3_1"
		Me._lblStep3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStep3_1.Size = New System.Drawing.Size(31, 14)
		Me._lblStep3_1.TabIndex = 0
		Me._lblStep3_1.Text = "&DSN:"
		Me._lblStep3_2.AutoSize = True
		Me._lblStep3_2.BackColor = System.Drawing.SystemColors.Control
		Me._lblStep3_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStep3_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStep3_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStep3_2.Location = New System.Drawing.Point(9, 42)
		Me._lblStep3_2.Name = "_lblStep3_2"
		Me._lblStep3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStep3_2.Size = New System.Drawing.Size(45, 14)
		Me._lblStep3_2.TabIndex = 2
		Me._lblStep3_2.Text = "&User ID:"
		Me._lblStep3_3.AutoSize = True
		Me._lblStep3_3.BackColor = System.Drawing.SystemColors.Control
		Me._lblStep3_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStep3_3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStep3_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStep3_3.Location = New System.Drawing.Point(9, 65)
		Me._lblStep3_3.Name = "_lblStep3_3"
		Me._lblStep3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStep3_3.Size = New System.Drawing.Size(60, 14)
		Me._lblStep3_3.TabIndex = 4
		Me._lblStep3_3.Text = "&Password:"
		Me._lblStep3_4.AutoSize = True
		Me._lblStep3_4.BackColor = System.Drawing.SystemColors.Control
		Me._lblStep3_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStep3_4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStep3_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStep3_4.Location = New System.Drawing.Point(9, 88)
		Me._lblStep3_4.Name = "_lblStep3_4"
		Me._lblStep3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStep3_4.Size = New System.Drawing.Size(56, 14)
		Me._lblStep3_4.TabIndex = 6
		Me._lblStep3_4.Text = "Data&base:"
		Me._lblStep3_5.AutoSize = True
		Me._lblStep3_5.BackColor = System.Drawing.SystemColors.Control
		Me._lblStep3_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStep3_5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblStep3_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStep3_5.Location = New System.Drawing.Point(9, 111)
		Me._lblStep3_5.Name = "_lblStep3_5"
		Me._lblStep3_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStep3_5.Size = New System.Drawing.Size(36, 14)
		Me._lblStep3_5.TabIndex = 8
		Me._lblStep3_5.Text = "Table:"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 14!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(298, 192)
		Me.ControlBox = False
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me._fraStep3_0)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(190, 117)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmODBCLogon"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "ODBC Datasource"
		Me._fraStep3_0.ResumeLayout(False)
		Me._fraStep3_0.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents Button1 As System.Windows.Forms.Button
#End Region
End Class
