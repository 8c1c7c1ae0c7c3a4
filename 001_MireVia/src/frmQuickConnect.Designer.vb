<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuickConnect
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuickConnect))
        Me.lstQuickConnect = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RDPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VNCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoteAssistanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RejectConnectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstQuickConnect
        '
        Me.lstQuickConnect.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader6, Me.ColumnHeader3})
        Me.lstQuickConnect.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lstQuickConnect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstQuickConnect.FullRowSelect = True
        Me.lstQuickConnect.GridLines = True
        Me.lstQuickConnect.HideSelection = False
        Me.lstQuickConnect.Location = New System.Drawing.Point(0, 22)
        Me.lstQuickConnect.Name = "lstQuickConnect"
        Me.lstQuickConnect.Size = New System.Drawing.Size(704, 233)
        Me.lstQuickConnect.TabIndex = 0
        Me.lstQuickConnect.UseCompatibleStateImageBehavior = False
        Me.lstQuickConnect.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 97
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Message"
        Me.ColumnHeader2.Width = 261
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Status"
        Me.ColumnHeader6.Width = 223
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "IP"
        Me.ColumnHeader3.Width = 70
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem, Me.RDPToolStripMenuItem, Me.VNCToolStripMenuItem, Me.RemoteAssistanceToolStripMenuItem, Me.ConnectToolStripMenuItem, Me.RejectConnectionToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(174, 136)
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.RefreshToolStripMenuItem.Text = "Refresh"
        '
        'RDPToolStripMenuItem
        '
        Me.RDPToolStripMenuItem.Name = "RDPToolStripMenuItem"
        Me.RDPToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.RDPToolStripMenuItem.Text = "RDP"
        Me.RDPToolStripMenuItem.Visible = False
        '
        'VNCToolStripMenuItem
        '
        Me.VNCToolStripMenuItem.Name = "VNCToolStripMenuItem"
        Me.VNCToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.VNCToolStripMenuItem.Text = "VNC"
        Me.VNCToolStripMenuItem.Visible = False
        '
        'RemoteAssistanceToolStripMenuItem
        '
        Me.RemoteAssistanceToolStripMenuItem.Name = "RemoteAssistanceToolStripMenuItem"
        Me.RemoteAssistanceToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.RemoteAssistanceToolStripMenuItem.Text = "Remote Assistance"
        Me.RemoteAssistanceToolStripMenuItem.Visible = False
        '
        'ConnectToolStripMenuItem
        '
        Me.ConnectToolStripMenuItem.Name = "ConnectToolStripMenuItem"
        Me.ConnectToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ConnectToolStripMenuItem.Text = "Connect"
        '
        'RejectConnectionToolStripMenuItem
        '
        Me.RejectConnectionToolStripMenuItem.Name = "RejectConnectionToolStripMenuItem"
        Me.RejectConnectionToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.RejectConnectionToolStripMenuItem.Text = "Reject Connection"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 2000
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 255)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(704, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tslStatus
        '
        Me.tslStatus.Name = "tslStatus"
        Me.tslStatus.Size = New System.Drawing.Size(0, 17)
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(704, 22)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Quick Connect Queue"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmQuickConnect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(704, 277)
        Me.Controls.Add(Me.lstQuickConnect)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmQuickConnect"
        Me.Text = "Quick Connect"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lstQuickConnect As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents RDPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VNCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoteAssistanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tslStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ConnectToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RejectConnectionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents Label1 As Label
End Class
