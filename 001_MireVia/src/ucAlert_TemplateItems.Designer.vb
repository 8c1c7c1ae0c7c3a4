<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAlert_TemplateItems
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAlert_TemplateItems))
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.btnNew = New System.Windows.Forms.ToolStripButton()
        Me.btnEdit = New System.Windows.Forms.ToolStripButton()
        Me.btnDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDuplicate = New System.Windows.Forms.ToolStripButton()
        Me.tspCloseButton = New System.Windows.Forms.ToolStripButton()
        Me.lstAlertTemplates = New MireVia.LabListView()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNew, Me.btnEdit, Me.btnDelete, Me.ToolStripSeparator1, Me.btnDuplicate, Me.tspCloseButton})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(508, 25)
        Me.tsMain.TabIndex = 0
        '
        'btnNew
        '
        Me.btnNew.Image = CType(resources.GetObject("btnNew.Image"), System.Drawing.Image)
        Me.btnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(79, 22)
        Me.btnNew.Text = "New Alert"
        '
        'btnEdit
        '
        Me.btnEdit.Enabled = False
        Me.btnEdit.Image = CType(resources.GetObject("btnEdit.Image"), System.Drawing.Image)
        Me.btnEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(75, 22)
        Me.btnEdit.Text = "Edit Alert"
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(88, 22)
        Me.btnDelete.Text = "Delete Alert"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnDuplicate
        '
        Me.btnDuplicate.Enabled = False
        Me.btnDuplicate.Image = CType(resources.GetObject("btnDuplicate.Image"), System.Drawing.Image)
        Me.btnDuplicate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDuplicate.Name = "btnDuplicate"
        Me.btnDuplicate.Size = New System.Drawing.Size(105, 22)
        Me.btnDuplicate.Text = "Duplicate Alert"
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
        'lstAlertTemplates
        '
        Me.lstAlertTemplates.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstAlertTemplates.AutoRefresh = False
        Me.lstAlertTemplates.AutoRefreshTime = -1
        Me.lstAlertTemplates.ClientList = Nothing
        Me.lstAlertTemplates.ColumnList = Nothing
        Me.lstAlertTemplates.ComputersList = Nothing
        Me.lstAlertTemplates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAlertTemplates.FieldList = Nothing
        Me.lstAlertTemplates.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAlertTemplates.GroupField = ""
        Me.lstAlertTemplates.HiddenList = Nothing
        Me.lstAlertTemplates.IDColumn = ""
        Me.lstAlertTemplates.ImageList = Nothing
        Me.lstAlertTemplates.LabListName = "LabListView"
        Me.lstAlertTemplates.ListTag = Nothing
        Me.lstAlertTemplates.Location = New System.Drawing.Point(0, 25)
        Me.lstAlertTemplates.LocationsList = Nothing
        Me.lstAlertTemplates.Name = "lstAlertTemplates"
        Me.lstAlertTemplates.objDB = Nothing
        Me.lstAlertTemplates.PageNumber = 1
        Me.lstAlertTemplates.PageSize = 30
        Me.lstAlertTemplates.SettingsName = "Generic"
        Me.lstAlertTemplates.ShowFilterMenu = True
        Me.lstAlertTemplates.ShowOptionsMenu = True
        Me.lstAlertTemplates.Size = New System.Drawing.Size(508, 175)
        Me.lstAlertTemplates.SortField = ""
        Me.lstAlertTemplates.SortOrder = 0
        Me.lstAlertTemplates.SQLBody = ""
        Me.lstAlertTemplates.SQLWhere = ""
        Me.lstAlertTemplates.TabIndex = 1
        Me.lstAlertTemplates.UsersList = Nothing
        '
        'ucAlert_TemplateItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lstAlertTemplates)
        Me.Controls.Add(Me.tsMain)
        Me.Name = "ucAlert_TemplateItems"
        Me.Size = New System.Drawing.Size(508, 200)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents lstAlertTemplates As MireVia.LabListView
    Friend WithEvents btnDuplicate As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tspCloseButton As System.Windows.Forms.ToolStripButton

End Class
