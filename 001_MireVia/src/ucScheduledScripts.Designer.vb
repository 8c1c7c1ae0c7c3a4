<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucScheduledScripts
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lstScheduledCommands = New System.Windows.Forms.ListView()
        Me.colSC_Command = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_Client = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_Location = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_Computer = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_NextRun = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_Interval = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_Repeat = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_LastUser = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_Exclusion = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSC_Parameters = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tsControl = New System.Windows.Forms.ToolStrip()
        Me.lblPage = New System.Windows.Forms.ToolStripLabel()
        Me.btnPrevious = New System.Windows.Forms.ToolStripButton()
        Me.txtPage = New System.Windows.Forms.ToolStripTextBox()
        Me.btnNext = New System.Windows.Forms.ToolStripButton()
        Me.lblPageCount = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.lblTotal = New System.Windows.Forms.ToolStripLabel()
        Me.tsControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstScheduledCommands
        '
        Me.lstScheduledCommands.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSC_Command, Me.colSC_Client, Me.colSC_Location, Me.colSC_Computer, Me.colSC_NextRun, Me.colSC_Interval, Me.colSC_Repeat, Me.colSC_LastUser, Me.colSC_Exclusion, Me.colSC_Parameters})
        Me.lstScheduledCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstScheduledCommands.FullRowSelect = True
        Me.lstScheduledCommands.GridLines = True
        Me.lstScheduledCommands.Location = New System.Drawing.Point(0, 0)
        Me.lstScheduledCommands.Name = "lstScheduledCommands"
        Me.lstScheduledCommands.Size = New System.Drawing.Size(729, 444)
        Me.lstScheduledCommands.TabIndex = 3
        Me.lstScheduledCommands.UseCompatibleStateImageBehavior = False
        Me.lstScheduledCommands.View = System.Windows.Forms.View.Details
        '
        'colSC_Command
        '
        Me.colSC_Command.Text = "Script"
        '
        'colSC_Client
        '
        Me.colSC_Client.Text = "Client"
        '
        'colSC_Location
        '
        Me.colSC_Location.Text = "Location"
        '
        'colSC_Computer
        '
        Me.colSC_Computer.Text = "Computer"
        '
        'colSC_NextRun
        '
        Me.colSC_NextRun.Text = "NextRun"
        '
        'colSC_Interval
        '
        Me.colSC_Interval.Text = "Interval"
        '
        'colSC_Repeat
        '
        Me.colSC_Repeat.Text = "Repeat"
        '
        'colSC_LastUser
        '
        Me.colSC_LastUser.Text = "User"
        '
        'colSC_Exclusion
        '
        Me.colSC_Exclusion.Text = "Exclusions"
        Me.colSC_Exclusion.Width = 67
        '
        'colSC_Parameters
        '
        Me.colSC_Parameters.Text = "Parameters"
        Me.colSC_Parameters.Width = 71
        '
        'tsControl
        '
        Me.tsControl.CanOverflow = False
        Me.tsControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsControl.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsControl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblPage, Me.btnPrevious, Me.txtPage, Me.btnNext, Me.lblPageCount, Me.ToolStripSeparator1, Me.btnRefresh, Me.lblTotal})
        Me.tsControl.Location = New System.Drawing.Point(0, 444)
        Me.tsControl.Name = "tsControl"
        Me.tsControl.Size = New System.Drawing.Size(729, 25)
        Me.tsControl.TabIndex = 4
        '
        'lblPage
        '
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Size = New System.Drawing.Size(33, 22)
        Me.lblPage.Text = "Page"
        '
        'btnPrevious
        '
        Me.btnPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPrevious.Image = My.Resources.Resources.resultset_previous
        Me.btnPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(23, 22)
        Me.btnPrevious.Text = "Previous"
        '
        'txtPage
        '
        Me.txtPage.Name = "txtPage"
        Me.txtPage.Size = New System.Drawing.Size(25, 25)
        Me.txtPage.Text = "1"
        Me.txtPage.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnNext
        '
        Me.btnNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNext.Image = My.Resources.Resources.resultset_next
        Me.btnNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(23, 22)
        Me.btnNext.Text = "Next"
        '
        'lblPageCount
        '
        Me.lblPageCount.Name = "lblPageCount"
        Me.lblPageCount.Size = New System.Drawing.Size(27, 22)
        Me.lblPageCount.Text = "of 1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources.Refresh_16x16
        Me.btnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(66, 22)
        Me.btnRefresh.Text = "Refresh"
        '
        'lblTotal
        '
        Me.lblTotal.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(145, 22)
        Me.lblTotal.Text = "Total Scheduled Scripts : 0"
        '
        'ucScheduledScripts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lstScheduledCommands)
        Me.Controls.Add(Me.tsControl)
        Me.Name = "ucScheduledScripts"
        Me.Size = New System.Drawing.Size(729, 469)
        Me.tsControl.ResumeLayout(False)
        Me.tsControl.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstScheduledCommands As System.Windows.Forms.ListView
    Friend WithEvents colSC_Command As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_Client As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_Location As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_Computer As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_NextRun As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_Interval As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_Repeat As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_LastUser As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_Exclusion As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSC_Parameters As System.Windows.Forms.ColumnHeader
    Friend WithEvents tsControl As System.Windows.Forms.ToolStrip
    Friend WithEvents lblPage As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtPage As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btnNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblTotal As System.Windows.Forms.ToolStripLabel
    Friend WithEvents lblPageCount As System.Windows.Forms.ToolStripLabel

End Class
