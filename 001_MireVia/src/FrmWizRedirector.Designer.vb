<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmWizRedirector
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tcMain = New System.Windows.Forms.TabControl()
        Me.tpFirst = New System.Windows.Forms.TabPage()
        Me.pnlTp1 = New System.Windows.Forms.Panel()
        Me.gbxTp1 = New System.Windows.Forms.GroupBox()
        Me.pnlgbxTp1 = New System.Windows.Forms.Panel()
        Me.Label204 = New System.Windows.Forms.Label()
        Me.Panel164 = New System.Windows.Forms.Panel()
        Me.txtRPort = New System.Windows.Forms.TextBox()
        Me.Label206 = New System.Windows.Forms.Label()
        Me.Panel165 = New System.Windows.Forms.Panel()
        Me.txtRHostname = New System.Windows.Forms.TextBox()
        Me.Label207 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnNext1 = New System.Windows.Forms.Button()
        Me.chkConfigIP = New System.Windows.Forms.CheckBox()
        Me.tpThird = New System.Windows.Forms.TabPage()
        Me.pnlTp3 = New System.Windows.Forms.Panel()
        Me.gbxTp3 = New System.Windows.Forms.GroupBox()
        Me.pnlgbxTp3 = New System.Windows.Forms.Panel()
        Me.txtResults = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnBack3 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSave3 = New System.Windows.Forms.Button()
        Me.tpSecond = New System.Windows.Forms.TabPage()
        Me.pnlTp2 = New System.Windows.Forms.Panel()
        Me.gbxTp2 = New System.Windows.Forms.GroupBox()
        Me.pnlgbxTp2 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.cbxLocalIP = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cbxServerIP = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnBack2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnNext2 = New System.Windows.Forms.Button()
        Me.tcMain.SuspendLayout()
        Me.tpFirst.SuspendLayout()
        Me.pnlTp1.SuspendLayout()
        Me.gbxTp1.SuspendLayout()
        Me.pnlgbxTp1.SuspendLayout()
        Me.Panel164.SuspendLayout()
        Me.Panel165.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tpThird.SuspendLayout()
        Me.pnlTp3.SuspendLayout()
        Me.gbxTp3.SuspendLayout()
        Me.pnlgbxTp3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.tpSecond.SuspendLayout()
        Me.pnlTp2.SuspendLayout()
        Me.gbxTp2.SuspendLayout()
        Me.pnlgbxTp2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcMain
        '
        Me.tcMain.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.tcMain.Controls.Add(Me.tpFirst)
        Me.tcMain.Controls.Add(Me.tpThird)
        Me.tcMain.Controls.Add(Me.tpSecond)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.tcMain.ItemSize = New System.Drawing.Size(0, 1)
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.Size = New System.Drawing.Size(345, 211)
        Me.tcMain.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tcMain.TabIndex = 0
        '
        'tpFirst
        '
        Me.tpFirst.Controls.Add(Me.pnlTp1)
        Me.tpFirst.Controls.Add(Me.Panel1)
        Me.tpFirst.Location = New System.Drawing.Point(4, 5)
        Me.tpFirst.Name = "tpFirst"
        Me.tpFirst.Size = New System.Drawing.Size(337, 202)
        Me.tpFirst.TabIndex = 0
        Me.tpFirst.Text = "TabPage1"
        '
        'pnlTp1
        '
        Me.pnlTp1.Controls.Add(Me.gbxTp1)
        Me.pnlTp1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTp1.Location = New System.Drawing.Point(0, 0)
        Me.pnlTp1.Name = "pnlTp1"
        Me.pnlTp1.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlTp1.Size = New System.Drawing.Size(337, 171)
        Me.pnlTp1.TabIndex = 7
        '
        'gbxTp1
        '
        Me.gbxTp1.Controls.Add(Me.pnlgbxTp1)
        Me.gbxTp1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxTp1.Location = New System.Drawing.Point(10, 10)
        Me.gbxTp1.Name = "gbxTp1"
        Me.gbxTp1.Size = New System.Drawing.Size(317, 151)
        Me.gbxTp1.TabIndex = 5
        Me.gbxTp1.TabStop = False
        Me.gbxTp1.Text = "Redirector Config"
        '
        'pnlgbxTp1
        '
        Me.pnlgbxTp1.Controls.Add(Me.Label204)
        Me.pnlgbxTp1.Controls.Add(Me.Panel164)
        Me.pnlgbxTp1.Controls.Add(Me.Panel165)
        Me.pnlgbxTp1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlgbxTp1.Location = New System.Drawing.Point(3, 16)
        Me.pnlgbxTp1.Name = "pnlgbxTp1"
        Me.pnlgbxTp1.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlgbxTp1.Size = New System.Drawing.Size(311, 132)
        Me.pnlgbxTp1.TabIndex = 7
        '
        'Label204
        '
        Me.Label204.BackColor = System.Drawing.SystemColors.Info
        Me.Label204.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label204.Location = New System.Drawing.Point(5, 55)
        Me.Label204.Name = "Label204"
        Me.Label204.Size = New System.Drawing.Size(301, 70)
        Me.Label204.TabIndex = 3
        Me.Label204.Text = "The Hostname should be a Fully Qualified Domain Name and normally will be the same address you use to connect your remotes to. The TCP Port specified must be forwarded to the EvvaLin Server."
        Me.Label204.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel164
        '
        Me.Panel164.Controls.Add(Me.txtRPort)
        Me.Panel164.Controls.Add(Me.Label206)
        Me.Panel164.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel164.Location = New System.Drawing.Point(5, 30)
        Me.Panel164.Name = "Panel164"
        Me.Panel164.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel164.Size = New System.Drawing.Size(301, 25)
        Me.Panel164.TabIndex = 1
        '
        'txtRPort
        '
        Me.txtRPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRPort.Location = New System.Drawing.Point(100, 2)
        Me.txtRPort.Name = "txtRPort"
        Me.txtRPort.Size = New System.Drawing.Size(201, 20)
        Me.txtRPort.TabIndex = 1
        '
        'Label206
        '
        Me.Label206.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label206.Location = New System.Drawing.Point(0, 2)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(100, 21)
        Me.Label206.TabIndex = 0
        Me.Label206.Text = "Port"
        Me.Label206.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel165
        '
        Me.Panel165.Controls.Add(Me.txtRHostname)
        Me.Panel165.Controls.Add(Me.Label207)
        Me.Panel165.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel165.Location = New System.Drawing.Point(5, 5)
        Me.Panel165.Name = "Panel165"
        Me.Panel165.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel165.Size = New System.Drawing.Size(301, 25)
        Me.Panel165.TabIndex = 0
        '
        'txtRHostname
        '
        Me.txtRHostname.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRHostname.Location = New System.Drawing.Point(100, 2)
        Me.txtRHostname.Name = "txtRHostname"
        Me.txtRHostname.Size = New System.Drawing.Size(201, 20)
        Me.txtRHostname.TabIndex = 1
        '
        'Label207
        '
        Me.Label207.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label207.Location = New System.Drawing.Point(0, 2)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(100, 21)
        Me.Label207.TabIndex = 0
        Me.Label207.Text = "Hostname(FQDN)"
        Me.Label207.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.btnNext1)
        Me.Panel1.Controls.Add(Me.chkConfigIP)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 171)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.Panel1.Size = New System.Drawing.Size(337, 31)
        Me.Panel1.TabIndex = 6
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.Location = New System.Drawing.Point(169, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label7.Location = New System.Drawing.Point(244, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(8, 21)
        Me.Label7.TabIndex = 9
        '
        'btnNext1
        '
        Me.btnNext1.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNext1.Location = New System.Drawing.Point(252, 5)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(75, 21)
        Me.btnNext1.TabIndex = 0
        Me.btnNext1.Text = "Next"
        '
        'chkConfigIP
        '
        Me.chkConfigIP.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkConfigIP.Location = New System.Drawing.Point(10, 5)
        Me.chkConfigIP.Name = "chkConfigIP"
        Me.chkConfigIP.Size = New System.Drawing.Size(136, 21)
        Me.chkConfigIP.TabIndex = 7
        Me.chkConfigIP.Text = "Configure IP Bindings."
        '
        'tpThird
        '
        Me.tpThird.Controls.Add(Me.pnlTp3)
        Me.tpThird.Controls.Add(Me.Panel3)
        Me.tpThird.Location = New System.Drawing.Point(4, 5)
        Me.tpThird.Name = "tpThird"
        Me.tpThird.Size = New System.Drawing.Size(337, 202)
        Me.tpThird.TabIndex = 2
        Me.tpThird.Text = "TabPage3"
        '
        'pnlTp3
        '
        Me.pnlTp3.Controls.Add(Me.gbxTp3)
        Me.pnlTp3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTp3.Location = New System.Drawing.Point(0, 0)
        Me.pnlTp3.Name = "pnlTp3"
        Me.pnlTp3.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlTp3.Size = New System.Drawing.Size(337, 171)
        Me.pnlTp3.TabIndex = 24
        '
        'gbxTp3
        '
        Me.gbxTp3.Controls.Add(Me.pnlgbxTp3)
        Me.gbxTp3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxTp3.Location = New System.Drawing.Point(10, 10)
        Me.gbxTp3.Name = "gbxTp3"
        Me.gbxTp3.Size = New System.Drawing.Size(317, 151)
        Me.gbxTp3.TabIndex = 24
        Me.gbxTp3.TabStop = False
        Me.gbxTp3.Text = "Configuration Test Results"
        '
        'pnlgbxTp3
        '
        Me.pnlgbxTp3.Controls.Add(Me.txtResults)
        Me.pnlgbxTp3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlgbxTp3.Location = New System.Drawing.Point(3, 16)
        Me.pnlgbxTp3.Name = "pnlgbxTp3"
        Me.pnlgbxTp3.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlgbxTp3.Size = New System.Drawing.Size(311, 132)
        Me.pnlgbxTp3.TabIndex = 24
        '
        'txtResults
        '
        Me.txtResults.BackColor = System.Drawing.SystemColors.Control
        Me.txtResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtResults.Location = New System.Drawing.Point(5, 5)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.Size = New System.Drawing.Size(301, 122)
        Me.txtResults.TabIndex = 23
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnBack3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.btnSave3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 171)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(5, 5, 10, 5)
        Me.Panel3.Size = New System.Drawing.Size(337, 31)
        Me.Panel3.TabIndex = 21
        '
        'btnBack3
        '
        Me.btnBack3.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBack3.Location = New System.Drawing.Point(164, 5)
        Me.btnBack3.Name = "btnBack3"
        Me.btnBack3.Size = New System.Drawing.Size(75, 21)
        Me.btnBack3.TabIndex = 1
        Me.btnBack3.Text = "Back"
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label2.Location = New System.Drawing.Point(239, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(8, 21)
        Me.Label2.TabIndex = 2
        '
        'btnSave3
        '
        Me.btnSave3.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSave3.Location = New System.Drawing.Point(247, 5)
        Me.btnSave3.Name = "btnSave3"
        Me.btnSave3.Size = New System.Drawing.Size(80, 21)
        Me.btnSave3.TabIndex = 0
        Me.btnSave3.Text = "Save && Test"
        '
        'tpSecond
        '
        Me.tpSecond.Controls.Add(Me.pnlTp2)
        Me.tpSecond.Controls.Add(Me.Panel2)
        Me.tpSecond.Location = New System.Drawing.Point(4, 5)
        Me.tpSecond.Name = "tpSecond"
        Me.tpSecond.Size = New System.Drawing.Size(337, 202)
        Me.tpSecond.TabIndex = 1
        Me.tpSecond.Text = "TabPage2"
        '
        'pnlTp2
        '
        Me.pnlTp2.Controls.Add(Me.gbxTp2)
        Me.pnlTp2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTp2.Location = New System.Drawing.Point(0, 0)
        Me.pnlTp2.Name = "pnlTp2"
        Me.pnlTp2.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlTp2.Size = New System.Drawing.Size(337, 171)
        Me.pnlTp2.TabIndex = 21
        '
        'gbxTp2
        '
        Me.gbxTp2.Controls.Add(Me.pnlgbxTp2)
        Me.gbxTp2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxTp2.Location = New System.Drawing.Point(10, 10)
        Me.gbxTp2.Name = "gbxTp2"
        Me.gbxTp2.Size = New System.Drawing.Size(317, 151)
        Me.gbxTp2.TabIndex = 18
        Me.gbxTp2.TabStop = False
        Me.gbxTp2.Text = "Redirector Server Address Overrides"
        '
        'pnlgbxTp2
        '
        Me.pnlgbxTp2.Controls.Add(Me.Label6)
        Me.pnlgbxTp2.Controls.Add(Me.Panel5)
        Me.pnlgbxTp2.Controls.Add(Me.Panel4)
        Me.pnlgbxTp2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlgbxTp2.Location = New System.Drawing.Point(3, 16)
        Me.pnlgbxTp2.Name = "pnlgbxTp2"
        Me.pnlgbxTp2.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlgbxTp2.Size = New System.Drawing.Size(311, 132)
        Me.pnlgbxTp2.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Info
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Location = New System.Drawing.Point(5, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(301, 55)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "The Server address is where the remote agents will connect on port 70. The Local address is where the control centers will connect to a random port."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.cbxLocalIP)
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(5, 30)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel5.Size = New System.Drawing.Size(301, 25)
        Me.Panel5.TabIndex = 0
        '
        'cbxLocalIP
        '
        Me.cbxLocalIP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxLocalIP.Location = New System.Drawing.Point(136, 2)
        Me.cbxLocalIP.Name = "cbxLocalIP"
        Me.cbxLocalIP.Size = New System.Drawing.Size(165, 21)
        Me.cbxLocalIP.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(0, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(136, 21)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Local Address"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cbxServerIP)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(5, 5)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel4.Size = New System.Drawing.Size(301, 25)
        Me.Panel4.TabIndex = 1
        '
        'cbxServerIP
        '
        Me.cbxServerIP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxServerIP.Location = New System.Drawing.Point(136, 2)
        Me.cbxServerIP.Name = "cbxServerIP"
        Me.cbxServerIP.Size = New System.Drawing.Size(165, 21)
        Me.cbxServerIP.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(0, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 21)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Server Address (port 70)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnBack2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.btnNext2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 171)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.Panel2.Size = New System.Drawing.Size(337, 31)
        Me.Panel2.TabIndex = 20
        '
        'btnBack2
        '
        Me.btnBack2.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBack2.Location = New System.Drawing.Point(169, 5)
        Me.btnBack2.Name = "btnBack2"
        Me.btnBack2.Size = New System.Drawing.Size(75, 21)
        Me.btnBack2.TabIndex = 1
        Me.btnBack2.Text = "Back"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label1.Location = New System.Drawing.Point(244, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(8, 21)
        Me.Label1.TabIndex = 2
        '
        'btnNext2
        '
        Me.btnNext2.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNext2.Location = New System.Drawing.Point(252, 5)
        Me.btnNext2.Name = "btnNext2"
        Me.btnNext2.Size = New System.Drawing.Size(75, 21)
        Me.btnNext2.TabIndex = 0
        Me.btnNext2.Text = "Next"
        '
        'frmWizRedirector
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(345, 211)
        Me.Controls.Add(Me.tcMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "frmWizRedirector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Redirector Configuration Wizard"
        Me.tcMain.ResumeLayout(False)
        Me.tpFirst.ResumeLayout(False)
        Me.pnlTp1.ResumeLayout(False)
        Me.gbxTp1.ResumeLayout(False)
        Me.pnlgbxTp1.ResumeLayout(False)
        Me.Panel164.ResumeLayout(False)
        Me.Panel164.PerformLayout()
        Me.Panel165.ResumeLayout(False)
        Me.Panel165.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.tpThird.ResumeLayout(False)
        Me.pnlTp3.ResumeLayout(False)
        Me.gbxTp3.ResumeLayout(False)
        Me.pnlgbxTp3.ResumeLayout(False)
        Me.pnlgbxTp3.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.tpSecond.ResumeLayout(False)
        Me.pnlTp2.ResumeLayout(False)
        Me.gbxTp2.ResumeLayout(False)
        Me.pnlgbxTp2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label204 As System.Windows.Forms.Label
    Friend WithEvents Panel164 As System.Windows.Forms.Panel
    Friend WithEvents txtRPort As System.Windows.Forms.TextBox
    Friend WithEvents Label206 As System.Windows.Forms.Label
    Friend WithEvents Panel165 As System.Windows.Forms.Panel
    Friend WithEvents txtRHostname As System.Windows.Forms.TextBox
    Friend WithEvents Label207 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnNext2 As System.Windows.Forms.Button
    Friend WithEvents btnBack2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBack3 As System.Windows.Forms.Button
    Friend WithEvents btnSave3 As System.Windows.Forms.Button
    Friend WithEvents tcMain As System.Windows.Forms.TabControl
    Friend WithEvents tpFirst As System.Windows.Forms.TabPage
    Friend WithEvents chkConfigIP As System.Windows.Forms.CheckBox
    Friend WithEvents tpSecond As System.Windows.Forms.TabPage
    Friend WithEvents tpThird As System.Windows.Forms.TabPage
    Friend WithEvents cbxLocalIP As System.Windows.Forms.ComboBox
    Friend WithEvents cbxServerIP As System.Windows.Forms.ComboBox
    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents gbxTp1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlgbxTp1 As System.Windows.Forms.Panel
    Friend WithEvents gbxTp2 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlTp1 As System.Windows.Forms.Panel
    Friend WithEvents pnlTp2 As System.Windows.Forms.Panel
    Friend WithEvents pnlgbxTp2 As System.Windows.Forms.Panel
    Friend WithEvents pnlTp3 As System.Windows.Forms.Panel
    Friend WithEvents gbxTp3 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlgbxTp3 As System.Windows.Forms.Panel
End Class
