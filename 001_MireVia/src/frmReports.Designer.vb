<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReports
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlScheduleID As System.Windows.Forms.Panel
    Friend WithEvents pnlInterval As System.Windows.Forms.Panel
    Friend WithEvents cbxReportEdit As System.Windows.Forms.GroupBox
    Friend WithEvents cbxReportID As System.Windows.Forms.ComboBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lstReportList As System.Windows.Forms.ListBox
    Friend WithEvents boxReports As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReports))
        Me.cbxReportEdit = New System.Windows.Forms.GroupBox()
        Me.pnlInterval = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.pnlScheduleID = New System.Windows.Forms.Panel()
        Me.cbxReportID = New System.Windows.Forms.ComboBox()
        Me.lstReportList = New System.Windows.Forms.ListBox()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.boxReports = New System.Windows.Forms.GroupBox()
        Me.cbxReportEdit.SuspendLayout()
        Me.pnlInterval.SuspendLayout()
        Me.pnlScheduleID.SuspendLayout()
        Me.boxReports.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbxReportEdit
        '
        Me.cbxReportEdit.BackColor = System.Drawing.SystemColors.Control
        Me.cbxReportEdit.Controls.Add(Me.pnlInterval)
        Me.cbxReportEdit.Controls.Add(Me.pnlScheduleID)
        Me.cbxReportEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxReportEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxReportEdit.Location = New System.Drawing.Point(4, 4)
        Me.cbxReportEdit.Name = "cbxReportEdit"
        Me.cbxReportEdit.Size = New System.Drawing.Size(339, 84)
        Me.cbxReportEdit.TabIndex = 1
        Me.cbxReportEdit.TabStop = False
        Me.cbxReportEdit.Text = "Add or Remove a Report"
        '
        'pnlInterval
        '
        Me.pnlInterval.Controls.Add(Me.Button1)
        Me.pnlInterval.Controls.Add(Me.Label1)
        Me.pnlInterval.Controls.Add(Me.btnDelete)
        Me.pnlInterval.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInterval.Location = New System.Drawing.Point(3, 47)
        Me.pnlInterval.Name = "pnlInterval"
        Me.pnlInterval.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlInterval.Size = New System.Drawing.Size(333, 31)
        Me.pnlInterval.TabIndex = 4
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(173, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 21)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Add New"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label1.Location = New System.Drawing.Point(248, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(5, 21)
        Me.Label1.TabIndex = 4
        '
        'btnDelete
        '
        Me.btnDelete.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelete.Location = New System.Drawing.Point(253, 5)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 21)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "Delete"
        '
        'pnlScheduleID
        '
        Me.pnlScheduleID.Controls.Add(Me.cbxReportID)
        Me.pnlScheduleID.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlScheduleID.Location = New System.Drawing.Point(3, 16)
        Me.pnlScheduleID.Name = "pnlScheduleID"
        Me.pnlScheduleID.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlScheduleID.Size = New System.Drawing.Size(333, 31)
        Me.pnlScheduleID.TabIndex = 2
        '
        'cbxReportID
        '
        Me.cbxReportID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxReportID.Location = New System.Drawing.Point(5, 5)
        Me.cbxReportID.Name = "cbxReportID"
        Me.cbxReportID.Size = New System.Drawing.Size(323, 21)
        Me.cbxReportID.TabIndex = 0
        '
        'lstReportList
        '
        Me.lstReportList.ContextMenu = Me.ContextMenu1
        Me.lstReportList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstReportList.Location = New System.Drawing.Point(3, 16)
        Me.lstReportList.MultiColumn = True
        Me.lstReportList.Name = "lstReportList"
        Me.lstReportList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstReportList.Size = New System.Drawing.Size(333, 154)
        Me.lstReportList.TabIndex = 2
        Me.lstReportList.TabStop = False
        Me.lstReportList.UseTabStops = False
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Delete"
        '
        'boxReports
        '
        Me.boxReports.Controls.Add(Me.lstReportList)
        Me.boxReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxReports.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxReports.Location = New System.Drawing.Point(4, 88)
        Me.boxReports.Name = "boxReports"
        Me.boxReports.Size = New System.Drawing.Size(339, 173)
        Me.boxReports.TabIndex = 3
        Me.boxReports.TabStop = False
        '
        'frmReports
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(347, 265)
        Me.Controls.Add(Me.boxReports)
        Me.Controls.Add(Me.cbxReportEdit)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmReports"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Text = "Add Reports"
        Me.cbxReportEdit.ResumeLayout(False)
        Me.pnlInterval.ResumeLayout(False)
        Me.pnlScheduleID.ResumeLayout(False)
        Me.boxReports.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
