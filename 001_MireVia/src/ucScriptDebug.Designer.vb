<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucScriptDebug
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
        Me.components = New System.ComponentModel.Container()
        Me.lstScripts = New System.Windows.Forms.ListView()
        Me.colScript = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lstLogs = New System.Windows.Forms.ListView()
        Me.colLogs_Status = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colLogs_Date = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colLogs_Message = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lstCommands = New System.Windows.Forms.ListView()
        Me.tmrMain = New System.Windows.Forms.Timer(Me.components)
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.pnlLeftBottom = New System.Windows.Forms.Panel()
        Me.lstRecentScripts = New System.Windows.Forms.ListView()
        Me.colRecentScripts = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblRecentScripts = New System.Windows.Forms.Label()
        Me.pnlLeftTop = New System.Windows.Forms.Panel()
        Me.lblScripts = New System.Windows.Forms.Label()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblLogs = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblCommands = New System.Windows.Forms.Label()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.pnlLeft.SuspendLayout()
        Me.pnlLeftBottom.SuspendLayout()
        Me.pnlLeftTop.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstScripts
        '
        Me.lstScripts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colScript})
        Me.lstScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstScripts.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstScripts.Location = New System.Drawing.Point(2, 20)
        Me.lstScripts.Name = "lstScripts"
        Me.lstScripts.ShowItemToolTips = True
        Me.lstScripts.Size = New System.Drawing.Size(333, 180)
        Me.lstScripts.TabIndex = 0
        Me.lstScripts.UseCompatibleStateImageBehavior = False
        Me.lstScripts.View = System.Windows.Forms.View.Details
        '
        'colScript
        '
        Me.colScript.Text = "Script"
        Me.colScript.Width = 150
        '
        'lstLogs
        '
        Me.lstLogs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colLogs_Status, Me.colLogs_Date, Me.colLogs_Message})
        Me.lstLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLogs.Location = New System.Drawing.Point(2, 20)
        Me.lstLogs.Name = "lstLogs"
        Me.lstLogs.ShowItemToolTips = True
        Me.lstLogs.Size = New System.Drawing.Size(485, 363)
        Me.lstLogs.TabIndex = 1
        Me.lstLogs.UseCompatibleStateImageBehavior = False
        Me.lstLogs.View = System.Windows.Forms.View.Details
        '
        'colLogs_Status
        '
        Me.colLogs_Status.Text = "Status"
        '
        'colLogs_Date
        '
        Me.colLogs_Date.Text = "Date"
        Me.colLogs_Date.Width = 136
        '
        'colLogs_Message
        '
        Me.colLogs_Message.Text = "Message"
        Me.colLogs_Message.Width = 282
        '
        'lstCommands
        '
        Me.lstCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCommands.Location = New System.Drawing.Point(2, 20)
        Me.lstCommands.Name = "lstCommands"
        Me.lstCommands.Size = New System.Drawing.Size(485, 137)
        Me.lstCommands.TabIndex = 2
        Me.lstCommands.UseCompatibleStateImageBehavior = False
        '
        'tmrMain
        '
        Me.tmrMain.Interval = 1000
        '
        'pnlLeft
        '
        Me.pnlLeft.Controls.Add(Me.Splitter3)
        Me.pnlLeft.Controls.Add(Me.pnlLeftBottom)
        Me.pnlLeft.Controls.Add(Me.pnlLeftTop)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(337, 547)
        Me.pnlLeft.TabIndex = 3
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter3.Location = New System.Drawing.Point(0, 202)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(337, 3)
        Me.Splitter3.TabIndex = 3
        Me.Splitter3.TabStop = False
        '
        'pnlLeftBottom
        '
        Me.pnlLeftBottom.Controls.Add(Me.lstRecentScripts)
        Me.pnlLeftBottom.Controls.Add(Me.lblRecentScripts)
        Me.pnlLeftBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLeftBottom.Location = New System.Drawing.Point(0, 202)
        Me.pnlLeftBottom.Name = "pnlLeftBottom"
        Me.pnlLeftBottom.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlLeftBottom.Size = New System.Drawing.Size(337, 345)
        Me.pnlLeftBottom.TabIndex = 5
        '
        'lstRecentScripts
        '
        Me.lstRecentScripts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colRecentScripts})
        Me.lstRecentScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRecentScripts.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstRecentScripts.Location = New System.Drawing.Point(2, 20)
        Me.lstRecentScripts.Name = "lstRecentScripts"
        Me.lstRecentScripts.ShowItemToolTips = True
        Me.lstRecentScripts.Size = New System.Drawing.Size(333, 323)
        Me.lstRecentScripts.TabIndex = 2
        Me.lstRecentScripts.UseCompatibleStateImageBehavior = False
        Me.lstRecentScripts.View = System.Windows.Forms.View.Details
        '
        'lblRecentScripts
        '
        Me.lblRecentScripts.BackColor = System.Drawing.SystemColors.Info
        Me.lblRecentScripts.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblRecentScripts.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblRecentScripts.Location = New System.Drawing.Point(2, 2)
        Me.lblRecentScripts.Name = "lblRecentScripts"
        Me.lblRecentScripts.Size = New System.Drawing.Size(333, 18)
        Me.lblRecentScripts.TabIndex = 4
        Me.lblRecentScripts.Text = "Recent Scripts"
        Me.lblRecentScripts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlLeftTop
        '
        Me.pnlLeftTop.Controls.Add(Me.lstScripts)
        Me.pnlLeftTop.Controls.Add(Me.lblScripts)
        Me.pnlLeftTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLeftTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeftTop.Name = "pnlLeftTop"
        Me.pnlLeftTop.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlLeftTop.Size = New System.Drawing.Size(337, 202)
        Me.pnlLeftTop.TabIndex = 6
        '
        'lblScripts
        '
        Me.lblScripts.BackColor = System.Drawing.SystemColors.Info
        Me.lblScripts.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblScripts.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblScripts.Location = New System.Drawing.Point(2, 2)
        Me.lblScripts.Name = "lblScripts"
        Me.lblScripts.Size = New System.Drawing.Size(333, 18)
        Me.lblScripts.TabIndex = 1
        Me.lblScripts.Text = "Running Scripts"
        Me.lblScripts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(337, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 547)
        Me.Splitter1.TabIndex = 4
        Me.Splitter1.TabStop = False
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.lstLogs)
        Me.pnlTop.Controls.Add(Me.lblLogs)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(340, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlTop.Size = New System.Drawing.Size(489, 385)
        Me.pnlTop.TabIndex = 5
        '
        'lblLogs
        '
        Me.lblLogs.BackColor = System.Drawing.SystemColors.Info
        Me.lblLogs.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLogs.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblLogs.Location = New System.Drawing.Point(2, 2)
        Me.lblLogs.Name = "lblLogs"
        Me.lblLogs.Size = New System.Drawing.Size(485, 18)
        Me.lblLogs.TabIndex = 2
        Me.lblLogs.Text = "Script Logs"
        Me.lblLogs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.lstCommands)
        Me.pnlBottom.Controls.Add(Me.lblCommands)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(340, 388)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlBottom.Size = New System.Drawing.Size(489, 159)
        Me.pnlBottom.TabIndex = 6
        '
        'lblCommands
        '
        Me.lblCommands.BackColor = System.Drawing.SystemColors.Info
        Me.lblCommands.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCommands.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblCommands.Location = New System.Drawing.Point(2, 2)
        Me.lblCommands.Name = "lblCommands"
        Me.lblCommands.Size = New System.Drawing.Size(485, 18)
        Me.lblCommands.TabIndex = 3
        Me.lblCommands.Text = "Active Commands"
        Me.lblCommands.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(340, 385)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(489, 3)
        Me.Splitter2.TabIndex = 7
        Me.Splitter2.TabStop = False
        '
        'ucScriptDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlLeft)
        Me.Name = "ucScriptDebug"
        Me.Size = New System.Drawing.Size(829, 547)
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlLeftBottom.ResumeLayout(False)
        Me.pnlLeftTop.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstScripts As System.Windows.Forms.ListView
    Friend WithEvents lstLogs As System.Windows.Forms.ListView
    Friend WithEvents lstCommands As System.Windows.Forms.ListView
    Friend WithEvents colScript As System.Windows.Forms.ColumnHeader
    Friend WithEvents tmrMain As System.Windows.Forms.Timer
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents lblScripts As System.Windows.Forms.Label
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblLogs As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblCommands As System.Windows.Forms.Label
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents pnlLeftTop As System.Windows.Forms.Panel
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents pnlLeftBottom As System.Windows.Forms.Panel
    Friend WithEvents lstRecentScripts As System.Windows.Forms.ListView
    Friend WithEvents colRecentScripts As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblRecentScripts As System.Windows.Forms.Label
    Friend WithEvents colLogs_Status As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLogs_Date As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLogs_Message As System.Windows.Forms.ColumnHeader

End Class
