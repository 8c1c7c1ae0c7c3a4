<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWizTicketing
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

    Friend WithEvents Label232 As System.Windows.Forms.Label
    Friend WithEvents Panel153 As System.Windows.Forms.Panel
    Friend WithEvents txtMailPass As System.Windows.Forms.TextBox
    Friend WithEvents Label196 As System.Windows.Forms.Label
    Friend WithEvents Panel154 As System.Windows.Forms.Panel
    Friend WithEvents txtMailUser As System.Windows.Forms.TextBox
    Friend WithEvents Label197 As System.Windows.Forms.Label
    Friend WithEvents Panel155 As System.Windows.Forms.Panel
    Friend WithEvents txtMailServer As System.Windows.Forms.TextBox
    Friend WithEvents Label231 As System.Windows.Forms.Label
    Friend WithEvents Label198 As System.Windows.Forms.Label
    Friend WithEvents txtSNMPPort As System.Windows.Forms.TextBox
    Friend WithEvents Panel156 As System.Windows.Forms.Panel
    Friend WithEvents txtMailEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label199 As System.Windows.Forms.Label
    Friend WithEvents Label228 As System.Windows.Forms.Label
    Friend WithEvents Panel147 As System.Windows.Forms.Panel
    Friend WithEvents txtSitename As System.Windows.Forms.TextBox
    Friend WithEvents Label191 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnBack3 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSave3 As System.Windows.Forms.Button
    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnBack2 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnNext2 As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents tcmain As System.Windows.Forms.TabControl
    Friend WithEvents tpFirst As System.Windows.Forms.TabPage
    Friend WithEvents tpSecond As System.Windows.Forms.TabPage
    Friend WithEvents tpThird As System.Windows.Forms.TabPage
    Friend WithEvents txtPopServer As System.Windows.Forms.TextBox
    Friend WithEvents pnlTpFirst_Bottom As System.Windows.Forms.Panel
    Friend WithEvents pnlTpFirst_Top As System.Windows.Forms.Panel
    Friend WithEvents gbxTpFirst As System.Windows.Forms.GroupBox
    Friend WithEvents pnlgbxTpFirst As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents gbxTpSecond As System.Windows.Forms.GroupBox
    Friend WithEvents pnlgbxTpSecond As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents lblSpacer01 As System.Windows.Forms.Label
    Friend WithEvents pnlTpThird As System.Windows.Forms.Panel
    Friend WithEvents gbxTpThird As System.Windows.Forms.GroupBox
    Friend WithEvents pnlgbxTpThird As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label232 = New System.Windows.Forms.Label()
        Me.Panel153 = New System.Windows.Forms.Panel()
        Me.txtMailPass = New System.Windows.Forms.TextBox()
        Me.Label196 = New System.Windows.Forms.Label()
        Me.Panel154 = New System.Windows.Forms.Panel()
        Me.txtMailUser = New System.Windows.Forms.TextBox()
        Me.Label197 = New System.Windows.Forms.Label()
        Me.Panel155 = New System.Windows.Forms.Panel()
        Me.txtMailServer = New System.Windows.Forms.TextBox()
        Me.Label231 = New System.Windows.Forms.Label()
        Me.Label198 = New System.Windows.Forms.Label()
        Me.txtSNMPPort = New System.Windows.Forms.TextBox()
        Me.Panel156 = New System.Windows.Forms.Panel()
        Me.txtMailEmail = New System.Windows.Forms.TextBox()
        Me.Label199 = New System.Windows.Forms.Label()
        Me.tcmain = New System.Windows.Forms.TabControl()
        Me.tpFirst = New System.Windows.Forms.TabPage()
        Me.pnlTpFirst_Top = New System.Windows.Forms.Panel()
        Me.gbxTpFirst = New System.Windows.Forms.GroupBox()
        Me.pnlgbxTpFirst = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label228 = New System.Windows.Forms.Label()
        Me.Panel147 = New System.Windows.Forms.Panel()
        Me.txtSitename = New System.Windows.Forms.TextBox()
        Me.Label191 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlTpFirst_Bottom = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnNext1 = New System.Windows.Forms.Button()
        Me.tpSecond = New System.Windows.Forms.TabPage()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.gbxTpSecond = New System.Windows.Forms.GroupBox()
        Me.pnlgbxTpSecond = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.lblSpacer01 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtPopServer = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnBack2 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnNext2 = New System.Windows.Forms.Button()
        Me.tpThird = New System.Windows.Forms.TabPage()
        Me.pnlTpThird = New System.Windows.Forms.Panel()
        Me.gbxTpThird = New System.Windows.Forms.GroupBox()
        Me.pnlgbxTpThird = New System.Windows.Forms.Panel()
        Me.txtResults = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnBack3 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSave3 = New System.Windows.Forms.Button()
        Me.Panel153.SuspendLayout()
        Me.Panel154.SuspendLayout()
        Me.Panel155.SuspendLayout()
        Me.Panel156.SuspendLayout()
        Me.tcmain.SuspendLayout()
        Me.tpFirst.SuspendLayout()
        Me.pnlTpFirst_Top.SuspendLayout()
        Me.gbxTpFirst.SuspendLayout()
        Me.pnlgbxTpFirst.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel147.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.pnlTpFirst_Bottom.SuspendLayout()
        Me.tpSecond.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.gbxTpSecond.SuspendLayout()
        Me.pnlgbxTpSecond.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tpThird.SuspendLayout()
        Me.pnlTpThird.SuspendLayout()
        Me.gbxTpThird.SuspendLayout()
        Me.pnlgbxTpThird.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label232
        '
        Me.Label232.BackColor = System.Drawing.SystemColors.Info
        Me.Label232.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label232.Location = New System.Drawing.Point(5, 105)
        Me.Label232.Name = "Label232"
        Me.Label232.Size = New System.Drawing.Size(407, 25)
        Me.Label232.TabIndex = 4
        Me.Label232.Text = "All email messages in this POP account will be deleted and turned into tickets."
        Me.Label232.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel153
        '
        Me.Panel153.Controls.Add(Me.txtMailPass)
        Me.Panel153.Controls.Add(Me.Label196)
        Me.Panel153.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel153.Location = New System.Drawing.Point(0, 24)
        Me.Panel153.Name = "Panel153"
        Me.Panel153.Size = New System.Drawing.Size(287, 22)
        Me.Panel153.TabIndex = 3
        '
        'txtMailPass
        '
        Me.txtMailPass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMailPass.Location = New System.Drawing.Point(100, 0)
        Me.txtMailPass.Name = "txtMailPass"
        Me.txtMailPass.Size = New System.Drawing.Size(187, 20)
        Me.txtMailPass.TabIndex = 1
        '
        'Label196
        '
        Me.Label196.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label196.Location = New System.Drawing.Point(0, 0)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(100, 22)
        Me.Label196.TabIndex = 0
        Me.Label196.Text = "Password"
        Me.Label196.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel154
        '
        Me.Panel154.Controls.Add(Me.txtMailUser)
        Me.Panel154.Controls.Add(Me.Label197)
        Me.Panel154.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel154.Location = New System.Drawing.Point(0, 2)
        Me.Panel154.Name = "Panel154"
        Me.Panel154.Size = New System.Drawing.Size(287, 22)
        Me.Panel154.TabIndex = 2
        '
        'txtMailUser
        '
        Me.txtMailUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMailUser.Location = New System.Drawing.Point(100, 0)
        Me.txtMailUser.Name = "txtMailUser"
        Me.txtMailUser.Size = New System.Drawing.Size(187, 20)
        Me.txtMailUser.TabIndex = 1
        '
        'Label197
        '
        Me.Label197.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label197.Location = New System.Drawing.Point(0, 0)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(100, 22)
        Me.Label197.TabIndex = 0
        Me.Label197.Text = "Account"
        Me.Label197.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel155
        '
        Me.Panel155.Controls.Add(Me.txtMailServer)
        Me.Panel155.Controls.Add(Me.Label231)
        Me.Panel155.Controls.Add(Me.Label198)
        Me.Panel155.Controls.Add(Me.txtSNMPPort)
        Me.Panel155.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel155.Location = New System.Drawing.Point(5, 5)
        Me.Panel155.Name = "Panel155"
        Me.Panel155.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel155.Size = New System.Drawing.Size(407, 25)
        Me.Panel155.TabIndex = 1
        '
        'txtMailServer
        '
        Me.txtMailServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMailServer.Location = New System.Drawing.Point(100, 2)
        Me.txtMailServer.Name = "txtMailServer"
        Me.txtMailServer.Size = New System.Drawing.Size(187, 20)
        Me.txtMailServer.TabIndex = 1
        '
        'Label231
        '
        Me.Label231.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label231.Location = New System.Drawing.Point(287, 2)
        Me.Label231.Name = "Label231"
        Me.Label231.Size = New System.Drawing.Size(72, 21)
        Me.Label231.TabIndex = 2
        Me.Label231.Text = "SMTP Port"
        Me.Label231.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label198
        '
        Me.Label198.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label198.Location = New System.Drawing.Point(0, 2)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(100, 21)
        Me.Label198.TabIndex = 0
        Me.Label198.Text = "SMTP Server"
        Me.Label198.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSNMPPort
        '
        Me.txtSNMPPort.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtSNMPPort.Location = New System.Drawing.Point(359, 2)
        Me.txtSNMPPort.Name = "txtSNMPPort"
        Me.txtSNMPPort.Size = New System.Drawing.Size(48, 20)
        Me.txtSNMPPort.TabIndex = 3
        Me.txtSNMPPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel156
        '
        Me.Panel156.Controls.Add(Me.txtMailEmail)
        Me.Panel156.Controls.Add(Me.Label199)
        Me.Panel156.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel156.Location = New System.Drawing.Point(5, 5)
        Me.Panel156.Name = "Panel156"
        Me.Panel156.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel156.Size = New System.Drawing.Size(407, 25)
        Me.Panel156.TabIndex = 0
        '
        'txtMailEmail
        '
        Me.txtMailEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMailEmail.Location = New System.Drawing.Point(100, 2)
        Me.txtMailEmail.Name = "txtMailEmail"
        Me.txtMailEmail.Size = New System.Drawing.Size(307, 20)
        Me.txtMailEmail.TabIndex = 1
        '
        'Label199
        '
        Me.Label199.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label199.Location = New System.Drawing.Point(0, 2)
        Me.Label199.Name = "Label199"
        Me.Label199.Size = New System.Drawing.Size(100, 21)
        Me.Label199.TabIndex = 0
        Me.Label199.Text = "Support Email"
        Me.Label199.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tcmain
        '
        Me.tcmain.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.tcmain.Controls.Add(Me.tpFirst)
        Me.tcmain.Controls.Add(Me.tpSecond)
        Me.tcmain.Controls.Add(Me.tpThird)
        Me.tcmain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcmain.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.tcmain.ItemSize = New System.Drawing.Size(0, 1)
        Me.tcmain.Location = New System.Drawing.Point(0, 0)
        Me.tcmain.Name = "tcmain"
        Me.tcmain.SelectedIndex = 0
        Me.tcmain.Size = New System.Drawing.Size(451, 250)
        Me.tcmain.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tcmain.TabIndex = 5
        '
        'tpFirst
        '
        Me.tpFirst.Controls.Add(Me.pnlTpFirst_Top)
        Me.tpFirst.Controls.Add(Me.pnlTpFirst_Bottom)
        Me.tpFirst.Location = New System.Drawing.Point(4, 5)
        Me.tpFirst.Name = "tpFirst"
        Me.tpFirst.Size = New System.Drawing.Size(443, 241)
        Me.tpFirst.TabIndex = 0
        Me.tpFirst.Text = "TabPage1"
        '
        'pnlTpFirst_Top
        '
        Me.pnlTpFirst_Top.Controls.Add(Me.gbxTpFirst)
        Me.pnlTpFirst_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTpFirst_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlTpFirst_Top.Name = "pnlTpFirst_Top"
        Me.pnlTpFirst_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlTpFirst_Top.Size = New System.Drawing.Size(443, 210)
        Me.pnlTpFirst_Top.TabIndex = 26
        '
        'gbxTpFirst
        '
        Me.gbxTpFirst.Controls.Add(Me.pnlgbxTpFirst)
        Me.gbxTpFirst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxTpFirst.Location = New System.Drawing.Point(10, 10)
        Me.gbxTpFirst.Name = "gbxTpFirst"
        Me.gbxTpFirst.Size = New System.Drawing.Size(423, 190)
        Me.gbxTpFirst.TabIndex = 11
        Me.gbxTpFirst.TabStop = False
        Me.gbxTpFirst.Text = "General Ticket Options"
        '
        'pnlgbxTpFirst
        '
        Me.pnlgbxTpFirst.Controls.Add(Me.Panel4)
        Me.pnlgbxTpFirst.Controls.Add(Me.Panel147)
        Me.pnlgbxTpFirst.Controls.Add(Me.Panel6)
        Me.pnlgbxTpFirst.Controls.Add(Me.Panel156)
        Me.pnlgbxTpFirst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlgbxTpFirst.Location = New System.Drawing.Point(3, 16)
        Me.pnlgbxTpFirst.Name = "pnlgbxTpFirst"
        Me.pnlgbxTpFirst.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlgbxTpFirst.Size = New System.Drawing.Size(417, 171)
        Me.pnlgbxTpFirst.TabIndex = 11
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label228)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(5, 79)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel4.Size = New System.Drawing.Size(407, 42)
        Me.Panel4.TabIndex = 11
        '
        'Label228
        '
        Me.Label228.BackColor = System.Drawing.SystemColors.Info
        Me.Label228.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label228.Location = New System.Drawing.Point(0, 2)
        Me.Label228.Name = "Label228"
        Me.Label228.Size = New System.Drawing.Size(407, 38)
        Me.Label228.TabIndex = 9
        Me.Label228.Text = "The Sitename is used in the subject line of all ticket emails with the ticket ID for tracking.."
        Me.Label228.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel147
        '
        Me.Panel147.Controls.Add(Me.txtSitename)
        Me.Panel147.Controls.Add(Me.Label191)
        Me.Panel147.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel147.Location = New System.Drawing.Point(5, 54)
        Me.Panel147.Name = "Panel147"
        Me.Panel147.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel147.Size = New System.Drawing.Size(407, 25)
        Me.Panel147.TabIndex = 6
        '
        'txtSitename
        '
        Me.txtSitename.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSitename.Location = New System.Drawing.Point(100, 2)
        Me.txtSitename.Name = "txtSitename"
        Me.txtSitename.Size = New System.Drawing.Size(307, 20)
        Me.txtSitename.TabIndex = 1
        '
        'Label191
        '
        Me.Label191.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label191.Location = New System.Drawing.Point(0, 2)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(100, 21)
        Me.Label191.TabIndex = 0
        Me.Label191.Text = "Sitename"
        Me.Label191.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label1)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(5, 30)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel6.Size = New System.Drawing.Size(407, 24)
        Me.Panel6.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Info
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(0, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(407, 20)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "All Emails sent from the EvvaLin System will be sent from this address."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTpFirst_Bottom
        '
        Me.pnlTpFirst_Bottom.Controls.Add(Me.btnCancel)
        Me.pnlTpFirst_Bottom.Controls.Add(Me.Label8)
        Me.pnlTpFirst_Bottom.Controls.Add(Me.btnNext1)
        Me.pnlTpFirst_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTpFirst_Bottom.Location = New System.Drawing.Point(0, 210)
        Me.pnlTpFirst_Bottom.Name = "pnlTpFirst_Bottom"
        Me.pnlTpFirst_Bottom.Padding = New System.Windows.Forms.Padding(5, 5, 10, 5)
        Me.pnlTpFirst_Bottom.Size = New System.Drawing.Size(443, 31)
        Me.pnlTpFirst_Bottom.TabIndex = 24
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.Location = New System.Drawing.Point(275, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label8.Location = New System.Drawing.Point(350, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(8, 21)
        Me.Label8.TabIndex = 2
        '
        'btnNext1
        '
        Me.btnNext1.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNext1.Location = New System.Drawing.Point(358, 5)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(75, 21)
        Me.btnNext1.TabIndex = 0
        Me.btnNext1.Text = "Next"
        '
        'tpSecond
        '
        Me.tpSecond.Controls.Add(Me.Panel7)
        Me.tpSecond.Controls.Add(Me.Panel1)
        Me.tpSecond.Location = New System.Drawing.Point(4, 9)
        Me.tpSecond.Name = "tpSecond"
        Me.tpSecond.Size = New System.Drawing.Size(443, 242)
        Me.tpSecond.TabIndex = 1
        Me.tpSecond.Text = "TabPage2"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.gbxTpSecond)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Padding = New System.Windows.Forms.Padding(10)
        Me.Panel7.Size = New System.Drawing.Size(443, 211)
        Me.Panel7.TabIndex = 24
        '
        'gbxTpSecond
        '
        Me.gbxTpSecond.Controls.Add(Me.pnlgbxTpSecond)
        Me.gbxTpSecond.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxTpSecond.Location = New System.Drawing.Point(10, 10)
        Me.gbxTpSecond.Name = "gbxTpSecond"
        Me.gbxTpSecond.Size = New System.Drawing.Size(423, 191)
        Me.gbxTpSecond.TabIndex = 8
        Me.gbxTpSecond.TabStop = False
        Me.gbxTpSecond.Text = "Mail Server Configuration"
        '
        'pnlgbxTpSecond
        '
        Me.pnlgbxTpSecond.Controls.Add(Me.Label6)
        Me.pnlgbxTpSecond.Controls.Add(Me.Label232)
        Me.pnlgbxTpSecond.Controls.Add(Me.Panel8)
        Me.pnlgbxTpSecond.Controls.Add(Me.Panel2)
        Me.pnlgbxTpSecond.Controls.Add(Me.Panel155)
        Me.pnlgbxTpSecond.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlgbxTpSecond.Location = New System.Drawing.Point(3, 16)
        Me.pnlgbxTpSecond.Name = "pnlgbxTpSecond"
        Me.pnlgbxTpSecond.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlgbxTpSecond.Size = New System.Drawing.Size(417, 172)
        Me.pnlgbxTpSecond.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Info
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(5, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(407, 37)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "All outgoing email will attempt to authenticate with the SMTP server using the POP account information."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Panel153)
        Me.Panel8.Controls.Add(Me.Panel154)
        Me.Panel8.Controls.Add(Me.lblSpacer01)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(5, 55)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel8.Size = New System.Drawing.Size(407, 50)
        Me.Panel8.TabIndex = 8
        '
        'lblSpacer01
        '
        Me.lblSpacer01.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSpacer01.Location = New System.Drawing.Point(287, 2)
        Me.lblSpacer01.Name = "lblSpacer01"
        Me.lblSpacer01.Size = New System.Drawing.Size(120, 46)
        Me.lblSpacer01.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtPopServer)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.TextBox2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(5, 30)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel2.Size = New System.Drawing.Size(407, 25)
        Me.Panel2.TabIndex = 6
        '
        'txtPopServer
        '
        Me.txtPopServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPopServer.Enabled = False
        Me.txtPopServer.Location = New System.Drawing.Point(100, 2)
        Me.txtPopServer.Name = "txtPopServer"
        Me.txtPopServer.Size = New System.Drawing.Size(187, 20)
        Me.txtPopServer.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label4.Location = New System.Drawing.Point(287, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 21)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "POP Port"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(0, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 21)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "POP Server"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox2
        '
        Me.TextBox2.Dock = System.Windows.Forms.DockStyle.Right
        Me.TextBox2.Enabled = False
        Me.TextBox2.Location = New System.Drawing.Point(359, 2)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(48, 20)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = "110"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnBack2)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.btnNext2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 211)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5, 5, 10, 5)
        Me.Panel1.Size = New System.Drawing.Size(443, 31)
        Me.Panel1.TabIndex = 23
        '
        'btnBack2
        '
        Me.btnBack2.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBack2.Location = New System.Drawing.Point(275, 5)
        Me.btnBack2.Name = "btnBack2"
        Me.btnBack2.Size = New System.Drawing.Size(75, 21)
        Me.btnBack2.TabIndex = 1
        Me.btnBack2.Text = "Back"
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label7.Location = New System.Drawing.Point(350, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(8, 21)
        Me.Label7.TabIndex = 2
        '
        'btnNext2
        '
        Me.btnNext2.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNext2.Location = New System.Drawing.Point(358, 5)
        Me.btnNext2.Name = "btnNext2"
        Me.btnNext2.Size = New System.Drawing.Size(75, 21)
        Me.btnNext2.TabIndex = 0
        Me.btnNext2.Text = "Next"
        '
        'tpThird
        '
        Me.tpThird.Controls.Add(Me.pnlTpThird)
        Me.tpThird.Controls.Add(Me.Panel3)
        Me.tpThird.Location = New System.Drawing.Point(4, 9)
        Me.tpThird.Name = "tpThird"
        Me.tpThird.Size = New System.Drawing.Size(443, 242)
        Me.tpThird.TabIndex = 2
        Me.tpThird.Text = "TabPage3"
        '
        'pnlTpThird
        '
        Me.pnlTpThird.Controls.Add(Me.gbxTpThird)
        Me.pnlTpThird.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTpThird.Location = New System.Drawing.Point(0, 0)
        Me.pnlTpThird.Name = "pnlTpThird"
        Me.pnlTpThird.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlTpThird.Size = New System.Drawing.Size(443, 211)
        Me.pnlTpThird.TabIndex = 25
        '
        'gbxTpThird
        '
        Me.gbxTpThird.Controls.Add(Me.pnlgbxTpThird)
        Me.gbxTpThird.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxTpThird.Location = New System.Drawing.Point(10, 10)
        Me.gbxTpThird.Name = "gbxTpThird"
        Me.gbxTpThird.Size = New System.Drawing.Size(423, 191)
        Me.gbxTpThird.TabIndex = 0
        Me.gbxTpThird.TabStop = False
        Me.gbxTpThird.Text = "Mail Test Results"
        '
        'pnlgbxTpThird
        '
        Me.pnlgbxTpThird.Controls.Add(Me.txtResults)
        Me.pnlgbxTpThird.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlgbxTpThird.Location = New System.Drawing.Point(3, 16)
        Me.pnlgbxTpThird.Name = "pnlgbxTpThird"
        Me.pnlgbxTpThird.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlgbxTpThird.Size = New System.Drawing.Size(417, 172)
        Me.pnlgbxTpThird.TabIndex = 0
        '
        'txtResults
        '
        Me.txtResults.BackColor = System.Drawing.SystemColors.Control
        Me.txtResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtResults.Location = New System.Drawing.Point(5, 5)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.Size = New System.Drawing.Size(407, 162)
        Me.txtResults.TabIndex = 24
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnBack3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.btnSave3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 211)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(5, 5, 10, 5)
        Me.Panel3.Size = New System.Drawing.Size(443, 31)
        Me.Panel3.TabIndex = 22
        '
        'btnBack3
        '
        Me.btnBack3.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBack3.Location = New System.Drawing.Point(270, 5)
        Me.btnBack3.Name = "btnBack3"
        Me.btnBack3.Size = New System.Drawing.Size(75, 21)
        Me.btnBack3.TabIndex = 1
        Me.btnBack3.Text = "Back"
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label2.Location = New System.Drawing.Point(345, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(8, 21)
        Me.Label2.TabIndex = 2
        '
        'btnSave3
        '
        Me.btnSave3.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSave3.Location = New System.Drawing.Point(353, 5)
        Me.btnSave3.Name = "btnSave3"
        Me.btnSave3.Size = New System.Drawing.Size(80, 21)
        Me.btnSave3.TabIndex = 0
        Me.btnSave3.Text = "Save && Test"
        '
        'frmWizTicketing
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(451, 250)
        Me.Controls.Add(Me.tcmain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "frmWizTicketing"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ticketing Configuration Wizard."
        Me.Panel153.ResumeLayout(False)
        Me.Panel153.PerformLayout()
        Me.Panel154.ResumeLayout(False)
        Me.Panel154.PerformLayout()
        Me.Panel155.ResumeLayout(False)
        Me.Panel155.PerformLayout()
        Me.Panel156.ResumeLayout(False)
        Me.Panel156.PerformLayout()
        Me.tcmain.ResumeLayout(False)
        Me.tpFirst.ResumeLayout(False)
        Me.pnlTpFirst_Top.ResumeLayout(False)
        Me.gbxTpFirst.ResumeLayout(False)
        Me.pnlgbxTpFirst.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel147.ResumeLayout(False)
        Me.Panel147.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.pnlTpFirst_Bottom.ResumeLayout(False)
        Me.tpSecond.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.gbxTpSecond.ResumeLayout(False)
        Me.pnlgbxTpSecond.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.tpThird.ResumeLayout(False)
        Me.pnlTpThird.ResumeLayout(False)
        Me.gbxTpThird.ResumeLayout(False)
        Me.pnlgbxTpThird.ResumeLayout(False)
        Me.pnlgbxTpThird.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
