<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTrayMenuDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.btnCancel = New System.Windows.Forms.ToolStripButton()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.pnlNameLabels = New System.Windows.Forms.Panel()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.pnlName = New System.Windows.Forms.Panel()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.pnlText = New System.Windows.Forms.Panel()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.lblText = New System.Windows.Forms.Label()
        Me.chkRootOnly = New System.Windows.Forms.CheckBox()
        Me.pnlImageURL = New System.Windows.Forms.Panel()
        Me.txtImageURL = New System.Windows.Forms.TextBox()
        Me.lblImageURL = New System.Windows.Forms.Label()
        Me.pnlAction = New System.Windows.Forms.Panel()
        Me.cbxAction = New System.Windows.Forms.ComboBox()
        Me.lblAction = New System.Windows.Forms.Label()
        Me.pnlExe = New System.Windows.Forms.Panel()
        Me.pnlExeParameters = New System.Windows.Forms.Panel()
        Me.txtExeParameters = New System.Windows.Forms.TextBox()
        Me.lblExeParameters = New System.Windows.Forms.Label()
        Me.pnlExePath = New System.Windows.Forms.Panel()
        Me.txtExePath = New System.Windows.Forms.TextBox()
        Me.lblExePath = New System.Windows.Forms.Label()
        Me.lblExeHeader = New System.Windows.Forms.Label()
        Me.pnlMenu = New System.Windows.Forms.Panel()
        Me.subMenus = New MireVia.ucTrayMenus()
        Me.lnlMenuHeader = New System.Windows.Forms.Label()
        Me.pnlMessage = New System.Windows.Forms.Panel()
        Me.pnlMessageBody = New System.Windows.Forms.Panel()
        Me.txtMessageBody = New System.Windows.Forms.RichTextBox()
        Me.pnlMessageSize = New System.Windows.Forms.Panel()
        Me.lblMessageBody = New System.Windows.Forms.Label()
        Me.lblSize = New System.Windows.Forms.Label()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.pnlMessageImageURL = New System.Windows.Forms.Panel()
        Me.txtMessageImageURL = New System.Windows.Forms.TextBox()
        Me.lblMessageImageURL = New System.Windows.Forms.Label()
        Me.pnlMessageTitle = New System.Windows.Forms.Panel()
        Me.txtMessageTitle = New System.Windows.Forms.TextBox()
        Me.lblMessageTitle = New System.Windows.Forms.Label()
        Me.lblMessageHeader = New System.Windows.Forms.Label()
        Me.pnlScript = New System.Windows.Forms.Panel()
        Me.pnlScriptParameters = New System.Windows.Forms.Panel()
        Me.txtScriptParameters = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlScriptID = New System.Windows.Forms.Panel()
        Me.cbxScripts = New System.Windows.Forms.ComboBox()
        Me.lblScriptID = New System.Windows.Forms.Label()
        Me.lblScriptHeader = New System.Windows.Forms.Label()
        Me.pnlURL = New System.Windows.Forms.Panel()
        Me.pnlURLParameters = New System.Windows.Forms.Panel()
        Me.txtURL = New System.Windows.Forms.TextBox()
        Me.lblURL = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tsMain.SuspendLayout()
        Me.pnlNameLabels.SuspendLayout()
        Me.pnlName.SuspendLayout()
        Me.pnlText.SuspendLayout()
        Me.pnlImageURL.SuspendLayout()
        Me.pnlAction.SuspendLayout()
        Me.pnlExe.SuspendLayout()
        Me.pnlExeParameters.SuspendLayout()
        Me.pnlExePath.SuspendLayout()
        Me.pnlMenu.SuspendLayout()
        Me.pnlMessage.SuspendLayout()
        Me.pnlMessageBody.SuspendLayout()
        Me.pnlMessageSize.SuspendLayout()
        Me.pnlMessageImageURL.SuspendLayout()
        Me.pnlMessageTitle.SuspendLayout()
        Me.pnlScript.SuspendLayout()
        Me.pnlScriptParameters.SuspendLayout()
        Me.pnlScriptID.SuspendLayout()
        Me.pnlURL.SuspendLayout()
        Me.pnlURLParameters.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCancel, Me.btnSave})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(424, 25)
        Me.tsMain.TabIndex = 6
        '
        'btnCancel
        '
        Me.btnCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnCancel.Image = My.Resources.Resources.Cancel
        Me.btnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(63, 22)
        Me.btnCancel.Text = "Cancel"
        '
        'btnSave
        '
        Me.btnSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnSave.Enabled = False
        Me.btnSave.Image = My.Resources.Resources.Save
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(51, 22)
        Me.btnSave.Text = "Save"
        '
        'pnlNameLabels
        '
        Me.pnlNameLabels.BackColor = System.Drawing.SystemColors.Control
        Me.pnlNameLabels.Controls.Add(Me.lblDescription)
        Me.pnlNameLabels.Controls.Add(Me.lblName)
        Me.pnlNameLabels.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNameLabels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlNameLabels.Location = New System.Drawing.Point(0, 25)
        Me.pnlNameLabels.Name = "pnlNameLabels"
        Me.pnlNameLabels.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlNameLabels.Size = New System.Drawing.Size(424, 22)
        Me.pnlNameLabels.TabIndex = 7
        '
        'lblDescription
        '
        Me.lblDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescription.Location = New System.Drawing.Point(122, 2)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(300, 18)
        Me.lblDescription.TabIndex = 1
        Me.lblDescription.Text = "Description - Appears as a ToolTip on the Menu Item"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblName
        '
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblName.Location = New System.Drawing.Point(2, 2)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(120, 18)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = " Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtName
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtName.Location = New System.Drawing.Point(2, 2)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(120, 20)
        Me.txtName.TabIndex = 0
        '
        'pnlName
        '
        Me.pnlName.Controls.Add(Me.txtDescription)
        Me.pnlName.Controls.Add(Me.txtName)
        Me.pnlName.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlName.Location = New System.Drawing.Point(0, 47)
        Me.pnlName.Name = "pnlName"
        Me.pnlName.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlName.Size = New System.Drawing.Size(424, 25)
        Me.pnlName.TabIndex = 8
        '
        'txtDescription
        '
        Me.txtDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDescription.Location = New System.Drawing.Point(122, 2)
        Me.txtDescription.MaxLength = 512
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(300, 20)
        Me.txtDescription.TabIndex = 1
        '
        'pnlText
        '
        Me.pnlText.Controls.Add(Me.txtText)
        Me.pnlText.Controls.Add(Me.lblText)
        Me.pnlText.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlText.Location = New System.Drawing.Point(0, 72)
        Me.pnlText.Name = "pnlText"
        Me.pnlText.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlText.Size = New System.Drawing.Size(424, 25)
        Me.pnlText.TabIndex = 9
        '
        'txtText
        '
        Me.txtText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtText.Location = New System.Drawing.Point(122, 2)
        Me.txtText.MaxLength = 100
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(300, 20)
        Me.txtText.TabIndex = 1
        '
        'lblText
        '
        Me.lblText.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblText.Location = New System.Drawing.Point(2, 2)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(120, 21)
        Me.lblText.TabIndex = 0
        Me.lblText.Text = "Menu Text"
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkRootOnly
        '
        Me.chkRootOnly.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkRootOnly.Location = New System.Drawing.Point(302, 2)
        Me.chkRootOnly.Name = "chkRootOnly"
        Me.chkRootOnly.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkRootOnly.Size = New System.Drawing.Size(120, 21)
        Me.chkRootOnly.TabIndex = 2
        Me.chkRootOnly.Text = "Root Only"
        Me.chkRootOnly.UseVisualStyleBackColor = True
        '
        'pnlImageURL
        '
        Me.pnlImageURL.Controls.Add(Me.txtImageURL)
        Me.pnlImageURL.Controls.Add(Me.lblImageURL)
        Me.pnlImageURL.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlImageURL.Location = New System.Drawing.Point(0, 97)
        Me.pnlImageURL.Name = "pnlImageURL"
        Me.pnlImageURL.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlImageURL.Size = New System.Drawing.Size(424, 25)
        Me.pnlImageURL.TabIndex = 10
        '
        'txtImageURL
        '
        Me.txtImageURL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtImageURL.Location = New System.Drawing.Point(122, 2)
        Me.txtImageURL.MaxLength = 255
        Me.txtImageURL.Name = "txtImageURL"
        Me.txtImageURL.Size = New System.Drawing.Size(300, 20)
        Me.txtImageURL.TabIndex = 1
        '
        'lblImageURL
        '
        Me.lblImageURL.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblImageURL.Location = New System.Drawing.Point(2, 2)
        Me.lblImageURL.Name = "lblImageURL"
        Me.lblImageURL.Size = New System.Drawing.Size(120, 21)
        Me.lblImageURL.TabIndex = 0
        Me.lblImageURL.Text = "16x16 Image URL"
        Me.lblImageURL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlAction
        '
        Me.pnlAction.Controls.Add(Me.cbxAction)
        Me.pnlAction.Controls.Add(Me.lblAction)
        Me.pnlAction.Controls.Add(Me.chkRootOnly)
        Me.pnlAction.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAction.Location = New System.Drawing.Point(0, 122)
        Me.pnlAction.Name = "pnlAction"
        Me.pnlAction.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlAction.Size = New System.Drawing.Size(424, 25)
        Me.pnlAction.TabIndex = 11
        '
        'cbxAction
        '
        Me.cbxAction.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbxAction.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbxAction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAction.FormattingEnabled = True
        Me.cbxAction.Items.AddRange(New Object() {"EXE", "MENU", "MESSAGE", "SCRIPT", "SVCEXE", "URL"})
        Me.cbxAction.Location = New System.Drawing.Point(122, 2)
        Me.cbxAction.Name = "cbxAction"
        Me.cbxAction.Size = New System.Drawing.Size(180, 21)
        Me.cbxAction.TabIndex = 3
        '
        'lblAction
        '
        Me.lblAction.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAction.Location = New System.Drawing.Point(2, 2)
        Me.lblAction.Name = "lblAction"
        Me.lblAction.Size = New System.Drawing.Size(120, 21)
        Me.lblAction.TabIndex = 0
        Me.lblAction.Text = "Menu Action"
        Me.lblAction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlExe
        '
        Me.pnlExe.Controls.Add(Me.pnlExeParameters)
        Me.pnlExe.Controls.Add(Me.pnlExePath)
        Me.pnlExe.Controls.Add(Me.lblExeHeader)
        Me.pnlExe.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlExe.Location = New System.Drawing.Point(0, 147)
        Me.pnlExe.Name = "pnlExe"
        Me.pnlExe.Size = New System.Drawing.Size(424, 68)
        Me.pnlExe.TabIndex = 12
        '
        'pnlExeParameters
        '
        Me.pnlExeParameters.Controls.Add(Me.txtExeParameters)
        Me.pnlExeParameters.Controls.Add(Me.lblExeParameters)
        Me.pnlExeParameters.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlExeParameters.Location = New System.Drawing.Point(0, 43)
        Me.pnlExeParameters.Name = "pnlExeParameters"
        Me.pnlExeParameters.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlExeParameters.Size = New System.Drawing.Size(424, 25)
        Me.pnlExeParameters.TabIndex = 1
        '
        'txtExeParameters
        '
        Me.txtExeParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtExeParameters.Location = New System.Drawing.Point(122, 2)
        Me.txtExeParameters.Name = "txtExeParameters"
        Me.txtExeParameters.Size = New System.Drawing.Size(300, 20)
        Me.txtExeParameters.TabIndex = 1
        '
        'lblExeParameters
        '
        Me.lblExeParameters.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblExeParameters.Location = New System.Drawing.Point(2, 2)
        Me.lblExeParameters.Name = "lblExeParameters"
        Me.lblExeParameters.Size = New System.Drawing.Size(120, 21)
        Me.lblExeParameters.TabIndex = 0
        Me.lblExeParameters.Text = "Parameters"
        Me.lblExeParameters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlExePath
        '
        Me.pnlExePath.Controls.Add(Me.txtExePath)
        Me.pnlExePath.Controls.Add(Me.lblExePath)
        Me.pnlExePath.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlExePath.Location = New System.Drawing.Point(0, 18)
        Me.pnlExePath.Name = "pnlExePath"
        Me.pnlExePath.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlExePath.Size = New System.Drawing.Size(424, 25)
        Me.pnlExePath.TabIndex = 0
        '
        'txtExePath
        '
        Me.txtExePath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtExePath.Location = New System.Drawing.Point(122, 2)
        Me.txtExePath.Name = "txtExePath"
        Me.txtExePath.Size = New System.Drawing.Size(300, 20)
        Me.txtExePath.TabIndex = 1
        '
        'lblExePath
        '
        Me.lblExePath.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblExePath.Location = New System.Drawing.Point(2, 2)
        Me.lblExePath.Name = "lblExePath"
        Me.lblExePath.Size = New System.Drawing.Size(120, 21)
        Me.lblExePath.TabIndex = 0
        Me.lblExePath.Text = "File Path"
        Me.lblExePath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExeHeader
        '
        Me.lblExeHeader.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblExeHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblExeHeader.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblExeHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblExeHeader.Name = "lblExeHeader"
        Me.lblExeHeader.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblExeHeader.Size = New System.Drawing.Size(424, 18)
        Me.lblExeHeader.TabIndex = 2
        Me.lblExeHeader.Text = "Executable Settings"
        Me.lblExeHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMenu
        '
        Me.pnlMenu.Controls.Add(Me.subMenus)
        Me.pnlMenu.Controls.Add(Me.lnlMenuHeader)
        Me.pnlMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMenu.Location = New System.Drawing.Point(0, 215)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(424, 150)
        Me.pnlMenu.TabIndex = 13
        '
        'subMenus
        '
        Me.subMenus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.subMenus.Location = New System.Drawing.Point(0, 18)
        Me.subMenus.Name = "subMenus"
        Me.subMenus.Size = New System.Drawing.Size(424, 132)
        Me.subMenus.TabIndex = 1
        '
        'lnlMenuHeader
        '
        Me.lnlMenuHeader.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lnlMenuHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lnlMenuHeader.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lnlMenuHeader.Location = New System.Drawing.Point(0, 0)
        Me.lnlMenuHeader.Name = "lnlMenuHeader"
        Me.lnlMenuHeader.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lnlMenuHeader.Size = New System.Drawing.Size(424, 18)
        Me.lnlMenuHeader.TabIndex = 0
        Me.lnlMenuHeader.Text = "Sub Menu Settings"
        Me.lnlMenuHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMessage
        '
        Me.pnlMessage.Controls.Add(Me.pnlMessageBody)
        Me.pnlMessage.Controls.Add(Me.pnlMessageImageURL)
        Me.pnlMessage.Controls.Add(Me.pnlMessageTitle)
        Me.pnlMessage.Controls.Add(Me.lblMessageHeader)
        Me.pnlMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMessage.Location = New System.Drawing.Point(0, 365)
        Me.pnlMessage.Name = "pnlMessage"
        Me.pnlMessage.Size = New System.Drawing.Size(424, 250)
        Me.pnlMessage.TabIndex = 14
        '
        'pnlMessageBody
        '
        Me.pnlMessageBody.Controls.Add(Me.txtMessageBody)
        Me.pnlMessageBody.Controls.Add(Me.pnlMessageSize)
        Me.pnlMessageBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMessageBody.Location = New System.Drawing.Point(0, 68)
        Me.pnlMessageBody.Name = "pnlMessageBody"
        Me.pnlMessageBody.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMessageBody.Size = New System.Drawing.Size(424, 182)
        Me.pnlMessageBody.TabIndex = 2
        '
        'txtMessageBody
        '
        Me.txtMessageBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMessageBody.EnableAutoDragDrop = True
        Me.txtMessageBody.Location = New System.Drawing.Point(2, 27)
        Me.txtMessageBody.Name = "txtMessageBody"
        Me.txtMessageBody.Size = New System.Drawing.Size(420, 153)
        Me.txtMessageBody.TabIndex = 4
        Me.txtMessageBody.Text = ""
        '
        'pnlMessageSize
        '
        Me.pnlMessageSize.Controls.Add(Me.lblMessageBody)
        Me.pnlMessageSize.Controls.Add(Me.lblSize)
        Me.pnlMessageSize.Controls.Add(Me.txtWidth)
        Me.pnlMessageSize.Controls.Add(Me.txtHeight)
        Me.pnlMessageSize.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMessageSize.Location = New System.Drawing.Point(2, 2)
        Me.pnlMessageSize.Name = "pnlMessageSize"
        Me.pnlMessageSize.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.pnlMessageSize.Size = New System.Drawing.Size(420, 25)
        Me.pnlMessageSize.TabIndex = 2
        '
        'lblMessageBody
        '
        Me.lblMessageBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMessageBody.Location = New System.Drawing.Point(0, 2)
        Me.lblMessageBody.Name = "lblMessageBody"
        Me.lblMessageBody.Size = New System.Drawing.Size(200, 21)
        Me.lblMessageBody.TabIndex = 0
        Me.lblMessageBody.Text = "Message Body"
        Me.lblMessageBody.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSize
        '
        Me.lblSize.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSize.Location = New System.Drawing.Point(200, 2)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(100, 21)
        Me.lblSize.TabIndex = 1
        Me.lblSize.Text = "Window Size W/H"
        Me.lblSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWidth
        '
        Me.txtWidth.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtWidth.Location = New System.Drawing.Point(300, 2)
        Me.txtWidth.MaxLength = 11
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(60, 20)
        Me.txtWidth.TabIndex = 2
        '
        'txtHeight
        '
        Me.txtHeight.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtHeight.Location = New System.Drawing.Point(360, 2)
        Me.txtHeight.MaxLength = 11
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(60, 20)
        Me.txtHeight.TabIndex = 3
        '
        'pnlMessageImageURL
        '
        Me.pnlMessageImageURL.Controls.Add(Me.txtMessageImageURL)
        Me.pnlMessageImageURL.Controls.Add(Me.lblMessageImageURL)
        Me.pnlMessageImageURL.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMessageImageURL.Location = New System.Drawing.Point(0, 43)
        Me.pnlMessageImageURL.Name = "pnlMessageImageURL"
        Me.pnlMessageImageURL.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMessageImageURL.Size = New System.Drawing.Size(424, 25)
        Me.pnlMessageImageURL.TabIndex = 4
        '
        'txtMessageImageURL
        '
        Me.txtMessageImageURL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMessageImageURL.Location = New System.Drawing.Point(120, 2)
        Me.txtMessageImageURL.Name = "txtMessageImageURL"
        Me.txtMessageImageURL.Size = New System.Drawing.Size(302, 20)
        Me.txtMessageImageURL.TabIndex = 1
        '
        'lblMessageImageURL
        '
        Me.lblMessageImageURL.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMessageImageURL.Location = New System.Drawing.Point(2, 2)
        Me.lblMessageImageURL.Name = "lblMessageImageURL"
        Me.lblMessageImageURL.Size = New System.Drawing.Size(118, 21)
        Me.lblMessageImageURL.TabIndex = 0
        Me.lblMessageImageURL.Text = "Image URL"
        Me.lblMessageImageURL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMessageTitle
        '
        Me.pnlMessageTitle.Controls.Add(Me.txtMessageTitle)
        Me.pnlMessageTitle.Controls.Add(Me.lblMessageTitle)
        Me.pnlMessageTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMessageTitle.Location = New System.Drawing.Point(0, 18)
        Me.pnlMessageTitle.Name = "pnlMessageTitle"
        Me.pnlMessageTitle.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMessageTitle.Size = New System.Drawing.Size(424, 25)
        Me.pnlMessageTitle.TabIndex = 1
        '
        'txtMessageTitle
        '
        Me.txtMessageTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMessageTitle.Location = New System.Drawing.Point(122, 2)
        Me.txtMessageTitle.MaxLength = 255
        Me.txtMessageTitle.Name = "txtMessageTitle"
        Me.txtMessageTitle.Size = New System.Drawing.Size(300, 20)
        Me.txtMessageTitle.TabIndex = 1
        '
        'lblMessageTitle
        '
        Me.lblMessageTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMessageTitle.Location = New System.Drawing.Point(2, 2)
        Me.lblMessageTitle.Name = "lblMessageTitle"
        Me.lblMessageTitle.Size = New System.Drawing.Size(120, 21)
        Me.lblMessageTitle.TabIndex = 0
        Me.lblMessageTitle.Text = "Message Title"
        Me.lblMessageTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMessageHeader
        '
        Me.lblMessageHeader.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblMessageHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMessageHeader.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblMessageHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblMessageHeader.Name = "lblMessageHeader"
        Me.lblMessageHeader.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblMessageHeader.Size = New System.Drawing.Size(424, 18)
        Me.lblMessageHeader.TabIndex = 0
        Me.lblMessageHeader.Text = "Message Settings"
        Me.lblMessageHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlScript
        '
        Me.pnlScript.Controls.Add(Me.pnlScriptParameters)
        Me.pnlScript.Controls.Add(Me.pnlScriptID)
        Me.pnlScript.Controls.Add(Me.lblScriptHeader)
        Me.pnlScript.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlScript.Location = New System.Drawing.Point(0, 615)
        Me.pnlScript.Name = "pnlScript"
        Me.pnlScript.Size = New System.Drawing.Size(424, 68)
        Me.pnlScript.TabIndex = 15
        '
        'pnlScriptParameters
        '
        Me.pnlScriptParameters.Controls.Add(Me.txtScriptParameters)
        Me.pnlScriptParameters.Controls.Add(Me.Label2)
        Me.pnlScriptParameters.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlScriptParameters.Location = New System.Drawing.Point(0, 43)
        Me.pnlScriptParameters.Name = "pnlScriptParameters"
        Me.pnlScriptParameters.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlScriptParameters.Size = New System.Drawing.Size(424, 25)
        Me.pnlScriptParameters.TabIndex = 2
        '
        'txtScriptParameters
        '
        Me.txtScriptParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtScriptParameters.Location = New System.Drawing.Point(122, 2)
        Me.txtScriptParameters.Name = "txtScriptParameters"
        Me.txtScriptParameters.Size = New System.Drawing.Size(300, 20)
        Me.txtScriptParameters.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Script Parameters"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlScriptID
        '
        Me.pnlScriptID.Controls.Add(Me.cbxScripts)
        Me.pnlScriptID.Controls.Add(Me.lblScriptID)
        Me.pnlScriptID.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlScriptID.Location = New System.Drawing.Point(0, 18)
        Me.pnlScriptID.Name = "pnlScriptID"
        Me.pnlScriptID.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlScriptID.Size = New System.Drawing.Size(424, 25)
        Me.pnlScriptID.TabIndex = 1
        '
        'cbxScripts
        '
        Me.cbxScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxScripts.FormattingEnabled = True
        Me.cbxScripts.Location = New System.Drawing.Point(122, 2)
        Me.cbxScripts.Name = "cbxScripts"
        Me.cbxScripts.Size = New System.Drawing.Size(300, 21)
        Me.cbxScripts.TabIndex = 1
        '
        'lblScriptID
        '
        Me.lblScriptID.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblScriptID.Location = New System.Drawing.Point(2, 2)
        Me.lblScriptID.Name = "lblScriptID"
        Me.lblScriptID.Size = New System.Drawing.Size(120, 21)
        Me.lblScriptID.TabIndex = 0
        Me.lblScriptID.Text = "Select a Script"
        Me.lblScriptID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblScriptHeader
        '
        Me.lblScriptHeader.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblScriptHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblScriptHeader.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblScriptHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblScriptHeader.Name = "lblScriptHeader"
        Me.lblScriptHeader.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblScriptHeader.Size = New System.Drawing.Size(424, 18)
        Me.lblScriptHeader.TabIndex = 0
        Me.lblScriptHeader.Text = "Script Settings"
        Me.lblScriptHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlURL
        '
        Me.pnlURL.Controls.Add(Me.pnlURLParameters)
        Me.pnlURL.Controls.Add(Me.Label1)
        Me.pnlURL.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlURL.Location = New System.Drawing.Point(0, 683)
        Me.pnlURL.Name = "pnlURL"
        Me.pnlURL.Size = New System.Drawing.Size(424, 43)
        Me.pnlURL.TabIndex = 16
        '
        'pnlURLParameters
        '
        Me.pnlURLParameters.Controls.Add(Me.txtURL)
        Me.pnlURLParameters.Controls.Add(Me.lblURL)
        Me.pnlURLParameters.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlURLParameters.Location = New System.Drawing.Point(0, 18)
        Me.pnlURLParameters.Name = "pnlURLParameters"
        Me.pnlURLParameters.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlURLParameters.Size = New System.Drawing.Size(424, 25)
        Me.pnlURLParameters.TabIndex = 1
        '
        'txtURL
        '
        Me.txtURL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtURL.Location = New System.Drawing.Point(122, 2)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(300, 20)
        Me.txtURL.TabIndex = 1
        '
        'lblURL
        '
        Me.lblURL.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblURL.Location = New System.Drawing.Point(2, 2)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.Size = New System.Drawing.Size(120, 21)
        Me.lblURL.TabIndex = 0
        Me.lblURL.Text = "URL"
        Me.lblURL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Size = New System.Drawing.Size(424, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "URL Settings"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmTrayMenuDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 147)
        Me.Controls.Add(Me.pnlURL)
        Me.Controls.Add(Me.pnlScript)
        Me.Controls.Add(Me.pnlMessage)
        Me.Controls.Add(Me.pnlMenu)
        Me.Controls.Add(Me.pnlExe)
        Me.Controls.Add(Me.pnlAction)
        Me.Controls.Add(Me.pnlImageURL)
        Me.Controls.Add(Me.pnlText)
        Me.Controls.Add(Me.pnlName)
        Me.Controls.Add(Me.pnlNameLabels)
        Me.Controls.Add(Me.tsMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(430, 175)
        Me.Name = "frmTrayMenuDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Custom Tray Menu Editor"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.pnlNameLabels.ResumeLayout(False)
        Me.pnlName.ResumeLayout(False)
        Me.pnlName.PerformLayout()
        Me.pnlText.ResumeLayout(False)
        Me.pnlText.PerformLayout()
        Me.pnlImageURL.ResumeLayout(False)
        Me.pnlImageURL.PerformLayout()
        Me.pnlAction.ResumeLayout(False)
        Me.pnlExe.ResumeLayout(False)
        Me.pnlExeParameters.ResumeLayout(False)
        Me.pnlExeParameters.PerformLayout()
        Me.pnlExePath.ResumeLayout(False)
        Me.pnlExePath.PerformLayout()
        Me.pnlMenu.ResumeLayout(False)
        Me.pnlMessage.ResumeLayout(False)
        Me.pnlMessageBody.ResumeLayout(False)
        Me.pnlMessageSize.ResumeLayout(False)
        Me.pnlMessageSize.PerformLayout()
        Me.pnlMessageImageURL.ResumeLayout(False)
        Me.pnlMessageImageURL.PerformLayout()
        Me.pnlMessageTitle.ResumeLayout(False)
        Me.pnlMessageTitle.PerformLayout()
        Me.pnlScript.ResumeLayout(False)
        Me.pnlScriptParameters.ResumeLayout(False)
        Me.pnlScriptParameters.PerformLayout()
        Me.pnlScriptID.ResumeLayout(False)
        Me.pnlURL.ResumeLayout(False)
        Me.pnlURLParameters.ResumeLayout(False)
        Me.pnlURLParameters.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents btnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlNameLabels As System.Windows.Forms.Panel
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents pnlName As System.Windows.Forms.Panel
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents pnlText As System.Windows.Forms.Panel
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents chkRootOnly As System.Windows.Forms.CheckBox
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents pnlImageURL As System.Windows.Forms.Panel
    Friend WithEvents txtImageURL As System.Windows.Forms.TextBox
    Friend WithEvents lblImageURL As System.Windows.Forms.Label
    Friend WithEvents pnlAction As System.Windows.Forms.Panel
    Friend WithEvents lblAction As System.Windows.Forms.Label
    Friend WithEvents cbxAction As System.Windows.Forms.ComboBox
    Friend WithEvents pnlExe As System.Windows.Forms.Panel
    Friend WithEvents pnlExeParameters As System.Windows.Forms.Panel
    Friend WithEvents pnlExePath As System.Windows.Forms.Panel
    Friend WithEvents pnlMenu As System.Windows.Forms.Panel
    Friend WithEvents pnlMessage As System.Windows.Forms.Panel
    Friend WithEvents txtExeParameters As System.Windows.Forms.TextBox
    Friend WithEvents lblExeParameters As System.Windows.Forms.Label
    Friend WithEvents txtExePath As System.Windows.Forms.TextBox
    Friend WithEvents lblExePath As System.Windows.Forms.Label
    Friend WithEvents lblExeHeader As System.Windows.Forms.Label
    Friend WithEvents lnlMenuHeader As System.Windows.Forms.Label
    Friend WithEvents subMenus As ucTrayMenus
    Friend WithEvents lblMessageHeader As System.Windows.Forms.Label
    Friend WithEvents pnlMessageTitle As System.Windows.Forms.Panel
    Friend WithEvents txtMessageTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblMessageTitle As System.Windows.Forms.Label
    Friend WithEvents pnlMessageBody As System.Windows.Forms.Panel
    Friend WithEvents pnlMessageSize As System.Windows.Forms.Panel
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents lblMessageBody As System.Windows.Forms.Label
    Friend WithEvents pnlScript As System.Windows.Forms.Panel
    Friend WithEvents pnlScriptParameters As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlScriptID As System.Windows.Forms.Panel
    Friend WithEvents lblScriptID As System.Windows.Forms.Label
    Friend WithEvents lblScriptHeader As System.Windows.Forms.Label
    Friend WithEvents txtScriptParameters As System.Windows.Forms.TextBox
    Friend WithEvents cbxScripts As System.Windows.Forms.ComboBox
    Friend WithEvents pnlURL As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlURLParameters As System.Windows.Forms.Panel
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents lblURL As System.Windows.Forms.Label
    Friend WithEvents txtMessageBody As System.Windows.Forms.RichTextBox
    Friend WithEvents pnlMessageImageURL As System.Windows.Forms.Panel
    Friend WithEvents txtMessageImageURL As System.Windows.Forms.TextBox
    Friend WithEvents lblMessageImageURL As System.Windows.Forms.Label
End Class
