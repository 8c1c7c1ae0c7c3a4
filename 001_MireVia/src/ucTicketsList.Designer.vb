<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTicketsList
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
        Me.pnlReading = New System.Windows.Forms.Panel()
        Me.wbReading = New System.Windows.Forms.WebBrowser()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.lstTickets = New MireVia.LabListView()
        Me.pnlReading.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlReading
        '
        Me.pnlReading.Controls.Add(Me.wbReading)
        Me.pnlReading.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlReading.Location = New System.Drawing.Point(0, 243)
        Me.pnlReading.Name = "pnlReading"
        Me.pnlReading.Size = New System.Drawing.Size(870, 210)
        Me.pnlReading.TabIndex = 13
        '
        'wbReading
        '
        Me.wbReading.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbReading.Location = New System.Drawing.Point(0, 0)
        Me.wbReading.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbReading.Name = "wbReading"
        Me.wbReading.Size = New System.Drawing.Size(870, 210)
        Me.wbReading.TabIndex = 6
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 240)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(870, 3)
        Me.Splitter1.TabIndex = 14
        Me.Splitter1.TabStop = False
        '
        'lstTickets
        '
        Me.lstTickets.AutoRefresh = False
        Me.lstTickets.AutoRefreshTime = -1
        Me.lstTickets.ColumnList = Nothing
        Me.lstTickets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTickets.FieldList = Nothing
        Me.lstTickets.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTickets.GroupField = ""
        Me.lstTickets.HiddenList = Nothing
        Me.lstTickets.IDColumn = ""
        Me.lstTickets.ImageList = Nothing
        Me.lstTickets.ListTag = Nothing
        Me.lstTickets.Location = New System.Drawing.Point(0, 0)
        Me.lstTickets.Name = "lstTickets"
        Me.lstTickets.PageNumber = 1
        Me.lstTickets.PageSize = 30
        Me.lstTickets.SettingsName = "Generic"
        Me.lstTickets.Size = New System.Drawing.Size(870, 240)
        Me.lstTickets.SortField = ""
        Me.lstTickets.SortOrder = 1
        Me.lstTickets.SQLBody = ""
        Me.lstTickets.SQLWhere = ""
        Me.lstTickets.TabIndex = 12
        '
        'ucTicketsList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lstTickets)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlReading)
        Me.Name = "ucTicketsList"
        Me.Size = New System.Drawing.Size(870, 453)
        Me.pnlReading.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstTickets As MireVia.LabListView
    Friend WithEvents pnlReading As System.Windows.Forms.Panel
    Friend WithEvents wbReading As System.Windows.Forms.WebBrowser
    Friend WithEvents Splitter1 As Splitter
End Class
