<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucClientSummary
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucClientSummary))
        Me.imgsControl = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlSummary = New System.Windows.Forms.Panel()
        Me.pnlControl = New System.Windows.Forms.Panel()
        Me.pnlThreshhold = New System.Windows.Forms.Panel()
        Me.slide_Threshold = New LT_Slider()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnToggleMode = New System.Windows.Forms.Button()
        Me.lblSpacer01 = New System.Windows.Forms.Label()
        Me.btnToggleExpand = New System.Windows.Forms.Button()
        Me.pnlControl.SuspendLayout()
        Me.pnlThreshhold.SuspendLayout()
        Me.SuspendLayout()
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
        'pnlSummary
        '
        Me.pnlSummary.AutoScroll = True
        Me.pnlSummary.BackColor = System.Drawing.Color.White
        Me.pnlSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSummary.Location = New System.Drawing.Point(0, 23)
        Me.pnlSummary.Name = "pnlSummary"
        Me.pnlSummary.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlSummary.Size = New System.Drawing.Size(408, 364)
        Me.pnlSummary.TabIndex = 3
        '
        'pnlControl
        '
        Me.pnlControl.BackColor = System.Drawing.Color.White
        Me.pnlControl.Controls.Add(Me.pnlThreshhold)
        Me.pnlControl.Controls.Add(Me.btnRefresh)
        Me.pnlControl.Controls.Add(Me.btnToggleMode)
        Me.pnlControl.Controls.Add(Me.lblSpacer01)
        Me.pnlControl.Controls.Add(Me.btnToggleExpand)
        Me.pnlControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlControl.Location = New System.Drawing.Point(0, 0)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.Size = New System.Drawing.Size(408, 23)
        Me.pnlControl.TabIndex = 4
        '
        'pnlThreshhold
        '
        Me.pnlThreshhold.Controls.Add(Me.slide_Threshold)
        Me.pnlThreshhold.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlThreshhold.Location = New System.Drawing.Point(26, 0)
        Me.pnlThreshhold.Name = "pnlThreshhold"
        Me.pnlThreshhold.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlThreshhold.Size = New System.Drawing.Size(370, 23)
        Me.pnlThreshhold.TabIndex = 6
        '
        'slide_Threshold
        '
        Me.slide_Threshold.ApplyEffect = True
        Me.slide_Threshold.ApplyFill = True
        Me.slide_Threshold.BackColor = System.Drawing.Color.White
        Me.slide_Threshold.BackColorGradient = System.Drawing.SystemColors.ControlLightLight
        Me.slide_Threshold.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.slide_Threshold.Dock = System.Windows.Forms.DockStyle.Fill
        Me.slide_Threshold.FillColor = System.Drawing.SystemColors.ActiveCaption
        Me.slide_Threshold.FillColorGradient = System.Drawing.SystemColors.GradientActiveCaption
        Me.slide_Threshold.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.slide_Threshold.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.slide_Threshold.Location = New System.Drawing.Point(2, 2)
        Me.slide_Threshold.Margin = New System.Windows.Forms.Padding(0)
        Me.slide_Threshold.Maximum = 10
        Me.slide_Threshold.Minimum = 1
        Me.slide_Threshold.Mode = LT_Slider.ModeType.Health
        Me.slide_Threshold.Name = "slide_Threshold"
        Me.slide_Threshold.ShowBorder = False
        Me.slide_Threshold.ShowTicks = True
        Me.slide_Threshold.Size = New System.Drawing.Size(366, 19)
        Me.slide_Threshold.TabIndex = 5
        Me.slide_Threshold.Value = 10
        '
        'btnRefresh
        '
        Me.btnRefresh.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnRefresh.FlatAppearance.BorderSize = 0
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefresh.Font = New System.Drawing.Font("Courier New", 3.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.ImageIndex = 6
        Me.btnRefresh.ImageList = Me.imgsControl
        Me.btnRefresh.Location = New System.Drawing.Point(396, 0)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(12, 23)
        Me.btnRefresh.TabIndex = 3
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnToggleMode
        '
        Me.btnToggleMode.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnToggleMode.FlatAppearance.BorderSize = 0
        Me.btnToggleMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnToggleMode.ImageIndex = 3
        Me.btnToggleMode.ImageList = Me.imgsControl
        Me.btnToggleMode.Location = New System.Drawing.Point(14, 0)
        Me.btnToggleMode.Name = "btnToggleMode"
        Me.btnToggleMode.Size = New System.Drawing.Size(12, 23)
        Me.btnToggleMode.TabIndex = 1
        Me.btnToggleMode.UseVisualStyleBackColor = True
        '
        'lblSpacer01
        '
        Me.lblSpacer01.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSpacer01.Location = New System.Drawing.Point(12, 0)
        Me.lblSpacer01.Name = "lblSpacer01"
        Me.lblSpacer01.Size = New System.Drawing.Size(2, 23)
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
        Me.btnToggleExpand.Location = New System.Drawing.Point(0, 0)
        Me.btnToggleExpand.Margin = New System.Windows.Forms.Padding(0)
        Me.btnToggleExpand.Name = "btnToggleExpand"
        Me.btnToggleExpand.Size = New System.Drawing.Size(12, 23)
        Me.btnToggleExpand.TabIndex = 0
        Me.btnToggleExpand.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnToggleExpand.UseVisualStyleBackColor = True
        Me.btnToggleExpand.Visible = False
        '
        'ucClientSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlSummary)
        Me.Controls.Add(Me.pnlControl)
        Me.Name = "ucClientSummary"
        Me.Size = New System.Drawing.Size(408, 387)
        Me.pnlControl.ResumeLayout(False)
        Me.pnlThreshhold.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgsControl As System.Windows.Forms.ImageList
    Friend WithEvents pnlSummary As System.Windows.Forms.Panel
    Friend WithEvents pnlControl As System.Windows.Forms.Panel
    Friend WithEvents pnlThreshhold As System.Windows.Forms.Panel
    Friend WithEvents slide_Threshold As LT_Slider
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnToggleMode As System.Windows.Forms.Button
    Friend WithEvents lblSpacer01 As System.Windows.Forms.Label
    Friend WithEvents btnToggleExpand As System.Windows.Forms.Button

End Class
