<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucGraph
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
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditColorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditSecondaryColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditGraphToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowMarkersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem, Me.EditColorsToolStripMenuItem, Me.EditSecondaryColorToolStripMenuItem, Me.EditGraphToolStripMenuItem, Me.ToolStripMenuItem1, Me.ShowMarkersToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(185, 142)
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.RefreshToolStripMenuItem.Text = "Refresh"
        '
        'EditColorsToolStripMenuItem
        '
        Me.EditColorsToolStripMenuItem.Name = "EditColorsToolStripMenuItem"
        Me.EditColorsToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.EditColorsToolStripMenuItem.Text = "Edit Primary Color"
        '
        'EditSecondaryColorToolStripMenuItem
        '
        Me.EditSecondaryColorToolStripMenuItem.Name = "EditSecondaryColorToolStripMenuItem"
        Me.EditSecondaryColorToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.EditSecondaryColorToolStripMenuItem.Text = "Edit Secondary Color"
        '
        'EditGraphToolStripMenuItem
        '
        Me.EditGraphToolStripMenuItem.Name = "EditGraphToolStripMenuItem"
        Me.EditGraphToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.EditGraphToolStripMenuItem.Text = "Edit Graph"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(181, 6)
        '
        'ShowMarkersToolStripMenuItem
        '
        Me.ShowMarkersToolStripMenuItem.Name = "ShowMarkersToolStripMenuItem"
        Me.ShowMarkersToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ShowMarkersToolStripMenuItem.Text = "Show Data Labels"
        '
        'ucGraph
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "ucGraph"
        Me.Size = New System.Drawing.Size(268, 219)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditColorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditGraphToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditSecondaryColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowMarkersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
