Partial Class frmReportSchedule
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents dtpNextRun As System.Windows.Forms.DateTimePicker
    Friend WithEvents tabSchedule As System.Windows.Forms.TabPage
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TCMain As System.Windows.Forms.TabControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkSDaily As System.Windows.Forms.RadioButton
    Friend WithEvents chkSWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents chkSOnce As System.Windows.Forms.RadioButton
    Friend WithEvents chkSMonth As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmxGroups As System.Windows.Forms.ContextMenu
    Friend WithEvents pnlSchedule_Top As System.Windows.Forms.Panel
    Friend WithEvents pnlSchedule_Mid As System.Windows.Forms.Panel
    Friend WithEvents pnlSchedule_Bottom As System.Windows.Forms.Panel
    Friend WithEvents pnlSchedule1 As System.Windows.Forms.Panel
    Friend WithEvents chkSCustom As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents cbxContacts As System.Windows.Forms.ComboBox
    Friend WithEvents lblContact As System.Windows.Forms.Label
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents cbxClients As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtBody As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportSchedule))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkSCustom = New System.Windows.Forms.RadioButton()
        Me.chkSMonth = New System.Windows.Forms.RadioButton()
        Me.chkSWeekly = New System.Windows.Forms.RadioButton()
        Me.chkSDaily = New System.Windows.Forms.RadioButton()
        Me.chkSOnce = New System.Windows.Forms.RadioButton()
        Me.dtpNextRun = New System.Windows.Forms.DateTimePicker()
        Me.TCMain = New System.Windows.Forms.TabControl()
        Me.tabSchedule = New System.Windows.Forms.TabPage()
        Me.pnlSchedule_Top = New System.Windows.Forms.Panel()
        Me.pnlSchedule_Mid = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtBody = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.cbxContacts = New System.Windows.Forms.ComboBox()
        Me.lblContact = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.cbxClients = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.pnlSchedule1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlSchedule_Bottom = New System.Windows.Forms.Panel()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmxGroups = New System.Windows.Forms.ContextMenu()
        Me.Panel3.SuspendLayout()
        Me.TCMain.SuspendLayout()
        Me.tabSchedule.SuspendLayout()
        Me.pnlSchedule_Top.SuspendLayout()
        Me.pnlSchedule_Mid.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnlSchedule1.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.pnlSchedule_Bottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Location = New System.Drawing.Point(321, 5)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 21)
        Me.btnOk.TabIndex = 5
        Me.btnOk.Text = "Create"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkSCustom)
        Me.Panel3.Controls.Add(Me.chkSMonth)
        Me.Panel3.Controls.Add(Me.chkSWeekly)
        Me.Panel3.Controls.Add(Me.chkSDaily)
        Me.Panel3.Controls.Add(Me.chkSOnce)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(10, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(15, 0, 5, 5)
        Me.Panel3.Size = New System.Drawing.Size(331, 101)
        Me.Panel3.TabIndex = 10
        '
        'chkSCustom
        '
        Me.chkSCustom.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkSCustom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSCustom.Location = New System.Drawing.Point(15, 80)
        Me.chkSCustom.Name = "chkSCustom"
        Me.chkSCustom.Size = New System.Drawing.Size(311, 20)
        Me.chkSCustom.TabIndex = 7
        Me.chkSCustom.Text = "Quarterly"
        '
        'chkSMonth
        '
        Me.chkSMonth.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkSMonth.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSMonth.Location = New System.Drawing.Point(15, 60)
        Me.chkSMonth.Name = "chkSMonth"
        Me.chkSMonth.Size = New System.Drawing.Size(311, 20)
        Me.chkSMonth.TabIndex = 6
        Me.chkSMonth.Text = "Monthly"
        '
        'chkSWeekly
        '
        Me.chkSWeekly.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkSWeekly.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSWeekly.Location = New System.Drawing.Point(15, 40)
        Me.chkSWeekly.Name = "chkSWeekly"
        Me.chkSWeekly.Size = New System.Drawing.Size(311, 20)
        Me.chkSWeekly.TabIndex = 1
        Me.chkSWeekly.Text = "Weekly"
        '
        'chkSDaily
        '
        Me.chkSDaily.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkSDaily.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSDaily.Location = New System.Drawing.Point(15, 20)
        Me.chkSDaily.Name = "chkSDaily"
        Me.chkSDaily.Size = New System.Drawing.Size(311, 20)
        Me.chkSDaily.TabIndex = 0
        Me.chkSDaily.Text = "Daily"
        '
        'chkSOnce
        '
        Me.chkSOnce.Checked = True
        Me.chkSOnce.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkSOnce.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSOnce.Location = New System.Drawing.Point(15, 0)
        Me.chkSOnce.Name = "chkSOnce"
        Me.chkSOnce.Size = New System.Drawing.Size(311, 20)
        Me.chkSOnce.TabIndex = 5
        Me.chkSOnce.TabStop = True
        Me.chkSOnce.Text = "One Time Only"
        '
        'dtpNextRun
        '
        Me.dtpNextRun.CustomFormat = "dddd, MMM dd yyyy hh:mm tt"
        Me.dtpNextRun.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpNextRun.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpNextRun.Location = New System.Drawing.Point(118, 2)
        Me.dtpNextRun.Name = "dtpNextRun"
        Me.dtpNextRun.Size = New System.Drawing.Size(246, 21)
        Me.dtpNextRun.TabIndex = 9
        '
        'TCMain
        '
        Me.TCMain.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TCMain.Controls.Add(Me.tabSchedule)
        Me.TCMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TCMain.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TCMain.ItemSize = New System.Drawing.Size(0, 1)
        Me.TCMain.Location = New System.Drawing.Point(0, 0)
        Me.TCMain.Name = "TCMain"
        Me.TCMain.SelectedIndex = 0
        Me.TCMain.Size = New System.Drawing.Size(414, 445)
        Me.TCMain.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TCMain.TabIndex = 14
        '
        'tabSchedule
        '
        Me.tabSchedule.Controls.Add(Me.pnlSchedule_Top)
        Me.tabSchedule.Controls.Add(Me.pnlSchedule_Bottom)
        Me.tabSchedule.Location = New System.Drawing.Point(4, 5)
        Me.tabSchedule.Name = "tabSchedule"
        Me.tabSchedule.Size = New System.Drawing.Size(406, 436)
        Me.tabSchedule.TabIndex = 1
        Me.tabSchedule.UseVisualStyleBackColor = True
        '
        'pnlSchedule_Top
        '
        Me.pnlSchedule_Top.Controls.Add(Me.pnlSchedule_Mid)
        Me.pnlSchedule_Top.Controls.Add(Me.Label6)
        Me.pnlSchedule_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSchedule_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlSchedule_Top.Name = "pnlSchedule_Top"
        Me.pnlSchedule_Top.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.pnlSchedule_Top.Size = New System.Drawing.Size(406, 405)
        Me.pnlSchedule_Top.TabIndex = 0
        '
        'pnlSchedule_Mid
        '
        Me.pnlSchedule_Mid.Controls.Add(Me.Panel11)
        Me.pnlSchedule_Mid.Controls.Add(Me.Panel12)
        Me.pnlSchedule_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSchedule_Mid.Location = New System.Drawing.Point(10, 22)
        Me.pnlSchedule_Mid.Name = "pnlSchedule_Mid"
        Me.pnlSchedule_Mid.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSchedule_Mid.Size = New System.Drawing.Size(386, 373)
        Me.pnlSchedule_Mid.TabIndex = 32
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.GroupBox2)
        Me.Panel11.Controls.Add(Me.GroupBox1)
        Me.Panel11.Controls.Add(Me.Label8)
        Me.Panel11.Controls.Add(Me.GroupBox3)
        Me.Panel11.Controls.Add(Me.Label3)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.Location = New System.Drawing.Point(10, 35)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel11.Size = New System.Drawing.Size(366, 328)
        Me.Panel11.TabIndex = 30
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Panel2)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(12, 200)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(352, 126)
        Me.GroupBox2.TabIndex = 32
        Me.GroupBox2.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtBody)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 39)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(346, 84)
        Me.Panel2.TabIndex = 1
        '
        'txtBody
        '
        Me.txtBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBody.Location = New System.Drawing.Point(80, 0)
        Me.txtBody.Multiline = True
        Me.txtBody.Name = "txtBody"
        Me.txtBody.Size = New System.Drawing.Size(266, 84)
        Me.txtBody.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label7.Size = New System.Drawing.Size(80, 84)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Body"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtSubject)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 17)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(346, 22)
        Me.Panel1.TabIndex = 0
        '
        'txtSubject
        '
        Me.txtSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubject.Location = New System.Drawing.Point(80, 0)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(266, 21)
        Me.txtSubject.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Subject"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel29)
        Me.GroupBox1.Controls.Add(Me.Panel20)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(12, 127)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(352, 73)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Send Report by Email to"
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.cbxContacts)
        Me.Panel29.Controls.Add(Me.lblContact)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(3, 41)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(346, 22)
        Me.Panel29.TabIndex = 13
        '
        'cbxContacts
        '
        Me.cbxContacts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxContacts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxContacts.Location = New System.Drawing.Point(80, 0)
        Me.cbxContacts.Name = "cbxContacts"
        Me.cbxContacts.Size = New System.Drawing.Size(266, 21)
        Me.cbxContacts.TabIndex = 1
        '
        'lblContact
        '
        Me.lblContact.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblContact.Location = New System.Drawing.Point(0, 0)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(80, 22)
        Me.lblContact.TabIndex = 10
        Me.lblContact.Text = "Contact"
        Me.lblContact.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.cbxClients)
        Me.Panel20.Controls.Add(Me.Label4)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(3, 17)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(346, 24)
        Me.Panel20.TabIndex = 14
        '
        'cbxClients
        '
        Me.cbxClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxClients.Location = New System.Drawing.Point(80, 0)
        Me.cbxClients.Name = "cbxClients"
        Me.cbxClients.Size = New System.Drawing.Size(266, 21)
        Me.cbxClients.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 24)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Client ID"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label8.Location = New System.Drawing.Point(12, 123)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(352, 4)
        Me.Label8.TabIndex = 33
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.pnlSchedule1)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Location = New System.Drawing.Point(12, 2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(352, 121)
        Me.GroupBox3.TabIndex = 29
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Send this Report"
        '
        'pnlSchedule1
        '
        Me.pnlSchedule1.Controls.Add(Me.Panel3)
        Me.pnlSchedule1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSchedule1.Location = New System.Drawing.Point(3, 17)
        Me.pnlSchedule1.Name = "pnlSchedule1"
        Me.pnlSchedule1.Padding = New System.Windows.Forms.Padding(10, 0, 5, 0)
        Me.pnlSchedule1.Size = New System.Drawing.Size(346, 101)
        Me.pnlSchedule1.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(2, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(10, 324)
        Me.Label3.TabIndex = 30
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.dtpNextRun)
        Me.Panel12.Controls.Add(Me.Label2)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(10, 10)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel12.Size = New System.Drawing.Size(366, 25)
        Me.Panel12.TabIndex = 31
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 21)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Start Date and Time"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(10, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(386, 22)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "Schedule a Report"
        Me.Label6.Visible = False
        '
        'pnlSchedule_Bottom
        '
        Me.pnlSchedule_Bottom.Controls.Add(Me.Button4)
        Me.pnlSchedule_Bottom.Controls.Add(Me.Label5)
        Me.pnlSchedule_Bottom.Controls.Add(Me.btnOk)
        Me.pnlSchedule_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSchedule_Bottom.Location = New System.Drawing.Point(0, 405)
        Me.pnlSchedule_Bottom.Name = "pnlSchedule_Bottom"
        Me.pnlSchedule_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlSchedule_Bottom.Size = New System.Drawing.Size(406, 31)
        Me.pnlSchedule_Bottom.TabIndex = 32
        '
        'Button4
        '
        Me.Button4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button4.Location = New System.Drawing.Point(236, 5)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 21)
        Me.Button4.TabIndex = 11
        Me.Button4.Text = "Cancel"
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label5.Location = New System.Drawing.Point(311, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(10, 21)
        Me.Label5.TabIndex = 12
        '
        'frmReportSchedule
        '
        Me.AccessibleName = ""
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(414, 445)
        Me.Controls.Add(Me.TCMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmReportSchedule"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Report Scheduler"
        Me.Panel3.ResumeLayout(False)
        Me.TCMain.ResumeLayout(False)
        Me.tabSchedule.ResumeLayout(False)
        Me.pnlSchedule_Top.ResumeLayout(False)
        Me.pnlSchedule_Mid.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.pnlSchedule1.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.pnlSchedule_Bottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
