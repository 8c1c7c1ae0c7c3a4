<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupScheduledScripts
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
        Me.UcScriptSchedule1 = New MireVia.ucScriptSchedule()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.AddUpdateButton = New System.Windows.Forms.Button()
        Me.SchedScriptsRefreshButton = New System.Windows.Forms.Button()
        Me.lstSScripts = New System.Windows.Forms.ListView()
        Me.colScript = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colRunTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSchedule = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colInterval = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStartDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSearch = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colOfflineAction = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTimezone = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colScheduledBy = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UcScriptSchedule1
        '
        Me.UcScriptSchedule1.ClientScript = False
        Me.UcScriptSchedule1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcScriptSchedule1.Location = New System.Drawing.Point(3, 3)
        Me.UcScriptSchedule1.Name = "UcScriptSchedule1"
        Me.UcScriptSchedule1.Padding = New System.Windows.Forms.Padding(1)
        Me.UcScriptSchedule1.Size = New System.Drawing.Size(693, 335)
        Me.UcScriptSchedule1.StandAlone = False
        Me.UcScriptSchedule1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.UcScriptSchedule1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lstSScripts, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 341.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(699, 577)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ClearButton)
        Me.Panel1.Controls.Add(Me.AddUpdateButton)
        Me.Panel1.Controls.Add(Me.SchedScriptsRefreshButton)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(1, 342)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(697, 21)
        Me.Panel1.TabIndex = 1
        '
        'ClearButton
        '
        Me.ClearButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.ClearButton.Location = New System.Drawing.Point(547, 0)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(75, 21)
        Me.ClearButton.TabIndex = 2
        Me.ClearButton.Text = "Clear"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'AddUpdateButton
        '
        Me.AddUpdateButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.AddUpdateButton.Location = New System.Drawing.Point(622, 0)
        Me.AddUpdateButton.Name = "AddUpdateButton"
        Me.AddUpdateButton.Size = New System.Drawing.Size(75, 21)
        Me.AddUpdateButton.TabIndex = 1
        Me.AddUpdateButton.Text = "Add"
        Me.AddUpdateButton.UseVisualStyleBackColor = True
        '
        'SchedScriptsRefreshButton
        '
        Me.SchedScriptsRefreshButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.SchedScriptsRefreshButton.Location = New System.Drawing.Point(0, 0)
        Me.SchedScriptsRefreshButton.Name = "SchedScriptsRefreshButton"
        Me.SchedScriptsRefreshButton.Size = New System.Drawing.Size(75, 21)
        Me.SchedScriptsRefreshButton.TabIndex = 0
        Me.SchedScriptsRefreshButton.Text = "Refresh"
        Me.SchedScriptsRefreshButton.UseVisualStyleBackColor = True
        '
        'lstSScripts
        '
        Me.lstSScripts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colScript, Me.colRunTime, Me.colSchedule, Me.colInterval, Me.colStartDate, Me.colSearch, Me.colOfflineAction, Me.colTimezone, Me.colScheduledBy})
        Me.lstSScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSScripts.FullRowSelect = True
        Me.lstSScripts.GridLines = True
        Me.lstSScripts.HideSelection = False
        Me.lstSScripts.Location = New System.Drawing.Point(3, 367)
        Me.lstSScripts.Name = "lstSScripts"
        Me.lstSScripts.Size = New System.Drawing.Size(693, 207)
        Me.lstSScripts.TabIndex = 2
        Me.lstSScripts.UseCompatibleStateImageBehavior = False
        Me.lstSScripts.View = System.Windows.Forms.View.Details
        '
        'colScript
        '
        Me.colScript.Text = "Script"
        '
        'colRunTime
        '
        Me.colRunTime.Text = "Run Time"
        Me.colRunTime.Width = 88
        '
        'colSchedule
        '
        Me.colSchedule.Text = "Schedule"
        '
        'colInterval
        '
        Me.colInterval.Text = "Interval"
        Me.colInterval.Width = 72
        '
        'colStartDate
        '
        Me.colStartDate.Text = "Start Date"
        Me.colStartDate.Width = 80
        '
        'colSearch
        '
        Me.colSearch.Text = "Search"
        Me.colSearch.Width = 64
        '
        'colOfflineAction
        '
        Me.colOfflineAction.Text = "Offline Action"
        Me.colOfflineAction.Width = 97
        '
        'colTimezone
        '
        Me.colTimezone.Text = "Time Zone"
        Me.colTimezone.Width = 77
        '
        'colScheduledBy
        '
        Me.colScheduledBy.Text = "Scheduled By"
        Me.colScheduledBy.Width = 90
        '
        'GroupScheduledScripts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "GroupScheduledScripts"
        Me.Size = New System.Drawing.Size(699, 577)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcScriptSchedule1 As MireVia.ucScriptSchedule
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SchedScriptsRefreshButton As System.Windows.Forms.Button
    Friend WithEvents lstSScripts As System.Windows.Forms.ListView
    Friend WithEvents colScript As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRunTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSchedule As System.Windows.Forms.ColumnHeader
    Friend WithEvents colInterval As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStartDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSearch As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOfflineAction As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTimezone As System.Windows.Forms.ColumnHeader
    Friend WithEvents colScheduledBy As System.Windows.Forms.ColumnHeader
    Friend WithEvents ClearButton As Button
    Friend WithEvents AddUpdateButton As Button
End Class
