<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucInterfaceSampledDataGraph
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
        Me.gbGraphParameters = New System.Windows.Forms.GroupBox()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.chkShowGridlines = New System.Windows.Forms.CheckBox()
        Me.chkShowLegend = New System.Windows.Forms.CheckBox()
        Me.btnRefreshGraph = New System.Windows.Forms.Button()
        Me.hbarGraphHorizontalScroll = New System.Windows.Forms.HScrollBar()
        Me.zgMainGraph = New ZedGraph.ZedGraphControl()
        Me.gbZoomBox = New System.Windows.Forms.GroupBox()
        Me.tbarGraphZoom = New System.Windows.Forms.TrackBar()
        Me.lblGraphZoomDown = New System.Windows.Forms.Label()
        Me.lblGraphZoomUp = New System.Windows.Forms.Label()
        Me.gbGraphParameters.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.gbZoomBox.SuspendLayout()
        CType(Me.tbarGraphZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbGraphParameters
        '
        Me.gbGraphParameters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbGraphParameters.Controls.Add(Me.Panel25)
        Me.gbGraphParameters.Location = New System.Drawing.Point(0, 0)
        Me.gbGraphParameters.Name = "gbGraphParameters"
        Me.gbGraphParameters.Size = New System.Drawing.Size(700, 51)
        Me.gbGraphParameters.TabIndex = 0
        Me.gbGraphParameters.TabStop = False
        Me.gbGraphParameters.Text = "Interface Graph Parameters"
        '
        'Panel25
        '
        Me.Panel25.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel25.AutoScroll = True
        Me.Panel25.Controls.Add(Me.chkShowGridlines)
        Me.Panel25.Controls.Add(Me.chkShowLegend)
        Me.Panel25.Controls.Add(Me.btnRefreshGraph)
        Me.Panel25.Location = New System.Drawing.Point(3, 18)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(694, 29)
        Me.Panel25.TabIndex = 0
        '
        'chkShowGridlines
        '
        Me.chkShowGridlines.AutoSize = True
        Me.chkShowGridlines.Location = New System.Drawing.Point(79, 7)
        Me.chkShowGridlines.Name = "chkShowGridlines"
        Me.chkShowGridlines.Size = New System.Drawing.Size(73, 17)
        Me.chkShowGridlines.TabIndex = 1
        Me.chkShowGridlines.Text = "Grid Lines"
        Me.chkShowGridlines.UseVisualStyleBackColor = True
        '
        'chkShowLegend
        '
        Me.chkShowLegend.AutoSize = True
        Me.chkShowLegend.Location = New System.Drawing.Point(11, 7)
        Me.chkShowLegend.Name = "chkShowLegend"
        Me.chkShowLegend.Size = New System.Drawing.Size(62, 17)
        Me.chkShowLegend.TabIndex = 0
        Me.chkShowLegend.Text = "Legend"
        Me.chkShowLegend.UseVisualStyleBackColor = True
        '
        'btnRefreshGraph
        '
        Me.btnRefreshGraph.Location = New System.Drawing.Point(172, 4)
        Me.btnRefreshGraph.Name = "btnRefreshGraph"
        Me.btnRefreshGraph.Size = New System.Drawing.Size(106, 21)
        Me.btnRefreshGraph.TabIndex = 2
        Me.btnRefreshGraph.Text = "Refresh"
        Me.btnRefreshGraph.UseVisualStyleBackColor = True
        '
        'hbarGraphHorizontalScroll
        '
        Me.hbarGraphHorizontalScroll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hbarGraphHorizontalScroll.LargeChange = 1
        Me.hbarGraphHorizontalScroll.Location = New System.Drawing.Point(0, 478)
        Me.hbarGraphHorizontalScroll.Name = "hbarGraphHorizontalScroll"
        Me.hbarGraphHorizontalScroll.Size = New System.Drawing.Size(700, 22)
        Me.hbarGraphHorizontalScroll.TabIndex = 3
        '
        'zgMainGraph
        '
        Me.zgMainGraph.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.zgMainGraph.IsShowPointValues = True
        Me.zgMainGraph.Location = New System.Drawing.Point(0, 57)
        Me.zgMainGraph.Name = "zgMainGraph"
        Me.zgMainGraph.PointValueFormat = "n2"
        Me.zgMainGraph.ScrollGrace = 0.0R
        Me.zgMainGraph.ScrollMaxX = 0.0R
        Me.zgMainGraph.ScrollMaxY = 0.0R
        Me.zgMainGraph.ScrollMaxY2 = 0.0R
        Me.zgMainGraph.ScrollMinX = 0.0R
        Me.zgMainGraph.ScrollMinY = 0.0R
        Me.zgMainGraph.ScrollMinY2 = 0.0R
        Me.zgMainGraph.Size = New System.Drawing.Size(700, 418)
        Me.zgMainGraph.TabIndex = 1
        '
        'gbZoomBox
        '
        Me.gbZoomBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbZoomBox.BackColor = System.Drawing.SystemColors.Window
        Me.gbZoomBox.Controls.Add(Me.tbarGraphZoom)
        Me.gbZoomBox.Controls.Add(Me.lblGraphZoomDown)
        Me.gbZoomBox.Controls.Add(Me.lblGraphZoomUp)
        Me.gbZoomBox.Location = New System.Drawing.Point(670, 58)
        Me.gbZoomBox.Name = "gbZoomBox"
        Me.gbZoomBox.Size = New System.Drawing.Size(27, 141)
        Me.gbZoomBox.TabIndex = 2
        Me.gbZoomBox.TabStop = False
        '
        'tbarGraphZoom
        '
        Me.tbarGraphZoom.AutoSize = False
        Me.tbarGraphZoom.BackColor = System.Drawing.SystemColors.Window
        Me.tbarGraphZoom.LargeChange = 1
        Me.tbarGraphZoom.Location = New System.Drawing.Point(3, 22)
        Me.tbarGraphZoom.Name = "tbarGraphZoom"
        Me.tbarGraphZoom.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbarGraphZoom.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tbarGraphZoom.RightToLeftLayout = True
        Me.tbarGraphZoom.Size = New System.Drawing.Size(23, 104)
        Me.tbarGraphZoom.TabIndex = 1
        Me.tbarGraphZoom.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblGraphZoomDown
        '
        Me.lblGraphZoomDown.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGraphZoomDown.ForeColor = System.Drawing.Color.DarkGray
        Me.lblGraphZoomDown.Location = New System.Drawing.Point(8, 115)
        Me.lblGraphZoomDown.Name = "lblGraphZoomDown"
        Me.lblGraphZoomDown.Size = New System.Drawing.Size(18, 18)
        Me.lblGraphZoomDown.TabIndex = 2
        Me.lblGraphZoomDown.Text = "-"
        '
        'lblGraphZoomUp
        '
        Me.lblGraphZoomUp.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGraphZoomUp.ForeColor = System.Drawing.Color.DarkGray
        Me.lblGraphZoomUp.Location = New System.Drawing.Point(6, 9)
        Me.lblGraphZoomUp.Name = "lblGraphZoomUp"
        Me.lblGraphZoomUp.Size = New System.Drawing.Size(18, 18)
        Me.lblGraphZoomUp.TabIndex = 0
        Me.lblGraphZoomUp.Text = "+"
        '
        'ucInterfaceSampledDataGraph
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbZoomBox)
        Me.Controls.Add(Me.gbGraphParameters)
        Me.Controls.Add(Me.hbarGraphHorizontalScroll)
        Me.Controls.Add(Me.zgMainGraph)
        Me.Name = "ucInterfaceSampledDataGraph"
        Me.Size = New System.Drawing.Size(700, 500)
        Me.gbGraphParameters.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.gbZoomBox.ResumeLayout(False)
        CType(Me.tbarGraphZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbGraphParameters As System.Windows.Forms.GroupBox
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents chkShowGridlines As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowLegend As System.Windows.Forms.CheckBox
    Friend WithEvents btnRefreshGraph As System.Windows.Forms.Button
    Friend WithEvents hbarGraphHorizontalScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents zgMainGraph As ZedGraph.ZedGraphControl
    Friend WithEvents gbZoomBox As System.Windows.Forms.GroupBox
    Friend WithEvents tbarGraphZoom As System.Windows.Forms.TrackBar
    Friend WithEvents lblGraphZoomDown As System.Windows.Forms.Label
    Friend WithEvents lblGraphZoomUp As System.Windows.Forms.Label

End Class
