<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMessages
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucMessages))
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.btnNewMessage = New System.Windows.Forms.ToolStripButton()
        Me.btnEditMessage = New System.Windows.Forms.ToolStripButton()
        Me.btnDelMessage = New System.Windows.Forms.ToolStripButton()
        Me.btnSendMessage = New System.Windows.Forms.ToolStripButton()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteResponses = New System.Windows.Forms.ToolStripButton()
        Me.pnlMessage = New System.Windows.Forms.Panel()
        Me.lstMessages = New System.Windows.Forms.ListView()
        Me.colMsgID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMsgName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMsgSubject = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMsgFrom = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMsgStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.tsItems = New System.Windows.Forms.ToolStrip()
        Me.lblType = New System.Windows.Forms.ToolStripLabel()
        Me.cbxItemType = New System.Windows.Forms.ToolStripComboBox()
        Me.lblID = New System.Windows.Forms.ToolStripLabel()
        Me.cbxItemID = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.tsMain.SuspendLayout()
        Me.tsItems.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewMessage, Me.btnEditMessage, Me.btnDelMessage, Me.btnSendMessage, Me.btnRefresh, Me.btnDeleteResponses})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(665, 25)
        Me.tsMain.Stretch = True
        Me.tsMain.TabIndex = 0
        Me.tsMain.Text = "ToolStrip1"
        '
        'btnNewMessage
        '
        Me.btnNewMessage.Image = CType(resources.GetObject("btnNewMessage.Image"), System.Drawing.Image)
        Me.btnNewMessage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewMessage.Name = "btnNewMessage"
        Me.btnNewMessage.Size = New System.Drawing.Size(100, 22)
        Me.btnNewMessage.Text = "New Message"
        '
        'btnEditMessage
        '
        Me.btnEditMessage.Enabled = False
        Me.btnEditMessage.Image = My.Resources.Resources.EditMessage
        Me.btnEditMessage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditMessage.Name = "btnEditMessage"
        Me.btnEditMessage.Size = New System.Drawing.Size(96, 22)
        Me.btnEditMessage.Text = "Edit Message"
        '
        'btnDelMessage
        '
        Me.btnDelMessage.Enabled = False
        Me.btnDelMessage.Image = My.Resources.Resources.DeleteMessage
        Me.btnDelMessage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDelMessage.Name = "btnDelMessage"
        Me.btnDelMessage.Size = New System.Drawing.Size(109, 22)
        Me.btnDelMessage.Text = "Delete Message"
        '
        'btnSendMessage
        '
        Me.btnSendMessage.Enabled = False
        Me.btnSendMessage.Image = CType(resources.GetObject("btnSendMessage.Image"), System.Drawing.Image)
        Me.btnSendMessage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSendMessage.Name = "btnSendMessage"
        Me.btnSendMessage.Size = New System.Drawing.Size(102, 22)
        Me.btnSendMessage.Text = "Send Message"
        '
        'btnRefresh
        '
        Me.btnRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnRefresh.Image = My.Resources.Resources.Refresh_16x16
        Me.btnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(66, 22)
        Me.btnRefresh.Text = "Refresh"
        '
        'btnDeleteResponses
        '
        Me.btnDeleteResponses.Enabled = False
        Me.btnDeleteResponses.Image = My.Resources.Resources.DeleteResponses
        Me.btnDeleteResponses.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteResponses.Name = "btnDeleteResponses"
        Me.btnDeleteResponses.Size = New System.Drawing.Size(118, 22)
        Me.btnDeleteResponses.Text = "Delete Responses"
        '
        'pnlMessage
        '
        Me.pnlMessage.AutoScroll = True
        Me.pnlMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMessage.Location = New System.Drawing.Point(0, 144)
        Me.pnlMessage.Name = "pnlMessage"
        Me.pnlMessage.Size = New System.Drawing.Size(665, 244)
        Me.pnlMessage.TabIndex = 1
        '
        'lstMessages
        '
        Me.lstMessages.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colMsgID, Me.colMsgName, Me.colMsgSubject, Me.colMsgFrom, Me.colMsgStatus})
        Me.lstMessages.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstMessages.FullRowSelect = True
        Me.lstMessages.Location = New System.Drawing.Point(0, 0)
        Me.lstMessages.MultiSelect = False
        Me.lstMessages.Name = "lstMessages"
        Me.lstMessages.ShowItemToolTips = True
        Me.lstMessages.Size = New System.Drawing.Size(665, 141)
        Me.lstMessages.TabIndex = 2
        Me.lstMessages.UseCompatibleStateImageBehavior = False
        Me.lstMessages.View = System.Windows.Forms.View.Details
        '
        'colMsgID
        '
        Me.colMsgID.Text = "ID"
        Me.colMsgID.Width = 0
        '
        'colMsgName
        '
        Me.colMsgName.Text = "Name"
        Me.colMsgName.Width = 100
        '
        'colMsgSubject
        '
        Me.colMsgSubject.Text = "Subject"
        Me.colMsgSubject.Width = 200
        '
        'colMsgFrom
        '
        Me.colMsgFrom.Text = "From"
        Me.colMsgFrom.Width = 140
        '
        'colMsgStatus
        '
        Me.colMsgStatus.Text = "Status"
        Me.colMsgStatus.Width = 200
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 141)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(665, 3)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'tsItems
        '
        Me.tsItems.Dock = System.Windows.Forms.DockStyle.None
        Me.tsItems.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblType, Me.cbxItemType, Me.lblID, Me.cbxItemID})
        Me.tsItems.Location = New System.Drawing.Point(0, 25)
        Me.tsItems.Name = "tsItems"
        Me.tsItems.Size = New System.Drawing.Size(665, 25)
        Me.tsItems.Stretch = True
        Me.tsItems.TabIndex = 4
        Me.tsItems.Text = "ToolStrip1"
        '
        'lblType
        '
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(50, 22)
        Me.lblType.Text = "Send To"
        '
        'cbxItemType
        '
        Me.cbxItemType.Name = "cbxItemType"
        Me.cbxItemType.Size = New System.Drawing.Size(121, 25)
        '
        'lblID
        '
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(81, 22)
        Me.lblID.Text = "Select an Item"
        '
        'cbxItemID
        '
        Me.cbxItemID.AutoToolTip = True
        Me.cbxItemID.Name = "cbxItemID"
        Me.cbxItemID.Overflow = System.Windows.Forms.ToolStripItemOverflow.[Never]
        Me.cbxItemID.Size = New System.Drawing.Size(250, 25)
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.AutoScroll = True
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.pnlMessage)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Splitter1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.lstMessages)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(665, 388)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(665, 438)
        Me.ToolStripContainer1.TabIndex = 5
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tsMain)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tsItems)
        '
        'ucMessages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Name = "ucMessages"
        Me.Size = New System.Drawing.Size(665, 438)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.tsItems.ResumeLayout(False)
        Me.tsItems.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents pnlMessage As System.Windows.Forms.Panel
    Friend WithEvents lstMessages As System.Windows.Forms.ListView
    Friend WithEvents colMsgID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMsgName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMsgSubject As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMsgFrom As System.Windows.Forms.ColumnHeader
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents btnNewMessage As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDelMessage As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSendMessage As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsItems As System.Windows.Forms.ToolStrip
    Friend WithEvents lblType As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cbxItemType As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents lblID As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cbxItemID As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents btnEditMessage As System.Windows.Forms.ToolStripButton
    Friend WithEvents colMsgStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnDeleteResponses As System.Windows.Forms.ToolStripButton

End Class
