<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScriptLog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Me.llvLogs.SaveListInfo()
        Settings.setObjectBounds(Me)
        Me.tTip.Dispose()
        g_OpenWindows.Close(Me, Nothing)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents llvLogs As MireVia.LabListView
    Friend WithEvents txtEditField As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScriptLog))
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.ToolBar1 = New System.Windows.Forms.ToolBar()
    Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.llvLogs = New MireVia.LabListView()
    Me.Splitter1 = New System.Windows.Forms.Splitter()
    Me.txtDescription = New System.Windows.Forms.TextBox()
    Me.txtEditField = New System.Windows.Forms.TextBox()
    Me.Panel2.SuspendLayout()
    Me.SuspendLayout()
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
    '
    'ToolBar1
    '
    Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1})
    Me.ToolBar1.DropDownArrows = True
    Me.ToolBar1.ImageList = Me.ImageList1
    Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
    Me.ToolBar1.Name = "ToolBar1"
    Me.ToolBar1.ShowToolTips = True
    Me.ToolBar1.Size = New System.Drawing.Size(431, 42)
    Me.ToolBar1.TabIndex = 2
    '
    'ToolBarButton1
    '
    Me.ToolBarButton1.ImageIndex = 6
    Me.ToolBarButton1.Name = "ToolBarButton1"
    Me.ToolBarButton1.Text = "Refresh"
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.llvLogs)
    Me.Panel2.Controls.Add(Me.Splitter1)
    Me.Panel2.Controls.Add(Me.txtDescription)
    Me.Panel2.Controls.Add(Me.txtEditField)
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel2.Location = New System.Drawing.Point(0, 42)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(431, 271)
    Me.Panel2.TabIndex = 4
    '
    'llvLogs
    '
    Me.llvLogs.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
    Me.llvLogs.AutoRefresh = False
    Me.llvLogs.AutoRefreshTime = -1
    Me.llvLogs.ColumnList = Nothing
    Me.llvLogs.Dock = System.Windows.Forms.DockStyle.Fill
    Me.llvLogs.FieldList = Nothing
    Me.llvLogs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.llvLogs.GroupField = ""
    Me.llvLogs.HiddenList = Nothing
    Me.llvLogs.IDColumn = ""
    Me.llvLogs.ImageList = Nothing
    Me.llvLogs.ListTag = Nothing
    Me.llvLogs.Location = New System.Drawing.Point(0, 0)
    Me.llvLogs.Name = "llvLogs"
    Me.llvLogs.PageNumber = 1
    Me.llvLogs.PageSize = 30
    Me.llvLogs.SettingsName = "Generic"
    Me.llvLogs.ShowFilterMenu = False
    Me.llvLogs.ShowOptionsMenu = False
    Me.llvLogs.Size = New System.Drawing.Size(431, 187)
    Me.llvLogs.SortField = ""
    Me.llvLogs.SortOrder = MireVia.LabListView.ListSortOrder.Ascending
    Me.llvLogs.SQLBody = ""
    Me.llvLogs.SQLWhere = ""
    Me.llvLogs.TabIndex = 5
    '
    'Splitter1
    '
    Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Splitter1.Location = New System.Drawing.Point(0, 187)
    Me.Splitter1.Name = "Splitter1"
    Me.Splitter1.Size = New System.Drawing.Size(431, 3)
    Me.Splitter1.TabIndex = 4
    Me.Splitter1.TabStop = False
    '
    'txtDescription
    '
    Me.txtDescription.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.txtDescription.Location = New System.Drawing.Point(0, 190)
    Me.txtDescription.Multiline = True
    Me.txtDescription.Name = "txtDescription"
    Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtDescription.Size = New System.Drawing.Size(431, 81)
    Me.txtDescription.TabIndex = 3
    '
    'txtEditField
    '
    Me.txtEditField.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txtEditField.Location = New System.Drawing.Point(420, 287)
    Me.txtEditField.Name = "txtEditField"
    Me.txtEditField.Size = New System.Drawing.Size(100, 13)
    Me.txtEditField.TabIndex = 2
    Me.txtEditField.Visible = False
    '
    'frmScriptLog
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(431, 313)
    Me.Controls.Add(Me.Panel2)
    Me.Controls.Add(Me.ToolBar1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Name = "frmScriptLog"
    Me.Tag = "Config"
    Me.Text = "Script Logs"
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
