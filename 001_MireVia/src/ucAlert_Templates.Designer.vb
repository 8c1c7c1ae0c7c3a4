<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAlert_Templates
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAlert_Templates))
        Me.lstTemplates = New System.Windows.Forms.ListView()
        Me.colTemplate_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTemplate_Name = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTemplate_Comment = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTemplate_LastUser = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTemplate_LastDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTemplate_Alerts = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tsTemplates = New System.Windows.Forms.ToolStrip()
        Me.btnNew = New System.Windows.Forms.ToolStripButton()
        Me.btnEdit = New System.Windows.Forms.ToolStripButton()
        Me.btnDelete = New System.Windows.Forms.ToolStripButton()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tspCloseButton = New System.Windows.Forms.ToolStripButton()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.UcAlert_TemplateItems1 = New MireVia.ucAlert_TemplateItems()
        Me.tsTemplates.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstTemplates
        '
        Me.lstTemplates.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTemplate_ID, Me.colTemplate_Name, Me.colTemplate_Comment, Me.colTemplate_LastUser, Me.colTemplate_LastDate, Me.colTemplate_Alerts})
        Me.lstTemplates.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstTemplates.FullRowSelect = True
        Me.lstTemplates.Location = New System.Drawing.Point(0, 25)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(631, 174)
        Me.lstTemplates.TabIndex = 1
        Me.lstTemplates.UseCompatibleStateImageBehavior = False
        Me.lstTemplates.View = System.Windows.Forms.View.Details
        '
        'colTemplate_ID
        '
        Me.colTemplate_ID.Text = "TemplateID"
        Me.colTemplate_ID.Width = 0
        '
        'colTemplate_Name
        '
        Me.colTemplate_Name.Text = "Name"
        Me.colTemplate_Name.Width = 103
        '
        'colTemplate_Comment
        '
        Me.colTemplate_Comment.Text = "Comment"
        Me.colTemplate_Comment.Width = 253
        '
        'colTemplate_LastUser
        '
        Me.colTemplate_LastUser.Text = "Last User"
        Me.colTemplate_LastUser.Width = 102
        '
        'colTemplate_LastDate
        '
        Me.colTemplate_LastDate.Text = "Last Edit"
        Me.colTemplate_LastDate.Width = 104
        '
        'colTemplate_Alerts
        '
        Me.colTemplate_Alerts.Text = "Alerts"
        '
        'tsTemplates
        '
        Me.tsTemplates.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNew, Me.btnEdit, Me.btnDelete, Me.btnRefresh, Me.tspCloseButton})
        Me.tsTemplates.Location = New System.Drawing.Point(0, 0)
        Me.tsTemplates.Name = "tsTemplates"
        Me.tsTemplates.Size = New System.Drawing.Size(631, 25)
        Me.tsTemplates.TabIndex = 2
        Me.tsTemplates.Text = "ToolStrip1"
        '
        'btnNew
        '
        Me.btnNew.Image = CType(resources.GetObject("btnNew.Image"), System.Drawing.Image)
        Me.btnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(104, 22)
        Me.btnNew.Text = "New Template"
        '
        'btnEdit
        '
        Me.btnEdit.Enabled = False
        Me.btnEdit.Image = CType(resources.GetObject("btnEdit.Image"), System.Drawing.Image)
        Me.btnEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(100, 22)
        Me.btnEdit.Text = "Edit Template"
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(126, 22)
        Me.btnDelete.Text = "Delete Template(s)"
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
        'tspCloseButton
        '
        Me.tspCloseButton.Image = My.Resources.Resources.Cancel
        Me.tspCloseButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspCloseButton.Name = "tspCloseButton"
        Me.tspCloseButton.Size = New System.Drawing.Size(56, 22)
        Me.tspCloseButton.Text = "Close"
        Me.tspCloseButton.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 199)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(631, 3)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'UcAlert_TemplateItems1
        '
        Me.UcAlert_TemplateItems1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcAlert_TemplateItems1.Enabled = False
        Me.UcAlert_TemplateItems1.Location = New System.Drawing.Point(0, 202)
        Me.UcAlert_TemplateItems1.Name = "UcAlert_TemplateItems1"
        Me.UcAlert_TemplateItems1.Size = New System.Drawing.Size(631, 190)
        Me.UcAlert_TemplateItems1.TabIndex = 0
        '
        'ucAlert_Templates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UcAlert_TemplateItems1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.lstTemplates)
        Me.Controls.Add(Me.tsTemplates)
        Me.Name = "ucAlert_Templates"
        Me.Size = New System.Drawing.Size(631, 392)
        Me.tsTemplates.ResumeLayout(False)
        Me.tsTemplates.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents UcAlert_TemplateItems1 As ucAlert_TemplateItems
    Friend WithEvents lstTemplates As System.Windows.Forms.ListView
    Friend WithEvents tsTemplates As ToolStrip
    Friend WithEvents btnNew As ToolStripButton
    Friend WithEvents btnEdit As ToolStripButton
    Friend WithEvents btnDelete As ToolStripButton
    Friend WithEvents Splitter1 As Splitter
    Friend WithEvents colTemplate_Name As ColumnHeader
    Friend WithEvents colTemplate_Comment As ColumnHeader
    Friend WithEvents colTemplate_LastUser As ColumnHeader
    Friend WithEvents colTemplate_LastDate As ColumnHeader
    Friend WithEvents colTemplate_Alerts As ColumnHeader
    Friend WithEvents btnRefresh As ToolStripButton
    Friend WithEvents colTemplate_ID As ColumnHeader
    Friend WithEvents tspCloseButton As ToolStripButton
End Class
