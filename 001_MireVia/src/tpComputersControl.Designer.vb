<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class tpComputersControl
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
        Me.LabListView = New LabListView()
        Me.SuspendLayout()
        '
        'LabListView
        '
        Me.LabListView.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
        Me.LabListView.AutoRefresh = False
        Me.LabListView.AutoRefreshTime = -1
        Me.LabListView.ClientList = Nothing
        Me.LabListView.ColumnList = Nothing
        Me.LabListView.ComputersList = Nothing
        Me.LabListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabListView.FieldList = Nothing
        Me.LabListView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabListView.GroupField = ""
        Me.LabListView.HiddenList = Nothing
        Me.LabListView.IDColumn = ""
        Me.LabListView.ImageList = Nothing
        Me.LabListView.LabListName = "LabListView"
        Me.LabListView.ListTag = Nothing
        Me.LabListView.Location = New System.Drawing.Point(0, 0)
        Me.LabListView.LocationsList = Nothing
        Me.LabListView.Name = "LabListView"
        Me.LabListView.objDB = Nothing
        Me.LabListView.PageNumber = 1
        Me.LabListView.PageSize = 30
        Me.LabListView.SettingsName = "Generic1"
        Me.LabListView.ShowFilterMenu = True
        Me.LabListView.ShowOptionsMenu = True
        Me.LabListView.Size = New System.Drawing.Size(697, 491)
        Me.LabListView.SortField = ""
        Me.LabListView.SortOrder = 1
        Me.LabListView.SQLBody = ""
        Me.LabListView.SQLWhere = ""
        Me.LabListView.TabIndex = 0
        Me.LabListView.UsersList = Nothing
        '
        'tpComputersControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabListView)
        Me.Name = "tpComputersControl"
        Me.Size = New System.Drawing.Size(697, 491)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabListView As LabListView
End Class
