<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMaintenanceWindowSelector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucMaintenanceWindowSelector))
        Me.gbxMaintenanceWindow = New System.Windows.Forms.GroupBox()
        Me.pnlMaintenanceWindow_Comment = New System.Windows.Forms.Panel()
        Me.lblMaintenanceWindow_Comment = New System.Windows.Forms.Label()
        Me.pnlMaintenanceWindowButtons = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnNewWindow = New System.Windows.Forms.ToolStripButton()
        Me.btnEditTimeFrames = New System.Windows.Forms.ToolStripButton()
        Me.pnlMaintenanceWindow = New System.Windows.Forms.Panel()
        Me.cbxMaintenanceWindow = New System.Windows.Forms.ComboBox()
        Me.lblMaintenanceWindow = New System.Windows.Forms.Label()
        Me.gbxMaintenanceWindow.SuspendLayout()
        Me.pnlMaintenanceWindow_Comment.SuspendLayout()
        Me.pnlMaintenanceWindowButtons.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlMaintenanceWindow.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxMaintenanceWindow
        '
        Me.gbxMaintenanceWindow.Controls.Add(Me.pnlMaintenanceWindow_Comment)
        Me.gbxMaintenanceWindow.Controls.Add(Me.pnlMaintenanceWindowButtons)
        Me.gbxMaintenanceWindow.Controls.Add(Me.pnlMaintenanceWindow)
        Me.gbxMaintenanceWindow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxMaintenanceWindow.Location = New System.Drawing.Point(0, 0)
        Me.gbxMaintenanceWindow.Name = "gbxMaintenanceWindow"
        Me.gbxMaintenanceWindow.Size = New System.Drawing.Size(450, 100)
        Me.gbxMaintenanceWindow.TabIndex = 8
        Me.gbxMaintenanceWindow.TabStop = False
        Me.gbxMaintenanceWindow.Text = "Maintenance Window"
        '
        'pnlMaintenanceWindow_Comment
        '
        Me.pnlMaintenanceWindow_Comment.Controls.Add(Me.lblMaintenanceWindow_Comment)
        Me.pnlMaintenanceWindow_Comment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMaintenanceWindow_Comment.Location = New System.Drawing.Point(3, 41)
        Me.pnlMaintenanceWindow_Comment.Name = "pnlMaintenanceWindow_Comment"
        Me.pnlMaintenanceWindow_Comment.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMaintenanceWindow_Comment.Size = New System.Drawing.Size(444, 31)
        Me.pnlMaintenanceWindow_Comment.TabIndex = 2
        '
        'lblMaintenanceWindow_Comment
        '
        Me.lblMaintenanceWindow_Comment.AutoEllipsis = True
        Me.lblMaintenanceWindow_Comment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMaintenanceWindow_Comment.Location = New System.Drawing.Point(2, 2)
        Me.lblMaintenanceWindow_Comment.Name = "lblMaintenanceWindow_Comment"
        Me.lblMaintenanceWindow_Comment.Size = New System.Drawing.Size(440, 27)
        Me.lblMaintenanceWindow_Comment.TabIndex = 0
        Me.lblMaintenanceWindow_Comment.Text = "Comments"
        '
        'pnlMaintenanceWindowButtons
        '
        Me.pnlMaintenanceWindowButtons.Controls.Add(Me.ToolStrip1)
        Me.pnlMaintenanceWindowButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMaintenanceWindowButtons.Location = New System.Drawing.Point(3, 72)
        Me.pnlMaintenanceWindowButtons.Name = "pnlMaintenanceWindowButtons"
        Me.pnlMaintenanceWindowButtons.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMaintenanceWindowButtons.Size = New System.Drawing.Size(444, 25)
        Me.pnlMaintenanceWindowButtons.TabIndex = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewWindow, Me.btnEditTimeFrames})
        Me.ToolStrip1.Location = New System.Drawing.Point(2, 2)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(440, 25)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnNewWindow
        '
        Me.btnNewWindow.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnNewWindow.Image = CType(resources.GetObject("btnNewWindow.Image"), System.Drawing.Image)
        Me.btnNewWindow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewWindow.Name = "btnNewWindow"
        Me.btnNewWindow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNewWindow.Size = New System.Drawing.Size(144, 22)
        Me.btnNewWindow.Text = "Create a New Window"
        '
        'btnEditTimeFrames
        '
        Me.btnEditTimeFrames.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnEditTimeFrames.Image = CType(resources.GetObject("btnEditTimeFrames.Image"), System.Drawing.Image)
        Me.btnEditTimeFrames.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditTimeFrames.Name = "btnEditTimeFrames"
        Me.btnEditTimeFrames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnEditTimeFrames.Size = New System.Drawing.Size(138, 22)
        Me.btnEditTimeFrames.Text = "Edit the Time Frames"
        '
        'pnlMaintenanceWindow
        '
        Me.pnlMaintenanceWindow.Controls.Add(Me.cbxMaintenanceWindow)
        Me.pnlMaintenanceWindow.Controls.Add(Me.lblMaintenanceWindow)
        Me.pnlMaintenanceWindow.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMaintenanceWindow.Location = New System.Drawing.Point(3, 16)
        Me.pnlMaintenanceWindow.Name = "pnlMaintenanceWindow"
        Me.pnlMaintenanceWindow.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMaintenanceWindow.Size = New System.Drawing.Size(444, 25)
        Me.pnlMaintenanceWindow.TabIndex = 0
        '
        'cbxMaintenanceWindow
        '
        Me.cbxMaintenanceWindow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxMaintenanceWindow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMaintenanceWindow.FormattingEnabled = True
        Me.cbxMaintenanceWindow.Location = New System.Drawing.Point(259, 2)
        Me.cbxMaintenanceWindow.Name = "cbxMaintenanceWindow"
        Me.cbxMaintenanceWindow.Size = New System.Drawing.Size(183, 21)
        Me.cbxMaintenanceWindow.TabIndex = 0
        '
        'lblMaintenanceWindow
        '
        Me.lblMaintenanceWindow.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMaintenanceWindow.Location = New System.Drawing.Point(2, 2)
        Me.lblMaintenanceWindow.Name = "lblMaintenanceWindow"
        Me.lblMaintenanceWindow.Size = New System.Drawing.Size(257, 21)
        Me.lblMaintenanceWindow.TabIndex = 1
        Me.lblMaintenanceWindow.Text = "Select a Maintenance Window"
        Me.lblMaintenanceWindow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucMaintenanceWindowSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbxMaintenanceWindow)
        Me.Name = "ucMaintenanceWindowSelector"
        Me.Size = New System.Drawing.Size(450, 100)
        Me.gbxMaintenanceWindow.ResumeLayout(False)
        Me.pnlMaintenanceWindow_Comment.ResumeLayout(False)
        Me.pnlMaintenanceWindowButtons.ResumeLayout(False)
        Me.pnlMaintenanceWindowButtons.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlMaintenanceWindow.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxMaintenanceWindow As System.Windows.Forms.GroupBox
    Friend WithEvents pnlMaintenanceWindowButtons As System.Windows.Forms.Panel
    Friend WithEvents pnlMaintenanceWindow_Comment As System.Windows.Forms.Panel
    Friend WithEvents lblMaintenanceWindow_Comment As System.Windows.Forms.Label
    Friend WithEvents pnlMaintenanceWindow As System.Windows.Forms.Panel
    Friend WithEvents cbxMaintenanceWindow As System.Windows.Forms.ComboBox
    Friend WithEvents lblMaintenanceWindow As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNewWindow As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditTimeFrames As System.Windows.Forms.ToolStripButton
End Class
