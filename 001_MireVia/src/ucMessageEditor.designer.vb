<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMessageEditor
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
        Me.pnlTopLeft = New System.Windows.Forms.Panel()
        Me.pnlImageURL = New System.Windows.Forms.Panel()
        Me.txtImageURL = New System.Windows.Forms.TextBox()
        Me.lblImageURL = New System.Windows.Forms.Label()
        Me.pnlFrom = New System.Windows.Forms.Panel()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.pnlSubject = New System.Windows.Forms.Panel()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.pnlName = New System.Windows.Forms.Panel()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.pnlBody = New System.Windows.Forms.Panel()
        Me.txtBody1 = New MireVia.ucChatInput()
        Me.txtBody = New MireVia.TelnoNex()
        Me.lblBody = New System.Windows.Forms.Label()
        Me.pnlTopRight = New System.Windows.Forms.Panel()
        Me.pnlEndTime = New System.Windows.Forms.Panel()
        Me.dtpEndTime = New System.Windows.Forms.DateTimePicker()
        Me.lblEndTime = New System.Windows.Forms.Label()
        Me.pnlStartTime = New System.Windows.Forms.Panel()
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker()
        Me.lblStartTime = New System.Windows.Forms.Label()
        Me.pnlScriptParameters = New System.Windows.Forms.Panel()
        Me.txtScriptParameters = New System.Windows.Forms.TextBox()
        Me.lblScriptParameters = New System.Windows.Forms.Label()
        Me.pnlScript = New System.Windows.Forms.Panel()
        Me.cbxScripts = New System.Windows.Forms.ComboBox()
        Me.lblScript = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tpMessage = New System.Windows.Forms.TabPage()
        Me.tsMessage = New System.Windows.Forms.ToolStrip()
        Me.btnOptions = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuUrgent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRootOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.btnClear = New System.Windows.Forms.ToolStripButton()
        Me.btnCancel = New System.Windows.Forms.ToolStripButton()
        Me.tpQuestions = New System.Windows.Forms.TabPage()
        Me.pnlQuestions = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.pnlQuestionList = New System.Windows.Forms.Panel()
        Me.lstQuestions = New System.Windows.Forms.ListView()
        Me.colQuestionName = New System.Windows.Forms.ColumnHeader()
        Me.colQuestionBody = New System.Windows.Forms.ColumnHeader()
        Me.colQuestionOptions = New System.Windows.Forms.ColumnHeader()
        Me.tsQuestions = New System.Windows.Forms.ToolStrip()
        Me.cbxQuestions = New System.Windows.Forms.ToolStripComboBox()
        Me.btnNewQuestion = New System.Windows.Forms.ToolStripButton()
        Me.btnRemoveQuestion = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnEditQuestion = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteQuestion = New System.Windows.Forms.ToolStripButton()
        Me.pnlTopLeft.SuspendLayout
        Me.pnlImageURL.SuspendLayout
        Me.pnlFrom.SuspendLayout
        Me.pnlSubject.SuspendLayout
        Me.pnlName.SuspendLayout
        Me.pnlBody.SuspendLayout
        Me.pnlTopRight.SuspendLayout
        Me.pnlEndTime.SuspendLayout
        Me.pnlStartTime.SuspendLayout
        Me.pnlScriptParameters.SuspendLayout
        Me.pnlScript.SuspendLayout
        Me.pnlTop.SuspendLayout
        Me.tabMain.SuspendLayout
        Me.tpMessage.SuspendLayout
        Me.tsMessage.SuspendLayout
        Me.tpQuestions.SuspendLayout
        Me.pnlQuestionList.SuspendLayout
        Me.tsQuestions.SuspendLayout
        Me.SuspendLayout
        '
        'pnlTopLeft
        '
        Me.pnlTopLeft.Controls.Add(Me.pnlImageURL)
        Me.pnlTopLeft.Controls.Add(Me.pnlFrom)
        Me.pnlTopLeft.Controls.Add(Me.pnlSubject)
        Me.pnlTopLeft.Controls.Add(Me.pnlName)
        Me.pnlTopLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlTopLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlTopLeft.Name = "pnlTopLeft"
        Me.pnlTopLeft.Size = New System.Drawing.Size(353, 100)
        Me.pnlTopLeft.TabIndex = 0
        '
        'pnlImageURL
        '
        Me.pnlImageURL.Controls.Add(Me.txtImageURL)
        Me.pnlImageURL.Controls.Add(Me.lblImageURL)
        Me.pnlImageURL.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlImageURL.Location = New System.Drawing.Point(0, 75)
        Me.pnlImageURL.Name = "pnlImageURL"
        Me.pnlImageURL.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlImageURL.Size = New System.Drawing.Size(353, 25)
        Me.pnlImageURL.TabIndex = 3
        '
        'txtImageURL
        '
        Me.txtImageURL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtImageURL.Location = New System.Drawing.Point(82, 2)
        Me.txtImageURL.MaxLength = 255
        Me.txtImageURL.Name = "txtImageURL"
        Me.txtImageURL.Size = New System.Drawing.Size(269, 20)
        Me.txtImageURL.TabIndex = 1
        '
        'lblImageURL
        '
        Me.lblImageURL.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblImageURL.Location = New System.Drawing.Point(2, 2)
        Me.lblImageURL.Name = "lblImageURL"
        Me.lblImageURL.Size = New System.Drawing.Size(80, 21)
        Me.lblImageURL.TabIndex = 0
        Me.lblImageURL.Text = "Image URL"
        Me.lblImageURL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFrom
        '
        Me.pnlFrom.Controls.Add(Me.txtFrom)
        Me.pnlFrom.Controls.Add(Me.lblFrom)
        Me.pnlFrom.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFrom.Location = New System.Drawing.Point(0, 50)
        Me.pnlFrom.Name = "pnlFrom"
        Me.pnlFrom.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlFrom.Size = New System.Drawing.Size(353, 25)
        Me.pnlFrom.TabIndex = 2
        '
        'txtFrom
        '
        Me.txtFrom.BackColor = System.Drawing.Color.MistyRose
        Me.txtFrom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFrom.Location = New System.Drawing.Point(82, 2)
        Me.txtFrom.MaxLength = 255
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(269, 20)
        Me.txtFrom.TabIndex = 1
        '
        'lblFrom
        '
        Me.lblFrom.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFrom.Location = New System.Drawing.Point(2, 2)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(80, 21)
        Me.lblFrom.TabIndex = 0
        Me.lblFrom.Text = "From"
        Me.lblFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSubject
        '
        Me.pnlSubject.Controls.Add(Me.txtSubject)
        Me.pnlSubject.Controls.Add(Me.lblSubject)
        Me.pnlSubject.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSubject.Location = New System.Drawing.Point(0, 25)
        Me.pnlSubject.Name = "pnlSubject"
        Me.pnlSubject.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSubject.Size = New System.Drawing.Size(353, 25)
        Me.pnlSubject.TabIndex = 1
        '
        'txtSubject
        '
        Me.txtSubject.BackColor = System.Drawing.Color.MistyRose
        Me.txtSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubject.Location = New System.Drawing.Point(82, 2)
        Me.txtSubject.MaxLength = 255
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(269, 20)
        Me.txtSubject.TabIndex = 1
        '
        'lblSubject
        '
        Me.lblSubject.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSubject.Location = New System.Drawing.Point(2, 2)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(80, 21)
        Me.lblSubject.TabIndex = 0
        Me.lblSubject.Text = "Subject"
        Me.lblSubject.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlName
        '
        Me.pnlName.Controls.Add(Me.txtName)
        Me.pnlName.Controls.Add(Me.lblName)
        Me.pnlName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlName.Location = New System.Drawing.Point(0, 0)
        Me.pnlName.Name = "pnlName"
        Me.pnlName.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlName.Size = New System.Drawing.Size(353, 25)
        Me.pnlName.TabIndex = 0
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.Color.MistyRose
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(82, 2)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(269, 20)
        Me.txtName.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblName.Location = New System.Drawing.Point(2, 2)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(80, 21)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBody
        '
        Me.pnlBody.Controls.Add(Me.txtBody1)
        Me.pnlBody.Controls.Add(Me.txtBody)
        Me.pnlBody.Controls.Add(Me.lblBody)
        Me.pnlBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBody.Location = New System.Drawing.Point(3, 128)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlBody.Size = New System.Drawing.Size(622, 249)
        Me.pnlBody.TabIndex = 2
        '
        'txtBody1
        '
        Me.txtBody1.AlignBarTop = true
        Me.txtBody1.AutoEmoticons = true
        Me.txtBody1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBody1.Location = New System.Drawing.Point(2, 23)
        Me.txtBody1.MinimumSize = New System.Drawing.Size(0, 50)
        Me.txtBody1.Name = "txtBody1"
        Me.txtBody1.RTF = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Microsoft "& _ 
    "Sans Serif;}}"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"\viewkind4\uc1\pard\f0\fs17\par"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"}"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)
        Me.txtBody1.ShowSend = true
        Me.txtBody1.Size = New System.Drawing.Size(618, 167)
        Me.txtBody1.SkipEvents = true
        Me.txtBody1.TabIndex = 2
        '
        'txtBody
        '
        Me.txtBody.BackColor = System.Drawing.Color.MistyRose
        Me.txtBody.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtBody.EnableAutoDragDrop = true
        Me.txtBody.HiglightColor = RtfColorCodes.White
        Me.txtBody.Location = New System.Drawing.Point(2, 190)
        Me.txtBody.Name = "txtBody"
        Me.txtBody.Size = New System.Drawing.Size(618, 57)
        Me.txtBody.TabIndex = 1
        Me.txtBody.Text = ""
        Me.txtBody.TextColor = RtfColorCodes.Black
        Me.txtBody.Visible = false
        '
        'lblBody
        '
        Me.lblBody.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBody.Location = New System.Drawing.Point(2, 2)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(618, 21)
        Me.lblBody.TabIndex = 0
        Me.lblBody.Text = "Message Body"
        Me.lblBody.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTopRight
        '
        Me.pnlTopRight.Controls.Add(Me.pnlEndTime)
        Me.pnlTopRight.Controls.Add(Me.pnlStartTime)
        Me.pnlTopRight.Controls.Add(Me.pnlScriptParameters)
        Me.pnlTopRight.Controls.Add(Me.pnlScript)
        Me.pnlTopRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTopRight.Location = New System.Drawing.Point(356, 0)
        Me.pnlTopRight.Name = "pnlTopRight"
        Me.pnlTopRight.Size = New System.Drawing.Size(266, 100)
        Me.pnlTopRight.TabIndex = 1
        '
        'pnlEndTime
        '
        Me.pnlEndTime.Controls.Add(Me.dtpEndTime)
        Me.pnlEndTime.Controls.Add(Me.lblEndTime)
        Me.pnlEndTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEndTime.Enabled = false
        Me.pnlEndTime.Location = New System.Drawing.Point(0, 75)
        Me.pnlEndTime.Name = "pnlEndTime"
        Me.pnlEndTime.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlEndTime.Size = New System.Drawing.Size(266, 25)
        Me.pnlEndTime.TabIndex = 3
        '
        'dtpEndTime
        '
        Me.dtpEndTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpEndTime.Location = New System.Drawing.Point(82, 2)
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.ShowUpDown = true
        Me.dtpEndTime.Size = New System.Drawing.Size(182, 20)
        Me.dtpEndTime.TabIndex = 1
        '
        'lblEndTime
        '
        Me.lblEndTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblEndTime.Location = New System.Drawing.Point(2, 2)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(80, 21)
        Me.lblEndTime.TabIndex = 0
        Me.lblEndTime.Text = "End Time"
        Me.lblEndTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlStartTime
        '
        Me.pnlStartTime.Controls.Add(Me.dtpStartTime)
        Me.pnlStartTime.Controls.Add(Me.lblStartTime)
        Me.pnlStartTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStartTime.Enabled = false
        Me.pnlStartTime.Location = New System.Drawing.Point(0, 50)
        Me.pnlStartTime.Name = "pnlStartTime"
        Me.pnlStartTime.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlStartTime.Size = New System.Drawing.Size(266, 25)
        Me.pnlStartTime.TabIndex = 2
        '
        'dtpStartTime
        '
        Me.dtpStartTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpStartTime.Location = New System.Drawing.Point(82, 2)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.ShowUpDown = true
        Me.dtpStartTime.Size = New System.Drawing.Size(182, 20)
        Me.dtpStartTime.TabIndex = 1
        '
        'lblStartTime
        '
        Me.lblStartTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStartTime.Location = New System.Drawing.Point(2, 2)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(80, 21)
        Me.lblStartTime.TabIndex = 0
        Me.lblStartTime.Text = "Start Time"
        Me.lblStartTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlScriptParameters
        '
        Me.pnlScriptParameters.Controls.Add(Me.txtScriptParameters)
        Me.pnlScriptParameters.Controls.Add(Me.lblScriptParameters)
        Me.pnlScriptParameters.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlScriptParameters.Enabled = false
        Me.pnlScriptParameters.Location = New System.Drawing.Point(0, 25)
        Me.pnlScriptParameters.Name = "pnlScriptParameters"
        Me.pnlScriptParameters.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlScriptParameters.Size = New System.Drawing.Size(266, 25)
        Me.pnlScriptParameters.TabIndex = 1
        '
        'txtScriptParameters
        '
        Me.txtScriptParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtScriptParameters.Location = New System.Drawing.Point(82, 2)
        Me.txtScriptParameters.MaxLength = 1000
        Me.txtScriptParameters.Name = "txtScriptParameters"
        Me.txtScriptParameters.Size = New System.Drawing.Size(182, 20)
        Me.txtScriptParameters.TabIndex = 1
        '
        'lblScriptParameters
        '
        Me.lblScriptParameters.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblScriptParameters.Location = New System.Drawing.Point(2, 2)
        Me.lblScriptParameters.Name = "lblScriptParameters"
        Me.lblScriptParameters.Size = New System.Drawing.Size(80, 21)
        Me.lblScriptParameters.TabIndex = 0
        Me.lblScriptParameters.Text = "Parameters"
        Me.lblScriptParameters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlScript
        '
        Me.pnlScript.Controls.Add(Me.cbxScripts)
        Me.pnlScript.Controls.Add(Me.lblScript)
        Me.pnlScript.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlScript.Location = New System.Drawing.Point(0, 0)
        Me.pnlScript.Name = "pnlScript"
        Me.pnlScript.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlScript.Size = New System.Drawing.Size(266, 25)
        Me.pnlScript.TabIndex = 0
        '
        'cbxScripts
        '
        Me.cbxScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxScripts.DropDownWidth = 300
        Me.cbxScripts.Location = New System.Drawing.Point(82, 2)
        Me.cbxScripts.Name = "cbxScripts"
        Me.cbxScripts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbxScripts.Size = New System.Drawing.Size(182, 21)
        Me.cbxScripts.TabIndex = 1
        '
        'lblScript
        '
        Me.lblScript.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblScript.Location = New System.Drawing.Point(2, 2)
        Me.lblScript.Name = "lblScript"
        Me.lblScript.Size = New System.Drawing.Size(80, 21)
        Me.lblScript.TabIndex = 0
        Me.lblScript.Text = "Script"
        Me.lblScript.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.pnlTopRight)
        Me.pnlTop.Controls.Add(Me.Splitter2)
        Me.pnlTop.Controls.Add(Me.pnlTopLeft)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(3, 28)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(622, 100)
        Me.pnlTop.TabIndex = 0
        '
        'Splitter2
        '
        Me.Splitter2.Location = New System.Drawing.Point(353, 0)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(3, 100)
        Me.Splitter2.TabIndex = 0
        Me.Splitter2.TabStop = false
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tpMessage)
        Me.tabMain.Controls.Add(Me.tpQuestions)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(636, 406)
        Me.tabMain.TabIndex = 0
        '
        'tpMessage
        '
        Me.tpMessage.BackColor = System.Drawing.SystemColors.Control
        Me.tpMessage.Controls.Add(Me.pnlBody)
        Me.tpMessage.Controls.Add(Me.pnlTop)
        Me.tpMessage.Controls.Add(Me.tsMessage)
        Me.tpMessage.Location = New System.Drawing.Point(4, 22)
        Me.tpMessage.Name = "tpMessage"
        Me.tpMessage.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMessage.Size = New System.Drawing.Size(628, 380)
        Me.tpMessage.TabIndex = 0
        Me.tpMessage.Text = "Message"
        '
        'tsMessage
        '
        Me.tsMessage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnOptions, Me.btnSave, Me.btnClear, Me.btnCancel})
        Me.tsMessage.Location = New System.Drawing.Point(3, 3)
        Me.tsMessage.Name = "tsMessage"
        Me.tsMessage.Size = New System.Drawing.Size(622, 25)
        Me.tsMessage.TabIndex = 0
        '
        'btnOptions
        '
        Me.btnOptions.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUrgent, Me.mnuRootOnly})
        Me.btnOptions.Image = My.Resources.Resources.ToggleChecks
        Me.btnOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(127, 22)
        Me.btnOptions.Text = "Message Options"
        '
        'mnuUrgent
        '
        Me.mnuUrgent.Name = "mnuUrgent"
        Me.mnuUrgent.Size = New System.Drawing.Size(127, 22)
        Me.mnuUrgent.Text = "Urgent"
        Me.mnuUrgent.ToolTipText = "Mark as Urgent"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Selecting this option will mark the message as urgent."
        '
        'mnuRootOnly
        '
        Me.mnuRootOnly.Checked = true
        Me.mnuRootOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuRootOnly.Name = "mnuRootOnly"
        Me.mnuRootOnly.Size = New System.Drawing.Size(127, 22)
        Me.mnuRootOnly.Text = "Root Only"
        Me.mnuRootOnly.ToolTipText = "Root Only"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Select this option to only ask the message"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"to the Root User Console."
        '
        'btnSave
        '
        Me.btnSave.Enabled = false
        Me.btnSave.Image = My.Resources.Resources.Save
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(51, 22)
        Me.btnSave.Text = "Save"
        Me.btnSave.ToolTipText = "Save"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Click to Save the current Message and Questions."
        '
        'btnClear
        '
        Me.btnClear.Image = My.Resources.Resources.ContactInfo
        Me.btnClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(54, 22)
        Me.btnClear.Text = "Clear"
        '
        'btnCancel
        '
        Me.btnCancel.Image = My.Resources.Resources.Cancel
        Me.btnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(63, 22)
        Me.btnCancel.Text = "Cancel"
        '
        'tpQuestions
        '
        Me.tpQuestions.BackColor = System.Drawing.SystemColors.Control
        Me.tpQuestions.Controls.Add(Me.pnlQuestions)
        Me.tpQuestions.Controls.Add(Me.Splitter1)
        Me.tpQuestions.Controls.Add(Me.pnlQuestionList)
        Me.tpQuestions.Controls.Add(Me.tsQuestions)
        Me.tpQuestions.Location = New System.Drawing.Point(4, 22)
        Me.tpQuestions.Name = "tpQuestions"
        Me.tpQuestions.Padding = New System.Windows.Forms.Padding(3)
        Me.tpQuestions.Size = New System.Drawing.Size(628, 380)
        Me.tpQuestions.TabIndex = 1
        Me.tpQuestions.Text = "Questions"
        '
        'pnlQuestions
        '
        Me.pnlQuestions.BackColor = System.Drawing.SystemColors.Control
        Me.pnlQuestions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlQuestions.Location = New System.Drawing.Point(3, 131)
        Me.pnlQuestions.Name = "pnlQuestions"
        Me.pnlQuestions.Size = New System.Drawing.Size(622, 246)
        Me.pnlQuestions.TabIndex = 1
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(3, 128)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(622, 3)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = false
        '
        'pnlQuestionList
        '
        Me.pnlQuestionList.BackColor = System.Drawing.SystemColors.Control
        Me.pnlQuestionList.Controls.Add(Me.lstQuestions)
        Me.pnlQuestionList.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlQuestionList.Location = New System.Drawing.Point(3, 28)
        Me.pnlQuestionList.Name = "pnlQuestionList"
        Me.pnlQuestionList.Size = New System.Drawing.Size(622, 100)
        Me.pnlQuestionList.TabIndex = 14
        '
        'lstQuestions
        '
        Me.lstQuestions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colQuestionName, Me.colQuestionBody, Me.colQuestionOptions})
        Me.lstQuestions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstQuestions.FullRowSelect = true
        Me.lstQuestions.Location = New System.Drawing.Point(0, 0)
        Me.lstQuestions.Name = "lstQuestions"
        Me.lstQuestions.ShowItemToolTips = true
        Me.lstQuestions.Size = New System.Drawing.Size(622, 100)
        Me.lstQuestions.TabIndex = 0
        Me.lstQuestions.UseCompatibleStateImageBehavior = false
        Me.lstQuestions.View = System.Windows.Forms.View.Details
        '
        'colQuestionName
        '
        Me.colQuestionName.Text = "Name"
        Me.colQuestionName.Width = 101
        '
        'colQuestionBody
        '
        Me.colQuestionBody.Text = "Question"
        Me.colQuestionBody.Width = 381
        '
        'colQuestionOptions
        '
        Me.colQuestionOptions.Text = "Options"
        '
        'tsQuestions
        '
        Me.tsQuestions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cbxQuestions, Me.btnNewQuestion, Me.btnRemoveQuestion, Me.ToolStripSeparator1, Me.btnEditQuestion, Me.btnDeleteQuestion})
        Me.tsQuestions.Location = New System.Drawing.Point(3, 3)
        Me.tsQuestions.Name = "tsQuestions"
        Me.tsQuestions.Size = New System.Drawing.Size(622, 25)
        Me.tsQuestions.TabIndex = 0
        '
        'cbxQuestions
        '
        Me.cbxQuestions.Name = "cbxQuestions"
        Me.cbxQuestions.Size = New System.Drawing.Size(150, 25)
        '
        'btnNewQuestion
        '
        Me.btnNewQuestion.Image = My.Resources.Resources.ContactInfo
        Me.btnNewQuestion.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewQuestion.Name = "btnNewQuestion"
        Me.btnNewQuestion.Size = New System.Drawing.Size(100, 22)
        Me.btnNewQuestion.Text = "Add Question"
        '
        'btnRemoveQuestion
        '
        Me.btnRemoveQuestion.Enabled = false
        Me.btnRemoveQuestion.Image = My.Resources.Resources.ContactInfoRemove
        Me.btnRemoveQuestion.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRemoveQuestion.Name = "btnRemoveQuestion"
        Me.btnRemoveQuestion.Size = New System.Drawing.Size(70, 22)
        Me.btnRemoveQuestion.Text = "Remove"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnEditQuestion
        '
        Me.btnEditQuestion.Enabled = false
        Me.btnEditQuestion.Image = My.Resources.Resources.ContactInfoEdit
        Me.btnEditQuestion.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditQuestion.Name = "btnEditQuestion"
        Me.btnEditQuestion.Size = New System.Drawing.Size(47, 22)
        Me.btnEditQuestion.Text = "Edit"
        '
        'btnDeleteQuestion
        '
        Me.btnDeleteQuestion.Enabled = false
        Me.btnDeleteQuestion.Image = My.Resources.Resources.ContactInfoDelete
        Me.btnDeleteQuestion.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteQuestion.Name = "btnDeleteQuestion"
        Me.btnDeleteQuestion.Size = New System.Drawing.Size(60, 22)
        Me.btnDeleteQuestion.Text = "Delete"
        '
        'ucMessageEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tabMain)
        Me.Name = "ucMessageEditor"
        Me.Size = New System.Drawing.Size(636, 406)
        Me.pnlTopLeft.ResumeLayout(false)
        Me.pnlImageURL.ResumeLayout(false)
        Me.pnlImageURL.PerformLayout
        Me.pnlFrom.ResumeLayout(false)
        Me.pnlFrom.PerformLayout
        Me.pnlSubject.ResumeLayout(false)
        Me.pnlSubject.PerformLayout
        Me.pnlName.ResumeLayout(false)
        Me.pnlName.PerformLayout
        Me.pnlBody.ResumeLayout(false)
        Me.pnlTopRight.ResumeLayout(false)
        Me.pnlEndTime.ResumeLayout(false)
        Me.pnlStartTime.ResumeLayout(false)
        Me.pnlScriptParameters.ResumeLayout(false)
        Me.pnlScriptParameters.PerformLayout
        Me.pnlScript.ResumeLayout(false)
        Me.pnlTop.ResumeLayout(false)
        Me.tabMain.ResumeLayout(false)
        Me.tpMessage.ResumeLayout(false)
        Me.tpMessage.PerformLayout
        Me.tsMessage.ResumeLayout(false)
        Me.tsMessage.PerformLayout
        Me.tpQuestions.ResumeLayout(false)
        Me.tpQuestions.PerformLayout
        Me.pnlQuestionList.ResumeLayout(false)
        Me.tsQuestions.ResumeLayout(false)
        Me.tsQuestions.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents pnlTopLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlSubject As System.Windows.Forms.Panel
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents pnlStartTime As System.Windows.Forms.Panel
    Friend WithEvents dtpEndTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEndTime As System.Windows.Forms.Label
    Friend WithEvents dtpStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblStartTime As System.Windows.Forms.Label
    Friend WithEvents pnlEndTime As System.Windows.Forms.Panel
    Friend WithEvents pnlImageURL As System.Windows.Forms.Panel
    Friend WithEvents txtImageURL As System.Windows.Forms.TextBox
    Friend WithEvents lblImageURL As System.Windows.Forms.Label
    Friend WithEvents pnlFrom As System.Windows.Forms.Panel
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents pnlTopRight As System.Windows.Forms.Panel
    Friend WithEvents pnlScriptParameters As System.Windows.Forms.Panel
    Friend WithEvents txtScriptParameters As System.Windows.Forms.TextBox
    Friend WithEvents lblScriptParameters As System.Windows.Forms.Label
    Friend WithEvents pnlScript As System.Windows.Forms.Panel
    Friend WithEvents lblScript As System.Windows.Forms.Label
    Friend WithEvents cbxScripts As System.Windows.Forms.ComboBox
    Friend WithEvents pnlName As System.Windows.Forms.Panel
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents pnlBody As System.Windows.Forms.Panel
    Friend WithEvents lblBody As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tpMessage As System.Windows.Forms.TabPage
    Friend WithEvents tpQuestions As System.Windows.Forms.TabPage
    Friend WithEvents pnlQuestions As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents pnlQuestionList As System.Windows.Forms.Panel
    Friend WithEvents lstQuestions As System.Windows.Forms.ListView
    Friend WithEvents colQuestionName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colQuestionBody As System.Windows.Forms.ColumnHeader
    Friend WithEvents colQuestionOptions As System.Windows.Forms.ColumnHeader
    Friend WithEvents tsQuestions As System.Windows.Forms.ToolStrip
    Friend WithEvents cbxQuestions As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents btnNewQuestion As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnRemoveQuestion As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsMessage As System.Windows.Forms.ToolStrip
    Friend WithEvents btnOptions As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuUrgent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRootOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditQuestion As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtBody As MireVia.TelnoNex
    Friend WithEvents btnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnDeleteQuestion As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtBody1 As MireVia.ucChatInput
End Class
