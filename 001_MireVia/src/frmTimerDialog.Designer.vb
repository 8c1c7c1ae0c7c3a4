<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimerDialog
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTimerDialog))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.txtMinutes = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbxTicket = New System.Windows.Forms.ComboBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.chkFinishTicket = New System.Windows.Forms.CheckBox()
        Me.cbxTimeCategory = New System.Windows.Forms.ComboBox()
        Me.lblTimeCategory = New System.Windows.Forms.Label()
        Me.chkSendResponse = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.dtpWorkDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.dtpEndTime = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.chkLocation = New System.Windows.Forms.CheckBox()
        Me.pnlCategory = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnlCategory.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(354, 216)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(55, 22)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "Start"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(476, 216)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(55, 22)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'txtNotes
        '
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Location = New System.Drawing.Point(5, 33)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(318, 149)
        Me.txtNotes.TabIndex = 1
        '
        'txtMinutes
        '
        Me.txtMinutes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMinutes.Location = New System.Drawing.Point(62, 0)
        Me.txtMinutes.Name = "txtMinutes"
        Me.txtMinutes.Size = New System.Drawing.Size(99, 20)
        Me.txtMinutes.TabIndex = 1
        Me.txtMinutes.Text = "0"
        Me.txtMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 25)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Minutes"
        '
        'cbxTicket
        '
        Me.cbxTicket.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxTicket.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTicket.Location = New System.Drawing.Point(5, 5)
        Me.cbxTicket.Name = "cbxTicket"
        Me.cbxTicket.Size = New System.Drawing.Size(318, 21)
        Me.cbxTicket.TabIndex = 0
        Me.cbxTicket.TabStop = False
        '
        'btnSave
        '
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(415, 216)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(55, 22)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "Save"
        '
        'chkFinishTicket
        '
        Me.chkFinishTicket.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkFinishTicket.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFinishTicket.Location = New System.Drawing.Point(10, 32)
        Me.chkFinishTicket.Name = "chkFinishTicket"
        Me.chkFinishTicket.Size = New System.Drawing.Size(151, 16)
        Me.chkFinishTicket.TabIndex = 2
        Me.chkFinishTicket.Text = "Finish Ticket"
        Me.chkFinishTicket.Visible = False
        '
        'cbxTimeCategory
        '
        Me.cbxTimeCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxTimeCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTimeCategory.Location = New System.Drawing.Point(52, 0)
        Me.cbxTimeCategory.Name = "cbxTimeCategory"
        Me.cbxTimeCategory.Size = New System.Drawing.Size(266, 21)
        Me.cbxTimeCategory.TabIndex = 1
        '
        'lblTimeCategory
        '
        Me.lblTimeCategory.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTimeCategory.Location = New System.Drawing.Point(0, 0)
        Me.lblTimeCategory.Name = "lblTimeCategory"
        Me.lblTimeCategory.Size = New System.Drawing.Size(52, 25)
        Me.lblTimeCategory.TabIndex = 0
        Me.lblTimeCategory.Text = "Category"
        Me.lblTimeCategory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSendResponse
        '
        Me.chkSendResponse.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkSendResponse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSendResponse.Location = New System.Drawing.Point(10, 16)
        Me.chkSendResponse.Name = "chkSendResponse"
        Me.chkSendResponse.Size = New System.Drawing.Size(151, 16)
        Me.chkSendResponse.TabIndex = 1
        Me.chkSendResponse.Text = "Send Response"
        Me.chkSendResponse.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel1.Size = New System.Drawing.Size(171, 107)
        Me.Panel1.TabIndex = 13
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.dtpWorkDate)
        Me.Panel6.Controls.Add(Me.Label1)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(5, 78)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(161, 24)
        Me.Panel6.TabIndex = 3
        '
        'dtpWorkDate
        '
        Me.dtpWorkDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpWorkDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpWorkDate.Location = New System.Drawing.Point(62, 0)
        Me.dtpWorkDate.Name = "dtpWorkDate"
        Me.dtpWorkDate.ShowUpDown = True
        Me.dtpWorkDate.Size = New System.Drawing.Size(99, 20)
        Me.dtpWorkDate.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Work Date"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.dtpEndTime)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(5, 54)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(161, 24)
        Me.Panel4.TabIndex = 2
        '
        'dtpEndTime
        '
        Me.dtpEndTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpEndTime.Location = New System.Drawing.Point(62, 0)
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.ShowUpDown = True
        Me.dtpEndTime.Size = New System.Drawing.Size(99, 20)
        Me.dtpEndTime.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 24)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "End Time"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.dtpStartTime)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(5, 30)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(161, 24)
        Me.Panel3.TabIndex = 1
        '
        'dtpStartTime
        '
        Me.dtpStartTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpStartTime.Location = New System.Drawing.Point(63, 0)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.ShowUpDown = True
        Me.dtpStartTime.Size = New System.Drawing.Size(98, 20)
        Me.dtpStartTime.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 24)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Start Time"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtMinutes)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(5, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(161, 25)
        Me.Panel2.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(353, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(177, 126)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Time"
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.Panel5)
        Me.grpOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpOptions.Location = New System.Drawing.Point(353, 132)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(177, 72)
        Me.grpOptions.TabIndex = 2
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Options"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.chkFinishTicket)
        Me.Panel5.Controls.Add(Me.chkSendResponse)
        Me.Panel5.Controls.Add(Me.chkLocation)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(3, 16)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.Panel5.Size = New System.Drawing.Size(171, 53)
        Me.Panel5.TabIndex = 0
        '
        'chkLocation
        '
        Me.chkLocation.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkLocation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLocation.Location = New System.Drawing.Point(10, 0)
        Me.chkLocation.Name = "chkLocation"
        Me.chkLocation.Size = New System.Drawing.Size(151, 16)
        Me.chkLocation.TabIndex = 0
        Me.chkLocation.Text = "Set Techs Location"
        '
        'pnlCategory
        '
        Me.pnlCategory.Controls.Add(Me.cbxTimeCategory)
        Me.pnlCategory.Controls.Add(Me.lblTimeCategory)
        Me.pnlCategory.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCategory.Location = New System.Drawing.Point(5, 182)
        Me.pnlCategory.Name = "pnlCategory"
        Me.pnlCategory.Size = New System.Drawing.Size(318, 25)
        Me.pnlCategory.TabIndex = 16
        Me.pnlCategory.Visible = False
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Label6)
        Me.Panel8.Controls.Add(Me.txtNotes)
        Me.Panel8.Controls.Add(Me.Label5)
        Me.Panel8.Controls.Add(Me.pnlCategory)
        Me.Panel8.Controls.Add(Me.cbxTicket)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(3, 16)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel8.Size = New System.Drawing.Size(328, 212)
        Me.Panel8.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label6.Location = New System.Drawing.Point(5, 177)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(318, 5)
        Me.Label6.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(5, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(318, 7)
        Me.Label5.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Panel8)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(7, 5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(334, 231)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Ticket"
        '
        'frmTimerDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(536, 244)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.grpOptions)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTimerDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Active Timeslip"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpOptions.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.pnlCategory.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents txtMinutes As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbxTicket As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents chkFinishTicket As System.Windows.Forms.CheckBox
    Friend WithEvents cbxTimeCategory As System.Windows.Forms.ComboBox
    Friend WithEvents lblTimeCategory As System.Windows.Forms.Label
    Friend WithEvents chkSendResponse As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents dtpStartTime As DateTimePicker
    Friend WithEvents dtpEndTime As DateTimePicker
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents pnlCategory As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents dtpWorkDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkLocation As System.Windows.Forms.CheckBox
End Class
