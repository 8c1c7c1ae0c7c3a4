<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPasswords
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
        Me.lstPasswords = New MireVia.LabListView()
        Me.SuspendLayout()
        '
        'lstPasswords
        '
        Me.lstPasswords.AutoRefresh = False
        Me.lstPasswords.AutoRefreshTime = -1
        Me.lstPasswords.ColumnList = Nothing
        Me.lstPasswords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPasswords.FieldList = Nothing
        Me.lstPasswords.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPasswords.GroupField = ""
        Me.lstPasswords.HiddenList = Nothing
        Me.lstPasswords.IDColumn = ""
        Me.lstPasswords.ImageList = Nothing
        Me.lstPasswords.ListTag = Nothing
        Me.lstPasswords.Location = New System.Drawing.Point(0, 0)
        Me.lstPasswords.Name = "lstPasswords"
        Me.lstPasswords.PageNumber = 1
        Me.lstPasswords.PageSize = 30
        Me.lstPasswords.SettingsName = "Generic"
        Me.lstPasswords.Size = New System.Drawing.Size(488, 339)
        Me.lstPasswords.SortField = ""
        Me.lstPasswords.SortOrder = 1
        Me.lstPasswords.SQLBody = ""
        Me.lstPasswords.SQLWhere = ""
        Me.lstPasswords.TabIndex = 0
        '
        'ucPasswords
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lstPasswords)
        Me.Name = "ucPasswords"
        Me.Size = New System.Drawing.Size(488, 339)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstPasswords As MireVia.LabListView
End Class
