<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientSummmary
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientSummmary))
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.pnlSummary = New System.Windows.Forms.Panel()
        Me.pnlControl = New System.Windows.Forms.Panel()
        Me.pnlThreshhold = New System.Windows.Forms.Panel()
        Me.slide_Threshold = New MireVia.LT_Slider()
        Me.btnTimer = New System.Windows.Forms.Button()
        Me.imgsTimer = New System.Windows.Forms.ImageList(Me.components)
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.imgsControl = New System.Windows.Forms.ImageList(Me.components)
        Me.btnToggleMode = New System.Windows.Forms.Button()
        Me.lblSpacer01 = New System.Windows.Forms.Label()
        Me.btnToggleExpand = New System.Windows.Forms.Button()
        Me.btnWidth = New System.Windows.Forms.Button()
        Me.pnlTrigger = New System.Windows.Forms.Panel()
        Me.pnlControl.SuspendLayout()
        Me.pnlThreshhold.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Enabled = True
        Me.tmrRefresh.Interval = 5000
        '
        'pnlSummary
        '
        Me.pnlSummary.AutoScroll = True
        Me.pnlSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSummary.Location = New System.Drawing.Point(0, 21)
        Me.pnlSummary.Name = "pnlSummary"
        Me.pnlSummary.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSummary.Size = New System.Drawing.Size(480, 377)
        Me.pnlSummary.TabIndex = 0
        '
        'pnlControl
        '
        Me.pnlControl.BackColor = System.Drawing.SystemColors.Control
        Me.pnlControl.Controls.Add(Me.pnlThreshhold)
        Me.pnlControl.Controls.Add(Me.btnTimer)
        Me.pnlControl.Controls.Add(Me.btnRefresh)
        Me.pnlControl.Controls.Add(Me.btnToggleMode)
        Me.pnlControl.Controls.Add(Me.lblSpacer01)
        Me.pnlControl.Controls.Add(Me.btnToggleExpand)
        Me.pnlControl.Controls.Add(Me.btnWidth)
        Me.pnlControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlControl.Location = New System.Drawing.Point(0, 5)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlControl.Size = New System.Drawing.Size(480, 16)
        Me.pnlControl.TabIndex = 1
        '
        'pnlThreshhold
        '
        Me.pnlThreshhold.Controls.Add(Me.slide_Threshold)
        Me.pnlThreshhold.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlThreshhold.Location = New System.Drawing.Point(40, 2)
        Me.pnlThreshhold.Name = "pnlThreshhold"
        Me.pnlThreshhold.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlThreshhold.Size = New System.Drawing.Size(414, 12)
        Me.pnlThreshhold.TabIndex = 6
        '
        'slide_Threshold
        '
        Me.slide_Threshold.BackColor = System.Drawing.SystemColors.Control
        Me.slide_Threshold.Dock = System.Windows.Forms.DockStyle.Fill
        Me.slide_Threshold.ForeColor = System.Drawing.SystemColors.Highlight
        Me.slide_Threshold.Location = New System.Drawing.Point(2, 2)
        Me.slide_Threshold.Maximum = 10
        Me.slide_Threshold.Minimum = 1
        Me.slide_Threshold.Mode = MireVia.LT_Slider.ModeType.Health
        Me.slide_Threshold.Name = "slide_Threshold"
        Me.slide_Threshold.Size = New System.Drawing.Size(410, 8)
        Me.slide_Threshold.TabIndex = 5
        Me.slide_Threshold.Value = 10
        '
        'btnTimer
        '
        Me.btnTimer.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnTimer.FlatAppearance.BorderSize = 0
        Me.btnTimer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTimer.ImageIndex = 0
        Me.btnTimer.ImageList = Me.imgsTimer
        Me.btnTimer.Location = New System.Drawing.Point(454, 2)
        Me.btnTimer.Name = "btnTimer"
        Me.btnTimer.Size = New System.Drawing.Size(12, 12)
        Me.btnTimer.TabIndex = 4
        Me.btnTimer.UseVisualStyleBackColor = True
        '
        'imgsTimer
        '
        Me.imgsTimer.ImageStream = CType(resources.GetObject("imgsTimer.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgsTimer.TransparentColor = System.Drawing.Color.Transparent
        Me.imgsTimer.Images.SetKeyName(0, "Timer01.ico")
        Me.imgsTimer.Images.SetKeyName(1, "Timer02.ico")
        Me.imgsTimer.Images.SetKeyName(2, "Timer03.ico")
        Me.imgsTimer.Images.SetKeyName(3, "Timer04.ico")
        '
        'btnRefresh
        '
        Me.btnRefresh.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnRefresh.FlatAppearance.BorderSize = 0
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefresh.Font = New System.Drawing.Font("Courier New", 3.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.ImageIndex = 6
        Me.btnRefresh.ImageList = Me.imgsControl
        Me.btnRefresh.Location = New System.Drawing.Point(466, 2)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(12, 12)
        Me.btnRefresh.TabIndex = 3
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'imgsControl
        '
        Me.imgsControl.ImageStream = CType(resources.GetObject("imgsControl.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgsControl.TransparentColor = System.Drawing.Color.Transparent
        Me.imgsControl.Images.SetKeyName(0, "Plus.ico")
        Me.imgsControl.Images.SetKeyName(1, "Minus.ico")
        Me.imgsControl.Images.SetKeyName(2, "Toggle03.ico")
        Me.imgsControl.Images.SetKeyName(3, "Health.ico")
        Me.imgsControl.Images.SetKeyName(4, "Critical.ico")
        Me.imgsControl.Images.SetKeyName(5, "Strength.ico")
        Me.imgsControl.Images.SetKeyName(6, "Refresh.ico")
        Me.imgsControl.Images.SetKeyName(7, "Expand.ico")
        Me.imgsControl.Images.SetKeyName(8, "Collapse.ico")
        '
        'btnToggleMode
        '
        Me.btnToggleMode.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnToggleMode.FlatAppearance.BorderSize = 0
        Me.btnToggleMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnToggleMode.ImageIndex = 3
        Me.btnToggleMode.ImageList = Me.imgsControl
        Me.btnToggleMode.Location = New System.Drawing.Point(28, 2)
        Me.btnToggleMode.Name = "btnToggleMode"
        Me.btnToggleMode.Size = New System.Drawing.Size(12, 12)
        Me.btnToggleMode.TabIndex = 1
        Me.btnToggleMode.UseVisualStyleBackColor = True
        '
        'lblSpacer01
        '
        Me.lblSpacer01.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSpacer01.Location = New System.Drawing.Point(26, 2)
        Me.lblSpacer01.Name = "lblSpacer01"
        Me.lblSpacer01.Size = New System.Drawing.Size(2, 12)
        Me.lblSpacer01.TabIndex = 2
        '
        'btnToggleExpand
        '
        Me.btnToggleExpand.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnToggleExpand.FlatAppearance.BorderSize = 0
        Me.btnToggleExpand.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnToggleExpand.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnToggleExpand.ImageIndex = 0
        Me.btnToggleExpand.ImageList = Me.imgsControl
        Me.btnToggleExpand.Location = New System.Drawing.Point(14, 2)
        Me.btnToggleExpand.Margin = New System.Windows.Forms.Padding(0)
        Me.btnToggleExpand.Name = "btnToggleExpand"
        Me.btnToggleExpand.Size = New System.Drawing.Size(12, 12)
        Me.btnToggleExpand.TabIndex = 0
        Me.btnToggleExpand.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnToggleExpand.UseVisualStyleBackColor = True
        '
        'btnWidth
        '
        Me.btnWidth.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnWidth.FlatAppearance.BorderSize = 0
        Me.btnWidth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWidth.ImageIndex = 7
        Me.btnWidth.ImageList = Me.imgsControl
        Me.btnWidth.Location = New System.Drawing.Point(2, 2)
        Me.btnWidth.Name = "btnWidth"
        Me.btnWidth.Size = New System.Drawing.Size(12, 12)
        Me.btnWidth.TabIndex = 7
        Me.btnWidth.UseVisualStyleBackColor = True
        '
        'pnlTrigger
        '
        Me.pnlTrigger.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlTrigger.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTrigger.Location = New System.Drawing.Point(0, 0)
        Me.pnlTrigger.Name = "pnlTrigger"
        Me.pnlTrigger.Size = New System.Drawing.Size(480, 5)
        Me.pnlTrigger.TabIndex = 2
        Me.pnlTrigger.Visible = False
        '
        'frmClientSummmary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClientSize = New System.Drawing.Size(480, 398)
        Me.Controls.Add(Me.pnlSummary)
        Me.Controls.Add(Me.pnlControl)
        Me.Controls.Add(Me.pnlTrigger)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmClientSummmary"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Client Summary"
        Me.pnlControl.ResumeLayout(False)
        Me.pnlThreshhold.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents pnlSummary As System.Windows.Forms.Panel
    Friend WithEvents pnlControl As System.Windows.Forms.Panel
    Friend WithEvents btnToggleExpand As System.Windows.Forms.Button
    Friend WithEvents imgsControl As System.Windows.Forms.ImageList
    Friend WithEvents btnToggleMode As System.Windows.Forms.Button
    Friend WithEvents lblSpacer01 As System.Windows.Forms.Label
    Friend WithEvents pnlTrigger As System.Windows.Forms.Panel
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnTimer As System.Windows.Forms.Button
    Friend WithEvents imgsTimer As System.Windows.Forms.ImageList
    Friend WithEvents slide_Threshold As MireVia.LT_Slider
    Friend WithEvents pnlThreshhold As System.Windows.Forms.Panel
    Friend WithEvents btnWidth As System.Windows.Forms.Button
End Class
