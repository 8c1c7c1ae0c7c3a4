<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMaintenance_TimeFrames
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucMaintenance_TimeFrames))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnNew = New System.Windows.Forms.ToolStripButton()
        Me.btnEdit = New System.Windows.Forms.ToolStripButton()
        Me.btnDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDuplicate = New System.Windows.Forms.ToolStripButton()
        Me.tsbCloseButton = New System.Windows.Forms.ToolStripButton()
        Me.lstMaintenanceWindow = New System.Windows.Forms.ListView()
        Me.col_MWID = New System.Windows.Forms.ColumnHeader()
        Me.col_MWDays = New System.Windows.Forms.ColumnHeader()
        Me.col_MWTimeStart = New System.Windows.Forms.ColumnHeader()
        Me.col_MWDuration = New System.Windows.Forms.ColumnHeader()
        Me.col_MWMode = New System.Windows.Forms.ColumnHeader()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNew, Me.btnEdit, Me.btnDelete, Me.ToolStripSeparator1, Me.btnDuplicate, Me.tsbCloseButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(494, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnNew
        '
        Me.btnNew.Image = CType(resources.GetObject("btnNew.Image"), System.Drawing.Image)
        Me.btnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(87, 22)
        Me.btnNew.Text = "New Frame"
        '
        'btnEdit
        '
        Me.btnEdit.Enabled = False
        Me.btnEdit.Image = CType(resources.GetObject("btnEdit.Image"), System.Drawing.Image)
        Me.btnEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(83, 22)
        Me.btnEdit.Text = "&Edit Frame"
        Me.btnEdit.ToolTipText = "Edit Frame" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to edit the selected" & _
    " Time Frame."
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(109, 22)
        Me.btnDelete.Text = "Delete Frame(s)"
        Me.btnDelete.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        Me.btnDelete.ToolTipText = "Delete Frame" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to delete the selected " & _
    "Time Frame."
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
        Me.btnDuplicate.Size = New System.Drawing.Size(126, 22)
        Me.btnDuplicate.Text = "Duplicate Frame(s)"
        '
        'tsbCloseButton
        '
        Me.tsbCloseButton.Image = My.Resources.Resources.Cancel
        Me.tsbCloseButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCloseButton.Name = "tsbCloseButton"
        Me.tsbCloseButton.Size = New System.Drawing.Size(56, 22)
        Me.tsbCloseButton.Text = "Close"
        Me.tsbCloseButton.Visible = False
        '
        'lstMaintenanceWindow
        '
        Me.lstMaintenanceWindow.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_MWID, Me.col_MWDays, Me.col_MWTimeStart, Me.col_MWDuration, Me.col_MWMode})
        Me.lstMaintenanceWindow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMaintenanceWindow.FullRowSelect = True
        Me.lstMaintenanceWindow.Location = New System.Drawing.Point(0, 25)
        Me.lstMaintenanceWindow.Name = "lstMaintenanceWindow"
        Me.lstMaintenanceWindow.ShowItemToolTips = True
        Me.lstMaintenanceWindow.Size = New System.Drawing.Size(494, 184)
        Me.lstMaintenanceWindow.TabIndex = 2
        Me.lstMaintenanceWindow.UseCompatibleStateImageBehavior = False
        Me.lstMaintenanceWindow.View = System.Windows.Forms.View.Details
        '
        'col_MWID
        '
        Me.col_MWID.Text = "ID"
        Me.col_MWID.Width = 0
        '
        'col_MWDays
        '
        Me.col_MWDays.Text = "Day(s) of Week"
        Me.col_MWDays.Width = 179
        '
        'col_MWTimeStart
        '
        Me.col_MWTimeStart.Text = "Start Time"
        Me.col_MWTimeStart.Width = 110
        '
        'col_MWDuration
        '
        Me.col_MWDuration.Text = "Duration"
        Me.col_MWDuration.Width = 90
        '
        'col_MWMode
        '
        Me.col_MWMode.Text = "Mode"
        Me.col_MWMode.Width = 96
        '
        'ucMaintenance_TimeFrames
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lstMaintenanceWindow)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ucMaintenance_TimeFrames"
        Me.Size = New System.Drawing.Size(494, 209)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents lstMaintenanceWindow As System.Windows.Forms.ListView
    Friend WithEvents col_MWID As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_MWDays As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_MWTimeStart As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_MWDuration As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_MWMode As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDuplicate As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbCloseButton As System.Windows.Forms.ToolStripButton

End Class
