Partial Class frmTrapDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents UcAlertTemplateSelector1 As ucAlertTemplateSelector
    Friend WithEvents pnlAlertMessage As System.Windows.Forms.Panel
    Friend WithEvents txtAlertMessage As System.Windows.Forms.TextBox
    Friend WithEvents lblAlertMessage As System.Windows.Forms.Label

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents pnlSyslog1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlSyslog2 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cbxComparor As System.Windows.Forms.ComboBox
    Friend WithEvents txtIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtResult As System.Windows.Forms.TextBox
    Friend WithEvents cbxFacility As System.Windows.Forms.ComboBox
    Friend WithEvents cbxSeverity As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlSNMP As System.Windows.Forms.Panel
    Friend WithEvents txtOID As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTrapDialog))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbxComparor = New System.Windows.Forms.ComboBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.txtIPAddress = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.txtResult = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.pnlSyslog1 = New System.Windows.Forms.Panel
        Me.cbxFacility = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.pnlSyslog2 = New System.Windows.Forms.Panel
        Me.cbxSeverity = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.pnlAlertMessage = New System.Windows.Forms.Panel
        Me.txtAlertMessage = New System.Windows.Forms.TextBox
        Me.lblAlertMessage = New System.Windows.Forms.Label
        Me.UcAlertTemplateSelector1 = New ucAlertTemplateSelector
        Me.Label7 = New System.Windows.Forms.Label
        Me.pnlSNMP = New System.Windows.Forms.Panel
        Me.txtOID = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlSyslog1.SuspendLayout()
        Me.pnlSyslog2.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.pnlAlertMessage.SuspendLayout()
        Me.pnlSNMP.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(343, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Check Condition"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtName
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(100, 0)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(310, 20)
        Me.txtName.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 23)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Name"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxComparor
        '
        Me.cbxComparor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxComparor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxComparor.Location = New System.Drawing.Point(100, 0)
        Me.cbxComparor.Name = "cbxComparor"
        Me.cbxComparor.Size = New System.Drawing.Size(310, 21)
        Me.cbxComparor.TabIndex = 1
        '
        'btnSave
        '
        Me.btnSave.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(263, 2)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 21)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtName)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(5, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(410, 23)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtIPAddress)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(5, 28)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(410, 23)
        Me.Panel2.TabIndex = 1
        '
        'txtIPAddress
        '
        Me.txtIPAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtIPAddress.Location = New System.Drawing.Point(100, 0)
        Me.txtIPAddress.Name = "txtIPAddress"
        Me.txtIPAddress.Size = New System.Drawing.Size(310, 20)
        Me.txtIPAddress.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 23)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "IP Address"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtResult)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(5, 149)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(410, 23)
        Me.Panel3.TabIndex = 6
        '
        'txtResult
        '
        Me.txtResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtResult.Location = New System.Drawing.Point(100, 0)
        Me.txtResult.Name = "txtResult"
        Me.txtResult.Size = New System.Drawing.Size(310, 20)
        Me.txtResult.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 23)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Result"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cbxComparor)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(5, 124)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(410, 25)
        Me.Panel4.TabIndex = 5
        '
        'pnlSyslog1
        '
        Me.pnlSyslog1.Controls.Add(Me.cbxFacility)
        Me.pnlSyslog1.Controls.Add(Me.Label5)
        Me.pnlSyslog1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSyslog1.Location = New System.Drawing.Point(5, 74)
        Me.pnlSyslog1.Name = "pnlSyslog1"
        Me.pnlSyslog1.Size = New System.Drawing.Size(410, 25)
        Me.pnlSyslog1.TabIndex = 3
        '
        'cbxFacility
        '
        Me.cbxFacility.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxFacility.Items.AddRange(New Object() {"All Facilities", "0 kernel messages", "1 user-level messages", "2 mail system", "3 system daemons", "4 security/authorization messages", "5 messages generated internally by syslogd", "6 line printer subsystem", "7 network news subsystem", "8 UUCP subsystem", "9 clock daemon", "10 security/authorization messages", "11 FTP daemon", "12 NTP subsystem", "13 log audit", "14 log alert", "15 clock daemon", "16 local use 0 (local0)", "17 local use 1 (local1)", "18 local use 2 (local2)", "19 local use 3 (local3)", "20 local use 4 (local4)", "21 local use 5 (local5)", "22 local use 6 (local6)", "23 local use 7 (local7)"})
        Me.cbxFacility.Location = New System.Drawing.Point(100, 0)
        Me.cbxFacility.Name = "cbxFacility"
        Me.cbxFacility.Size = New System.Drawing.Size(310, 21)
        Me.cbxFacility.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 25)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Facility"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSyslog2
        '
        Me.pnlSyslog2.Controls.Add(Me.cbxSeverity)
        Me.pnlSyslog2.Controls.Add(Me.Label6)
        Me.pnlSyslog2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSyslog2.Location = New System.Drawing.Point(5, 99)
        Me.pnlSyslog2.Name = "pnlSyslog2"
        Me.pnlSyslog2.Size = New System.Drawing.Size(410, 25)
        Me.pnlSyslog2.TabIndex = 4
        '
        'cbxSeverity
        '
        Me.cbxSeverity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSeverity.Items.AddRange(New Object() {"All Severities", "0  Emergencies", "1  Alerts", "2  Critical messages", "3  Errors", "4  Warnings", "5  Notifications", "6  Informational messages", "7  Debugging messages"})
        Me.cbxSeverity.Location = New System.Drawing.Point(100, 0)
        Me.cbxSeverity.Name = "cbxSeverity"
        Me.cbxSeverity.Size = New System.Drawing.Size(310, 21)
        Me.cbxSeverity.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 25)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Severity"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.pnlAlertMessage)
        Me.Panel7.Controls.Add(Me.UcAlertTemplateSelector1)
        Me.Panel7.Controls.Add(Me.Label7)
        Me.Panel7.Controls.Add(Me.Panel3)
        Me.Panel7.Controls.Add(Me.Panel4)
        Me.Panel7.Controls.Add(Me.pnlSyslog2)
        Me.Panel7.Controls.Add(Me.pnlSyslog1)
        Me.Panel7.Controls.Add(Me.pnlSNMP)
        Me.Panel7.Controls.Add(Me.Panel2)
        Me.Panel7.Controls.Add(Me.Panel1)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(3, 16)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel7.Size = New System.Drawing.Size(420, 418)
        Me.Panel7.TabIndex = 0
        '
        'pnlAlertMessage
        '
        Me.pnlAlertMessage.Controls.Add(Me.txtAlertMessage)
        Me.pnlAlertMessage.Controls.Add(Me.lblAlertMessage)
        Me.pnlAlertMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAlertMessage.Location = New System.Drawing.Point(5, 297)
        Me.pnlAlertMessage.Name = "pnlAlertMessage"
        Me.pnlAlertMessage.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlAlertMessage.Size = New System.Drawing.Size(410, 116)
        Me.pnlAlertMessage.TabIndex = 21
        '
        'txtAlertMessage
        '
        Me.txtAlertMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAlertMessage.Location = New System.Drawing.Point(2, 23)
        Me.txtAlertMessage.Multiline = True
        Me.txtAlertMessage.Name = "txtAlertMessage"
        Me.txtAlertMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAlertMessage.Size = New System.Drawing.Size(406, 91)
        Me.txtAlertMessage.TabIndex = 20
        '
        'lblAlertMessage
        '
        Me.lblAlertMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAlertMessage.Location = New System.Drawing.Point(2, 2)
        Me.lblAlertMessage.Name = "lblAlertMessage"
        Me.lblAlertMessage.Size = New System.Drawing.Size(406, 21)
        Me.lblAlertMessage.TabIndex = 21
        Me.lblAlertMessage.Text = "Alert Message - Enter an optional Alert Message."
        Me.lblAlertMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UcAlertTemplateSelector1
        '
        Me.UcAlertTemplateSelector1.AlertTemplateID = 0
        Me.UcAlertTemplateSelector1.AlignComment = System.Drawing.ContentAlignment.TopLeft
        Me.UcAlertTemplateSelector1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcAlertTemplateSelector1.Location = New System.Drawing.Point(5, 197)
        Me.UcAlertTemplateSelector1.Name = "UcAlertTemplateSelector1"
        Me.UcAlertTemplateSelector1.Size = New System.Drawing.Size(410, 100)
        Me.UcAlertTemplateSelector1.TabIndex = 19
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 172)
        Me.Label7.Name = "Label7"
        Me.Label7.Padding = New System.Windows.Forms.Padding(2)
        Me.Label7.Size = New System.Drawing.Size(410, 25)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Leave items blank to match all."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSNMP
        '
        Me.pnlSNMP.Controls.Add(Me.txtOID)
        Me.pnlSNMP.Controls.Add(Me.Label9)
        Me.pnlSNMP.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSNMP.Location = New System.Drawing.Point(5, 51)
        Me.pnlSNMP.Name = "pnlSNMP"
        Me.pnlSNMP.Size = New System.Drawing.Size(410, 23)
        Me.pnlSNMP.TabIndex = 2
        '
        'txtOID
        '
        Me.txtOID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOID.Location = New System.Drawing.Point(100, 0)
        Me.txtOID.Name = "txtOID"
        Me.txtOID.Size = New System.Drawing.Size(310, 20)
        Me.txtOID.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 23)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "OID"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.btnSave)
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Controls.Add(Me.btnCancel)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(3, 434)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel5.Size = New System.Drawing.Size(420, 25)
        Me.Panel5.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label8.Location = New System.Drawing.Point(338, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(5, 21)
        Me.Label8.TabIndex = 8
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel7)
        Me.GroupBox1.Controls.Add(Me.Panel5)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 462)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Trap Settings"
        '
        'frmTrapDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(436, 472)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTrapDialog"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SNMP Trap"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.pnlSyslog1.ResumeLayout(False)
        Me.pnlSyslog2.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.pnlAlertMessage.ResumeLayout(False)
        Me.pnlAlertMessage.PerformLayout()
        Me.pnlSNMP.ResumeLayout(False)
        Me.pnlSNMP.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
