<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataView))
        Me.lstDataView = New MireVia.LabListView()
        Me.SuspendLayout()
        '
        'lstDataView
        '
        Me.lstDataView.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.lstDataView.AutoRefresh = False
        Me.lstDataView.AutoRefreshTime = -1
        Me.lstDataView.ClientList = Nothing
        Me.lstDataView.ColumnList = Nothing
        Me.lstDataView.ComputersList = Nothing
        Me.lstDataView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDataView.FieldList = Nothing
        Me.lstDataView.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDataView.GroupField = ""
        Me.lstDataView.HiddenList = Nothing
        Me.lstDataView.IDColumn = ""
        Me.lstDataView.ImageList = Nothing
        Me.lstDataView.LabListName = "LabListView"
        Me.lstDataView.ListTag = Nothing
        Me.lstDataView.Location = New System.Drawing.Point(0, 0)
        Me.lstDataView.LocationsList = Nothing
        Me.lstDataView.Name = "lstDataView"
        Me.lstDataView.PageNumber = 1
        Me.lstDataView.PageSize = 30
        Me.lstDataView.SettingsName = "Generic"
        Me.lstDataView.ShowFilterMenu = True
        Me.lstDataView.ShowOptionsMenu = True
        Me.lstDataView.Size = New System.Drawing.Size(797, 311)
        Me.lstDataView.SortField = ""
        Me.lstDataView.SortOrder = 0
        Me.lstDataView.SQLBody = ""
        Me.lstDataView.SQLWhere = ""
        Me.lstDataView.TabIndex = 0
        Me.lstDataView.UsersList = Nothing
        '
        'frmDataView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(797, 311)
        Me.Controls.Add(Me.lstDataView)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmDataView"
        Me.Text = "Data Summary"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstDataView As MireVia.LabListView
End Class
