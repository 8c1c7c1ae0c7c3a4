Partial Class frmAlerts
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

    Friend WithEvents tabAlerts As System.Windows.Forms.TabControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tabAlerts_Alerts As System.Windows.Forms.TabPage
    Friend WithEvents tabAlerts_Tech As System.Windows.Forms.TabPage
    Friend WithEvents tabAlerts_Messages As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstMSGS As System.Windows.Forms.ListView
    Friend WithEvents lstTechs As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnSendMsg As System.Windows.Forms.Button
    Friend WithEvents txtInput As System.Windows.Forms.TextBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents imgsAlerts As System.Windows.Forms.ImageList
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents tabAlerts_Ignored As System.Windows.Forms.TabPage
    Friend WithEvents lstIgnoredAlerts As System.Windows.Forms.ListView
    Friend WithEvents colIgnoredAlerts_Computer As System.Windows.Forms.ColumnHeader
    Friend WithEvents colIgnoredAlerts_Source As System.Windows.Forms.ColumnHeader
    Friend WithEvents colIgnoredAlerts_LastScan As System.Windows.Forms.ColumnHeader
    Friend WithEvents colIgnoredAlerts_Message As System.Windows.Forms.ColumnHeader
    Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents lstAlerts As MireVia.LabListView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlerts))
        Me.tabAlerts = New System.Windows.Forms.TabControl()
        Me.tabAlerts_Alerts = New System.Windows.Forms.TabPage()
        Me.lstAlerts = New MireVia.LabListView()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.tabAlerts_Ignored = New System.Windows.Forms.TabPage()
        Me.lstIgnoredAlerts = New System.Windows.Forms.ListView()
        Me.colIgnoredAlerts_Computer = New System.Windows.Forms.ColumnHeader()
        Me.colIgnoredAlerts_Source = New System.Windows.Forms.ColumnHeader()
        Me.colIgnoredAlerts_LastScan = New System.Windows.Forms.ColumnHeader()
        Me.colIgnoredAlerts_Message = New System.Windows.Forms.ColumnHeader()
        Me.imgsAlerts = New System.Windows.Forms.ImageList(Me.components)
        Me.Splitter4 = New System.Windows.Forms.Splitter()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.tabAlerts_Tech = New System.Windows.Forms.TabPage()
        Me.tabAlerts_Messages = New System.Windows.Forms.TabPage()
        Me.lstMSGS = New System.Windows.Forms.ListView()
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.lstTechs = New System.Windows.Forms.ListView()
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.txtInput = New System.Windows.Forms.TextBox()
        Me.btnSendMsg = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tabAlerts.SuspendLayout()
        Me.tabAlerts_Alerts.SuspendLayout()
        Me.tabAlerts_Ignored.SuspendLayout()
        Me.tabAlerts_Messages.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabAlerts
        '
        Me.tabAlerts.Controls.Add(Me.tabAlerts_Alerts)
        Me.tabAlerts.Controls.Add(Me.tabAlerts_Ignored)
        Me.tabAlerts.Controls.Add(Me.tabAlerts_Tech)
        Me.tabAlerts.Controls.Add(Me.tabAlerts_Messages)
        Me.tabAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabAlerts.ImageList = Me.ImageList1
        Me.tabAlerts.Location = New System.Drawing.Point(0, 0)
        Me.tabAlerts.Name = "tabAlerts"
        Me.tabAlerts.SelectedIndex = 0
        Me.tabAlerts.Size = New System.Drawing.Size(873, 439)
        Me.tabAlerts.TabIndex = 1
        '
        'tabAlerts_Alerts
        '
        Me.tabAlerts_Alerts.BackColor = System.Drawing.Color.Transparent
        Me.tabAlerts_Alerts.Controls.Add(Me.lstAlerts)
        Me.tabAlerts_Alerts.Controls.Add(Me.Splitter2)
        Me.tabAlerts_Alerts.Controls.Add(Me.txtDescription)
        Me.tabAlerts_Alerts.ImageIndex = 8
        Me.tabAlerts_Alerts.Location = New System.Drawing.Point(4, 23)
        Me.tabAlerts_Alerts.Name = "tabAlerts_Alerts"
        Me.tabAlerts_Alerts.Size = New System.Drawing.Size(865, 412)
        Me.tabAlerts_Alerts.TabIndex = 0
        Me.tabAlerts_Alerts.Tag = "Active Alerts"
        Me.tabAlerts_Alerts.Text = "Active Alerts"
        Me.tabAlerts_Alerts.ToolTipText = "Shows a simple list of all the Remote Agents running on your system."
        Me.tabAlerts_Alerts.UseVisualStyleBackColor = True
        '
        'lstAlerts
        '
        Me.lstAlerts.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstAlerts.AutoRefresh = False
        Me.lstAlerts.AutoRefreshTime = -1
        Me.lstAlerts.ClientList = Nothing
        Me.lstAlerts.ColumnList = Nothing
        Me.lstAlerts.ComputersList = Nothing
        Me.lstAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAlerts.FieldList = Nothing
        Me.lstAlerts.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAlerts.GroupField = ""
        Me.lstAlerts.HiddenList = Nothing
        Me.lstAlerts.IDColumn = ""
        Me.lstAlerts.ImageList = Nothing
        Me.lstAlerts.LabListName = "LabListView"
        Me.lstAlerts.ListTag = Nothing
        Me.lstAlerts.Location = New System.Drawing.Point(0, 0)
        Me.lstAlerts.LocationsList = Nothing
        Me.lstAlerts.Name = "lstAlerts"
        Me.lstAlerts.objDB = Nothing
        Me.lstAlerts.PageNumber = 1
        Me.lstAlerts.PageSize = 30
        Me.lstAlerts.SettingsName = "Generic"
        Me.lstAlerts.ShowFilterMenu = True
        Me.lstAlerts.ShowOptionsMenu = True
        Me.lstAlerts.Size = New System.Drawing.Size(865, 363)
        Me.lstAlerts.SortField = ""
        Me.lstAlerts.SortOrder = MireVia.modEnums.SortOrder.Descending
        Me.lstAlerts.SQLBody = ""
        Me.lstAlerts.SQLWhere = ""
        Me.lstAlerts.TabIndex = 8
        Me.lstAlerts.UsersList = Nothing
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(0, 363)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(865, 3)
        Me.Splitter2.TabIndex = 7
        Me.Splitter2.TabStop = False
        '
        'txtDescription
        '
        Me.txtDescription.BackColor = System.Drawing.Color.White
        Me.txtDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtDescription.Location = New System.Drawing.Point(0, 366)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(865, 46)
        Me.txtDescription.TabIndex = 6
        '
        'tabAlerts_Ignored
        '
        Me.tabAlerts_Ignored.Controls.Add(Me.lstIgnoredAlerts)
        Me.tabAlerts_Ignored.Controls.Add(Me.Splitter4)
        Me.tabAlerts_Ignored.Controls.Add(Me.TextBox1)
        Me.tabAlerts_Ignored.ImageIndex = 9
        Me.tabAlerts_Ignored.Location = New System.Drawing.Point(4, 23)
        Me.tabAlerts_Ignored.Name = "tabAlerts_Ignored"
        Me.tabAlerts_Ignored.Size = New System.Drawing.Size(865, 412)
        Me.tabAlerts_Ignored.TabIndex = 6
        Me.tabAlerts_Ignored.Text = "Monitor Exclusions"
        Me.tabAlerts_Ignored.ToolTipText = "Displays Alerts that have been ignored."
        Me.tabAlerts_Ignored.UseVisualStyleBackColor = True
        '
        'lstIgnoredAlerts
        '
        Me.lstIgnoredAlerts.AutoArrange = False
        Me.lstIgnoredAlerts.BackColor = System.Drawing.SystemColors.Window
        Me.lstIgnoredAlerts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIgnoredAlerts_Computer, Me.colIgnoredAlerts_Source, Me.colIgnoredAlerts_LastScan, Me.colIgnoredAlerts_Message})
        Me.lstIgnoredAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstIgnoredAlerts.FullRowSelect = True
        Me.lstIgnoredAlerts.Location = New System.Drawing.Point(0, 0)
        Me.lstIgnoredAlerts.Name = "lstIgnoredAlerts"
        Me.lstIgnoredAlerts.Size = New System.Drawing.Size(865, 363)
        Me.lstIgnoredAlerts.SmallImageList = Me.imgsAlerts
        Me.lstIgnoredAlerts.TabIndex = 2
        Me.lstIgnoredAlerts.Tag = "1"
        Me.lstIgnoredAlerts.UseCompatibleStateImageBehavior = False
        Me.lstIgnoredAlerts.View = System.Windows.Forms.View.Details
        '
        'colIgnoredAlerts_Computer
        '
        Me.colIgnoredAlerts_Computer.Text = "Computer"
        '
        'colIgnoredAlerts_Source
        '
        Me.colIgnoredAlerts_Source.Text = "Monitor"
        '
        'colIgnoredAlerts_LastScan
        '
        Me.colIgnoredAlerts_LastScan.Text = "Identity Field"
        Me.colIgnoredAlerts_LastScan.Width = 123
        '
        'colIgnoredAlerts_Message
        '
        Me.colIgnoredAlerts_Message.Text = "Original Alert Date"
        Me.colIgnoredAlerts_Message.Width = 200
        '
        'imgsAlerts
        '
        Me.imgsAlerts.ImageStream = CType(resources.GetObject("imgsAlerts.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgsAlerts.TransparentColor = System.Drawing.Color.Transparent
        Me.imgsAlerts.Images.SetKeyName(0, "Information.ico")
        Me.imgsAlerts.Images.SetKeyName(1, "Error.ico")
        Me.imgsAlerts.Images.SetKeyName(2, "Minor.ico")
        Me.imgsAlerts.Images.SetKeyName(3, "Major.ico")
        Me.imgsAlerts.Images.SetKeyName(4, "Critical.ico")
        Me.imgsAlerts.Images.SetKeyName(5, "view_sort_ascending.png")
        Me.imgsAlerts.Images.SetKeyName(6, "view_sort_descending.png")
        Me.imgsAlerts.Images.SetKeyName(7, "Blank.png")
        '
        'Splitter4
        '
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter4.Location = New System.Drawing.Point(0, 363)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(865, 3)
        Me.Splitter4.TabIndex = 9
        Me.Splitter4.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TextBox1.Location = New System.Drawing.Point(0, 366)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(865, 46)
        Me.TextBox1.TabIndex = 8
        '
        'tabAlerts_Tech
        '
        Me.tabAlerts_Tech.ImageIndex = 5
        Me.tabAlerts_Tech.Location = New System.Drawing.Point(4, 23)
        Me.tabAlerts_Tech.Name = "tabAlerts_Tech"
        Me.tabAlerts_Tech.Size = New System.Drawing.Size(865, 412)
        Me.tabAlerts_Tech.TabIndex = 4
        Me.tabAlerts_Tech.Text = "Technicians"
        Me.tabAlerts_Tech.ToolTipText = "Shows the Availability Status of your Technicians"
        Me.tabAlerts_Tech.UseVisualStyleBackColor = True
        '
        'tabAlerts_Messages
        '
        Me.tabAlerts_Messages.Controls.Add(Me.lstMSGS)
        Me.tabAlerts_Messages.Controls.Add(Me.Splitter1)
        Me.tabAlerts_Messages.Controls.Add(Me.lstTechs)
        Me.tabAlerts_Messages.Controls.Add(Me.pnlBottom)
        Me.tabAlerts_Messages.ImageIndex = 7
        Me.tabAlerts_Messages.Location = New System.Drawing.Point(4, 23)
        Me.tabAlerts_Messages.Name = "tabAlerts_Messages"
        Me.tabAlerts_Messages.Size = New System.Drawing.Size(865, 412)
        Me.tabAlerts_Messages.TabIndex = 5
        Me.tabAlerts_Messages.Text = "Messaging and Status"
        Me.tabAlerts_Messages.ToolTipText = "Shows any messages waiting for you from other technicians."
        Me.tabAlerts_Messages.UseVisualStyleBackColor = True
        '
        'lstMSGS
        '
        Me.lstMSGS.AutoArrange = False
        Me.lstMSGS.BackColor = System.Drawing.SystemColors.Window
        Me.lstMSGS.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13, Me.ColumnHeader14})
        Me.lstMSGS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMSGS.FullRowSelect = True
        Me.lstMSGS.Location = New System.Drawing.Point(0, 0)
        Me.lstMSGS.MultiSelect = False
        Me.lstMSGS.Name = "lstMSGS"
        Me.lstMSGS.Size = New System.Drawing.Size(541, 387)
        Me.lstMSGS.TabIndex = 3
        Me.lstMSGS.Tag = "1"
        Me.lstMSGS.UseCompatibleStateImageBehavior = False
        Me.lstMSGS.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Date"
        Me.ColumnHeader13.Width = 78
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Message"
        Me.ColumnHeader14.Width = 291
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter1.Location = New System.Drawing.Point(541, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 387)
        Me.Splitter1.TabIndex = 6
        Me.Splitter1.TabStop = False
        '
        'lstTechs
        '
        Me.lstTechs.AutoArrange = False
        Me.lstTechs.BackColor = System.Drawing.SystemColors.Window
        Me.lstTechs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11})
        Me.lstTechs.Dock = System.Windows.Forms.DockStyle.Right
        Me.lstTechs.FullRowSelect = True
        Me.lstTechs.Location = New System.Drawing.Point(544, 0)
        Me.lstTechs.MultiSelect = False
        Me.lstTechs.Name = "lstTechs"
        Me.lstTechs.Size = New System.Drawing.Size(321, 387)
        Me.lstTechs.TabIndex = 4
        Me.lstTechs.Tag = "1"
        Me.lstTechs.UseCompatibleStateImageBehavior = False
        Me.lstTechs.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Technician"
        Me.ColumnHeader9.Width = 108
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Status"
        Me.ColumnHeader10.Width = 67
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Message"
        Me.ColumnHeader11.Width = 139
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.txtInput)
        Me.pnlBottom.Controls.Add(Me.btnSendMsg)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 387)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlBottom.Size = New System.Drawing.Size(865, 25)
        Me.pnlBottom.TabIndex = 5
        '
        'txtInput
        '
        Me.txtInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtInput.Location = New System.Drawing.Point(2, 2)
        Me.txtInput.Name = "txtInput"
        Me.txtInput.Size = New System.Drawing.Size(786, 20)
        Me.txtInput.TabIndex = 0
        '
        'btnSendMsg
        '
        Me.btnSendMsg.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSendMsg.Location = New System.Drawing.Point(788, 2)
        Me.btnSendMsg.Name = "btnSendMsg"
        Me.btnSendMsg.Size = New System.Drawing.Size(75, 21)
        Me.btnSendMsg.TabIndex = 1
        Me.btnSendMsg.Text = "Send"
        Me.btnSendMsg.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "Critical.ico")
        Me.ImageList1.Images.SetKeyName(9, "Ignored.ico")
        '
        'frmAlerts
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(873, 439)
        Me.Controls.Add(Me.tabAlerts)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmAlerts"
        Me.Tag = "Alerts"
        Me.Text = "Alerts & Information"
        Me.tabAlerts.ResumeLayout(False)
        Me.tabAlerts_Alerts.ResumeLayout(False)
        Me.tabAlerts_Alerts.PerformLayout()
        Me.tabAlerts_Ignored.ResumeLayout(False)
        Me.tabAlerts_Ignored.PerformLayout()
        Me.tabAlerts_Messages.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
