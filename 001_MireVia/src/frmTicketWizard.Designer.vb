<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTicketWizard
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

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tp1 As System.Windows.Forms.TabPage
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents cbxContacts As System.Windows.Forms.ComboBox
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents lblFinish_Title As System.Windows.Forms.Label
    Friend WithEvents lblBottomSpacer_01 As System.Windows.Forms.Label
    Friend WithEvents btnNewContact As System.Windows.Forms.Button
    Friend WithEvents lblContact_Title As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents gbxFinish As System.Windows.Forms.GroupBox
    Friend WithEvents pnlContactName As System.Windows.Forms.Panel
    Friend WithEvents lblContactSpacer_01 As System.Windows.Forms.Label
    Friend WithEvents pnlTicketInfo As System.Windows.Forms.Panel
    Friend WithEvents gbxTicketInfo As System.Windows.Forms.GroupBox
    Friend WithEvents pnlClientName As System.Windows.Forms.Panel
    Friend WithEvents cbxClients As System.Windows.Forms.ComboBox
    Friend WithEvents lblClientSpacer_01 As System.Windows.Forms.Label
    Friend WithEvents btnNewClient As System.Windows.Forms.Button
    Friend WithEvents lblClient_Title As System.Windows.Forms.Label
    Friend WithEvents lblComputer_Title As System.Windows.Forms.Label
    Friend WithEvents tp2 As System.Windows.Forms.TabPage
    Friend WithEvents tp3 As System.Windows.Forms.TabPage
    Friend WithEvents cbxComputers As System.Windows.Forms.ComboBox
    Friend WithEvents pnlTicketData As System.Windows.Forms.Panel
    Friend WithEvents gbxTicketData As System.Windows.Forms.GroupBox
    Friend WithEvents pnlTicketBody As System.Windows.Forms.Panel
    Friend WithEvents txtTicketBody As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlTicketSubject As System.Windows.Forms.Panel
    Friend WithEvents txtTicketSubject As System.Windows.Forms.TextBox
    Friend WithEvents lblTicketSubject As System.Windows.Forms.Label
    Friend WithEvents lblTicketData_Title As System.Windows.Forms.Label
    Friend WithEvents lblTicketInfo As System.Windows.Forms.Label
    Friend WithEvents pnlFinish_Top As System.Windows.Forms.Panel
    Friend WithEvents txtFin_TicketData As System.Windows.Forms.TextBox
    Friend WithEvents pnlPriority As System.Windows.Forms.Panel
    Friend WithEvents lblPriority As System.Windows.Forms.Label
    Friend WithEvents cbxPriority As System.Windows.Forms.ComboBox
    Friend WithEvents chkOpenAfter As System.Windows.Forms.CheckBox
    Friend WithEvents lblBottomSpacer_02 As System.Windows.Forms.Label
    Friend WithEvents pnlComputerName As System.Windows.Forms.Panel
    Friend WithEvents pnlLimitTo As System.Windows.Forms.Panel
    Friend WithEvents chkLimit As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTicketWizard))
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tp1 = New System.Windows.Forms.TabPage()
        Me.pnlTicketInfo = New System.Windows.Forms.Panel()
        Me.gbxTicketInfo = New System.Windows.Forms.GroupBox()
        Me.pnlLimitTo = New System.Windows.Forms.Panel()
        Me.chkLimit = New System.Windows.Forms.CheckBox()
        Me.pnlComputerName = New System.Windows.Forms.Panel()
        Me.cbxComputers = New System.Windows.Forms.ComboBox()
        Me.lblComputer_Title = New System.Windows.Forms.Label()
        Me.pnlClientName = New System.Windows.Forms.Panel()
        Me.cbxClients = New System.Windows.Forms.ComboBox()
        Me.lblClientSpacer_01 = New System.Windows.Forms.Label()
        Me.btnNewClient = New System.Windows.Forms.Button()
        Me.lblClient_Title = New System.Windows.Forms.Label()
        Me.pnlContactName = New System.Windows.Forms.Panel()
        Me.cbxContacts = New System.Windows.Forms.ComboBox()
        Me.lblContactSpacer_01 = New System.Windows.Forms.Label()
        Me.btnNewContact = New System.Windows.Forms.Button()
        Me.lblContact_Title = New System.Windows.Forms.Label()
        Me.lblTicketInfo = New System.Windows.Forms.Label()
        Me.tp2 = New System.Windows.Forms.TabPage()
        Me.pnlTicketData = New System.Windows.Forms.Panel()
        Me.gbxTicketData = New System.Windows.Forms.GroupBox()
        Me.pnlTicketBody = New System.Windows.Forms.Panel()
        Me.txtTicketBody = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlPriority = New System.Windows.Forms.Panel()
        Me.cbxPriority = New System.Windows.Forms.ComboBox()
        Me.lblPriority = New System.Windows.Forms.Label()
        Me.pnlTicketSubject = New System.Windows.Forms.Panel()
        Me.txtTicketSubject = New System.Windows.Forms.TextBox()
        Me.lblTicketSubject = New System.Windows.Forms.Label()
        Me.lblTicketData_Title = New System.Windows.Forms.Label()
        Me.tp3 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.gbxFinish = New System.Windows.Forms.GroupBox()
        Me.pnlFinish_Top = New System.Windows.Forms.Panel()
        Me.txtFin_TicketData = New System.Windows.Forms.TextBox()
        Me.lblFinish_Title = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.chkOpenAfter = New System.Windows.Forms.CheckBox()
        Me.lblBottomSpacer_02 = New System.Windows.Forms.Label()
        Me.lblBottomSpacer_01 = New System.Windows.Forms.Label()
        Me.tabMain.SuspendLayout()
        Me.tp1.SuspendLayout()
        Me.pnlTicketInfo.SuspendLayout()
        Me.gbxTicketInfo.SuspendLayout()
        Me.pnlLimitTo.SuspendLayout()
        Me.pnlComputerName.SuspendLayout()
        Me.pnlClientName.SuspendLayout()
        Me.pnlContactName.SuspendLayout()
        Me.tp2.SuspendLayout()
        Me.pnlTicketData.SuspendLayout()
        Me.gbxTicketData.SuspendLayout()
        Me.pnlTicketBody.SuspendLayout()
        Me.pnlPriority.SuspendLayout()
        Me.pnlTicketSubject.SuspendLayout()
        Me.tp3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.gbxFinish.SuspendLayout()
        Me.pnlFinish_Top.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tabMain.Controls.Add(Me.tp1)
        Me.tabMain.Controls.Add(Me.tp2)
        Me.tabMain.Controls.Add(Me.tp3)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.tabMain.ItemSize = New System.Drawing.Size(0, 1)
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Multiline = True
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(351, 259)
        Me.tabMain.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabMain.TabIndex = 0
        Me.tabMain.TabStop = False
        '
        'tp1
        '
        Me.tp1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tp1.Controls.Add(Me.pnlTicketInfo)
        Me.tp1.Location = New System.Drawing.Point(4, 5)
        Me.tp1.Name = "tp1"
        Me.tp1.Size = New System.Drawing.Size(343, 250)
        Me.tp1.TabIndex = 0
        Me.tp1.Text = "Contact"
        '
        'pnlTicketInfo
        '
        Me.pnlTicketInfo.Controls.Add(Me.gbxTicketInfo)
        Me.pnlTicketInfo.Controls.Add(Me.lblTicketInfo)
        Me.pnlTicketInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTicketInfo.Location = New System.Drawing.Point(0, 0)
        Me.pnlTicketInfo.Name = "pnlTicketInfo"
        Me.pnlTicketInfo.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlTicketInfo.Size = New System.Drawing.Size(341, 248)
        Me.pnlTicketInfo.TabIndex = 18
        '
        'gbxTicketInfo
        '
        Me.gbxTicketInfo.Controls.Add(Me.pnlLimitTo)
        Me.gbxTicketInfo.Controls.Add(Me.pnlComputerName)
        Me.gbxTicketInfo.Controls.Add(Me.lblComputer_Title)
        Me.gbxTicketInfo.Controls.Add(Me.pnlContactName)
        Me.gbxTicketInfo.Controls.Add(Me.lblContact_Title)
        Me.gbxTicketInfo.Controls.Add(Me.pnlClientName)
        Me.gbxTicketInfo.Controls.Add(Me.lblClient_Title)
        Me.gbxTicketInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxTicketInfo.Location = New System.Drawing.Point(10, 35)
        Me.gbxTicketInfo.Name = "gbxTicketInfo"
        Me.gbxTicketInfo.Size = New System.Drawing.Size(321, 203)
        Me.gbxTicketInfo.TabIndex = 20
        Me.gbxTicketInfo.TabStop = False
        Me.gbxTicketInfo.Text = "Select the Options for the Ticket, then Click Next."
        '
        'pnlLimitTo
        '
        Me.pnlLimitTo.Controls.Add(Me.chkLimit)
        Me.pnlLimitTo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLimitTo.Location = New System.Drawing.Point(3, 173)
        Me.pnlLimitTo.Name = "pnlLimitTo"
        Me.pnlLimitTo.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlLimitTo.Size = New System.Drawing.Size(315, 27)
        Me.pnlLimitTo.TabIndex = 25
        '
        'chkLimit
        '
        Me.chkLimit.Checked = True
        Me.chkLimit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLimit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkLimit.Location = New System.Drawing.Point(5, 5)
        Me.chkLimit.Name = "chkLimit"
        Me.chkLimit.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkLimit.Size = New System.Drawing.Size(305, 17)
        Me.chkLimit.TabIndex = 0
        Me.chkLimit.Text = "Only Show Computers Assigned to the Selected Contact"
        '
        'pnlComputerName
        '
        Me.pnlComputerName.Controls.Add(Me.cbxComputers)
        Me.pnlComputerName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlComputerName.Location = New System.Drawing.Point(3, 142)
        Me.pnlComputerName.Name = "pnlComputerName"
        Me.pnlComputerName.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlComputerName.Size = New System.Drawing.Size(315, 31)
        Me.pnlComputerName.TabIndex = 24
        '
        'cbxComputers
        '
        Me.cbxComputers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxComputers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxComputers.Location = New System.Drawing.Point(5, 5)
        Me.cbxComputers.Name = "cbxComputers"
        Me.cbxComputers.Size = New System.Drawing.Size(305, 21)
        Me.cbxComputers.TabIndex = 18
        '
        'lblComputer_Title
        '
        Me.lblComputer_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblComputer_Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComputer_Title.Location = New System.Drawing.Point(3, 121)
        Me.lblComputer_Title.Name = "lblComputer_Title"
        Me.lblComputer_Title.Size = New System.Drawing.Size(315, 21)
        Me.lblComputer_Title.TabIndex = 23
        Me.lblComputer_Title.Text = "Computer Selection"
        Me.lblComputer_Title.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'pnlClientName
        '
        Me.pnlClientName.Controls.Add(Me.cbxClients)
        Me.pnlClientName.Controls.Add(Me.lblClientSpacer_01)
        Me.pnlClientName.Controls.Add(Me.btnNewClient)
        Me.pnlClientName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlClientName.Location = New System.Drawing.Point(3, 38)
        Me.pnlClientName.Name = "pnlClientName"
        Me.pnlClientName.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlClientName.Size = New System.Drawing.Size(315, 31)
        Me.pnlClientName.TabIndex = 21
        '
        'cbxClients
        '
        Me.cbxClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxClients.Location = New System.Drawing.Point(5, 5)
        Me.cbxClients.Name = "cbxClients"
        Me.cbxClients.Size = New System.Drawing.Size(220, 21)
        Me.cbxClients.TabIndex = 1
        '
        'lblClientSpacer_01
        '
        Me.lblClientSpacer_01.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblClientSpacer_01.Location = New System.Drawing.Point(225, 5)
        Me.lblClientSpacer_01.Name = "lblClientSpacer_01"
        Me.lblClientSpacer_01.Size = New System.Drawing.Size(10, 21)
        Me.lblClientSpacer_01.TabIndex = 2
        '
        'btnNewClient
        '
        Me.btnNewClient.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNewClient.Location = New System.Drawing.Point(235, 5)
        Me.btnNewClient.Name = "btnNewClient"
        Me.btnNewClient.Size = New System.Drawing.Size(75, 21)
        Me.btnNewClient.TabIndex = 3
        Me.btnNewClient.Text = "Create New"
        '
        'lblClient_Title
        '
        Me.lblClient_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblClient_Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClient_Title.Location = New System.Drawing.Point(3, 17)
        Me.lblClient_Title.Name = "lblClient_Title"
        Me.lblClient_Title.Size = New System.Drawing.Size(315, 21)
        Me.lblClient_Title.TabIndex = 22
        Me.lblClient_Title.Text = "Client Selection"
        Me.lblClient_Title.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'pnlContactName
        '
        Me.pnlContactName.Controls.Add(Me.cbxContacts)
        Me.pnlContactName.Controls.Add(Me.lblContactSpacer_01)
        Me.pnlContactName.Controls.Add(Me.btnNewContact)
        Me.pnlContactName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContactName.Location = New System.Drawing.Point(3, 90)
        Me.pnlContactName.Name = "pnlContactName"
        Me.pnlContactName.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlContactName.Size = New System.Drawing.Size(315, 31)
        Me.pnlContactName.TabIndex = 20
        '
        'cbxContacts
        '
        Me.cbxContacts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxContacts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxContacts.Location = New System.Drawing.Point(5, 5)
        Me.cbxContacts.Name = "cbxContacts"
        Me.cbxContacts.Size = New System.Drawing.Size(220, 21)
        Me.cbxContacts.TabIndex = 17
        '
        'lblContactSpacer_01
        '
        Me.lblContactSpacer_01.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblContactSpacer_01.Location = New System.Drawing.Point(225, 5)
        Me.lblContactSpacer_01.Name = "lblContactSpacer_01"
        Me.lblContactSpacer_01.Size = New System.Drawing.Size(10, 21)
        Me.lblContactSpacer_01.TabIndex = 19
        '
        'btnNewContact
        '
        Me.btnNewContact.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNewContact.Location = New System.Drawing.Point(235, 5)
        Me.btnNewContact.Name = "btnNewContact"
        Me.btnNewContact.Size = New System.Drawing.Size(75, 21)
        Me.btnNewContact.TabIndex = 18
        Me.btnNewContact.Text = "Create New"
        '
        'lblContact_Title
        '
        Me.lblContact_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblContact_Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContact_Title.Location = New System.Drawing.Point(3, 69)
        Me.lblContact_Title.Name = "lblContact_Title"
        Me.lblContact_Title.Size = New System.Drawing.Size(315, 21)
        Me.lblContact_Title.TabIndex = 4
        Me.lblContact_Title.Text = "Contact Selection"
        Me.lblContact_Title.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblTicketInfo
        '
        Me.lblTicketInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTicketInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTicketInfo.Location = New System.Drawing.Point(10, 10)
        Me.lblTicketInfo.Name = "lblTicketInfo"
        Me.lblTicketInfo.Size = New System.Drawing.Size(321, 25)
        Me.lblTicketInfo.TabIndex = 21
        Me.lblTicketInfo.Text = "Ticket Information"
        '
        'tp2
        '
        Me.tp2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tp2.Controls.Add(Me.pnlTicketData)
        Me.tp2.Location = New System.Drawing.Point(4, 5)
        Me.tp2.Name = "tp2"
        Me.tp2.Size = New System.Drawing.Size(343, 250)
        Me.tp2.TabIndex = 5
        Me.tp2.Text = "Ticket Data"
        '
        'pnlTicketData
        '
        Me.pnlTicketData.Controls.Add(Me.gbxTicketData)
        Me.pnlTicketData.Controls.Add(Me.lblTicketData_Title)
        Me.pnlTicketData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTicketData.Location = New System.Drawing.Point(0, 0)
        Me.pnlTicketData.Name = "pnlTicketData"
        Me.pnlTicketData.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlTicketData.Size = New System.Drawing.Size(341, 248)
        Me.pnlTicketData.TabIndex = 20
        '
        'gbxTicketData
        '
        Me.gbxTicketData.Controls.Add(Me.pnlTicketBody)
        Me.gbxTicketData.Controls.Add(Me.pnlPriority)
        Me.gbxTicketData.Controls.Add(Me.pnlTicketSubject)
        Me.gbxTicketData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxTicketData.Location = New System.Drawing.Point(10, 35)
        Me.gbxTicketData.Name = "gbxTicketData"
        Me.gbxTicketData.Size = New System.Drawing.Size(321, 203)
        Me.gbxTicketData.TabIndex = 18
        Me.gbxTicketData.TabStop = False
        Me.gbxTicketData.Text = "Enter the Extra Ticket Information, then Click Next"
        '
        'pnlTicketBody
        '
        Me.pnlTicketBody.Controls.Add(Me.txtTicketBody)
        Me.pnlTicketBody.Controls.Add(Me.Label1)
        Me.pnlTicketBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTicketBody.Location = New System.Drawing.Point(3, 79)
        Me.pnlTicketBody.Name = "pnlTicketBody"
        Me.pnlTicketBody.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlTicketBody.Size = New System.Drawing.Size(315, 121)
        Me.pnlTicketBody.TabIndex = 1
        '
        'txtTicketBody
        '
        Me.txtTicketBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTicketBody.Location = New System.Drawing.Point(5, 21)
        Me.txtTicketBody.Multiline = True
        Me.txtTicketBody.Name = "txtTicketBody"
        Me.txtTicketBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTicketBody.Size = New System.Drawing.Size(305, 95)
        Me.txtTicketBody.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(5, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(305, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Body"
        '
        'pnlPriority
        '
        Me.pnlPriority.Controls.Add(Me.cbxPriority)
        Me.pnlPriority.Controls.Add(Me.lblPriority)
        Me.pnlPriority.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPriority.Location = New System.Drawing.Point(3, 48)
        Me.pnlPriority.Name = "pnlPriority"
        Me.pnlPriority.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlPriority.Size = New System.Drawing.Size(315, 31)
        Me.pnlPriority.TabIndex = 2
        '
        'cbxPriority
        '
        Me.cbxPriority.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPriority.Location = New System.Drawing.Point(55, 5)
        Me.cbxPriority.Name = "cbxPriority"
        Me.cbxPriority.Size = New System.Drawing.Size(255, 21)
        Me.cbxPriority.TabIndex = 1
        '
        'lblPriority
        '
        Me.lblPriority.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPriority.Location = New System.Drawing.Point(5, 5)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.Size = New System.Drawing.Size(50, 21)
        Me.lblPriority.TabIndex = 0
        Me.lblPriority.Text = "Priority"
        Me.lblPriority.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTicketSubject
        '
        Me.pnlTicketSubject.Controls.Add(Me.txtTicketSubject)
        Me.pnlTicketSubject.Controls.Add(Me.lblTicketSubject)
        Me.pnlTicketSubject.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTicketSubject.Location = New System.Drawing.Point(3, 17)
        Me.pnlTicketSubject.Name = "pnlTicketSubject"
        Me.pnlTicketSubject.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlTicketSubject.Size = New System.Drawing.Size(315, 31)
        Me.pnlTicketSubject.TabIndex = 0
        '
        'txtTicketSubject
        '
        Me.txtTicketSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTicketSubject.Location = New System.Drawing.Point(55, 5)
        Me.txtTicketSubject.Name = "txtTicketSubject"
        Me.txtTicketSubject.Size = New System.Drawing.Size(255, 21)
        Me.txtTicketSubject.TabIndex = 1
        '
        'lblTicketSubject
        '
        Me.lblTicketSubject.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTicketSubject.Location = New System.Drawing.Point(5, 5)
        Me.lblTicketSubject.Name = "lblTicketSubject"
        Me.lblTicketSubject.Size = New System.Drawing.Size(50, 21)
        Me.lblTicketSubject.TabIndex = 0
        Me.lblTicketSubject.Text = "Subject"
        Me.lblTicketSubject.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTicketData_Title
        '
        Me.lblTicketData_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTicketData_Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTicketData_Title.Location = New System.Drawing.Point(10, 10)
        Me.lblTicketData_Title.Name = "lblTicketData_Title"
        Me.lblTicketData_Title.Size = New System.Drawing.Size(321, 25)
        Me.lblTicketData_Title.TabIndex = 17
        Me.lblTicketData_Title.Text = "Ticket Message"
        '
        'tp3
        '
        Me.tp3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tp3.Controls.Add(Me.Panel2)
        Me.tp3.Location = New System.Drawing.Point(4, 5)
        Me.tp3.Name = "tp3"
        Me.tp3.Size = New System.Drawing.Size(343, 250)
        Me.tp3.TabIndex = 3
        Me.tp3.Text = "Finish"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.gbxFinish)
        Me.Panel2.Controls.Add(Me.lblFinish_Title)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(10)
        Me.Panel2.Size = New System.Drawing.Size(341, 248)
        Me.Panel2.TabIndex = 17
        '
        'gbxFinish
        '
        Me.gbxFinish.Controls.Add(Me.pnlFinish_Top)
        Me.gbxFinish.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxFinish.Location = New System.Drawing.Point(10, 35)
        Me.gbxFinish.Name = "gbxFinish"
        Me.gbxFinish.Size = New System.Drawing.Size(321, 203)
        Me.gbxFinish.TabIndex = 17
        Me.gbxFinish.TabStop = False
        Me.gbxFinish.Text = "Review your new ticket and Click Finish to Complete."
        '
        'pnlFinish_Top
        '
        Me.pnlFinish_Top.Controls.Add(Me.txtFin_TicketData)
        Me.pnlFinish_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFinish_Top.Location = New System.Drawing.Point(3, 17)
        Me.pnlFinish_Top.Name = "pnlFinish_Top"
        Me.pnlFinish_Top.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlFinish_Top.Size = New System.Drawing.Size(315, 183)
        Me.pnlFinish_Top.TabIndex = 0
        '
        'txtFin_TicketData
        '
        Me.txtFin_TicketData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFin_TicketData.Location = New System.Drawing.Point(5, 5)
        Me.txtFin_TicketData.Multiline = True
        Me.txtFin_TicketData.Name = "txtFin_TicketData"
        Me.txtFin_TicketData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFin_TicketData.Size = New System.Drawing.Size(305, 173)
        Me.txtFin_TicketData.TabIndex = 5
        '
        'lblFinish_Title
        '
        Me.lblFinish_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFinish_Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinish_Title.Location = New System.Drawing.Point(10, 10)
        Me.lblFinish_Title.Name = "lblFinish_Title"
        Me.lblFinish_Title.Size = New System.Drawing.Size(321, 25)
        Me.lblFinish_Title.TabIndex = 16
        Me.lblFinish_Title.Text = "Finalizing Your Ticket."
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(186, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'btnNext
        '
        Me.btnNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNext.Location = New System.Drawing.Point(271, 5)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 21)
        Me.btnNext.TabIndex = 16
        Me.btnNext.Text = "Next"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.chkOpenAfter)
        Me.pnlBottom.Controls.Add(Me.lblBottomSpacer_02)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.lblBottomSpacer_01)
        Me.pnlBottom.Controls.Add(Me.btnNext)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 259)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlBottom.Size = New System.Drawing.Size(351, 31)
        Me.pnlBottom.TabIndex = 1
        '
        'chkOpenAfter
        '
        Me.chkOpenAfter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkOpenAfter.Location = New System.Drawing.Point(5, 5)
        Me.chkOpenAfter.Name = "chkOpenAfter"
        Me.chkOpenAfter.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkOpenAfter.Size = New System.Drawing.Size(176, 21)
        Me.chkOpenAfter.TabIndex = 18
        Me.chkOpenAfter.Text = "Open the Ticket when finished"
        Me.chkOpenAfter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBottomSpacer_02
        '
        Me.lblBottomSpacer_02.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblBottomSpacer_02.Location = New System.Drawing.Point(181, 5)
        Me.lblBottomSpacer_02.Name = "lblBottomSpacer_02"
        Me.lblBottomSpacer_02.Size = New System.Drawing.Size(5, 21)
        Me.lblBottomSpacer_02.TabIndex = 19
        '
        'lblBottomSpacer_01
        '
        Me.lblBottomSpacer_01.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblBottomSpacer_01.Location = New System.Drawing.Point(261, 5)
        Me.lblBottomSpacer_01.Name = "lblBottomSpacer_01"
        Me.lblBottomSpacer_01.Size = New System.Drawing.Size(10, 21)
        Me.lblBottomSpacer_01.TabIndex = 17
        '
        'frmTicketWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(351, 290)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmTicketWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ticket Wizard"
        Me.tabMain.ResumeLayout(False)
        Me.tp1.ResumeLayout(False)
        Me.pnlTicketInfo.ResumeLayout(False)
        Me.gbxTicketInfo.ResumeLayout(False)
        Me.pnlLimitTo.ResumeLayout(False)
        Me.pnlComputerName.ResumeLayout(False)
        Me.pnlClientName.ResumeLayout(False)
        Me.pnlContactName.ResumeLayout(False)
        Me.tp2.ResumeLayout(False)
        Me.pnlTicketData.ResumeLayout(False)
        Me.gbxTicketData.ResumeLayout(False)
        Me.pnlTicketBody.ResumeLayout(False)
        Me.pnlTicketBody.PerformLayout()
        Me.pnlPriority.ResumeLayout(False)
        Me.pnlTicketSubject.ResumeLayout(False)
        Me.pnlTicketSubject.PerformLayout()
        Me.tp3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.gbxFinish.ResumeLayout(False)
        Me.pnlFinish_Top.ResumeLayout(False)
        Me.pnlFinish_Top.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
