<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScheduledCommands
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lstScheduledCommands As System.Windows.Forms.ListView
    Friend WithEvents colSC_Client As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_Command As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_Parameters As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_NextRun As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_Interval As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_Repeat As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_LastUser As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_Exclusion As System.Windows.Forms.ColumnHeader
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScheduledCommands))
        Me.lstScheduledCommands = New System.Windows.Forms.ListView()
        Me.colSC_Command = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_Client = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_NextRun = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_Interval = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_Repeat = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_LastUser = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_Exclusion = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_Parameters = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'lstScheduledCommands
        '
        Me.lstScheduledCommands.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSC_Command, Me.colSC_Client, Me.colSC_NextRun, Me.colSC_Interval, Me.colSC_Repeat, Me.colSC_LastUser, Me.colSC_Exclusion, Me.colSC_Parameters, Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader2})
        Me.lstScheduledCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstScheduledCommands.FullRowSelect = True
        Me.lstScheduledCommands.GridLines = True
        Me.lstScheduledCommands.Location = New System.Drawing.Point(0, 0)
        Me.lstScheduledCommands.Name = "lstScheduledCommands"
        Me.lstScheduledCommands.Size = New System.Drawing.Size(692, 263)
        Me.lstScheduledCommands.TabIndex = 0
        Me.lstScheduledCommands.UseCompatibleStateImageBehavior = False
        Me.lstScheduledCommands.View = System.Windows.Forms.View.Details
        '
        'colSC_Command
        '
        Me.colSC_Command.Text = "Script"
        '
        'colSC_Client
        '
        Me.colSC_Client.Text = "Target"
        Me.colSC_Client.Width = 166
        '
        'colSC_NextRun
        '
        Me.colSC_NextRun.Text = "Run Time"
        '
        'colSC_Interval
        '
        Me.colSC_Interval.Text = "Schedule"
        '
        'colSC_Repeat
        '
        Me.colSC_Repeat.Text = "Interval"
        '
        'colSC_LastUser
        '
        Me.colSC_LastUser.Text = "Start Date"
        '
        'colSC_Exclusion
        '
        Me.colSC_Exclusion.Text = "Search"
        Me.colSC_Exclusion.Width = 67
        '
        'colSC_Parameters
        '
        Me.colSC_Parameters.Text = "Offline Action"
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "TimeZone"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Scheduled By"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Occurrences"
        '
        'frmScheduledCommands
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(692, 263)
        Me.Controls.Add(Me.lstScheduledCommands)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmScheduledCommands"
        Me.Text = "Scheduled Scripts"
        Me.ResumeLayout(False)

    End Sub

End Class
